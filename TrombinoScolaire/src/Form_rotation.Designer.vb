<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_rotation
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

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents opt_normal As System.Windows.Forms.RadioButton
    Friend WithEvents opt_gauche As System.Windows.Forms.RadioButton
    Friend WithEvents opt_droite As System.Windows.Forms.RadioButton
    Friend WithEvents btn_enregistrer As TrombinoCommun.Cl_Bouton
    Friend WithEvents btn_annuler As TrombinoCommun.Cl_Bouton
    Friend WithEvents img_gauche As System.Windows.Forms.PictureBox
    Friend WithEvents img_normal As System.Windows.Forms.PictureBox
    Friend WithEvents img_droite As System.Windows.Forms.PictureBox
    Friend WithEvents chk_memoriser As System.Windows.Forms.CheckBox
    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.opt_normal = New System.Windows.Forms.RadioButton()
        Me.opt_gauche = New System.Windows.Forms.RadioButton()
        Me.opt_droite = New System.Windows.Forms.RadioButton()
        Me.btn_enregistrer = New TrombinoCommun.Cl_Bouton()
        Me.btn_annuler = New TrombinoCommun.Cl_Bouton()
        Me.img_gauche = New System.Windows.Forms.PictureBox()
        Me.img_normal = New System.Windows.Forms.PictureBox()
        Me.img_droite = New System.Windows.Forms.PictureBox()
        Me.chk_memoriser = New System.Windows.Forms.CheckBox()
        CType(Me.img_gauche, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.img_normal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.img_droite, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(48, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(328, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'opt_normal
        '
        Me.opt_normal.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.opt_normal.Checked = True
        Me.opt_normal.Location = New System.Drawing.Point(160, 160)
        Me.opt_normal.Name = "opt_normal"
        Me.opt_normal.Size = New System.Drawing.Size(120, 16)
        Me.opt_normal.TabIndex = 1
        Me.opt_normal.TabStop = True
        '
        'opt_gauche
        '
        Me.opt_gauche.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.opt_gauche.Location = New System.Drawing.Point(16, 160)
        Me.opt_gauche.Name = "opt_gauche"
        Me.opt_gauche.Size = New System.Drawing.Size(136, 16)
        Me.opt_gauche.TabIndex = 2
        '
        'opt_droite
        '
        Me.opt_droite.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.opt_droite.Location = New System.Drawing.Point(288, 160)
        Me.opt_droite.Name = "opt_droite"
        Me.opt_droite.Size = New System.Drawing.Size(128, 16)
        Me.opt_droite.TabIndex = 3
        '
        'btn_enregistrer
        '
        Me.btn_enregistrer.BackColor = System.Drawing.Color.Transparent
        Me.btn_enregistrer.Location = New System.Drawing.Point(248, 216)
        Me.btn_enregistrer.Name = "btn_enregistrer"
        Me.btn_enregistrer.Size = New System.Drawing.Size(104, 24)
        Me.btn_enregistrer.TabIndex = 27
        '
        'btn_annuler
        '
        Me.btn_annuler.BackColor = System.Drawing.Color.Transparent
        Me.btn_annuler.Location = New System.Drawing.Point(72, 216)
        Me.btn_annuler.Name = "btn_annuler"
        Me.btn_annuler.Size = New System.Drawing.Size(104, 24)
        Me.btn_annuler.TabIndex = 26
        '
        'img_gauche
        '
        Me.img_gauche.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.img_gauche.Location = New System.Drawing.Point(24, 56)
        Me.img_gauche.Name = "img_gauche"
        Me.img_gauche.Size = New System.Drawing.Size(96, 96)
        Me.img_gauche.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.img_gauche.TabIndex = 28
        Me.img_gauche.TabStop = False
        '
        'img_normal
        '
        Me.img_normal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.img_normal.Location = New System.Drawing.Point(168, 56)
        Me.img_normal.Name = "img_normal"
        Me.img_normal.Size = New System.Drawing.Size(96, 96)
        Me.img_normal.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.img_normal.TabIndex = 29
        Me.img_normal.TabStop = False
        '
        'img_droite
        '
        Me.img_droite.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.img_droite.Location = New System.Drawing.Point(296, 56)
        Me.img_droite.Name = "img_droite"
        Me.img_droite.Size = New System.Drawing.Size(96, 96)
        Me.img_droite.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.img_droite.TabIndex = 30
        Me.img_droite.TabStop = False
        '
        'chk_memoriser
        '
        Me.chk_memoriser.Location = New System.Drawing.Point(144, 192)
        Me.chk_memoriser.Name = "chk_memoriser"
        Me.chk_memoriser.Size = New System.Drawing.Size(136, 16)
        Me.chk_memoriser.TabIndex = 31
        '
        'Form_rotation
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(418, 256)
        Me.Controls.Add(Me.chk_memoriser)
        Me.Controls.Add(Me.img_droite)
        Me.Controls.Add(Me.img_normal)
        Me.Controls.Add(Me.img_gauche)
        Me.Controls.Add(Me.btn_enregistrer)
        Me.Controls.Add(Me.btn_annuler)
        Me.Controls.Add(Me.opt_droite)
        Me.Controls.Add(Me.opt_gauche)
        Me.Controls.Add(Me.opt_normal)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form_rotation"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        CType(Me.img_gauche, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.img_normal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.img_droite, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
