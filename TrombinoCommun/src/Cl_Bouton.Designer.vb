Imports System.Windows.Forms

Partial Public Class Cl_Bouton
    Inherits Panel

    Friend WithEvents img_gauche, img_centre, img_droite As PictureBox
    Friend WithEvents label As Label

    Private Sub InitializeComponent()
        ' Note : la procédure suivante est requise par le Concepteur
        ' Elle peut être modifiée à l'aide du Concepteur.  
        ' Ne la modifiez pas à l'aide de l'éditeur de code.
        img_gauche = New System.Windows.Forms.PictureBox()
        img_centre = New System.Windows.Forms.PictureBox()
        img_droite = New System.Windows.Forms.PictureBox()
        label = New System.Windows.Forms.Label()
        CType(img_gauche, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(img_centre, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(img_droite, System.ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        '
        'Cl_Bouton
        '
        BackColor = System.Drawing.Color.Transparent
        '
        'img_gauche
        '
        img_gauche.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        img_gauche.BackColor = System.Drawing.Color.Transparent
        img_gauche.Name = "img_gauche"
        img_gauche.Location = New System.Drawing.Point(0, 0)
        img_gauche.Size = New System.Drawing.Size(largeur_images_gauche_droite, hauteur_images_gauche_droite)
        img_gauche.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Normal
        img_gauche.TabIndex = 0
        img_gauche.TabStop = False
        '
        'img_centre
        '
        img_centre.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        img_centre.BackColor = System.Drawing.Color.Transparent
        img_centre.Name = "img_centre"
        img_centre.Location = New System.Drawing.Point(largeur_images_gauche_droite, 0)
        img_centre.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Normal
        img_centre.TabIndex = 1
        img_centre.TabStop = False
        '
        'img_droite
        '
        img_droite.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        img_droite.BackColor = System.Drawing.Color.Transparent
        img_droite.Name = "img_droite"
        img_droite.Size = New System.Drawing.Size(largeur_images_gauche_droite, hauteur_images_gauche_droite)
        img_droite.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Normal
        img_droite.TabIndex = 2
        img_droite.TabStop = False
        '
        'label
        '
        label.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        label.BackColor = System.Drawing.Color.Transparent
        label.ForeColor = System.Drawing.Color.Black
        label.Location = New System.Drawing.Point(0, 0)
        label.Name = "label"
        label.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        label.Parent = img_centre
        '
        'Cl_Bouton
        '
        Controls.Add(img_gauche)
        Controls.Add(img_centre)
        Controls.Add(img_droite)
        CType(img_gauche, System.ComponentModel.ISupportInitialize).EndInit()
        CType(img_centre, System.ComponentModel.ISupportInitialize).EndInit()
        CType(img_droite, System.ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)

    End Sub

End Class
