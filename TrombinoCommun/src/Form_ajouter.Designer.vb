<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_ajouter
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btn_ajouter As Cl_Bouton
    Friend WithEvents btn_annuler As Cl_Bouton
    Friend WithEvents btn_generer_numero As Cl_Bouton

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form. 
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lbl_titre = New System.Windows.Forms.Label()
        Me.txt_nom = New System.Windows.Forms.TextBox()
        Me.txt_prenom = New System.Windows.Forms.TextBox()
        Me.txt_numero = New System.Windows.Forms.TextBox()
        Me.lst_classes = New System.Windows.Forms.ComboBox()
        Me.lbl_numero = New System.Windows.Forms.Label()
        Me.lbl_prenom = New System.Windows.Forms.Label()
        Me.lbl_nom = New System.Windows.Forms.Label()
        Me.lbl_classe = New System.Windows.Forms.Label()
        Me.lbl_date_de_naissance = New System.Windows.Forms.Label()
        Me.btn_generer_numero = New TrombinoCommun.Cl_Bouton()
        Me.btn_ajouter = New TrombinoCommun.Cl_Bouton()
        Me.btn_annuler = New TrombinoCommun.Cl_Bouton()
        Me.txt_date_naissance = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'lbl_titre
        '
        Me.lbl_titre.BackColor = System.Drawing.Color.Transparent
        Me.lbl_titre.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_titre.Location = New System.Drawing.Point(64, 16)
        Me.lbl_titre.Name = "lbl_titre"
        Me.lbl_titre.Size = New System.Drawing.Size(224, 32)
        Me.lbl_titre.TabIndex = 0
        Me.lbl_titre.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txt_nom
        '
        Me.txt_nom.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_nom.Location = New System.Drawing.Point(96, 80)
        Me.txt_nom.Name = "txt_nom"
        Me.txt_nom.Size = New System.Drawing.Size(243, 20)
        Me.txt_nom.TabIndex = 5
        '
        'txt_prenom
        '
        Me.txt_prenom.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_prenom.Location = New System.Drawing.Point(96, 120)
        Me.txt_prenom.Name = "txt_prenom"
        Me.txt_prenom.Size = New System.Drawing.Size(243, 20)
        Me.txt_prenom.TabIndex = 6
        '
        'txt_numero
        '
        Me.txt_numero.Location = New System.Drawing.Point(96, 160)
        Me.txt_numero.Name = "txt_numero"
        Me.txt_numero.Size = New System.Drawing.Size(88, 20)
        Me.txt_numero.TabIndex = 7
        '
        'lst_classes
        '
        Me.lst_classes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lst_classes.Location = New System.Drawing.Point(96, 200)
        Me.lst_classes.Name = "lst_classes"
        Me.lst_classes.Size = New System.Drawing.Size(243, 21)
        Me.lst_classes.TabIndex = 8
        '
        'lbl_numero
        '
        Me.lbl_numero.BackColor = System.Drawing.Color.Transparent
        Me.lbl_numero.Location = New System.Drawing.Point(8, 152)
        Me.lbl_numero.Name = "lbl_numero"
        Me.lbl_numero.Size = New System.Drawing.Size(80, 32)
        Me.lbl_numero.TabIndex = 29
        Me.lbl_numero.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_prenom
        '
        Me.lbl_prenom.BackColor = System.Drawing.Color.Transparent
        Me.lbl_prenom.Location = New System.Drawing.Point(8, 120)
        Me.lbl_prenom.Name = "lbl_prenom"
        Me.lbl_prenom.Size = New System.Drawing.Size(60, 16)
        Me.lbl_prenom.TabIndex = 28
        Me.lbl_prenom.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_nom
        '
        Me.lbl_nom.BackColor = System.Drawing.Color.Transparent
        Me.lbl_nom.Location = New System.Drawing.Point(8, 80)
        Me.lbl_nom.Name = "lbl_nom"
        Me.lbl_nom.Size = New System.Drawing.Size(60, 16)
        Me.lbl_nom.TabIndex = 27
        Me.lbl_nom.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_classe
        '
        Me.lbl_classe.BackColor = System.Drawing.Color.Transparent
        Me.lbl_classe.Location = New System.Drawing.Point(8, 200)
        Me.lbl_classe.Name = "lbl_classe"
        Me.lbl_classe.Size = New System.Drawing.Size(48, 16)
        Me.lbl_classe.TabIndex = 26
        Me.lbl_classe.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_date_de_naissance
        '
        Me.lbl_date_de_naissance.BackColor = System.Drawing.Color.Transparent
        Me.lbl_date_de_naissance.Location = New System.Drawing.Point(8, 235)
        Me.lbl_date_de_naissance.Name = "lbl_date_de_naissance"
        Me.lbl_date_de_naissance.Size = New System.Drawing.Size(80, 31)
        Me.lbl_date_de_naissance.TabIndex = 31
        Me.lbl_date_de_naissance.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_generer_numero
        '
        Me.btn_generer_numero.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_generer_numero.BackColor = System.Drawing.Color.Transparent
        Me.btn_generer_numero.ImageFond = Nothing
        Me.btn_generer_numero.Location = New System.Drawing.Point(200, 158)
        Me.btn_generer_numero.Name = "btn_generer_numero"
        Me.btn_generer_numero.Police = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_generer_numero.Size = New System.Drawing.Size(139, 24)
        Me.btn_generer_numero.TabIndex = 30
        Me.btn_generer_numero.Texte = ""
        '
        'btn_ajouter
        '
        Me.btn_ajouter.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btn_ajouter.BackColor = System.Drawing.Color.Transparent
        Me.btn_ajouter.ImageFond = Nothing
        Me.btn_ajouter.Location = New System.Drawing.Point(212, 301)
        Me.btn_ajouter.Name = "btn_ajouter"
        Me.btn_ajouter.Police = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_ajouter.Size = New System.Drawing.Size(104, 24)
        Me.btn_ajouter.TabIndex = 10
        Me.btn_ajouter.Texte = ""
        '
        'btn_annuler
        '
        Me.btn_annuler.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btn_annuler.BackColor = System.Drawing.Color.Transparent
        Me.btn_annuler.ImageFond = Nothing
        Me.btn_annuler.Location = New System.Drawing.Point(60, 301)
        Me.btn_annuler.Name = "btn_annuler"
        Me.btn_annuler.Police = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_annuler.Size = New System.Drawing.Size(104, 24)
        Me.btn_annuler.TabIndex = 9
        Me.btn_annuler.Texte = ""
        '
        'txt_date_naissance
        '
        Me.txt_date_naissance.Location = New System.Drawing.Point(96, 235)
        Me.txt_date_naissance.Name = "txt_date_naissance"
        Me.txt_date_naissance.Size = New System.Drawing.Size(88, 20)
        Me.txt_date_naissance.TabIndex = 32
        '
        'Form_ajouter
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(373, 338)
        Me.Controls.Add(Me.txt_date_naissance)
        Me.Controls.Add(Me.lbl_date_de_naissance)
        Me.Controls.Add(Me.btn_generer_numero)
        Me.Controls.Add(Me.lbl_numero)
        Me.Controls.Add(Me.lbl_prenom)
        Me.Controls.Add(Me.lbl_nom)
        Me.Controls.Add(Me.lbl_classe)
        Me.Controls.Add(Me.btn_ajouter)
        Me.Controls.Add(Me.btn_annuler)
        Me.Controls.Add(Me.lst_classes)
        Me.Controls.Add(Me.txt_numero)
        Me.Controls.Add(Me.txt_prenom)
        Me.Controls.Add(Me.txt_nom)
        Me.Controls.Add(Me.lbl_titre)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "Form_ajouter"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txt_nom As System.Windows.Forms.TextBox
    Friend WithEvents txt_prenom As System.Windows.Forms.TextBox
    Friend WithEvents txt_numero As System.Windows.Forms.TextBox
    Friend WithEvents lst_classes As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_numero As System.Windows.Forms.Label
    Friend WithEvents lbl_prenom As System.Windows.Forms.Label
    Friend WithEvents lbl_nom As System.Windows.Forms.Label
    Friend WithEvents lbl_classe As System.Windows.Forms.Label
    Friend WithEvents lbl_titre As System.Windows.Forms.Label
    Friend WithEvents lbl_date_de_naissance As Label
    Friend WithEvents txt_date_naissance As TextBox
End Class
