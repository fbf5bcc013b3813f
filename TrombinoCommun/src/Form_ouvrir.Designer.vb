Partial Class Form_ouvrir
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If (Not (components) Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents lbl_infos As System.Windows.Forms.Label
    Friend WithEvents lbl_titre As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lbl_titre = New System.Windows.Forms.Label()
        Me.lbl_infos = New System.Windows.Forms.Label()
        Me.pnl_dossiers = New System.Windows.Forms.Panel()
        Me.dlg_ouvrir = New System.Windows.Forms.OpenFileDialog()
        Me.btn_ouvrir = New TrombinoCommun.Cl_Bouton()
        Me.btn_annuler = New TrombinoCommun.Cl_Bouton()
        Me.btn_ouverture_manuelle = New TrombinoCommun.Cl_Bouton()
        Me.SuspendLayout()
        '
        'lbl_titre
        '
        Me.lbl_titre.BackColor = System.Drawing.Color.Transparent
        Me.lbl_titre.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_titre.Location = New System.Drawing.Point(71, 16)
        Me.lbl_titre.Name = "lbl_titre"
        Me.lbl_titre.Size = New System.Drawing.Size(619, 32)
        Me.lbl_titre.TabIndex = 0
        Me.lbl_titre.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lbl_infos
        '
        Me.lbl_infos.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_infos.BackColor = System.Drawing.Color.Transparent
        Me.lbl_infos.Location = New System.Drawing.Point(33, 55)
        Me.lbl_infos.Name = "lbl_infos"
        Me.lbl_infos.Size = New System.Drawing.Size(784, 43)
        Me.lbl_infos.TabIndex = 27
        Me.lbl_infos.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnl_dossiers
        '
        Me.pnl_dossiers.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnl_dossiers.AutoScroll = True
        Me.pnl_dossiers.BackColor = System.Drawing.Color.White
        Me.pnl_dossiers.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_dossiers.Location = New System.Drawing.Point(34, 101)
        Me.pnl_dossiers.Name = "pnl_dossiers"
        Me.pnl_dossiers.Size = New System.Drawing.Size(781, 367)
        Me.pnl_dossiers.TabIndex = 28
        '
        'btn_ouvrir
        '
        Me.btn_ouvrir.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btn_ouvrir.BackColor = System.Drawing.Color.Transparent
        Me.btn_ouvrir.ImageFond = Nothing
        Me.btn_ouvrir.Location = New System.Drawing.Point(435, 520)
        Me.btn_ouvrir.Name = "btn_ouvrir"
        Me.btn_ouvrir.Police = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_ouvrir.Size = New System.Drawing.Size(90, 24)
        Me.btn_ouvrir.TabIndex = 31
        Me.btn_ouvrir.Texte = ""
        '
        'btn_annuler
        '
        Me.btn_annuler.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btn_annuler.BackColor = System.Drawing.Color.Transparent
        Me.btn_annuler.ImageFond = Nothing
        Me.btn_annuler.Location = New System.Drawing.Point(330, 520)
        Me.btn_annuler.Name = "btn_annuler"
        Me.btn_annuler.Police = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_annuler.Size = New System.Drawing.Size(90, 24)
        Me.btn_annuler.TabIndex = 30
        Me.btn_annuler.Texte = ""
        '
        'btn_ouverture_manuelle
        '
        Me.btn_ouverture_manuelle.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_ouverture_manuelle.BackColor = System.Drawing.Color.Transparent
        Me.btn_ouverture_manuelle.ImageFond = Nothing
        Me.btn_ouverture_manuelle.Location = New System.Drawing.Point(34, 484)
        Me.btn_ouverture_manuelle.Name = "btn_ouverture_manuelle"
        Me.btn_ouverture_manuelle.Police = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_ouverture_manuelle.Size = New System.Drawing.Size(136, 22)
        Me.btn_ouverture_manuelle.TabIndex = 29
        Me.btn_ouverture_manuelle.Texte = ""
        '
        'Form_ouvrir
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(851, 559)
        Me.Controls.Add(Me.btn_ouvrir)
        Me.Controls.Add(Me.btn_annuler)
        Me.Controls.Add(Me.btn_ouverture_manuelle)
        Me.Controls.Add(Me.pnl_dossiers)
        Me.Controls.Add(Me.lbl_infos)
        Me.Controls.Add(Me.lbl_titre)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "Form_ouvrir"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents pnl_dossiers As System.Windows.Forms.Panel
    Friend WithEvents dlg_ouvrir As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btn_ouverture_manuelle As TrombinoCommun.Cl_Bouton
    Friend WithEvents btn_annuler As TrombinoCommun.Cl_Bouton
    Friend WithEvents btn_ouvrir As TrombinoCommun.Cl_Bouton
End Class
