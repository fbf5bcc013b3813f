Partial Class Form_principale
    Inherits TrombinoCommun.Form_principale

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_principale))
        Me.mnu_principal = New System.Windows.Forms.MainMenu(Me.components)
        Me.mnu_fichier = New System.Windows.Forms.MenuItem
        Me.mnu_fichier_ouvrir = New System.Windows.Forms.MenuItem
        Me.mnu_fichier_importer = New System.Windows.Forms.MenuItem
        Me.mnu_fichier_update = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.mnu_fichier_importer_trombino_photo = New System.Windows.Forms.MenuItem
        Me.mnu_fichier_nouvelle_base = New System.Windows.Forms.MenuItem
        Me.mnu_fichier_barre = New System.Windows.Forms.MenuItem
        Me.mnu_fichier_quitter = New System.Windows.Forms.MenuItem
        Me.mnu_eleve = New System.Windows.Forms.MenuItem
        Me.mnu_eleve_ajouter = New System.Windows.Forms.MenuItem
        Me.mnu_eleve_enregistrer = New System.Windows.Forms.MenuItem
        Me.mnu_eleve_modifier_classe = New System.Windows.Forms.MenuItem
        Me.mnu_eleve_supprimer = New System.Windows.Forms.MenuItem
        Me.mnu_eleve_rechercher = New System.Windows.Forms.MenuItem
        Me.mnu_eleve_barre = New System.Windows.Forms.MenuItem
        Me.mnu_eleve_etablissement = New System.Windows.Forms.MenuItem
        Me.mnu_eleve_exporter = New System.Windows.Forms.MenuItem
        Me.mnu_photos = New System.Windows.Forms.MenuItem
        Me.mnu_photos_supprimer = New System.Windows.Forms.MenuItem
        Me.mnu_photos_exporter = New System.Windows.Forms.MenuItem
        Me.mnu_aide = New System.Windows.Forms.MenuItem
        Me.mnu_aide_aide = New System.Windows.Forms.MenuItem
        Me.mnu_aide_a_propos_de = New System.Windows.Forms.MenuItem
        Me.mnu_transmettre_bdd = New System.Windows.Forms.MenuItem
        Me.pnl_menu_boutons = New System.Windows.Forms.Panel
        Me.img_listes = New System.Windows.Forms.PictureBox
        Me.img_configuration = New System.Windows.Forms.PictureBox
        Me.img_photos = New System.Windows.Forms.PictureBox
        Me.img_eleves = New System.Windows.Forms.PictureBox
        Me.pnl_configuration = New System.Windows.Forms.Panel
        Me.lbl_luminosite_clair = New System.Windows.Forms.Label
        Me.lbl_luminosite_normal = New System.Windows.Forms.Label
        Me.lbl_luminosite_fonce = New System.Windows.Forms.Label
        Me.lbl_luminosite = New System.Windows.Forms.Label
        Me.bar_luminosite = New System.Windows.Forms.TrackBar
        Me.lbl_tailles_polices = New System.Windows.Forms.Label
        Me.lst_tailles_polices = New System.Windows.Forms.NumericUpDown
        Me.lbl_police = New System.Windows.Forms.Label
        Me.lst_polices = New System.Windows.Forms.ComboBox
        Me.coch_ouvrir_auto = New System.Windows.Forms.CheckBox
        Me.lbl_mise_a_jour_disponible3 = New System.Windows.Forms.Label
        Me.btn_enregistrer = New TrombinoCommun.Cl_Bouton
        Me.btn_annuler = New TrombinoCommun.Cl_Bouton
        Me.coch_mise_a_jour_auto = New System.Windows.Forms.CheckBox
        Me.btn_parcourir_repertoire_travail = New TrombinoCommun.Cl_Bouton
        Me.txt_repertoire_travail = New System.Windows.Forms.TextBox
        Me.lbl_repertoire_travail = New System.Windows.Forms.Label
        Me.lbl_titre_configuration = New System.Windows.Forms.Label
        Me.coch_imprime_paysage = New System.Windows.Forms.CheckBox
        Me.pnl_listes = New System.Windows.Forms.Panel
        Me.pnl_liste_individuelle = New System.Windows.Forms.Panel
        Me.btn_liste_individuelle_afficher = New TrombinoCommun.Cl_Bouton
        Me.grp_liste_individuelle_tri = New System.Windows.Forms.GroupBox
        Me.opt_liste_individuelle_tri_nom = New System.Windows.Forms.RadioButton
        Me.opt_liste_individuelle_tri_numero = New System.Windows.Forms.RadioButton
        Me.lbl_liste_individuelle_tri = New System.Windows.Forms.Label
        Me.grp_liste_individuelle_critere2 = New System.Windows.Forms.GroupBox
        Me.lst_liste_individuelle_choix_eleves = New TrombinoCommun.CheckedComboBox
        Me.opt_liste_individuelle_choix_eleves = New System.Windows.Forms.RadioButton
        Me.lst_liste_individuelle_choix_classes = New TrombinoCommun.CheckedComboBox
        Me.lst_liste_individuelle_classes = New System.Windows.Forms.ComboBox
        Me.lst_liste_individuelle_eleves = New System.Windows.Forms.ComboBox
        Me.opt_liste_individuelle_choix_classes = New System.Windows.Forms.RadioButton
        Me.opt_liste_individuelle_classe = New System.Windows.Forms.RadioButton
        Me.opt_liste_individuelle_eleve = New System.Windows.Forms.RadioButton
        Me.grp_liste_individuelle_critere1 = New System.Windows.Forms.GroupBox
        Me.opt_liste_individuelle_informations = New System.Windows.Forms.RadioButton
        Me.opt_liste_individuelle_trimestriel = New System.Windows.Forms.RadioButton
        Me.opt_liste_individuelle_semestrielle = New System.Windows.Forms.RadioButton
        Me.lbl_liste_individuelle = New System.Windows.Forms.Label
        Me.lbl_mise_a_jour_disponible2 = New System.Windows.Forms.Label
        Me.lbl_liste_classe = New System.Windows.Forms.Label
        Me.pnl_liste_classe = New System.Windows.Forms.Panel
        Me.grp_liste_classe_critere2 = New System.Windows.Forms.GroupBox
        Me.lst_liste_classe_choix_classes = New TrombinoCommun.CheckedComboBox
        Me.opt_liste_classe_option_niveau = New System.Windows.Forms.RadioButton
        Me.lst_liste_classe_options = New System.Windows.Forms.ComboBox
        Me.opt_liste_classe_option = New System.Windows.Forms.RadioButton
        Me.lst_liste_classe_classes = New System.Windows.Forms.ComboBox
        Me.opt_liste_classe_choix = New System.Windows.Forms.RadioButton
        Me.opt_liste_classe_classe = New System.Windows.Forms.RadioButton
        Me.grp_liste_classe_critere1 = New System.Windows.Forms.GroupBox
        Me.chk_liste_simplifiee_sans_noms = New System.Windows.Forms.CheckBox
        Me.opt_liste_classe_pochettes = New System.Windows.Forms.RadioButton
        Me.opt_liste_classe_complet = New System.Windows.Forms.RadioButton
        Me.opt_liste_classe_simplifie = New System.Windows.Forms.RadioButton
        Me.btn_liste_classe_afficher = New TrombinoCommun.Cl_Bouton
        Me.grp_liste_classe_tri = New System.Windows.Forms.GroupBox
        Me.opt_liste_classe_tri_nom = New System.Windows.Forms.RadioButton
        Me.opt_liste_classe_tri_numero = New System.Windows.Forms.RadioButton
        Me.lbl_liste_classe_tri = New System.Windows.Forms.Label
        Me.lbl_liste_complete = New System.Windows.Forms.Label
        Me.pnl_liste_complete = New System.Windows.Forms.Panel
        Me.btn_liste_complete_afficher = New TrombinoCommun.Cl_Bouton
        Me.opt_liste_complete_tri_nom = New System.Windows.Forms.RadioButton
        Me.opt_liste_complete_tri_numero = New System.Windows.Forms.RadioButton
        Me.lbl_liste_complete_tri = New System.Windows.Forms.Label
        Me.lbl_titre_listes = New System.Windows.Forms.Label
        Me.pnl_eleves = New System.Windows.Forms.Panel
        Me.lst_classes = New System.Windows.Forms.ComboBox
        Me.lst_eleves = New System.Windows.Forms.ComboBox
        Me.lbl_mise_a_jour_disponible1 = New System.Windows.Forms.Label
        Me.btn_eleve_dernier = New TrombinoCommun.Cl_Bouton
        Me.btn_eleve_premier = New TrombinoCommun.Cl_Bouton
        Me.img_loupe = New System.Windows.Forms.PictureBox
        Me.img_photo_eleve = New System.Windows.Forms.PictureBox
        Me.grp_informations_personnelles = New System.Windows.Forms.GroupBox
        Me.txt_numero_photo = New System.Windows.Forms.TextBox
        Me.lbl_numero_photo = New System.Windows.Forms.Label
        Me.txt_lieu_naissance = New System.Windows.Forms.TextBox
        Me.txt_date_naissance = New System.Windows.Forms.TextBox
        Me.lbl_lieu_naissance = New System.Windows.Forms.Label
        Me.lbl_date_naissance = New System.Windows.Forms.Label
        Me.txt_prenom = New System.Windows.Forms.TextBox
        Me.txt_nom = New System.Windows.Forms.TextBox
        Me.lbl_prenom = New System.Windows.Forms.Label
        Me.lbl_nom = New System.Windows.Forms.Label
        Me.txt_numero = New System.Windows.Forms.TextBox
        Me.lbl_numero = New System.Windows.Forms.Label
        Me.btn_eleve_suivant = New TrombinoCommun.Cl_Bouton
        Me.btn_eleve_precedent = New TrombinoCommun.Cl_Bouton
        Me.lbl_classe = New System.Windows.Forms.Label
        Me.lbl_titre_eleves = New System.Windows.Forms.Label
        Me.pnl_eleves_detail = New System.Windows.Forms.Panel
        Me.grp_representant_legal = New System.Windows.Forms.GroupBox
        Me.lst_csp = New System.Windows.Forms.ComboBox
        Me.lbl_csp = New System.Windows.Forms.Label
        Me.txt_ville = New System.Windows.Forms.TextBox
        Me.txt_code_postal = New System.Windows.Forms.TextBox
        Me.lbl_ville = New System.Windows.Forms.Label
        Me.lbl_code_postal = New System.Windows.Forms.Label
        Me.txt_adresse2 = New System.Windows.Forms.TextBox
        Me.txt_adresse1 = New System.Windows.Forms.TextBox
        Me.lbl_adresse2 = New System.Windows.Forms.Label
        Me.lbl_adresse1 = New System.Windows.Forms.Label
        Me.txt_tel_travail = New System.Windows.Forms.TextBox
        Me.lbl_tel_travail = New System.Windows.Forms.Label
        Me.txt_tel_mobile = New System.Windows.Forms.TextBox
        Me.txt_tel_domicile = New System.Windows.Forms.TextBox
        Me.lbl_tel_mobile = New System.Windows.Forms.Label
        Me.lbl_tel_domicile = New System.Windows.Forms.Label
        Me.txt_prenom_representant_legal = New System.Windows.Forms.TextBox
        Me.txt_nom_representant_legal = New System.Windows.Forms.TextBox
        Me.lbl_prenom_representant_legal = New System.Windows.Forms.Label
        Me.lbl_nom_representant_legal = New System.Windows.Forms.Label
        Me.grp_informations_scolaires = New System.Windows.Forms.GroupBox
        Me.opt_fille = New System.Windows.Forms.RadioButton
        Me.opt_garcon = New System.Windows.Forms.RadioButton
        Me.lbl_sexe = New System.Windows.Forms.Label
        Me.lst_options2 = New System.Windows.Forms.ComboBox
        Me.lst_options1 = New System.Windows.Forms.ComboBox
        Me.lbl_option2 = New System.Windows.Forms.Label
        Me.lbl_option1 = New System.Windows.Forms.Label
        Me.txt_numero_ine = New System.Windows.Forms.TextBox
        Me.lbl_numero_ine = New System.Windows.Forms.Label
        Me.lst_regimes = New System.Windows.Forms.ComboBox
        Me.lst_langues_vivantes2 = New System.Windows.Forms.ComboBox
        Me.lst_langues_vivantes1 = New System.Windows.Forms.ComboBox
        Me.lbl_regime = New System.Windows.Forms.Label
        Me.lbl_langue_vivante2 = New System.Windows.Forms.Label
        Me.lbl_langue_vivante1 = New System.Windows.Forms.Label
        Me.coch_redouble = New System.Windows.Forms.CheckBox
        Me.txt_ville_origine = New System.Windows.Forms.TextBox
        Me.lbl_ville_origine = New System.Windows.Forms.Label
        Me.txt_etablissement_origine = New System.Windows.Forms.TextBox
        Me.lbl_etablissement_origine = New System.Windows.Forms.Label
        Me.txt_formation_origine = New System.Windows.Forms.TextBox
        Me.lbl_formation_origine = New System.Windows.Forms.Label
        Me.pnl_photos = New System.Windows.Forms.Panel
        Me.pnl_liste_photos = New System.Windows.Forms.Panel
        Me.btn_parcourir_photo = New TrombinoCommun.Cl_Bouton
        Me.txt_repertoire_photo = New System.Windows.Forms.TextBox
        Me.lbl_parcourir_photo = New System.Windows.Forms.Label
        Me.dlg_ouvrir = New System.Windows.Forms.OpenFileDialog
        Me.lbl_ouverture = New System.Windows.Forms.Label
        Me.dlg_parcourir_travail = New System.Windows.Forms.FolderBrowserDialog
        Me.dlg_parcourir_photo = New System.Windows.Forms.FolderBrowserDialog
        Me.dlg_importer = New System.Windows.Forms.OpenFileDialog
        Me.lbl_ouverture_liste = New System.Windows.Forms.Label
        Me.lbl_ouverture_liste2 = New System.Windows.Forms.Label
        Me.pnl_ouverture_liste = New System.Windows.Forms.Panel
        Me.hlp_aide = New System.Windows.Forms.HelpProvider
        Me.dlg_parcourir_importation = New System.Windows.Forms.FolderBrowserDialog
        Me.pnl_photo_classe = New System.Windows.Forms.Panel
        Me.btn_import_photos = New TrombinoCommun.Cl_Bouton
        Me.img_photo_classe = New System.Windows.Forms.PictureBox
        Me.lbl_titre_photo_classe = New System.Windows.Forms.Label
        Me.pnl_menu_boutons.SuspendLayout()
        CType(Me.img_listes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.img_configuration, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.img_photos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.img_eleves, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_configuration.SuspendLayout()
        CType(Me.bar_luminosite, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lst_tailles_polices, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_listes.SuspendLayout()
        Me.pnl_liste_individuelle.SuspendLayout()
        Me.grp_liste_individuelle_tri.SuspendLayout()
        Me.grp_liste_individuelle_critere2.SuspendLayout()
        Me.grp_liste_individuelle_critere1.SuspendLayout()
        Me.pnl_liste_classe.SuspendLayout()
        Me.grp_liste_classe_critere2.SuspendLayout()
        Me.grp_liste_classe_critere1.SuspendLayout()
        Me.grp_liste_classe_tri.SuspendLayout()
        Me.pnl_liste_complete.SuspendLayout()
        Me.pnl_eleves.SuspendLayout()
        CType(Me.img_loupe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.img_photo_eleve, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_informations_personnelles.SuspendLayout()
        Me.pnl_eleves_detail.SuspendLayout()
        Me.grp_representant_legal.SuspendLayout()
        Me.grp_informations_scolaires.SuspendLayout()
        Me.pnl_photos.SuspendLayout()
        Me.pnl_ouverture_liste.SuspendLayout()
        Me.pnl_photo_classe.SuspendLayout()
        CType(Me.img_photo_classe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'mnu_principal
        '
        Me.mnu_principal.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnu_fichier, Me.mnu_eleve, Me.mnu_photos, Me.mnu_aide})
        '
        'mnu_fichier
        '
        Me.mnu_fichier.Index = 0
        Me.mnu_fichier.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnu_fichier_ouvrir, Me.mnu_fichier_importer, Me.mnu_fichier_update, Me.MenuItem2, Me.mnu_fichier_importer_trombino_photo, Me.mnu_fichier_nouvelle_base, Me.mnu_fichier_barre, Me.mnu_fichier_quitter})
        Me.mnu_fichier.Text = ""
        '
        'mnu_fichier_ouvrir
        '
        Me.mnu_fichier_ouvrir.Index = 0
        Me.mnu_fichier_ouvrir.Shortcut = System.Windows.Forms.Shortcut.CtrlO
        Me.mnu_fichier_ouvrir.Text = ""
        '
        'mnu_fichier_importer
        '
        Me.mnu_fichier_importer.Index = 1
        Me.mnu_fichier_importer.Shortcut = System.Windows.Forms.Shortcut.CtrlI
        Me.mnu_fichier_importer.Text = ""
        '
        'mnu_fichier_update
        '
        Me.mnu_fichier_update.Index = 2
        Me.mnu_fichier_update.Text = ""
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 3
        Me.MenuItem2.Text = "-"
        '
        'mnu_fichier_importer_trombino_photo
        '
        Me.mnu_fichier_importer_trombino_photo.Index = 4
        Me.mnu_fichier_importer_trombino_photo.Text = ""
        '
        'mnu_fichier_nouvelle_base
        '
        Me.mnu_fichier_nouvelle_base.Index = 5
        Me.mnu_fichier_nouvelle_base.Text = ""
        '
        'mnu_fichier_barre
        '
        Me.mnu_fichier_barre.Index = 6
        Me.mnu_fichier_barre.Text = "-"
        '
        'mnu_fichier_quitter
        '
        Me.mnu_fichier_quitter.Index = 7
        Me.mnu_fichier_quitter.Text = ""
        '
        'mnu_eleve
        '
        Me.mnu_eleve.Enabled = False
        Me.mnu_eleve.Index = 1
        Me.mnu_eleve.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnu_eleve_ajouter, Me.mnu_eleve_enregistrer, Me.mnu_eleve_modifier_classe, Me.mnu_eleve_supprimer, Me.mnu_eleve_rechercher, Me.mnu_eleve_barre, Me.mnu_eleve_etablissement, Me.mnu_eleve_exporter})
        Me.mnu_eleve.Text = ""
        '
        'mnu_eleve_ajouter
        '
        Me.mnu_eleve_ajouter.Index = 0
        Me.mnu_eleve_ajouter.Text = ""
        '
        'mnu_eleve_enregistrer
        '
        Me.mnu_eleve_enregistrer.Index = 1
        Me.mnu_eleve_enregistrer.Shortcut = System.Windows.Forms.Shortcut.CtrlS
        Me.mnu_eleve_enregistrer.Text = ""
        '
        'mnu_eleve_modifier_classe
        '
        Me.mnu_eleve_modifier_classe.Index = 2
        Me.mnu_eleve_modifier_classe.Text = ""
        '
        'mnu_eleve_supprimer
        '
        Me.mnu_eleve_supprimer.Index = 3
        Me.mnu_eleve_supprimer.Text = ""
        '
        'mnu_eleve_rechercher
        '
        Me.mnu_eleve_rechercher.Index = 4
        Me.mnu_eleve_rechercher.Shortcut = System.Windows.Forms.Shortcut.CtrlF
        Me.mnu_eleve_rechercher.Text = ""
        '
        'mnu_eleve_barre
        '
        Me.mnu_eleve_barre.Index = 5
        Me.mnu_eleve_barre.Text = "-"
        '
        'mnu_eleve_etablissement
        '
        Me.mnu_eleve_etablissement.Index = 6
        Me.mnu_eleve_etablissement.Text = ""
        '
        'mnu_eleve_exporter
        '
        Me.mnu_eleve_exporter.Index = 7
        Me.mnu_eleve_exporter.Text = ""
        '
        'mnu_photos
        '
        Me.mnu_photos.Enabled = False
        Me.mnu_photos.Index = 2
        Me.mnu_photos.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnu_photos_supprimer, Me.mnu_photos_exporter})
        Me.mnu_photos.Text = ""
        '
        'mnu_photos_supprimer
        '
        Me.mnu_photos_supprimer.Index = 0
        Me.mnu_photos_supprimer.Text = ""
        '
        'mnu_photos_exporter
        '
        Me.mnu_photos_exporter.Index = 1
        Me.mnu_photos_exporter.Text = ""
        '
        'mnu_aide
        '
        Me.mnu_aide.Index = 3
        Me.mnu_aide.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnu_aide_aide, Me.mnu_aide_a_propos_de, Me.mnu_transmettre_bdd})
        Me.mnu_aide.Text = ""
        '
        'mnu_aide_aide
        '
        Me.mnu_aide_aide.Index = 0
        Me.mnu_aide_aide.Shortcut = System.Windows.Forms.Shortcut.F1
        Me.mnu_aide_aide.Text = ""
        '
        'mnu_aide_a_propos_de
        '
        Me.mnu_aide_a_propos_de.Index = 1
        Me.mnu_aide_a_propos_de.Text = ""
        '
        'mnu_transmettre_bdd
        '
        Me.mnu_transmettre_bdd.Index = 2
        Me.mnu_transmettre_bdd.Text = ""
        Me.mnu_transmettre_bdd.Visible = False
        '
        'pnl_menu_boutons
        '
        Me.pnl_menu_boutons.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.pnl_menu_boutons.BackColor = System.Drawing.Color.White
        Me.pnl_menu_boutons.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_menu_boutons.Controls.Add(Me.img_listes)
        Me.pnl_menu_boutons.Controls.Add(Me.img_configuration)
        Me.pnl_menu_boutons.Controls.Add(Me.img_photos)
        Me.pnl_menu_boutons.Controls.Add(Me.img_eleves)
        Me.pnl_menu_boutons.Location = New System.Drawing.Point(8, 8)
        Me.pnl_menu_boutons.Name = "pnl_menu_boutons"
        Me.pnl_menu_boutons.Size = New System.Drawing.Size(120, 622)
        Me.pnl_menu_boutons.TabIndex = 0
        '
        'img_listes
        '
        Me.img_listes.Location = New System.Drawing.Point(16, 296)
        Me.img_listes.Name = "img_listes"
        Me.img_listes.Size = New System.Drawing.Size(88, 96)
        Me.img_listes.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.img_listes.TabIndex = 3
        Me.img_listes.TabStop = False
        '
        'img_configuration
        '
        Me.img_configuration.Location = New System.Drawing.Point(16, 432)
        Me.img_configuration.Name = "img_configuration"
        Me.img_configuration.Size = New System.Drawing.Size(88, 96)
        Me.img_configuration.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.img_configuration.TabIndex = 2
        Me.img_configuration.TabStop = False
        '
        'img_photos
        '
        Me.img_photos.Location = New System.Drawing.Point(16, 160)
        Me.img_photos.Name = "img_photos"
        Me.img_photos.Size = New System.Drawing.Size(88, 96)
        Me.img_photos.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.img_photos.TabIndex = 1
        Me.img_photos.TabStop = False
        '
        'img_eleves
        '
        Me.img_eleves.Location = New System.Drawing.Point(16, 24)
        Me.img_eleves.Name = "img_eleves"
        Me.img_eleves.Size = New System.Drawing.Size(88, 96)
        Me.img_eleves.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.img_eleves.TabIndex = 0
        Me.img_eleves.TabStop = False
        '
        'pnl_configuration
        '
        Me.pnl_configuration.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.pnl_configuration.BackColor = System.Drawing.Color.Transparent
        Me.pnl_configuration.Controls.Add(Me.lbl_luminosite_clair)
        Me.pnl_configuration.Controls.Add(Me.lbl_luminosite_normal)
        Me.pnl_configuration.Controls.Add(Me.lbl_luminosite_fonce)
        Me.pnl_configuration.Controls.Add(Me.lbl_luminosite)
        Me.pnl_configuration.Controls.Add(Me.bar_luminosite)
        Me.pnl_configuration.Controls.Add(Me.lbl_tailles_polices)
        Me.pnl_configuration.Controls.Add(Me.lst_tailles_polices)
        Me.pnl_configuration.Controls.Add(Me.lbl_police)
        Me.pnl_configuration.Controls.Add(Me.lst_polices)
        Me.pnl_configuration.Controls.Add(Me.coch_ouvrir_auto)
        Me.pnl_configuration.Controls.Add(Me.lbl_mise_a_jour_disponible3)
        Me.pnl_configuration.Controls.Add(Me.btn_enregistrer)
        Me.pnl_configuration.Controls.Add(Me.btn_annuler)
        Me.pnl_configuration.Controls.Add(Me.coch_mise_a_jour_auto)
        Me.pnl_configuration.Controls.Add(Me.btn_parcourir_repertoire_travail)
        Me.pnl_configuration.Controls.Add(Me.txt_repertoire_travail)
        Me.pnl_configuration.Controls.Add(Me.lbl_repertoire_travail)
        Me.pnl_configuration.Controls.Add(Me.lbl_titre_configuration)
        Me.pnl_configuration.Controls.Add(Me.coch_imprime_paysage)
        Me.pnl_configuration.Location = New System.Drawing.Point(204, 8)
        Me.pnl_configuration.Name = "pnl_configuration"
        Me.pnl_configuration.Size = New System.Drawing.Size(680, 592)
        Me.pnl_configuration.TabIndex = 1
        '
        'lbl_luminosite_clair
        '
        Me.lbl_luminosite_clair.AutoSize = True
        Me.lbl_luminosite_clair.Location = New System.Drawing.Point(625, 367)
        Me.lbl_luminosite_clair.Name = "lbl_luminosite_clair"
        Me.lbl_luminosite_clair.Size = New System.Drawing.Size(0, 13)
        Me.lbl_luminosite_clair.TabIndex = 25
        '
        'lbl_luminosite_normal
        '
        Me.lbl_luminosite_normal.AutoSize = True
        Me.lbl_luminosite_normal.Location = New System.Drawing.Point(460, 366)
        Me.lbl_luminosite_normal.Name = "lbl_luminosite_normal"
        Me.lbl_luminosite_normal.Size = New System.Drawing.Size(0, 13)
        Me.lbl_luminosite_normal.TabIndex = 24
        '
        'lbl_luminosite_fonce
        '
        Me.lbl_luminosite_fonce.AutoSize = True
        Me.lbl_luminosite_fonce.Location = New System.Drawing.Point(279, 367)
        Me.lbl_luminosite_fonce.Name = "lbl_luminosite_fonce"
        Me.lbl_luminosite_fonce.Size = New System.Drawing.Size(0, 13)
        Me.lbl_luminosite_fonce.TabIndex = 23
        '
        'lbl_luminosite
        '
        Me.lbl_luminosite.AutoSize = True
        Me.lbl_luminosite.Location = New System.Drawing.Point(61, 336)
        Me.lbl_luminosite.Name = "lbl_luminosite"
        Me.lbl_luminosite.Size = New System.Drawing.Size(0, 13)
        Me.lbl_luminosite.TabIndex = 22
        '
        'bar_luminosite
        '
        Me.bar_luminosite.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bar_luminosite.LargeChange = 2
        Me.bar_luminosite.Location = New System.Drawing.Point(280, 322)
        Me.bar_luminosite.Minimum = -10
        Me.bar_luminosite.Name = "bar_luminosite"
        Me.bar_luminosite.Size = New System.Drawing.Size(381, 45)
        Me.bar_luminosite.TabIndex = 21
        '
        'lbl_tailles_polices
        '
        Me.lbl_tailles_polices.AutoSize = True
        Me.lbl_tailles_polices.Location = New System.Drawing.Point(61, 250)
        Me.lbl_tailles_polices.Name = "lbl_tailles_polices"
        Me.lbl_tailles_polices.Size = New System.Drawing.Size(0, 13)
        Me.lbl_tailles_polices.TabIndex = 20
        '
        'lst_tailles_polices
        '
        Me.lst_tailles_polices.Location = New System.Drawing.Point(412, 247)
        Me.lst_tailles_polices.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.lst_tailles_polices.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.lst_tailles_polices.Name = "lst_tailles_polices"
        Me.lst_tailles_polices.Size = New System.Drawing.Size(54, 20)
        Me.lst_tailles_polices.TabIndex = 19
        Me.lst_tailles_polices.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lbl_police
        '
        Me.lbl_police.AutoSize = True
        Me.lbl_police.Location = New System.Drawing.Point(61, 178)
        Me.lbl_police.Name = "lbl_police"
        Me.lbl_police.Size = New System.Drawing.Size(0, 13)
        Me.lbl_police.TabIndex = 18
        '
        'lst_polices
        '
        Me.lst_polices.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lst_polices.FormattingEnabled = True
        Me.lst_polices.Location = New System.Drawing.Point(412, 175)
        Me.lst_polices.MaxDropDownItems = 24
        Me.lst_polices.Name = "lst_polices"
        Me.lst_polices.Size = New System.Drawing.Size(179, 21)
        Me.lst_polices.TabIndex = 17
        '
        'coch_ouvrir_auto
        '
        Me.coch_ouvrir_auto.Location = New System.Drawing.Point(64, 118)
        Me.coch_ouvrir_auto.Name = "coch_ouvrir_auto"
        Me.coch_ouvrir_auto.Size = New System.Drawing.Size(558, 16)
        Me.coch_ouvrir_auto.TabIndex = 16
        '
        'lbl_mise_a_jour_disponible3
        '
        Me.lbl_mise_a_jour_disponible3.BackColor = System.Drawing.SystemColors.Info
        Me.lbl_mise_a_jour_disponible3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_mise_a_jour_disponible3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbl_mise_a_jour_disponible3.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_mise_a_jour_disponible3.Location = New System.Drawing.Point(560, 8)
        Me.lbl_mise_a_jour_disponible3.Name = "lbl_mise_a_jour_disponible3"
        Me.lbl_mise_a_jour_disponible3.Size = New System.Drawing.Size(120, 36)
        Me.lbl_mise_a_jour_disponible3.TabIndex = 15
        Me.lbl_mise_a_jour_disponible3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btn_enregistrer
        '
        Me.btn_enregistrer.Location = New System.Drawing.Point(416, 508)
        Me.btn_enregistrer.Name = "btn_enregistrer"
        Me.btn_enregistrer.Size = New System.Drawing.Size(104, 24)
        Me.btn_enregistrer.TabIndex = 6
        '
        'btn_annuler
        '
        Me.btn_annuler.Location = New System.Drawing.Point(168, 508)
        Me.btn_annuler.Name = "btn_annuler"
        Me.btn_annuler.Size = New System.Drawing.Size(104, 24)
        Me.btn_annuler.TabIndex = 5
        '
        'coch_mise_a_jour_auto
        '
        Me.coch_mise_a_jour_auto.Location = New System.Drawing.Point(64, 461)
        Me.coch_mise_a_jour_auto.Name = "coch_mise_a_jour_auto"
        Me.coch_mise_a_jour_auto.Size = New System.Drawing.Size(504, 16)
        Me.coch_mise_a_jour_auto.TabIndex = 4
        '
        'btn_parcourir_repertoire_travail
        '
        Me.btn_parcourir_repertoire_travail.Location = New System.Drawing.Point(504, 88)
        Me.btn_parcourir_repertoire_travail.Name = "btn_parcourir_repertoire_travail"
        Me.btn_parcourir_repertoire_travail.Size = New System.Drawing.Size(104, 24)
        Me.btn_parcourir_repertoire_travail.TabIndex = 3
        Me.btn_parcourir_repertoire_travail.Visible = False
        '
        'txt_repertoire_travail
        '
        Me.txt_repertoire_travail.Location = New System.Drawing.Point(200, 88)
        Me.txt_repertoire_travail.Name = "txt_repertoire_travail"
        Me.txt_repertoire_travail.Size = New System.Drawing.Size(256, 20)
        Me.txt_repertoire_travail.TabIndex = 2
        Me.txt_repertoire_travail.Visible = False
        '
        'lbl_repertoire_travail
        '
        Me.lbl_repertoire_travail.Location = New System.Drawing.Point(64, 91)
        Me.lbl_repertoire_travail.Name = "lbl_repertoire_travail"
        Me.lbl_repertoire_travail.Size = New System.Drawing.Size(112, 16)
        Me.lbl_repertoire_travail.TabIndex = 1
        Me.lbl_repertoire_travail.Visible = False
        '
        'lbl_titre_configuration
        '
        Me.lbl_titre_configuration.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_titre_configuration.Location = New System.Drawing.Point(168, 8)
        Me.lbl_titre_configuration.Name = "lbl_titre_configuration"
        Me.lbl_titre_configuration.Size = New System.Drawing.Size(336, 24)
        Me.lbl_titre_configuration.TabIndex = 0
        Me.lbl_titre_configuration.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'coch_imprime_paysage
        '
        Me.coch_imprime_paysage.AutoSize = True
        Me.coch_imprime_paysage.Location = New System.Drawing.Point(64, 414)
        Me.coch_imprime_paysage.Name = "coch_imprime_paysage"
        Me.coch_imprime_paysage.Size = New System.Drawing.Size(62, 17)
        Me.coch_imprime_paysage.TabIndex = 0
        Me.coch_imprime_paysage.Text = "mode P"
        Me.coch_imprime_paysage.UseVisualStyleBackColor = True
        '
        'pnl_listes
        '
        Me.pnl_listes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnl_listes.BackColor = System.Drawing.Color.Transparent
        Me.pnl_listes.Controls.Add(Me.lbl_liste_individuelle)
        Me.pnl_listes.Controls.Add(Me.pnl_liste_individuelle)
        Me.pnl_listes.Controls.Add(Me.lbl_mise_a_jour_disponible2)
        Me.pnl_listes.Controls.Add(Me.lbl_liste_classe)
        Me.pnl_listes.Controls.Add(Me.pnl_liste_classe)
        Me.pnl_listes.Controls.Add(Me.lbl_liste_complete)
        Me.pnl_listes.Controls.Add(Me.pnl_liste_complete)
        Me.pnl_listes.Controls.Add(Me.lbl_titre_listes)
        Me.pnl_listes.Location = New System.Drawing.Point(136, 8)
        Me.pnl_listes.Name = "pnl_listes"
        Me.pnl_listes.Size = New System.Drawing.Size(816, 622)
        Me.pnl_listes.TabIndex = 2
        '
        'pnl_liste_individuelle
        '
        Me.pnl_liste_individuelle.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.pnl_liste_individuelle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_liste_individuelle.Controls.Add(Me.btn_liste_individuelle_afficher)
        Me.pnl_liste_individuelle.Controls.Add(Me.grp_liste_individuelle_tri)
        Me.pnl_liste_individuelle.Controls.Add(Me.grp_liste_individuelle_critere2)
        Me.pnl_liste_individuelle.Controls.Add(Me.grp_liste_individuelle_critere1)
        Me.pnl_liste_individuelle.Location = New System.Drawing.Point(76, 56)
        Me.pnl_liste_individuelle.Name = "pnl_liste_individuelle"
        Me.pnl_liste_individuelle.Size = New System.Drawing.Size(664, 208)
        Me.pnl_liste_individuelle.TabIndex = 8
        '
        'btn_liste_individuelle_afficher
        '
        Me.btn_liste_individuelle_afficher.Location = New System.Drawing.Point(272, 176)
        Me.btn_liste_individuelle_afficher.Name = "btn_liste_individuelle_afficher"
        Me.btn_liste_individuelle_afficher.Size = New System.Drawing.Size(112, 24)
        Me.btn_liste_individuelle_afficher.TabIndex = 8
        '
        'grp_liste_individuelle_tri
        '
        Me.grp_liste_individuelle_tri.Controls.Add(Me.opt_liste_individuelle_tri_nom)
        Me.grp_liste_individuelle_tri.Controls.Add(Me.opt_liste_individuelle_tri_numero)
        Me.grp_liste_individuelle_tri.Controls.Add(Me.lbl_liste_individuelle_tri)
        Me.grp_liste_individuelle_tri.Location = New System.Drawing.Point(16, 128)
        Me.grp_liste_individuelle_tri.Name = "grp_liste_individuelle_tri"
        Me.grp_liste_individuelle_tri.Size = New System.Drawing.Size(632, 40)
        Me.grp_liste_individuelle_tri.TabIndex = 2
        Me.grp_liste_individuelle_tri.TabStop = False
        '
        'opt_liste_individuelle_tri_nom
        '
        Me.opt_liste_individuelle_tri_nom.Location = New System.Drawing.Point(392, 16)
        Me.opt_liste_individuelle_tri_nom.Name = "opt_liste_individuelle_tri_nom"
        Me.opt_liste_individuelle_tri_nom.Size = New System.Drawing.Size(225, 16)
        Me.opt_liste_individuelle_tri_nom.TabIndex = 9
        '
        'opt_liste_individuelle_tri_numero
        '
        Me.opt_liste_individuelle_tri_numero.Location = New System.Drawing.Point(232, 16)
        Me.opt_liste_individuelle_tri_numero.Name = "opt_liste_individuelle_tri_numero"
        Me.opt_liste_individuelle_tri_numero.Size = New System.Drawing.Size(140, 16)
        Me.opt_liste_individuelle_tri_numero.TabIndex = 8
        '
        'lbl_liste_individuelle_tri
        '
        Me.lbl_liste_individuelle_tri.Location = New System.Drawing.Point(72, 15)
        Me.lbl_liste_individuelle_tri.Name = "lbl_liste_individuelle_tri"
        Me.lbl_liste_individuelle_tri.Size = New System.Drawing.Size(140, 16)
        Me.lbl_liste_individuelle_tri.TabIndex = 7
        '
        'grp_liste_individuelle_critere2
        '
        Me.grp_liste_individuelle_critere2.Controls.Add(Me.lst_liste_individuelle_choix_eleves)
        Me.grp_liste_individuelle_critere2.Controls.Add(Me.opt_liste_individuelle_choix_eleves)
        Me.grp_liste_individuelle_critere2.Controls.Add(Me.lst_liste_individuelle_choix_classes)
        Me.grp_liste_individuelle_critere2.Controls.Add(Me.lst_liste_individuelle_classes)
        Me.grp_liste_individuelle_critere2.Controls.Add(Me.lst_liste_individuelle_eleves)
        Me.grp_liste_individuelle_critere2.Controls.Add(Me.opt_liste_individuelle_choix_classes)
        Me.grp_liste_individuelle_critere2.Controls.Add(Me.opt_liste_individuelle_classe)
        Me.grp_liste_individuelle_critere2.Controls.Add(Me.opt_liste_individuelle_eleve)
        Me.grp_liste_individuelle_critere2.Location = New System.Drawing.Point(16, 56)
        Me.grp_liste_individuelle_critere2.Name = "grp_liste_individuelle_critere2"
        Me.grp_liste_individuelle_critere2.Size = New System.Drawing.Size(632, 64)
        Me.grp_liste_individuelle_critere2.TabIndex = 1
        Me.grp_liste_individuelle_critere2.TabStop = False
        '
        'lst_liste_individuelle_choix_eleves
        '
        Me.lst_liste_individuelle_choix_eleves.CheckOnClick = True
        Me.lst_liste_individuelle_choix_eleves.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.lst_liste_individuelle_choix_eleves.DropDownHeight = 1
        Me.lst_liste_individuelle_choix_eleves.FormattingEnabled = True
        Me.lst_liste_individuelle_choix_eleves.IntegralHeight = False
        Me.lst_liste_individuelle_choix_eleves.Location = New System.Drawing.Point(120, 32)
        Me.lst_liste_individuelle_choix_eleves.MaxDropDownItems = 16
        Me.lst_liste_individuelle_choix_eleves.Name = "lst_liste_individuelle_choix_eleves"
        Me.lst_liste_individuelle_choix_eleves.Size = New System.Drawing.Size(376, 21)
        Me.lst_liste_individuelle_choix_eleves.TabIndex = 7
        Me.lst_liste_individuelle_choix_eleves.ValueSeparator = ", "
        '
        'opt_liste_individuelle_choix_eleves
        '
        Me.opt_liste_individuelle_choix_eleves.Location = New System.Drawing.Point(159, 13)
        Me.opt_liste_individuelle_choix_eleves.Name = "opt_liste_individuelle_choix_eleves"
        Me.opt_liste_individuelle_choix_eleves.Size = New System.Drawing.Size(152, 16)
        Me.opt_liste_individuelle_choix_eleves.TabIndex = 6
        '
        'lst_liste_individuelle_choix_classes
        '
        Me.lst_liste_individuelle_choix_classes.CheckOnClick = True
        Me.lst_liste_individuelle_choix_classes.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.lst_liste_individuelle_choix_classes.DropDownHeight = 1
        Me.lst_liste_individuelle_choix_classes.FormattingEnabled = True
        Me.lst_liste_individuelle_choix_classes.IntegralHeight = False
        Me.lst_liste_individuelle_choix_classes.Location = New System.Drawing.Point(120, 32)
        Me.lst_liste_individuelle_choix_classes.MaxDropDownItems = 16
        Me.lst_liste_individuelle_choix_classes.Name = "lst_liste_individuelle_choix_classes"
        Me.lst_liste_individuelle_choix_classes.Size = New System.Drawing.Size(376, 21)
        Me.lst_liste_individuelle_choix_classes.TabIndex = 5
        Me.lst_liste_individuelle_choix_classes.ValueSeparator = ", "
        '
        'lst_liste_individuelle_classes
        '
        Me.lst_liste_individuelle_classes.Location = New System.Drawing.Point(120, 32)
        Me.lst_liste_individuelle_classes.MaxDropDownItems = 16
        Me.lst_liste_individuelle_classes.Name = "lst_liste_individuelle_classes"
        Me.lst_liste_individuelle_classes.Size = New System.Drawing.Size(376, 21)
        Me.lst_liste_individuelle_classes.TabIndex = 4
        '
        'lst_liste_individuelle_eleves
        '
        Me.lst_liste_individuelle_eleves.Location = New System.Drawing.Point(120, 32)
        Me.lst_liste_individuelle_eleves.MaxDropDownItems = 16
        Me.lst_liste_individuelle_eleves.Name = "lst_liste_individuelle_eleves"
        Me.lst_liste_individuelle_eleves.Size = New System.Drawing.Size(376, 21)
        Me.lst_liste_individuelle_eleves.TabIndex = 3
        '
        'opt_liste_individuelle_choix_classes
        '
        Me.opt_liste_individuelle_choix_classes.Location = New System.Drawing.Point(467, 13)
        Me.opt_liste_individuelle_choix_classes.Name = "opt_liste_individuelle_choix_classes"
        Me.opt_liste_individuelle_choix_classes.Size = New System.Drawing.Size(156, 16)
        Me.opt_liste_individuelle_choix_classes.TabIndex = 2
        '
        'opt_liste_individuelle_classe
        '
        Me.opt_liste_individuelle_classe.Location = New System.Drawing.Point(328, 13)
        Me.opt_liste_individuelle_classe.Name = "opt_liste_individuelle_classe"
        Me.opt_liste_individuelle_classe.Size = New System.Drawing.Size(104, 16)
        Me.opt_liste_individuelle_classe.TabIndex = 1
        '
        'opt_liste_individuelle_eleve
        '
        Me.opt_liste_individuelle_eleve.Location = New System.Drawing.Point(41, 13)
        Me.opt_liste_individuelle_eleve.Name = "opt_liste_individuelle_eleve"
        Me.opt_liste_individuelle_eleve.Size = New System.Drawing.Size(104, 16)
        Me.opt_liste_individuelle_eleve.TabIndex = 0
        '
        'grp_liste_individuelle_critere1
        '
        Me.grp_liste_individuelle_critere1.Controls.Add(Me.opt_liste_individuelle_informations)
        Me.grp_liste_individuelle_critere1.Controls.Add(Me.opt_liste_individuelle_trimestriel)
        Me.grp_liste_individuelle_critere1.Controls.Add(Me.opt_liste_individuelle_semestrielle)
        Me.grp_liste_individuelle_critere1.Location = New System.Drawing.Point(16, 8)
        Me.grp_liste_individuelle_critere1.Name = "grp_liste_individuelle_critere1"
        Me.grp_liste_individuelle_critere1.Size = New System.Drawing.Size(632, 40)
        Me.grp_liste_individuelle_critere1.TabIndex = 0
        Me.grp_liste_individuelle_critere1.TabStop = False
        '
        'opt_liste_individuelle_informations
        '
        Me.opt_liste_individuelle_informations.Location = New System.Drawing.Point(72, 16)
        Me.opt_liste_individuelle_informations.Name = "opt_liste_individuelle_informations"
        Me.opt_liste_individuelle_informations.Size = New System.Drawing.Size(104, 16)
        Me.opt_liste_individuelle_informations.TabIndex = 0
        '
        'opt_liste_individuelle_trimestriel
        '
        Me.opt_liste_individuelle_trimestriel.Location = New System.Drawing.Point(448, 16)
        Me.opt_liste_individuelle_trimestriel.Name = "opt_liste_individuelle_trimestriel"
        Me.opt_liste_individuelle_trimestriel.Size = New System.Drawing.Size(88, 16)
        Me.opt_liste_individuelle_trimestriel.TabIndex = 2
        '
        'opt_liste_individuelle_semestrielle
        '
        Me.opt_liste_individuelle_semestrielle.Location = New System.Drawing.Point(256, 16)
        Me.opt_liste_individuelle_semestrielle.Name = "opt_liste_individuelle_semestrielle"
        Me.opt_liste_individuelle_semestrielle.Size = New System.Drawing.Size(88, 16)
        Me.opt_liste_individuelle_semestrielle.TabIndex = 1
        '
        'lbl_liste_individuelle
        '
        Me.lbl_liste_individuelle.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lbl_liste_individuelle.Location = New System.Drawing.Point(92, 48)
        Me.lbl_liste_individuelle.Name = "lbl_liste_individuelle"
        Me.lbl_liste_individuelle.Size = New System.Drawing.Size(96, 16)
        Me.lbl_liste_individuelle.TabIndex = 9
        '
        'lbl_mise_a_jour_disponible2
        '
        Me.lbl_mise_a_jour_disponible2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_mise_a_jour_disponible2.BackColor = System.Drawing.SystemColors.Info
        Me.lbl_mise_a_jour_disponible2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_mise_a_jour_disponible2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbl_mise_a_jour_disponible2.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_mise_a_jour_disponible2.Location = New System.Drawing.Point(696, 8)
        Me.lbl_mise_a_jour_disponible2.Name = "lbl_mise_a_jour_disponible2"
        Me.lbl_mise_a_jour_disponible2.Size = New System.Drawing.Size(120, 36)
        Me.lbl_mise_a_jour_disponible2.TabIndex = 15
        Me.lbl_mise_a_jour_disponible2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_liste_classe
        '
        Me.lbl_liste_classe.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lbl_liste_classe.Location = New System.Drawing.Point(92, 280)
        Me.lbl_liste_classe.Name = "lbl_liste_classe"
        Me.lbl_liste_classe.Size = New System.Drawing.Size(88, 16)
        Me.lbl_liste_classe.TabIndex = 10
        '
        'pnl_liste_classe
        '
        Me.pnl_liste_classe.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pnl_liste_classe.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_liste_classe.Controls.Add(Me.grp_liste_classe_critere2)
        Me.pnl_liste_classe.Controls.Add(Me.grp_liste_classe_critere1)
        Me.pnl_liste_classe.Controls.Add(Me.btn_liste_classe_afficher)
        Me.pnl_liste_classe.Controls.Add(Me.grp_liste_classe_tri)
        Me.pnl_liste_classe.Location = New System.Drawing.Point(76, 288)
        Me.pnl_liste_classe.Name = "pnl_liste_classe"
        Me.pnl_liste_classe.Size = New System.Drawing.Size(664, 244)
        Me.pnl_liste_classe.TabIndex = 7
        '
        'grp_liste_classe_critere2
        '
        Me.grp_liste_classe_critere2.Controls.Add(Me.lst_liste_classe_choix_classes)
        Me.grp_liste_classe_critere2.Controls.Add(Me.opt_liste_classe_option_niveau)
        Me.grp_liste_classe_critere2.Controls.Add(Me.lst_liste_classe_options)
        Me.grp_liste_classe_critere2.Controls.Add(Me.opt_liste_classe_option)
        Me.grp_liste_classe_critere2.Controls.Add(Me.lst_liste_classe_classes)
        Me.grp_liste_classe_critere2.Controls.Add(Me.opt_liste_classe_choix)
        Me.grp_liste_classe_critere2.Controls.Add(Me.opt_liste_classe_classe)
        Me.grp_liste_classe_critere2.Location = New System.Drawing.Point(16, 82)
        Me.grp_liste_classe_critere2.Name = "grp_liste_classe_critere2"
        Me.grp_liste_classe_critere2.Size = New System.Drawing.Size(632, 64)
        Me.grp_liste_classe_critere2.TabIndex = 12
        Me.grp_liste_classe_critere2.TabStop = False
        '
        'lst_liste_classe_choix_classes
        '
        Me.lst_liste_classe_choix_classes.CheckOnClick = True
        Me.lst_liste_classe_choix_classes.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.lst_liste_classe_choix_classes.DropDownHeight = 1
        Me.lst_liste_classe_choix_classes.FormattingEnabled = True
        Me.lst_liste_classe_choix_classes.IntegralHeight = False
        Me.lst_liste_classe_choix_classes.Location = New System.Drawing.Point(128, 32)
        Me.lst_liste_classe_choix_classes.MaxDropDownItems = 16
        Me.lst_liste_classe_choix_classes.Name = "lst_liste_classe_choix_classes"
        Me.lst_liste_classe_choix_classes.Size = New System.Drawing.Size(367, 21)
        Me.lst_liste_classe_choix_classes.TabIndex = 11
        Me.lst_liste_classe_choix_classes.ValueSeparator = ", "
        '
        'opt_liste_classe_option_niveau
        '
        Me.opt_liste_classe_option_niveau.Location = New System.Drawing.Point(294, 11)
        Me.opt_liste_classe_option_niveau.Name = "opt_liste_classe_option_niveau"
        Me.opt_liste_classe_option_niveau.Size = New System.Drawing.Size(172, 16)
        Me.opt_liste_classe_option_niveau.TabIndex = 10
        '
        'lst_liste_classe_options
        '
        Me.lst_liste_classe_options.Location = New System.Drawing.Point(128, 32)
        Me.lst_liste_classe_options.MaxDropDownItems = 16
        Me.lst_liste_classe_options.Name = "lst_liste_classe_options"
        Me.lst_liste_classe_options.Size = New System.Drawing.Size(368, 21)
        Me.lst_liste_classe_options.TabIndex = 9
        Me.lst_liste_classe_options.Visible = False
        '
        'opt_liste_classe_option
        '
        Me.opt_liste_classe_option.Location = New System.Drawing.Point(175, 11)
        Me.opt_liste_classe_option.Name = "opt_liste_classe_option"
        Me.opt_liste_classe_option.Size = New System.Drawing.Size(104, 16)
        Me.opt_liste_classe_option.TabIndex = 8
        '
        'lst_liste_classe_classes
        '
        Me.lst_liste_classe_classes.Location = New System.Drawing.Point(128, 32)
        Me.lst_liste_classe_classes.MaxDropDownItems = 16
        Me.lst_liste_classe_classes.Name = "lst_liste_classe_classes"
        Me.lst_liste_classe_classes.Size = New System.Drawing.Size(368, 21)
        Me.lst_liste_classe_classes.TabIndex = 7
        '
        'opt_liste_classe_choix
        '
        Me.opt_liste_classe_choix.Location = New System.Drawing.Point(472, 11)
        Me.opt_liste_classe_choix.Name = "opt_liste_classe_choix"
        Me.opt_liste_classe_choix.Size = New System.Drawing.Size(144, 16)
        Me.opt_liste_classe_choix.TabIndex = 6
        '
        'opt_liste_classe_classe
        '
        Me.opt_liste_classe_classe.Location = New System.Drawing.Point(54, 11)
        Me.opt_liste_classe_classe.Name = "opt_liste_classe_classe"
        Me.opt_liste_classe_classe.Size = New System.Drawing.Size(104, 16)
        Me.opt_liste_classe_classe.TabIndex = 5
        '
        'grp_liste_classe_critere1
        '
        Me.grp_liste_classe_critere1.Controls.Add(Me.chk_liste_simplifiee_sans_noms)
        Me.grp_liste_classe_critere1.Controls.Add(Me.opt_liste_classe_pochettes)
        Me.grp_liste_classe_critere1.Controls.Add(Me.opt_liste_classe_complet)
        Me.grp_liste_classe_critere1.Controls.Add(Me.opt_liste_classe_simplifie)
        Me.grp_liste_classe_critere1.Location = New System.Drawing.Point(16, 8)
        Me.grp_liste_classe_critere1.Name = "grp_liste_classe_critere1"
        Me.grp_liste_classe_critere1.Size = New System.Drawing.Size(632, 66)
        Me.grp_liste_classe_critere1.TabIndex = 11
        Me.grp_liste_classe_critere1.TabStop = False
        '
        'chk_liste_simplifiee_sans_noms
        '
        Me.chk_liste_simplifiee_sans_noms.AutoSize = True
        Me.chk_liste_simplifiee_sans_noms.Location = New System.Drawing.Point(91, 38)
        Me.chk_liste_simplifiee_sans_noms.Name = "chk_liste_simplifiee_sans_noms"
        Me.chk_liste_simplifiee_sans_noms.Size = New System.Drawing.Size(15, 14)
        Me.chk_liste_simplifiee_sans_noms.TabIndex = 3
        Me.chk_liste_simplifiee_sans_noms.UseVisualStyleBackColor = True
        '
        'opt_liste_classe_pochettes
        '
        Me.opt_liste_classe_pochettes.Location = New System.Drawing.Point(444, 16)
        Me.opt_liste_classe_pochettes.Name = "opt_liste_classe_pochettes"
        Me.opt_liste_classe_pochettes.Size = New System.Drawing.Size(88, 16)
        Me.opt_liste_classe_pochettes.TabIndex = 2
        '
        'opt_liste_classe_complet
        '
        Me.opt_liste_classe_complet.Location = New System.Drawing.Point(272, 16)
        Me.opt_liste_classe_complet.Name = "opt_liste_classe_complet"
        Me.opt_liste_classe_complet.Size = New System.Drawing.Size(88, 16)
        Me.opt_liste_classe_complet.TabIndex = 1
        '
        'opt_liste_classe_simplifie
        '
        Me.opt_liste_classe_simplifie.Location = New System.Drawing.Point(92, 16)
        Me.opt_liste_classe_simplifie.Name = "opt_liste_classe_simplifie"
        Me.opt_liste_classe_simplifie.Size = New System.Drawing.Size(88, 16)
        Me.opt_liste_classe_simplifie.TabIndex = 0
        '
        'btn_liste_classe_afficher
        '
        Me.btn_liste_classe_afficher.Location = New System.Drawing.Point(272, 202)
        Me.btn_liste_classe_afficher.Name = "btn_liste_classe_afficher"
        Me.btn_liste_classe_afficher.Size = New System.Drawing.Size(112, 24)
        Me.btn_liste_classe_afficher.TabIndex = 10
        '
        'grp_liste_classe_tri
        '
        Me.grp_liste_classe_tri.Controls.Add(Me.opt_liste_classe_tri_nom)
        Me.grp_liste_classe_tri.Controls.Add(Me.opt_liste_classe_tri_numero)
        Me.grp_liste_classe_tri.Controls.Add(Me.lbl_liste_classe_tri)
        Me.grp_liste_classe_tri.Location = New System.Drawing.Point(16, 154)
        Me.grp_liste_classe_tri.Name = "grp_liste_classe_tri"
        Me.grp_liste_classe_tri.Size = New System.Drawing.Size(632, 40)
        Me.grp_liste_classe_tri.TabIndex = 9
        Me.grp_liste_classe_tri.TabStop = False
        '
        'opt_liste_classe_tri_nom
        '
        Me.opt_liste_classe_tri_nom.Location = New System.Drawing.Point(392, 16)
        Me.opt_liste_classe_tri_nom.Name = "opt_liste_classe_tri_nom"
        Me.opt_liste_classe_tri_nom.Size = New System.Drawing.Size(235, 16)
        Me.opt_liste_classe_tri_nom.TabIndex = 9
        '
        'opt_liste_classe_tri_numero
        '
        Me.opt_liste_classe_tri_numero.Location = New System.Drawing.Point(232, 16)
        Me.opt_liste_classe_tri_numero.Name = "opt_liste_classe_tri_numero"
        Me.opt_liste_classe_tri_numero.Size = New System.Drawing.Size(112, 16)
        Me.opt_liste_classe_tri_numero.TabIndex = 8
        '
        'lbl_liste_classe_tri
        '
        Me.lbl_liste_classe_tri.Location = New System.Drawing.Point(72, 15)
        Me.lbl_liste_classe_tri.Name = "lbl_liste_classe_tri"
        Me.lbl_liste_classe_tri.Size = New System.Drawing.Size(100, 16)
        Me.lbl_liste_classe_tri.TabIndex = 7
        '
        'lbl_liste_complete
        '
        Me.lbl_liste_complete.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lbl_liste_complete.Location = New System.Drawing.Point(92, 558)
        Me.lbl_liste_complete.Name = "lbl_liste_complete"
        Me.lbl_liste_complete.Size = New System.Drawing.Size(80, 16)
        Me.lbl_liste_complete.TabIndex = 6
        '
        'pnl_liste_complete
        '
        Me.pnl_liste_complete.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.pnl_liste_complete.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_liste_complete.Controls.Add(Me.btn_liste_complete_afficher)
        Me.pnl_liste_complete.Controls.Add(Me.opt_liste_complete_tri_nom)
        Me.pnl_liste_complete.Controls.Add(Me.opt_liste_complete_tri_numero)
        Me.pnl_liste_complete.Controls.Add(Me.lbl_liste_complete_tri)
        Me.pnl_liste_complete.Location = New System.Drawing.Point(76, 566)
        Me.pnl_liste_complete.Name = "pnl_liste_complete"
        Me.pnl_liste_complete.Size = New System.Drawing.Size(664, 56)
        Me.pnl_liste_complete.TabIndex = 5
        '
        'btn_liste_complete_afficher
        '
        Me.btn_liste_complete_afficher.Location = New System.Drawing.Point(495, 16)
        Me.btn_liste_complete_afficher.Name = "btn_liste_complete_afficher"
        Me.btn_liste_complete_afficher.Size = New System.Drawing.Size(112, 24)
        Me.btn_liste_complete_afficher.TabIndex = 7
        '
        'opt_liste_complete_tri_nom
        '
        Me.opt_liste_complete_tri_nom.Location = New System.Drawing.Point(304, 20)
        Me.opt_liste_complete_tri_nom.Name = "opt_liste_complete_tri_nom"
        Me.opt_liste_complete_tri_nom.Size = New System.Drawing.Size(185, 16)
        Me.opt_liste_complete_tri_nom.TabIndex = 6
        '
        'opt_liste_complete_tri_numero
        '
        Me.opt_liste_complete_tri_numero.Location = New System.Drawing.Point(168, 20)
        Me.opt_liste_complete_tri_numero.Name = "opt_liste_complete_tri_numero"
        Me.opt_liste_complete_tri_numero.Size = New System.Drawing.Size(140, 16)
        Me.opt_liste_complete_tri_numero.TabIndex = 5
        '
        'lbl_liste_complete_tri
        '
        Me.lbl_liste_complete_tri.Location = New System.Drawing.Point(56, 20)
        Me.lbl_liste_complete_tri.Name = "lbl_liste_complete_tri"
        Me.lbl_liste_complete_tri.Size = New System.Drawing.Size(112, 16)
        Me.lbl_liste_complete_tri.TabIndex = 4
        '
        'lbl_titre_listes
        '
        Me.lbl_titre_listes.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lbl_titre_listes.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_titre_listes.Location = New System.Drawing.Point(284, 8)
        Me.lbl_titre_listes.Name = "lbl_titre_listes"
        Me.lbl_titre_listes.Size = New System.Drawing.Size(248, 24)
        Me.lbl_titre_listes.TabIndex = 1
        Me.lbl_titre_listes.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnl_eleves
        '
        Me.pnl_eleves.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.pnl_eleves.BackColor = System.Drawing.Color.Transparent
        Me.pnl_eleves.Controls.Add(Me.lst_classes)
        Me.pnl_eleves.Controls.Add(Me.lst_eleves)
        Me.pnl_eleves.Controls.Add(Me.lbl_mise_a_jour_disponible1)
        Me.pnl_eleves.Controls.Add(Me.btn_eleve_dernier)
        Me.pnl_eleves.Controls.Add(Me.btn_eleve_premier)
        Me.pnl_eleves.Controls.Add(Me.img_loupe)
        Me.pnl_eleves.Controls.Add(Me.img_photo_eleve)
        Me.pnl_eleves.Controls.Add(Me.grp_informations_personnelles)
        Me.pnl_eleves.Controls.Add(Me.btn_eleve_suivant)
        Me.pnl_eleves.Controls.Add(Me.btn_eleve_precedent)
        Me.pnl_eleves.Controls.Add(Me.lbl_classe)
        Me.pnl_eleves.Controls.Add(Me.lbl_titre_eleves)
        Me.pnl_eleves.Location = New System.Drawing.Point(204, 8)
        Me.pnl_eleves.Name = "pnl_eleves"
        Me.pnl_eleves.Size = New System.Drawing.Size(680, 236)
        Me.pnl_eleves.TabIndex = 3
        '
        'lst_classes
        '
        Me.lst_classes.FormattingEnabled = True
        Me.lst_classes.Location = New System.Drawing.Point(161, 50)
        Me.lst_classes.Name = "lst_classes"
        Me.lst_classes.Size = New System.Drawing.Size(360, 21)
        Me.lst_classes.TabIndex = 19
        '
        'lst_eleves
        '
        Me.lst_eleves.FormattingEnabled = True
        Me.lst_eleves.Location = New System.Drawing.Point(203, 83)
        Me.lst_eleves.Name = "lst_eleves"
        Me.lst_eleves.Size = New System.Drawing.Size(281, 21)
        Me.lst_eleves.TabIndex = 18
        '
        'lbl_mise_a_jour_disponible1
        '
        Me.lbl_mise_a_jour_disponible1.BackColor = System.Drawing.SystemColors.Info
        Me.lbl_mise_a_jour_disponible1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_mise_a_jour_disponible1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbl_mise_a_jour_disponible1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_mise_a_jour_disponible1.Location = New System.Drawing.Point(560, 8)
        Me.lbl_mise_a_jour_disponible1.Name = "lbl_mise_a_jour_disponible1"
        Me.lbl_mise_a_jour_disponible1.Size = New System.Drawing.Size(120, 36)
        Me.lbl_mise_a_jour_disponible1.TabIndex = 14
        Me.lbl_mise_a_jour_disponible1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btn_eleve_dernier
        '
        Me.btn_eleve_dernier.Location = New System.Drawing.Point(632, 81)
        Me.btn_eleve_dernier.Name = "btn_eleve_dernier"
        Me.btn_eleve_dernier.Size = New System.Drawing.Size(32, 24)
        Me.btn_eleve_dernier.TabIndex = 13
        '
        'btn_eleve_premier
        '
        Me.btn_eleve_premier.Location = New System.Drawing.Point(24, 81)
        Me.btn_eleve_premier.Name = "btn_eleve_premier"
        Me.btn_eleve_premier.Size = New System.Drawing.Size(32, 24)
        Me.btn_eleve_premier.TabIndex = 12
        '
        'img_loupe
        '
        Me.img_loupe.Location = New System.Drawing.Point(560, 196)
        Me.img_loupe.Name = "img_loupe"
        Me.img_loupe.Size = New System.Drawing.Size(23, 20)
        Me.img_loupe.TabIndex = 15
        Me.img_loupe.TabStop = False
        '
        'img_photo_eleve
        '
        Me.img_photo_eleve.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.img_photo_eleve.Location = New System.Drawing.Point(557, 117)
        Me.img_photo_eleve.Name = "img_photo_eleve"
        Me.img_photo_eleve.Size = New System.Drawing.Size(114, 114)
        Me.img_photo_eleve.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.img_photo_eleve.TabIndex = 8
        Me.img_photo_eleve.TabStop = False
        '
        'grp_informations_personnelles
        '
        Me.grp_informations_personnelles.Controls.Add(Me.txt_numero_photo)
        Me.grp_informations_personnelles.Controls.Add(Me.lbl_numero_photo)
        Me.grp_informations_personnelles.Controls.Add(Me.txt_lieu_naissance)
        Me.grp_informations_personnelles.Controls.Add(Me.txt_date_naissance)
        Me.grp_informations_personnelles.Controls.Add(Me.lbl_lieu_naissance)
        Me.grp_informations_personnelles.Controls.Add(Me.lbl_date_naissance)
        Me.grp_informations_personnelles.Controls.Add(Me.txt_prenom)
        Me.grp_informations_personnelles.Controls.Add(Me.txt_nom)
        Me.grp_informations_personnelles.Controls.Add(Me.lbl_prenom)
        Me.grp_informations_personnelles.Controls.Add(Me.lbl_nom)
        Me.grp_informations_personnelles.Controls.Add(Me.txt_numero)
        Me.grp_informations_personnelles.Controls.Add(Me.lbl_numero)
        Me.grp_informations_personnelles.Location = New System.Drawing.Point(8, 112)
        Me.grp_informations_personnelles.Name = "grp_informations_personnelles"
        Me.grp_informations_personnelles.Size = New System.Drawing.Size(544, 120)
        Me.grp_informations_personnelles.TabIndex = 7
        Me.grp_informations_personnelles.TabStop = False
        '
        'txt_numero_photo
        '
        Me.txt_numero_photo.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txt_numero_photo.Location = New System.Drawing.Point(384, 85)
        Me.txt_numero_photo.Name = "txt_numero_photo"
        Me.txt_numero_photo.ReadOnly = True
        Me.txt_numero_photo.Size = New System.Drawing.Size(152, 20)
        Me.txt_numero_photo.TabIndex = 11
        '
        'lbl_numero_photo
        '
        Me.lbl_numero_photo.Location = New System.Drawing.Point(272, 88)
        Me.lbl_numero_photo.Name = "lbl_numero_photo"
        Me.lbl_numero_photo.Size = New System.Drawing.Size(104, 16)
        Me.lbl_numero_photo.TabIndex = 10
        '
        'txt_lieu_naissance
        '
        Me.txt_lieu_naissance.Location = New System.Drawing.Point(384, 56)
        Me.txt_lieu_naissance.Name = "txt_lieu_naissance"
        Me.txt_lieu_naissance.Size = New System.Drawing.Size(152, 20)
        Me.txt_lieu_naissance.TabIndex = 8
        '
        'txt_date_naissance
        '
        Me.txt_date_naissance.Location = New System.Drawing.Point(384, 24)
        Me.txt_date_naissance.Name = "txt_date_naissance"
        Me.txt_date_naissance.Size = New System.Drawing.Size(72, 20)
        Me.txt_date_naissance.TabIndex = 7
        '
        'lbl_lieu_naissance
        '
        Me.lbl_lieu_naissance.Location = New System.Drawing.Point(272, 59)
        Me.lbl_lieu_naissance.Name = "lbl_lieu_naissance"
        Me.lbl_lieu_naissance.Size = New System.Drawing.Size(104, 16)
        Me.lbl_lieu_naissance.TabIndex = 8
        '
        'lbl_date_naissance
        '
        Me.lbl_date_naissance.Location = New System.Drawing.Point(272, 27)
        Me.lbl_date_naissance.Name = "lbl_date_naissance"
        Me.lbl_date_naissance.Size = New System.Drawing.Size(104, 16)
        Me.lbl_date_naissance.TabIndex = 7
        '
        'txt_prenom
        '
        Me.txt_prenom.Location = New System.Drawing.Point(68, 56)
        Me.txt_prenom.Name = "txt_prenom"
        Me.txt_prenom.Size = New System.Drawing.Size(156, 20)
        Me.txt_prenom.TabIndex = 4
        '
        'txt_nom
        '
        Me.txt_nom.Location = New System.Drawing.Point(68, 24)
        Me.txt_nom.Name = "txt_nom"
        Me.txt_nom.Size = New System.Drawing.Size(156, 20)
        Me.txt_nom.TabIndex = 3
        '
        'lbl_prenom
        '
        Me.lbl_prenom.Location = New System.Drawing.Point(4, 59)
        Me.lbl_prenom.Name = "lbl_prenom"
        Me.lbl_prenom.Size = New System.Drawing.Size(60, 16)
        Me.lbl_prenom.TabIndex = 1
        '
        'lbl_nom
        '
        Me.lbl_nom.Location = New System.Drawing.Point(4, 27)
        Me.lbl_nom.Name = "lbl_nom"
        Me.lbl_nom.Size = New System.Drawing.Size(60, 16)
        Me.lbl_nom.TabIndex = 0
        '
        'txt_numero
        '
        Me.txt_numero.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txt_numero.Location = New System.Drawing.Point(98, 84)
        Me.txt_numero.Name = "txt_numero"
        Me.txt_numero.ReadOnly = True
        Me.txt_numero.Size = New System.Drawing.Size(126, 20)
        Me.txt_numero.TabIndex = 9
        '
        'lbl_numero
        '
        Me.lbl_numero.Location = New System.Drawing.Point(4, 78)
        Me.lbl_numero.Name = "lbl_numero"
        Me.lbl_numero.Size = New System.Drawing.Size(88, 32)
        Me.lbl_numero.TabIndex = 0
        Me.lbl_numero.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_eleve_suivant
        '
        Me.btn_eleve_suivant.Location = New System.Drawing.Point(504, 81)
        Me.btn_eleve_suivant.Name = "btn_eleve_suivant"
        Me.btn_eleve_suivant.Size = New System.Drawing.Size(112, 24)
        Me.btn_eleve_suivant.TabIndex = 5
        '
        'btn_eleve_precedent
        '
        Me.btn_eleve_precedent.Location = New System.Drawing.Point(72, 81)
        Me.btn_eleve_precedent.Name = "btn_eleve_precedent"
        Me.btn_eleve_precedent.Size = New System.Drawing.Size(112, 24)
        Me.btn_eleve_precedent.TabIndex = 4
        '
        'lbl_classe
        '
        Me.lbl_classe.Location = New System.Drawing.Point(96, 53)
        Me.lbl_classe.Name = "lbl_classe"
        Me.lbl_classe.Size = New System.Drawing.Size(40, 16)
        Me.lbl_classe.TabIndex = 2
        '
        'lbl_titre_eleves
        '
        Me.lbl_titre_eleves.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_titre_eleves.Location = New System.Drawing.Point(216, 8)
        Me.lbl_titre_eleves.Name = "lbl_titre_eleves"
        Me.lbl_titre_eleves.Size = New System.Drawing.Size(248, 24)
        Me.lbl_titre_eleves.TabIndex = 1
        Me.lbl_titre_eleves.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnl_eleves_detail
        '
        Me.pnl_eleves_detail.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pnl_eleves_detail.BackColor = System.Drawing.Color.Transparent
        Me.pnl_eleves_detail.Controls.Add(Me.grp_representant_legal)
        Me.pnl_eleves_detail.Controls.Add(Me.grp_informations_scolaires)
        Me.pnl_eleves_detail.Location = New System.Drawing.Point(204, 258)
        Me.pnl_eleves_detail.Name = "pnl_eleves_detail"
        Me.pnl_eleves_detail.Size = New System.Drawing.Size(680, 357)
        Me.pnl_eleves_detail.TabIndex = 4
        '
        'grp_representant_legal
        '
        Me.grp_representant_legal.Controls.Add(Me.lst_csp)
        Me.grp_representant_legal.Controls.Add(Me.lbl_csp)
        Me.grp_representant_legal.Controls.Add(Me.txt_ville)
        Me.grp_representant_legal.Controls.Add(Me.txt_code_postal)
        Me.grp_representant_legal.Controls.Add(Me.lbl_ville)
        Me.grp_representant_legal.Controls.Add(Me.lbl_code_postal)
        Me.grp_representant_legal.Controls.Add(Me.txt_adresse2)
        Me.grp_representant_legal.Controls.Add(Me.txt_adresse1)
        Me.grp_representant_legal.Controls.Add(Me.lbl_adresse2)
        Me.grp_representant_legal.Controls.Add(Me.lbl_adresse1)
        Me.grp_representant_legal.Controls.Add(Me.txt_tel_travail)
        Me.grp_representant_legal.Controls.Add(Me.lbl_tel_travail)
        Me.grp_representant_legal.Controls.Add(Me.txt_tel_mobile)
        Me.grp_representant_legal.Controls.Add(Me.txt_tel_domicile)
        Me.grp_representant_legal.Controls.Add(Me.lbl_tel_mobile)
        Me.grp_representant_legal.Controls.Add(Me.lbl_tel_domicile)
        Me.grp_representant_legal.Controls.Add(Me.txt_prenom_representant_legal)
        Me.grp_representant_legal.Controls.Add(Me.txt_nom_representant_legal)
        Me.grp_representant_legal.Controls.Add(Me.lbl_prenom_representant_legal)
        Me.grp_representant_legal.Controls.Add(Me.lbl_nom_representant_legal)
        Me.grp_representant_legal.Location = New System.Drawing.Point(8, 185)
        Me.grp_representant_legal.Name = "grp_representant_legal"
        Me.grp_representant_legal.Size = New System.Drawing.Size(664, 168)
        Me.grp_representant_legal.TabIndex = 1
        Me.grp_representant_legal.TabStop = False
        '
        'lst_csp
        '
        Me.lst_csp.Location = New System.Drawing.Point(440, 140)
        Me.lst_csp.Name = "lst_csp"
        Me.lst_csp.Size = New System.Drawing.Size(200, 21)
        Me.lst_csp.TabIndex = 27
        '
        'lbl_csp
        '
        Me.lbl_csp.Location = New System.Drawing.Point(344, 138)
        Me.lbl_csp.Name = "lbl_csp"
        Me.lbl_csp.Size = New System.Drawing.Size(88, 26)
        Me.lbl_csp.TabIndex = 23
        '
        'txt_ville
        '
        Me.txt_ville.Location = New System.Drawing.Point(440, 110)
        Me.txt_ville.Name = "txt_ville"
        Me.txt_ville.Size = New System.Drawing.Size(200, 20)
        Me.txt_ville.TabIndex = 26
        '
        'txt_code_postal
        '
        Me.txt_code_postal.Location = New System.Drawing.Point(440, 80)
        Me.txt_code_postal.Name = "txt_code_postal"
        Me.txt_code_postal.Size = New System.Drawing.Size(72, 20)
        Me.txt_code_postal.TabIndex = 25
        '
        'lbl_ville
        '
        Me.lbl_ville.Location = New System.Drawing.Point(344, 113)
        Me.lbl_ville.Name = "lbl_ville"
        Me.lbl_ville.Size = New System.Drawing.Size(80, 16)
        Me.lbl_ville.TabIndex = 20
        '
        'lbl_code_postal
        '
        Me.lbl_code_postal.Location = New System.Drawing.Point(344, 83)
        Me.lbl_code_postal.Name = "lbl_code_postal"
        Me.lbl_code_postal.Size = New System.Drawing.Size(80, 16)
        Me.lbl_code_postal.TabIndex = 19
        '
        'txt_adresse2
        '
        Me.txt_adresse2.Location = New System.Drawing.Point(440, 50)
        Me.txt_adresse2.Name = "txt_adresse2"
        Me.txt_adresse2.Size = New System.Drawing.Size(200, 20)
        Me.txt_adresse2.TabIndex = 24
        '
        'txt_adresse1
        '
        Me.txt_adresse1.Location = New System.Drawing.Point(440, 20)
        Me.txt_adresse1.Name = "txt_adresse1"
        Me.txt_adresse1.Size = New System.Drawing.Size(200, 20)
        Me.txt_adresse1.TabIndex = 23
        '
        'lbl_adresse2
        '
        Me.lbl_adresse2.Location = New System.Drawing.Point(344, 53)
        Me.lbl_adresse2.Name = "lbl_adresse2"
        Me.lbl_adresse2.Size = New System.Drawing.Size(100, 16)
        Me.lbl_adresse2.TabIndex = 16
        '
        'lbl_adresse1
        '
        Me.lbl_adresse1.Location = New System.Drawing.Point(344, 23)
        Me.lbl_adresse1.Name = "lbl_adresse1"
        Me.lbl_adresse1.Size = New System.Drawing.Size(80, 16)
        Me.lbl_adresse1.TabIndex = 15
        '
        'txt_tel_travail
        '
        Me.txt_tel_travail.Location = New System.Drawing.Point(136, 140)
        Me.txt_tel_travail.Name = "txt_tel_travail"
        Me.txt_tel_travail.Size = New System.Drawing.Size(152, 20)
        Me.txt_tel_travail.TabIndex = 22
        '
        'lbl_tel_travail
        '
        Me.lbl_tel_travail.Location = New System.Drawing.Point(16, 143)
        Me.lbl_tel_travail.Name = "lbl_tel_travail"
        Me.lbl_tel_travail.Size = New System.Drawing.Size(104, 16)
        Me.lbl_tel_travail.TabIndex = 13
        '
        'txt_tel_mobile
        '
        Me.txt_tel_mobile.Location = New System.Drawing.Point(136, 110)
        Me.txt_tel_mobile.Name = "txt_tel_mobile"
        Me.txt_tel_mobile.Size = New System.Drawing.Size(152, 20)
        Me.txt_tel_mobile.TabIndex = 21
        '
        'txt_tel_domicile
        '
        Me.txt_tel_domicile.Location = New System.Drawing.Point(136, 80)
        Me.txt_tel_domicile.Name = "txt_tel_domicile"
        Me.txt_tel_domicile.Size = New System.Drawing.Size(152, 20)
        Me.txt_tel_domicile.TabIndex = 20
        '
        'lbl_tel_mobile
        '
        Me.lbl_tel_mobile.Location = New System.Drawing.Point(16, 113)
        Me.lbl_tel_mobile.Name = "lbl_tel_mobile"
        Me.lbl_tel_mobile.Size = New System.Drawing.Size(104, 16)
        Me.lbl_tel_mobile.TabIndex = 10
        '
        'lbl_tel_domicile
        '
        Me.lbl_tel_domicile.Location = New System.Drawing.Point(16, 83)
        Me.lbl_tel_domicile.Name = "lbl_tel_domicile"
        Me.lbl_tel_domicile.Size = New System.Drawing.Size(104, 16)
        Me.lbl_tel_domicile.TabIndex = 9
        '
        'txt_prenom_representant_legal
        '
        Me.txt_prenom_representant_legal.Location = New System.Drawing.Point(80, 50)
        Me.txt_prenom_representant_legal.Name = "txt_prenom_representant_legal"
        Me.txt_prenom_representant_legal.Size = New System.Drawing.Size(208, 20)
        Me.txt_prenom_representant_legal.TabIndex = 19
        '
        'txt_nom_representant_legal
        '
        Me.txt_nom_representant_legal.Location = New System.Drawing.Point(80, 20)
        Me.txt_nom_representant_legal.Name = "txt_nom_representant_legal"
        Me.txt_nom_representant_legal.Size = New System.Drawing.Size(208, 20)
        Me.txt_nom_representant_legal.TabIndex = 18
        '
        'lbl_prenom_representant_legal
        '
        Me.lbl_prenom_representant_legal.Location = New System.Drawing.Point(16, 53)
        Me.lbl_prenom_representant_legal.Name = "lbl_prenom_representant_legal"
        Me.lbl_prenom_representant_legal.Size = New System.Drawing.Size(60, 16)
        Me.lbl_prenom_representant_legal.TabIndex = 6
        '
        'lbl_nom_representant_legal
        '
        Me.lbl_nom_representant_legal.Location = New System.Drawing.Point(16, 23)
        Me.lbl_nom_representant_legal.Name = "lbl_nom_representant_legal"
        Me.lbl_nom_representant_legal.Size = New System.Drawing.Size(60, 16)
        Me.lbl_nom_representant_legal.TabIndex = 5
        '
        'grp_informations_scolaires
        '
        Me.grp_informations_scolaires.Controls.Add(Me.opt_fille)
        Me.grp_informations_scolaires.Controls.Add(Me.opt_garcon)
        Me.grp_informations_scolaires.Controls.Add(Me.lbl_sexe)
        Me.grp_informations_scolaires.Controls.Add(Me.lst_options2)
        Me.grp_informations_scolaires.Controls.Add(Me.lst_options1)
        Me.grp_informations_scolaires.Controls.Add(Me.lbl_option2)
        Me.grp_informations_scolaires.Controls.Add(Me.lbl_option1)
        Me.grp_informations_scolaires.Controls.Add(Me.txt_numero_ine)
        Me.grp_informations_scolaires.Controls.Add(Me.lbl_numero_ine)
        Me.grp_informations_scolaires.Controls.Add(Me.lst_regimes)
        Me.grp_informations_scolaires.Controls.Add(Me.lst_langues_vivantes2)
        Me.grp_informations_scolaires.Controls.Add(Me.lst_langues_vivantes1)
        Me.grp_informations_scolaires.Controls.Add(Me.lbl_regime)
        Me.grp_informations_scolaires.Controls.Add(Me.lbl_langue_vivante2)
        Me.grp_informations_scolaires.Controls.Add(Me.lbl_langue_vivante1)
        Me.grp_informations_scolaires.Controls.Add(Me.coch_redouble)
        Me.grp_informations_scolaires.Controls.Add(Me.txt_ville_origine)
        Me.grp_informations_scolaires.Controls.Add(Me.lbl_ville_origine)
        Me.grp_informations_scolaires.Controls.Add(Me.txt_etablissement_origine)
        Me.grp_informations_scolaires.Controls.Add(Me.lbl_etablissement_origine)
        Me.grp_informations_scolaires.Controls.Add(Me.txt_formation_origine)
        Me.grp_informations_scolaires.Controls.Add(Me.lbl_formation_origine)
        Me.grp_informations_scolaires.Location = New System.Drawing.Point(8, 3)
        Me.grp_informations_scolaires.Name = "grp_informations_scolaires"
        Me.grp_informations_scolaires.Size = New System.Drawing.Size(664, 175)
        Me.grp_informations_scolaires.TabIndex = 0
        Me.grp_informations_scolaires.TabStop = False
        '
        'opt_fille
        '
        Me.opt_fille.Location = New System.Drawing.Point(601, 24)
        Me.opt_fille.Name = "opt_fille"
        Me.opt_fille.Size = New System.Drawing.Size(48, 16)
        Me.opt_fille.TabIndex = 24
        '
        'opt_garcon
        '
        Me.opt_garcon.Location = New System.Drawing.Point(525, 24)
        Me.opt_garcon.Name = "opt_garcon"
        Me.opt_garcon.Size = New System.Drawing.Size(64, 16)
        Me.opt_garcon.TabIndex = 23
        '
        'lbl_sexe
        '
        Me.lbl_sexe.Location = New System.Drawing.Point(471, 26)
        Me.lbl_sexe.Name = "lbl_sexe"
        Me.lbl_sexe.Size = New System.Drawing.Size(48, 16)
        Me.lbl_sexe.TabIndex = 22
        '
        'lst_options2
        '
        Me.lst_options2.Location = New System.Drawing.Point(112, 143)
        Me.lst_options2.Name = "lst_options2"
        Me.lst_options2.Size = New System.Drawing.Size(176, 21)
        Me.lst_options2.TabIndex = 21
        '
        'lst_options1
        '
        Me.lst_options1.Location = New System.Drawing.Point(112, 112)
        Me.lst_options1.Name = "lst_options1"
        Me.lst_options1.Size = New System.Drawing.Size(176, 21)
        Me.lst_options1.TabIndex = 20
        '
        'lbl_option2
        '
        Me.lbl_option2.Location = New System.Drawing.Point(17, 146)
        Me.lbl_option2.Name = "lbl_option2"
        Me.lbl_option2.Size = New System.Drawing.Size(59, 16)
        Me.lbl_option2.TabIndex = 19
        '
        'lbl_option1
        '
        Me.lbl_option1.Location = New System.Drawing.Point(17, 116)
        Me.lbl_option1.Name = "lbl_option1"
        Me.lbl_option1.Size = New System.Drawing.Size(59, 16)
        Me.lbl_option1.TabIndex = 18
        '
        'txt_numero_ine
        '
        Me.txt_numero_ine.Location = New System.Drawing.Point(112, 23)
        Me.txt_numero_ine.Name = "txt_numero_ine"
        Me.txt_numero_ine.Size = New System.Drawing.Size(176, 20)
        Me.txt_numero_ine.TabIndex = 11
        '
        'lbl_numero_ine
        '
        Me.lbl_numero_ine.Location = New System.Drawing.Point(16, 26)
        Me.lbl_numero_ine.Name = "lbl_numero_ine"
        Me.lbl_numero_ine.Size = New System.Drawing.Size(96, 16)
        Me.lbl_numero_ine.TabIndex = 15
        '
        'lst_regimes
        '
        Me.lst_regimes.Location = New System.Drawing.Point(471, 49)
        Me.lst_regimes.Name = "lst_regimes"
        Me.lst_regimes.Size = New System.Drawing.Size(169, 21)
        Me.lst_regimes.TabIndex = 14
        '
        'lst_langues_vivantes2
        '
        Me.lst_langues_vivantes2.Location = New System.Drawing.Point(112, 82)
        Me.lst_langues_vivantes2.Name = "lst_langues_vivantes2"
        Me.lst_langues_vivantes2.Size = New System.Drawing.Size(176, 21)
        Me.lst_langues_vivantes2.TabIndex = 13
        '
        'lst_langues_vivantes1
        '
        Me.lst_langues_vivantes1.Location = New System.Drawing.Point(112, 51)
        Me.lst_langues_vivantes1.Name = "lst_langues_vivantes1"
        Me.lst_langues_vivantes1.Size = New System.Drawing.Size(176, 21)
        Me.lst_langues_vivantes1.TabIndex = 12
        '
        'lbl_regime
        '
        Me.lbl_regime.Location = New System.Drawing.Point(344, 52)
        Me.lbl_regime.Name = "lbl_regime"
        Me.lbl_regime.Size = New System.Drawing.Size(96, 16)
        Me.lbl_regime.TabIndex = 11
        '
        'lbl_langue_vivante2
        '
        Me.lbl_langue_vivante2.Location = New System.Drawing.Point(16, 85)
        Me.lbl_langue_vivante2.Name = "lbl_langue_vivante2"
        Me.lbl_langue_vivante2.Size = New System.Drawing.Size(96, 16)
        Me.lbl_langue_vivante2.TabIndex = 10
        '
        'lbl_langue_vivante1
        '
        Me.lbl_langue_vivante1.Location = New System.Drawing.Point(16, 54)
        Me.lbl_langue_vivante1.Name = "lbl_langue_vivante1"
        Me.lbl_langue_vivante1.Size = New System.Drawing.Size(96, 16)
        Me.lbl_langue_vivante1.TabIndex = 9
        '
        'coch_redouble
        '
        Me.coch_redouble.Location = New System.Drawing.Point(347, 24)
        Me.coch_redouble.Name = "coch_redouble"
        Me.coch_redouble.Size = New System.Drawing.Size(104, 16)
        Me.coch_redouble.TabIndex = 10
        '
        'txt_ville_origine
        '
        Me.txt_ville_origine.Location = New System.Drawing.Point(472, 143)
        Me.txt_ville_origine.Name = "txt_ville_origine"
        Me.txt_ville_origine.Size = New System.Drawing.Size(168, 20)
        Me.txt_ville_origine.TabIndex = 17
        '
        'lbl_ville_origine
        '
        Me.lbl_ville_origine.Location = New System.Drawing.Point(344, 143)
        Me.lbl_ville_origine.Name = "lbl_ville_origine"
        Me.lbl_ville_origine.Size = New System.Drawing.Size(128, 26)
        Me.lbl_ville_origine.TabIndex = 6
        '
        'txt_etablissement_origine
        '
        Me.txt_etablissement_origine.Location = New System.Drawing.Point(472, 112)
        Me.txt_etablissement_origine.Name = "txt_etablissement_origine"
        Me.txt_etablissement_origine.Size = New System.Drawing.Size(168, 20)
        Me.txt_etablissement_origine.TabIndex = 16
        '
        'lbl_etablissement_origine
        '
        Me.lbl_etablissement_origine.Location = New System.Drawing.Point(344, 116)
        Me.lbl_etablissement_origine.Name = "lbl_etablissement_origine"
        Me.lbl_etablissement_origine.Size = New System.Drawing.Size(128, 16)
        Me.lbl_etablissement_origine.TabIndex = 4
        '
        'txt_formation_origine
        '
        Me.txt_formation_origine.Location = New System.Drawing.Point(472, 81)
        Me.txt_formation_origine.Name = "txt_formation_origine"
        Me.txt_formation_origine.Size = New System.Drawing.Size(168, 20)
        Me.txt_formation_origine.TabIndex = 15
        '
        'lbl_formation_origine
        '
        Me.lbl_formation_origine.Location = New System.Drawing.Point(344, 84)
        Me.lbl_formation_origine.Name = "lbl_formation_origine"
        Me.lbl_formation_origine.Size = New System.Drawing.Size(128, 16)
        Me.lbl_formation_origine.TabIndex = 2
        '
        'pnl_photos
        '
        Me.pnl_photos.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnl_photos.BackColor = System.Drawing.Color.Transparent
        Me.pnl_photos.Controls.Add(Me.pnl_liste_photos)
        Me.pnl_photos.Controls.Add(Me.btn_parcourir_photo)
        Me.pnl_photos.Controls.Add(Me.txt_repertoire_photo)
        Me.pnl_photos.Controls.Add(Me.lbl_parcourir_photo)
        Me.pnl_photos.Location = New System.Drawing.Point(136, 248)
        Me.pnl_photos.Name = "pnl_photos"
        Me.pnl_photos.Size = New System.Drawing.Size(816, 382)
        Me.pnl_photos.TabIndex = 5
        '
        'pnl_liste_photos
        '
        Me.pnl_liste_photos.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnl_liste_photos.AutoScroll = True
        Me.pnl_liste_photos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_liste_photos.Location = New System.Drawing.Point(8, 43)
        Me.pnl_liste_photos.Name = "pnl_liste_photos"
        Me.pnl_liste_photos.Size = New System.Drawing.Size(800, 339)
        Me.pnl_liste_photos.TabIndex = 3
        '
        'btn_parcourir_photo
        '
        Me.btn_parcourir_photo.Location = New System.Drawing.Point(523, 10)
        Me.btn_parcourir_photo.Name = "btn_parcourir_photo"
        Me.btn_parcourir_photo.Size = New System.Drawing.Size(112, 24)
        Me.btn_parcourir_photo.TabIndex = 2
        '
        'txt_repertoire_photo
        '
        Me.txt_repertoire_photo.Location = New System.Drawing.Point(253, 13)
        Me.txt_repertoire_photo.Name = "txt_repertoire_photo"
        Me.txt_repertoire_photo.Size = New System.Drawing.Size(256, 20)
        Me.txt_repertoire_photo.TabIndex = 1
        '
        'lbl_parcourir_photo
        '
        Me.lbl_parcourir_photo.Location = New System.Drawing.Point(133, 16)
        Me.lbl_parcourir_photo.Name = "lbl_parcourir_photo"
        Me.lbl_parcourir_photo.Size = New System.Drawing.Size(104, 16)
        Me.lbl_parcourir_photo.TabIndex = 0
        '
        'lbl_ouverture
        '
        Me.lbl_ouverture.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_ouverture.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_ouverture.Location = New System.Drawing.Point(304, 192)
        Me.lbl_ouverture.Name = "lbl_ouverture"
        Me.lbl_ouverture.Size = New System.Drawing.Size(304, 136)
        Me.lbl_ouverture.TabIndex = 0
        Me.lbl_ouverture.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbl_ouverture.Visible = False
        '
        'lbl_ouverture_liste
        '
        Me.lbl_ouverture_liste.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_ouverture_liste.Location = New System.Drawing.Point(16, 24)
        Me.lbl_ouverture_liste.Name = "lbl_ouverture_liste"
        Me.lbl_ouverture_liste.Size = New System.Drawing.Size(256, 32)
        Me.lbl_ouverture_liste.TabIndex = 6
        Me.lbl_ouverture_liste.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_ouverture_liste2
        '
        Me.lbl_ouverture_liste2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_ouverture_liste2.Location = New System.Drawing.Point(0, 64)
        Me.lbl_ouverture_liste2.Name = "lbl_ouverture_liste2"
        Me.lbl_ouverture_liste2.Size = New System.Drawing.Size(288, 16)
        Me.lbl_ouverture_liste2.TabIndex = 7
        Me.lbl_ouverture_liste2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnl_ouverture_liste
        '
        Me.pnl_ouverture_liste.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pnl_ouverture_liste.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_ouverture_liste.Controls.Add(Me.lbl_ouverture_liste)
        Me.pnl_ouverture_liste.Controls.Add(Me.lbl_ouverture_liste2)
        Me.pnl_ouverture_liste.Location = New System.Drawing.Point(388, 263)
        Me.pnl_ouverture_liste.Name = "pnl_ouverture_liste"
        Me.pnl_ouverture_liste.Size = New System.Drawing.Size(288, 96)
        Me.pnl_ouverture_liste.TabIndex = 8
        Me.pnl_ouverture_liste.Visible = False
        '
        'pnl_photo_classe
        '
        Me.pnl_photo_classe.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnl_photo_classe.Controls.Add(Me.btn_import_photos)
        Me.pnl_photo_classe.Controls.Add(Me.img_photo_classe)
        Me.pnl_photo_classe.Controls.Add(Me.lbl_titre_photo_classe)
        Me.pnl_photo_classe.Location = New System.Drawing.Point(136, 248)
        Me.pnl_photo_classe.Name = "pnl_photo_classe"
        Me.pnl_photo_classe.Size = New System.Drawing.Size(816, 382)
        Me.pnl_photo_classe.TabIndex = 9
        '
        'btn_import_photos
        '
        Me.btn_import_photos.BackColor = System.Drawing.Color.Transparent
        Me.btn_import_photos.ImageFond = Nothing
        Me.btn_import_photos.Location = New System.Drawing.Point(565, 355)
        Me.btn_import_photos.Name = "btn_import_photos"
        Me.btn_import_photos.Size = New System.Drawing.Size(246, 24)
        Me.btn_import_photos.TabIndex = 2
        Me.btn_import_photos.Texte = ""
        '
        'img_photo_classe
        '
        Me.img_photo_classe.BackColor = System.Drawing.Color.Transparent
        Me.img_photo_classe.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.img_photo_classe.Location = New System.Drawing.Point(12, 45)
        Me.img_photo_classe.Name = "img_photo_classe"
        Me.img_photo_classe.Size = New System.Drawing.Size(792, 292)
        Me.img_photo_classe.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.img_photo_classe.TabIndex = 1
        Me.img_photo_classe.TabStop = False
        '
        'lbl_titre_photo_classe
        '
        Me.lbl_titre_photo_classe.AutoSize = True
        Me.lbl_titre_photo_classe.Location = New System.Drawing.Point(23, 21)
        Me.lbl_titre_photo_classe.Name = "lbl_titre_photo_classe"
        Me.lbl_titre_photo_classe.Size = New System.Drawing.Size(0, 13)
        Me.lbl_titre_photo_classe.TabIndex = 0
        '
        'Form_principale
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(960, 645)
        Me.Controls.Add(Me.pnl_listes)
        Me.Controls.Add(Me.pnl_photo_classe)
        Me.Controls.Add(Me.pnl_menu_boutons)
        Me.Controls.Add(Me.pnl_photos)
        Me.Controls.Add(Me.pnl_ouverture_liste)
        Me.Controls.Add(Me.lbl_ouverture)
        Me.Controls.Add(Me.pnl_eleves_detail)
        Me.Controls.Add(Me.pnl_eleves)
        Me.Controls.Add(Me.pnl_configuration)
        Me.hlp_aide.SetHelpKeyword(Me, ".")
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.mnu_principal
        Me.MinimumSize = New System.Drawing.Size(800, 642)
        Me.Name = "Form_principale"
        Me.hlp_aide.SetShowHelp(Me, True)
        Me.pnl_menu_boutons.ResumeLayout(False)
        CType(Me.img_listes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.img_configuration, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.img_photos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.img_eleves, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_configuration.ResumeLayout(False)
        Me.pnl_configuration.PerformLayout()
        CType(Me.bar_luminosite, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lst_tailles_polices, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_listes.ResumeLayout(False)
        Me.pnl_liste_individuelle.ResumeLayout(False)
        Me.grp_liste_individuelle_tri.ResumeLayout(False)
        Me.grp_liste_individuelle_critere2.ResumeLayout(False)
        Me.grp_liste_individuelle_critere1.ResumeLayout(False)
        Me.pnl_liste_classe.ResumeLayout(False)
        Me.grp_liste_classe_critere2.ResumeLayout(False)
        Me.grp_liste_classe_critere1.ResumeLayout(False)
        Me.grp_liste_classe_critere1.PerformLayout()
        Me.grp_liste_classe_tri.ResumeLayout(False)
        Me.pnl_liste_complete.ResumeLayout(False)
        Me.pnl_eleves.ResumeLayout(False)
        CType(Me.img_loupe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.img_photo_eleve, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_informations_personnelles.ResumeLayout(False)
        Me.grp_informations_personnelles.PerformLayout()
        Me.pnl_eleves_detail.ResumeLayout(False)
        Me.grp_representant_legal.ResumeLayout(False)
        Me.grp_representant_legal.PerformLayout()
        Me.grp_informations_scolaires.ResumeLayout(False)
        Me.grp_informations_scolaires.PerformLayout()
        Me.pnl_photos.ResumeLayout(False)
        Me.pnl_photos.PerformLayout()
        Me.pnl_ouverture_liste.ResumeLayout(False)
        Me.pnl_photo_classe.ResumeLayout(False)
        Me.pnl_photo_classe.PerformLayout()
        CType(Me.img_photo_classe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
