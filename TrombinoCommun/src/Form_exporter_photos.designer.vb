Partial Class Form_exporter_photos
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    Friend WithEvents pnl_qualite As System.Windows.Forms.Panel
    Friend WithEvents lbl_qualite As System.Windows.Forms.Label
    Friend WithEvents opt_qualite_maximale As System.Windows.Forms.RadioButton
    Friend WithEvents opt_qualite_reduite As System.Windows.Forms.RadioButton
    Friend WithEvents pnl_nb_photos_par_eleve As System.Windows.Forms.Panel
    Friend WithEvents opt_plusieurs_photos_par_eleve As System.Windows.Forms.RadioButton
    Friend WithEvents opt_une_photo_par_eleve As System.Windows.Forms.RadioButton
    Friend WithEvents lbl_nb_photos_par_eleve As System.Windows.Forms.Label
    Friend WithEvents chk_inlcure_photo_classe As System.Windows.Forms.CheckBox
    Friend WithEvents btn_exporter As Cl_Bouton
    Friend WithEvents btn_fermer As Cl_Bouton
    Friend WithEvents btn_inserer As Cl_Bouton
    Friend WithEvents coch_generer_ardoise As System.Windows.Forms.CheckBox

#Region "Windows Form Designer generated code"
    Friend WithEvents lbl_titre As System.Windows.Forms.Label
    Friend WithEvents opt_format1 As System.Windows.Forms.RadioButton
    Friend WithEvents opt_format2 As System.Windows.Forms.RadioButton
    Friend WithEvents opt_format_perso As System.Windows.Forms.RadioButton
    Friend WithEvents txt_format1 As System.Windows.Forms.TextBox
    Friend WithEvents txt_format2 As System.Windows.Forms.TextBox
    Friend WithEvents txt_format_perso As System.Windows.Forms.TextBox
    Friend WithEvents lbl_extension1 As System.Windows.Forms.Label
    Friend WithEvents lbl_extension2 As System.Windows.Forms.Label
    Friend WithEvents lbl_extension_perso As System.Windows.Forms.Label
    Friend WithEvents lst_champs As System.Windows.Forms.ComboBox
    Friend WithEvents dlg_parcourir_export As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents pnl_classe As System.Windows.Forms.Panel
    Friend WithEvents opt_pour_eleve As System.Windows.Forms.RadioButton
    Friend WithEvents opt_pour_classe As System.Windows.Forms.RadioButton
    Friend WithEvents opt_pour_tous As System.Windows.Forms.RadioButton
    Friend WithEvents coch_sous_repertoire As System.Windows.Forms.CheckBox
    Friend WithEvents pnl_format As System.Windows.Forms.Panel
    Friend WithEvents lbl_infos As System.Windows.Forms.Label
    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lbl_titre = New System.Windows.Forms.Label()
        Me.opt_format1 = New System.Windows.Forms.RadioButton()
        Me.opt_format2 = New System.Windows.Forms.RadioButton()
        Me.opt_format_perso = New System.Windows.Forms.RadioButton()
        Me.txt_format1 = New System.Windows.Forms.TextBox()
        Me.txt_format2 = New System.Windows.Forms.TextBox()
        Me.txt_format_perso = New System.Windows.Forms.TextBox()
        Me.lbl_extension1 = New System.Windows.Forms.Label()
        Me.lbl_extension2 = New System.Windows.Forms.Label()
        Me.lbl_extension_perso = New System.Windows.Forms.Label()
        Me.lst_champs = New System.Windows.Forms.ComboBox()
        Me.lbl_infos = New System.Windows.Forms.Label()
        Me.dlg_parcourir_export = New System.Windows.Forms.FolderBrowserDialog()
        Me.opt_pour_eleve = New System.Windows.Forms.RadioButton()
        Me.opt_pour_classe = New System.Windows.Forms.RadioButton()
        Me.opt_pour_tous = New System.Windows.Forms.RadioButton()
        Me.pnl_classe = New System.Windows.Forms.Panel()
        Me.coch_generer_ardoise = New System.Windows.Forms.CheckBox()
        Me.chk_inlcure_photo_classe = New System.Windows.Forms.CheckBox()
        Me.coch_sous_repertoire = New System.Windows.Forms.CheckBox()
        Me.pnl_format = New System.Windows.Forms.Panel()
        Me.pnl_qualite = New System.Windows.Forms.Panel()
        Me.opt_qualite_maximale = New System.Windows.Forms.RadioButton()
        Me.opt_qualite_reduite = New System.Windows.Forms.RadioButton()
        Me.lbl_qualite = New System.Windows.Forms.Label()
        Me.pnl_nb_photos_par_eleve = New System.Windows.Forms.Panel()
        Me.opt_plusieurs_photos_par_eleve = New System.Windows.Forms.RadioButton()
        Me.opt_une_photo_par_eleve = New System.Windows.Forms.RadioButton()
        Me.lbl_nb_photos_par_eleve = New System.Windows.Forms.Label()
        Me.btn_inserer = New TrombinoCommun.Cl_Bouton()
        Me.btn_exporter = New TrombinoCommun.Cl_Bouton()
        Me.btn_fermer = New TrombinoCommun.Cl_Bouton()
        Me.pnl_classe.SuspendLayout()
        Me.pnl_format.SuspendLayout()
        Me.pnl_qualite.SuspendLayout()
        Me.pnl_nb_photos_par_eleve.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbl_titre
        '
        Me.lbl_titre.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_titre.BackColor = System.Drawing.Color.Transparent
        Me.lbl_titre.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_titre.Location = New System.Drawing.Point(100, 16)
        Me.lbl_titre.Name = "lbl_titre"
        Me.lbl_titre.Size = New System.Drawing.Size(195, 48)
        Me.lbl_titre.TabIndex = 12
        Me.lbl_titre.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'opt_format1
        '
        Me.opt_format1.Location = New System.Drawing.Point(11, 11)
        Me.opt_format1.Name = "opt_format1"
        Me.opt_format1.Size = New System.Drawing.Size(124, 16)
        Me.opt_format1.TabIndex = 13
        '
        'opt_format2
        '
        Me.opt_format2.Location = New System.Drawing.Point(11, 41)
        Me.opt_format2.Name = "opt_format2"
        Me.opt_format2.Size = New System.Drawing.Size(112, 16)
        Me.opt_format2.TabIndex = 14
        '
        'opt_format_perso
        '
        Me.opt_format_perso.Location = New System.Drawing.Point(11, 72)
        Me.opt_format_perso.Name = "opt_format_perso"
        Me.opt_format_perso.Size = New System.Drawing.Size(128, 16)
        Me.opt_format_perso.TabIndex = 15
        '
        'txt_format1
        '
        Me.txt_format1.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.txt_format1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txt_format1.Location = New System.Drawing.Point(139, 8)
        Me.txt_format1.Name = "txt_format1"
        Me.txt_format1.ReadOnly = True
        Me.txt_format1.Size = New System.Drawing.Size(183, 20)
        Me.txt_format1.TabIndex = 16
        '
        'txt_format2
        '
        Me.txt_format2.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.txt_format2.Location = New System.Drawing.Point(139, 39)
        Me.txt_format2.Name = "txt_format2"
        Me.txt_format2.ReadOnly = True
        Me.txt_format2.Size = New System.Drawing.Size(183, 20)
        Me.txt_format2.TabIndex = 17
        '
        'txt_format_perso
        '
        Me.txt_format_perso.Location = New System.Drawing.Point(35, 106)
        Me.txt_format_perso.Name = "txt_format_perso"
        Me.txt_format_perso.Size = New System.Drawing.Size(296, 20)
        Me.txt_format_perso.TabIndex = 27
        '
        'lbl_extension1
        '
        Me.lbl_extension1.Location = New System.Drawing.Point(323, 8)
        Me.lbl_extension1.Name = "lbl_extension1"
        Me.lbl_extension1.Size = New System.Drawing.Size(32, 24)
        Me.lbl_extension1.TabIndex = 24
        Me.lbl_extension1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_extension2
        '
        Me.lbl_extension2.Location = New System.Drawing.Point(323, 37)
        Me.lbl_extension2.Name = "lbl_extension2"
        Me.lbl_extension2.Size = New System.Drawing.Size(32, 24)
        Me.lbl_extension2.TabIndex = 25
        Me.lbl_extension2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_extension_perso
        '
        Me.lbl_extension_perso.Location = New System.Drawing.Point(323, 106)
        Me.lbl_extension_perso.Name = "lbl_extension_perso"
        Me.lbl_extension_perso.Size = New System.Drawing.Size(32, 24)
        Me.lbl_extension_perso.TabIndex = 26
        Me.lbl_extension_perso.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lst_champs
        '
        Me.lst_champs.Location = New System.Drawing.Point(139, 70)
        Me.lst_champs.Name = "lst_champs"
        Me.lst_champs.Size = New System.Drawing.Size(96, 21)
        Me.lst_champs.TabIndex = 18
        '
        'lbl_infos
        '
        Me.lbl_infos.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_infos.BackColor = System.Drawing.Color.Transparent
        Me.lbl_infos.Location = New System.Drawing.Point(21, 72)
        Me.lbl_infos.Name = "lbl_infos"
        Me.lbl_infos.Size = New System.Drawing.Size(343, 40)
        Me.lbl_infos.TabIndex = 29
        '
        'opt_pour_eleve
        '
        Me.opt_pour_eleve.Location = New System.Drawing.Point(11, 8)
        Me.opt_pour_eleve.Name = "opt_pour_eleve"
        Me.opt_pour_eleve.Size = New System.Drawing.Size(152, 16)
        Me.opt_pour_eleve.TabIndex = 30
        '
        'opt_pour_classe
        '
        Me.opt_pour_classe.Checked = True
        Me.opt_pour_classe.Location = New System.Drawing.Point(11, 36)
        Me.opt_pour_classe.Name = "opt_pour_classe"
        Me.opt_pour_classe.Size = New System.Drawing.Size(152, 16)
        Me.opt_pour_classe.TabIndex = 31
        Me.opt_pour_classe.TabStop = True
        '
        'opt_pour_tous
        '
        Me.opt_pour_tous.Location = New System.Drawing.Point(11, 64)
        Me.opt_pour_tous.Name = "opt_pour_tous"
        Me.opt_pour_tous.Size = New System.Drawing.Size(152, 16)
        Me.opt_pour_tous.TabIndex = 32
        '
        'pnl_classe
        '
        Me.pnl_classe.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnl_classe.BackColor = System.Drawing.Color.Transparent
        Me.pnl_classe.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_classe.Controls.Add(Me.coch_generer_ardoise)
        Me.pnl_classe.Controls.Add(Me.chk_inlcure_photo_classe)
        Me.pnl_classe.Controls.Add(Me.opt_pour_tous)
        Me.pnl_classe.Controls.Add(Me.opt_pour_classe)
        Me.pnl_classe.Controls.Add(Me.opt_pour_eleve)
        Me.pnl_classe.Controls.Add(Me.coch_sous_repertoire)
        Me.pnl_classe.Location = New System.Drawing.Point(8, 203)
        Me.pnl_classe.Name = "pnl_classe"
        Me.pnl_classe.Size = New System.Drawing.Size(372, 163)
        Me.pnl_classe.TabIndex = 34
        '
        'coch_generer_ardoise
        '
        Me.coch_generer_ardoise.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.coch_generer_ardoise.Enabled = False
        Me.coch_generer_ardoise.Location = New System.Drawing.Point(43, 112)
        Me.coch_generer_ardoise.Name = "coch_generer_ardoise"
        Me.coch_generer_ardoise.Size = New System.Drawing.Size(324, 16)
        Me.coch_generer_ardoise.TabIndex = 37
        '
        'chk_inlcure_photo_classe
        '
        Me.chk_inlcure_photo_classe.Checked = True
        Me.chk_inlcure_photo_classe.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_inlcure_photo_classe.Location = New System.Drawing.Point(11, 136)
        Me.chk_inlcure_photo_classe.Name = "chk_inlcure_photo_classe"
        Me.chk_inlcure_photo_classe.Size = New System.Drawing.Size(256, 16)
        Me.chk_inlcure_photo_classe.TabIndex = 36
        '
        'coch_sous_repertoire
        '
        Me.coch_sous_repertoire.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.coch_sous_repertoire.Checked = True
        Me.coch_sous_repertoire.CheckState = System.Windows.Forms.CheckState.Checked
        Me.coch_sous_repertoire.Enabled = False
        Me.coch_sous_repertoire.Location = New System.Drawing.Point(43, 88)
        Me.coch_sous_repertoire.Name = "coch_sous_repertoire"
        Me.coch_sous_repertoire.Size = New System.Drawing.Size(324, 16)
        Me.coch_sous_repertoire.TabIndex = 35
        '
        'pnl_format
        '
        Me.pnl_format.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnl_format.BackColor = System.Drawing.Color.Transparent
        Me.pnl_format.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_format.Controls.Add(Me.lbl_extension1)
        Me.pnl_format.Controls.Add(Me.opt_format2)
        Me.pnl_format.Controls.Add(Me.lbl_extension2)
        Me.pnl_format.Controls.Add(Me.lbl_extension_perso)
        Me.pnl_format.Controls.Add(Me.opt_format_perso)
        Me.pnl_format.Controls.Add(Me.lst_champs)
        Me.pnl_format.Controls.Add(Me.btn_inserer)
        Me.pnl_format.Controls.Add(Me.txt_format1)
        Me.pnl_format.Controls.Add(Me.txt_format2)
        Me.pnl_format.Controls.Add(Me.opt_format1)
        Me.pnl_format.Controls.Add(Me.txt_format_perso)
        Me.pnl_format.Location = New System.Drawing.Point(8, 372)
        Me.pnl_format.Name = "pnl_format"
        Me.pnl_format.Size = New System.Drawing.Size(372, 136)
        Me.pnl_format.TabIndex = 35
        '
        'pnl_qualite
        '
        Me.pnl_qualite.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnl_qualite.BackColor = System.Drawing.Color.Transparent
        Me.pnl_qualite.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_qualite.Controls.Add(Me.opt_qualite_maximale)
        Me.pnl_qualite.Controls.Add(Me.opt_qualite_reduite)
        Me.pnl_qualite.Controls.Add(Me.lbl_qualite)
        Me.pnl_qualite.Location = New System.Drawing.Point(8, 163)
        Me.pnl_qualite.Name = "pnl_qualite"
        Me.pnl_qualite.Size = New System.Drawing.Size(372, 34)
        Me.pnl_qualite.TabIndex = 36
        '
        'opt_qualite_maximale
        '
        Me.opt_qualite_maximale.Location = New System.Drawing.Point(267, 8)
        Me.opt_qualite_maximale.Name = "opt_qualite_maximale"
        Me.opt_qualite_maximale.Size = New System.Drawing.Size(90, 16)
        Me.opt_qualite_maximale.TabIndex = 32
        '
        'opt_qualite_reduite
        '
        Me.opt_qualite_reduite.Checked = True
        Me.opt_qualite_reduite.Location = New System.Drawing.Point(145, 8)
        Me.opt_qualite_reduite.Name = "opt_qualite_reduite"
        Me.opt_qualite_reduite.Size = New System.Drawing.Size(116, 16)
        Me.opt_qualite_reduite.TabIndex = 31
        Me.opt_qualite_reduite.TabStop = True
        '
        'lbl_qualite
        '
        Me.lbl_qualite.BackColor = System.Drawing.Color.Transparent
        Me.lbl_qualite.Location = New System.Drawing.Point(11, 8)
        Me.lbl_qualite.Name = "lbl_qualite"
        Me.lbl_qualite.Size = New System.Drawing.Size(109, 20)
        Me.lbl_qualite.TabIndex = 30
        '
        'pnl_nb_photos_par_eleve
        '
        Me.pnl_nb_photos_par_eleve.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnl_nb_photos_par_eleve.BackColor = System.Drawing.Color.Transparent
        Me.pnl_nb_photos_par_eleve.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_nb_photos_par_eleve.Controls.Add(Me.opt_plusieurs_photos_par_eleve)
        Me.pnl_nb_photos_par_eleve.Controls.Add(Me.opt_une_photo_par_eleve)
        Me.pnl_nb_photos_par_eleve.Controls.Add(Me.lbl_nb_photos_par_eleve)
        Me.pnl_nb_photos_par_eleve.Location = New System.Drawing.Point(8, 123)
        Me.pnl_nb_photos_par_eleve.Name = "pnl_nb_photos_par_eleve"
        Me.pnl_nb_photos_par_eleve.Size = New System.Drawing.Size(372, 34)
        Me.pnl_nb_photos_par_eleve.TabIndex = 37
        '
        'opt_plusieurs_photos_par_eleve
        '
        Me.opt_plusieurs_photos_par_eleve.Location = New System.Drawing.Point(267, 8)
        Me.opt_plusieurs_photos_par_eleve.Name = "opt_plusieurs_photos_par_eleve"
        Me.opt_plusieurs_photos_par_eleve.Size = New System.Drawing.Size(90, 16)
        Me.opt_plusieurs_photos_par_eleve.TabIndex = 32
        '
        'opt_une_photo_par_eleve
        '
        Me.opt_une_photo_par_eleve.Checked = True
        Me.opt_une_photo_par_eleve.Location = New System.Drawing.Point(145, 8)
        Me.opt_une_photo_par_eleve.Name = "opt_une_photo_par_eleve"
        Me.opt_une_photo_par_eleve.Size = New System.Drawing.Size(116, 16)
        Me.opt_une_photo_par_eleve.TabIndex = 31
        Me.opt_une_photo_par_eleve.TabStop = True
        '
        'lbl_nb_photos_par_eleve
        '
        Me.lbl_nb_photos_par_eleve.BackColor = System.Drawing.Color.Transparent
        Me.lbl_nb_photos_par_eleve.Location = New System.Drawing.Point(11, 8)
        Me.lbl_nb_photos_par_eleve.Name = "lbl_nb_photos_par_eleve"
        Me.lbl_nb_photos_par_eleve.Size = New System.Drawing.Size(109, 20)
        Me.lbl_nb_photos_par_eleve.TabIndex = 30
        '
        'btn_inserer
        '
        Me.btn_inserer.BackColor = System.Drawing.Color.Transparent
        Me.btn_inserer.ImageFond = Nothing
        Me.btn_inserer.Location = New System.Drawing.Point(247, 69)
        Me.btn_inserer.Name = "btn_inserer"
        Me.btn_inserer.Police = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_inserer.Size = New System.Drawing.Size(88, 24)
        Me.btn_inserer.TabIndex = 28
        Me.btn_inserer.Texte = ""
        '
        'btn_exporter
        '
        Me.btn_exporter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_exporter.BackColor = System.Drawing.Color.Transparent
        Me.btn_exporter.ImageFond = Nothing
        Me.btn_exporter.Location = New System.Drawing.Point(224, 522)
        Me.btn_exporter.Name = "btn_exporter"
        Me.btn_exporter.Police = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_exporter.Size = New System.Drawing.Size(108, 24)
        Me.btn_exporter.TabIndex = 23
        Me.btn_exporter.Texte = ""
        '
        'btn_fermer
        '
        Me.btn_fermer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_fermer.BackColor = System.Drawing.Color.Transparent
        Me.btn_fermer.ImageFond = Nothing
        Me.btn_fermer.Location = New System.Drawing.Point(64, 522)
        Me.btn_fermer.Name = "btn_fermer"
        Me.btn_fermer.Police = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_fermer.Size = New System.Drawing.Size(108, 24)
        Me.btn_fermer.TabIndex = 22
        Me.btn_fermer.Texte = ""
        '
        'Form_exporter_photos
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(390, 562)
        Me.Controls.Add(Me.pnl_nb_photos_par_eleve)
        Me.Controls.Add(Me.pnl_qualite)
        Me.Controls.Add(Me.pnl_format)
        Me.Controls.Add(Me.pnl_classe)
        Me.Controls.Add(Me.lbl_infos)
        Me.Controls.Add(Me.btn_exporter)
        Me.Controls.Add(Me.btn_fermer)
        Me.Controls.Add(Me.lbl_titre)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "Form_exporter_photos"
        Me.pnl_classe.ResumeLayout(False)
        Me.pnl_format.ResumeLayout(False)
        Me.pnl_format.PerformLayout()
        Me.pnl_qualite.ResumeLayout(False)
        Me.pnl_nb_photos_par_eleve.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
