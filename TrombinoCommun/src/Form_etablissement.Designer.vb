<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_etablissement
    Inherits System.Windows.Forms.Form

    'Form surcharge la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lbl_titre As System.Windows.Forms.Label
    Friend WithEvents lbl_libelle As System.Windows.Forms.Label
    Friend WithEvents lbl_code_postal As System.Windows.Forms.Label
    Friend WithEvents lbl_ville As System.Windows.Forms.Label
    Friend WithEvents lbl_annee_scolaire As System.Windows.Forms.Label
    Friend WithEvents txt_libelle As System.Windows.Forms.TextBox
    Friend WithEvents txt_code_postal As System.Windows.Forms.TextBox
    Friend WithEvents txt_ville As System.Windows.Forms.TextBox
    Friend WithEvents txt_annee_scolaire As System.Windows.Forms.TextBox
    Friend WithEvents btn_enregistrer As TrombinoCommun.Cl_Bouton
    Friend WithEvents btn_annuler As TrombinoCommun.Cl_Bouton

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lbl_titre = New System.Windows.Forms.Label()
        Me.lbl_libelle = New System.Windows.Forms.Label()
        Me.lbl_code_postal = New System.Windows.Forms.Label()
        Me.lbl_ville = New System.Windows.Forms.Label()
        Me.lbl_annee_scolaire = New System.Windows.Forms.Label()
        Me.txt_libelle = New System.Windows.Forms.TextBox()
        Me.txt_code_postal = New System.Windows.Forms.TextBox()
        Me.txt_ville = New System.Windows.Forms.TextBox()
        Me.txt_annee_scolaire = New System.Windows.Forms.TextBox()
        Me.btn_enregistrer = New TrombinoCommun.Cl_Bouton()
        Me.btn_annuler = New TrombinoCommun.Cl_Bouton()
        Me.txt_code = New System.Windows.Forms.TextBox()
        Me.lbl_code = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lbl_titre
        '
        Me.lbl_titre.BackColor = System.Drawing.Color.Transparent
        Me.lbl_titre.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_titre.Location = New System.Drawing.Point(48, 16)
        Me.lbl_titre.Name = "lbl_titre"
        Me.lbl_titre.Size = New System.Drawing.Size(288, 24)
        Me.lbl_titre.TabIndex = 0
        Me.lbl_titre.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lbl_libelle
        '
        Me.lbl_libelle.BackColor = System.Drawing.Color.Transparent
        Me.lbl_libelle.Location = New System.Drawing.Point(24, 72)
        Me.lbl_libelle.Name = "lbl_libelle"
        Me.lbl_libelle.Size = New System.Drawing.Size(88, 16)
        Me.lbl_libelle.TabIndex = 1
        Me.lbl_libelle.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'lbl_code_postal
        '
        Me.lbl_code_postal.BackColor = System.Drawing.Color.Transparent
        Me.lbl_code_postal.Location = New System.Drawing.Point(24, 104)
        Me.lbl_code_postal.Name = "lbl_code_postal"
        Me.lbl_code_postal.Size = New System.Drawing.Size(88, 16)
        Me.lbl_code_postal.TabIndex = 2
        Me.lbl_code_postal.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'lbl_ville
        '
        Me.lbl_ville.BackColor = System.Drawing.Color.Transparent
        Me.lbl_ville.Location = New System.Drawing.Point(24, 136)
        Me.lbl_ville.Name = "lbl_ville"
        Me.lbl_ville.Size = New System.Drawing.Size(88, 16)
        Me.lbl_ville.TabIndex = 3
        Me.lbl_ville.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'lbl_annee_scolaire
        '
        Me.lbl_annee_scolaire.BackColor = System.Drawing.Color.Transparent
        Me.lbl_annee_scolaire.Location = New System.Drawing.Point(24, 168)
        Me.lbl_annee_scolaire.Name = "lbl_annee_scolaire"
        Me.lbl_annee_scolaire.Size = New System.Drawing.Size(88, 16)
        Me.lbl_annee_scolaire.TabIndex = 4
        Me.lbl_annee_scolaire.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'txt_libelle
        '
        Me.txt_libelle.Location = New System.Drawing.Point(112, 72)
        Me.txt_libelle.Name = "txt_libelle"
        Me.txt_libelle.Size = New System.Drawing.Size(248, 20)
        Me.txt_libelle.TabIndex = 5
        '
        'txt_code_postal
        '
        Me.txt_code_postal.Location = New System.Drawing.Point(112, 104)
        Me.txt_code_postal.Name = "txt_code_postal"
        Me.txt_code_postal.Size = New System.Drawing.Size(67, 20)
        Me.txt_code_postal.TabIndex = 6
        '
        'txt_ville
        '
        Me.txt_ville.Location = New System.Drawing.Point(112, 136)
        Me.txt_ville.Name = "txt_ville"
        Me.txt_ville.Size = New System.Drawing.Size(248, 20)
        Me.txt_ville.TabIndex = 7
        '
        'txt_annee_scolaire
        '
        Me.txt_annee_scolaire.Location = New System.Drawing.Point(112, 168)
        Me.txt_annee_scolaire.Name = "txt_annee_scolaire"
        Me.txt_annee_scolaire.Size = New System.Drawing.Size(112, 20)
        Me.txt_annee_scolaire.TabIndex = 8
        '
        'btn_enregistrer
        '
        Me.btn_enregistrer.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_enregistrer.BackColor = System.Drawing.Color.Transparent
        Me.btn_enregistrer.ImageFond = Nothing
        Me.btn_enregistrer.Location = New System.Drawing.Point(224, 245)
        Me.btn_enregistrer.Name = "btn_enregistrer"
        Me.btn_enregistrer.Police = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_enregistrer.Size = New System.Drawing.Size(104, 24)
        Me.btn_enregistrer.TabIndex = 27
        Me.btn_enregistrer.Texte = ""
        '
        'btn_annuler
        '
        Me.btn_annuler.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_annuler.BackColor = System.Drawing.Color.Transparent
        Me.btn_annuler.ImageFond = Nothing
        Me.btn_annuler.Location = New System.Drawing.Point(64, 245)
        Me.btn_annuler.Name = "btn_annuler"
        Me.btn_annuler.Police = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_annuler.Size = New System.Drawing.Size(104, 24)
        Me.btn_annuler.TabIndex = 26
        Me.btn_annuler.Texte = ""
        '
        'txt_code
        '
        Me.txt_code.Location = New System.Drawing.Point(112, 200)
        Me.txt_code.Name = "txt_code"
        Me.txt_code.Size = New System.Drawing.Size(112, 20)
        Me.txt_code.TabIndex = 29
        '
        'lbl_code
        '
        Me.lbl_code.BackColor = System.Drawing.Color.Transparent
        Me.lbl_code.Location = New System.Drawing.Point(24, 200)
        Me.lbl_code.Name = "lbl_code"
        Me.lbl_code.Size = New System.Drawing.Size(88, 16)
        Me.lbl_code.TabIndex = 28
        Me.lbl_code.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Form_etablissement
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(386, 285)
        Me.Controls.Add(Me.txt_code)
        Me.Controls.Add(Me.lbl_code)
        Me.Controls.Add(Me.btn_enregistrer)
        Me.Controls.Add(Me.btn_annuler)
        Me.Controls.Add(Me.txt_annee_scolaire)
        Me.Controls.Add(Me.txt_ville)
        Me.Controls.Add(Me.txt_code_postal)
        Me.Controls.Add(Me.txt_libelle)
        Me.Controls.Add(Me.lbl_annee_scolaire)
        Me.Controls.Add(Me.lbl_ville)
        Me.Controls.Add(Me.lbl_code_postal)
        Me.Controls.Add(Me.lbl_libelle)
        Me.Controls.Add(Me.lbl_titre)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "Form_etablissement"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txt_code As TextBox
    Friend WithEvents lbl_code As Label
End Class
