<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_rechercher
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents txt_numero As System.Windows.Forms.TextBox
    Friend WithEvents txt_prenom As System.Windows.Forms.TextBox
    Friend WithEvents txt_nom As System.Windows.Forms.TextBox
    Friend WithEvents lst_recherche As System.Windows.Forms.ListBox
    Friend WithEvents lbl_numero As System.Windows.Forms.Label
    Friend WithEvents lbl_prenom As System.Windows.Forms.Label
    Friend WithEvents lbl_nom As System.Windows.Forms.Label
    Friend WithEvents lbl_titre As System.Windows.Forms.Label
    Friend WithEvents lst_tri As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_tri As System.Windows.Forms.Label
    Friend WithEvents txt_numero_photo As System.Windows.Forms.TextBox
    Friend WithEvents lbl_numero_photo As System.Windows.Forms.Label
    Friend WithEvents btn_annuler As TrombinoCommun.Cl_Bouton
    Friend WithEvents btn_ouvrir As TrombinoCommun.Cl_Bouton
    Friend WithEvents btn_rechercher As TrombinoCommun.Cl_Bouton

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txt_numero = New System.Windows.Forms.TextBox()
        Me.txt_prenom = New System.Windows.Forms.TextBox()
        Me.txt_nom = New System.Windows.Forms.TextBox()
        Me.lbl_numero = New System.Windows.Forms.Label()
        Me.lbl_prenom = New System.Windows.Forms.Label()
        Me.lbl_nom = New System.Windows.Forms.Label()
        Me.lbl_titre = New System.Windows.Forms.Label()
        Me.btn_ouvrir = New TrombinoCommun.Cl_Bouton()
        Me.btn_annuler = New TrombinoCommun.Cl_Bouton()
        Me.btn_rechercher = New TrombinoCommun.Cl_Bouton()
        Me.lst_recherche = New System.Windows.Forms.ListBox()
        Me.lst_tri = New System.Windows.Forms.ComboBox()
        Me.lbl_tri = New System.Windows.Forms.Label()
        Me.txt_numero_photo = New System.Windows.Forms.TextBox()
        Me.lbl_numero_photo = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'txt_numero
        '
        Me.txt_numero.Location = New System.Drawing.Point(136, 123)
        Me.txt_numero.Name = "txt_numero"
        Me.txt_numero.Size = New System.Drawing.Size(96, 20)
        Me.txt_numero.TabIndex = 25
        '
        'txt_prenom
        '
        Me.txt_prenom.Location = New System.Drawing.Point(136, 90)
        Me.txt_prenom.Name = "txt_prenom"
        Me.txt_prenom.Size = New System.Drawing.Size(200, 20)
        Me.txt_prenom.TabIndex = 24
        '
        'txt_nom
        '
        Me.txt_nom.Location = New System.Drawing.Point(136, 57)
        Me.txt_nom.Name = "txt_nom"
        Me.txt_nom.Size = New System.Drawing.Size(200, 20)
        Me.txt_nom.TabIndex = 23
        '
        'lbl_numero
        '
        Me.lbl_numero.BackColor = System.Drawing.Color.Transparent
        Me.lbl_numero.Location = New System.Drawing.Point(48, 115)
        Me.lbl_numero.Name = "lbl_numero"
        Me.lbl_numero.Size = New System.Drawing.Size(80, 32)
        Me.lbl_numero.TabIndex = 22
        Me.lbl_numero.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_prenom
        '
        Me.lbl_prenom.BackColor = System.Drawing.Color.Transparent
        Me.lbl_prenom.Location = New System.Drawing.Point(48, 90)
        Me.lbl_prenom.Name = "lbl_prenom"
        Me.lbl_prenom.Size = New System.Drawing.Size(60, 16)
        Me.lbl_prenom.TabIndex = 21
        Me.lbl_prenom.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_nom
        '
        Me.lbl_nom.BackColor = System.Drawing.Color.Transparent
        Me.lbl_nom.Location = New System.Drawing.Point(48, 57)
        Me.lbl_nom.Name = "lbl_nom"
        Me.lbl_nom.Size = New System.Drawing.Size(60, 16)
        Me.lbl_nom.TabIndex = 20
        Me.lbl_nom.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_titre
        '
        Me.lbl_titre.BackColor = System.Drawing.Color.Transparent
        Me.lbl_titre.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_titre.Location = New System.Drawing.Point(120, 16)
        Me.lbl_titre.Name = "lbl_titre"
        Me.lbl_titre.Size = New System.Drawing.Size(224, 32)
        Me.lbl_titre.TabIndex = 19
        Me.lbl_titre.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btn_ouvrir
        '
        Me.btn_ouvrir.BackColor = System.Drawing.Color.Transparent
        Me.btn_ouvrir.Location = New System.Drawing.Point(256, 360)
        Me.btn_ouvrir.Name = "btn_ouvrir"
        Me.btn_ouvrir.Size = New System.Drawing.Size(104, 24)
        Me.btn_ouvrir.TabIndex = 27
        '
        'btn_annuler
        '
        Me.btn_annuler.BackColor = System.Drawing.Color.Transparent
        Me.btn_annuler.Location = New System.Drawing.Point(104, 360)
        Me.btn_annuler.Name = "btn_annuler"
        Me.btn_annuler.Size = New System.Drawing.Size(104, 24)
        Me.btn_annuler.TabIndex = 26
        '
        'btn_rechercher
        '
        Me.btn_rechercher.BackColor = System.Drawing.Color.Transparent
        Me.btn_rechercher.Location = New System.Drawing.Point(176, 226)
        Me.btn_rechercher.Name = "btn_rechercher"
        Me.btn_rechercher.Size = New System.Drawing.Size(104, 24)
        Me.btn_rechercher.TabIndex = 28
        '
        'lst_recherche
        '
        Me.lst_recherche.Location = New System.Drawing.Point(16, 260)
        Me.lst_recherche.Name = "lst_recherche"
        Me.lst_recherche.Size = New System.Drawing.Size(424, 82)
        Me.lst_recherche.TabIndex = 29
        '
        'lst_tri
        '
        Me.lst_tri.Location = New System.Drawing.Point(135, 189)
        Me.lst_tri.Name = "lst_tri"
        Me.lst_tri.Size = New System.Drawing.Size(112, 21)
        Me.lst_tri.TabIndex = 30
        '
        'lbl_tri
        '
        Me.lbl_tri.BackColor = System.Drawing.Color.Transparent
        Me.lbl_tri.Location = New System.Drawing.Point(48, 189)
        Me.lbl_tri.Name = "lbl_tri"
        Me.lbl_tri.Size = New System.Drawing.Size(80, 16)
        Me.lbl_tri.TabIndex = 31
        Me.lbl_tri.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_numero_photo
        '
        Me.txt_numero_photo.Location = New System.Drawing.Point(136, 155)
        Me.txt_numero_photo.Name = "txt_numero_photo"
        Me.txt_numero_photo.Size = New System.Drawing.Size(96, 20)
        Me.txt_numero_photo.TabIndex = 33
        '
        'lbl_numero_photo
        '
        Me.lbl_numero_photo.BackColor = System.Drawing.Color.Transparent
        Me.lbl_numero_photo.Location = New System.Drawing.Point(48, 156)
        Me.lbl_numero_photo.Name = "lbl_numero_photo"
        Me.lbl_numero_photo.Size = New System.Drawing.Size(82, 16)
        Me.lbl_numero_photo.TabIndex = 34
        Me.lbl_numero_photo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Form_rechercher
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(458, 400)
        Me.Controls.Add(Me.lbl_numero_photo)
        Me.Controls.Add(Me.txt_numero_photo)
        Me.Controls.Add(Me.lbl_tri)
        Me.Controls.Add(Me.lst_tri)
        Me.Controls.Add(Me.lst_recherche)
        Me.Controls.Add(Me.btn_rechercher)
        Me.Controls.Add(Me.btn_ouvrir)
        Me.Controls.Add(Me.btn_annuler)
        Me.Controls.Add(Me.txt_numero)
        Me.Controls.Add(Me.txt_prenom)
        Me.Controls.Add(Me.txt_nom)
        Me.Controls.Add(Me.lbl_numero)
        Me.Controls.Add(Me.lbl_prenom)
        Me.Controls.Add(Me.lbl_nom)
        Me.Controls.Add(Me.lbl_titre)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "Form_rechercher"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
