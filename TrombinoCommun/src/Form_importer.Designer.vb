<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_importer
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

    Friend WithEvents lbl_titre As System.Windows.Forms.Label
    Friend WithEvents lbl_saisie_nom_etablissement As System.Windows.Forms.Label
    Friend WithEvents pnl_ecran1 As System.Windows.Forms.Panel
    Friend WithEvents lbl_ordre_champs As System.Windows.Forms.Label
    Friend WithEvents coch_ignore_premiere_ligne As System.Windows.Forms.CheckBox
    Friend WithEvents pnl_ecran2 As System.Windows.Forms.Panel
    Friend WithEvents lbl_ville As System.Windows.Forms.Label
    Friend WithEvents lbl_code_postal As System.Windows.Forms.Label
    Friend WithEvents lbl_nom As System.Windows.Forms.Label
    Friend WithEvents txt_code_postal As System.Windows.Forms.TextBox
    Friend WithEvents txt_nom_etablissement As System.Windows.Forms.TextBox
    Friend WithEvents dtg_import As System.Windows.Forms.DataGrid
    Friend WithEvents txt_ville As System.Windows.Forms.TextBox
    Friend WithEvents pnl_ecran3_ok As System.Windows.Forms.Panel
    Friend WithEvents lbl_importation_ok As System.Windows.Forms.Label
    Friend WithEvents pnl_ecran3_erreur As System.Windows.Forms.Panel
    Friend WithEvents lbl_importation_erreur As System.Windows.Forms.Label
    Friend WithEvents pnl_attendre As System.Windows.Forms.Panel
    Friend WithEvents img_patientez As System.Windows.Forms.PictureBox
    Friend WithEvents btn_annuler1 As Cl_Bouton
    Friend WithEvents btn_suivant1 As Cl_Bouton
    Friend WithEvents btn_precedent2 As Cl_Bouton
    Friend WithEvents btn_annuler2 As Cl_Bouton
    Friend WithEvents btn_suivant2 As Cl_Bouton
    Friend WithEvents btn_terminer3_ok As Cl_Bouton
    Friend WithEvents btn_terminer3_erreur As Cl_Bouton
    Friend WithEvents btn_precedent3_erreur As Cl_Bouton
    Friend WithEvents lbl_code As System.Windows.Forms.Label
    Friend WithEvents txt_code As System.Windows.Forms.TextBox
    Friend WithEvents coch_import_tous_onglets As System.Windows.Forms.CheckBox
    Friend WithEvents coch_creer_classe_fratries As System.Windows.Forms.CheckBox
    Friend WithEvents coch_creer_classe_enseignants As System.Windows.Forms.CheckBox

    Friend WithEvents coch_creer_classe_personnnel As System.Windows.Forms.CheckBox
    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lbl_titre = New System.Windows.Forms.Label()
        Me.pnl_ecran1 = New System.Windows.Forms.Panel()
        Me.lbl_code = New System.Windows.Forms.Label()
        Me.txt_code = New System.Windows.Forms.TextBox()
        Me.lbl_ville = New System.Windows.Forms.Label()
        Me.lbl_code_postal = New System.Windows.Forms.Label()
        Me.lbl_nom = New System.Windows.Forms.Label()
        Me.txt_ville = New System.Windows.Forms.TextBox()
        Me.txt_code_postal = New System.Windows.Forms.TextBox()
        Me.txt_nom_etablissement = New System.Windows.Forms.TextBox()
        Me.btn_annuler1 = New Cl_Bouton()
        Me.btn_suivant1 = New Cl_Bouton()
        Me.lbl_saisie_nom_etablissement = New System.Windows.Forms.Label()
        Me.pnl_ecran2 = New System.Windows.Forms.Panel()
        Me.coch_import_tous_onglets = New System.Windows.Forms.CheckBox()
        Me.dtg_import = New System.Windows.Forms.DataGrid()
        Me.coch_ignore_premiere_ligne = New System.Windows.Forms.CheckBox()
        Me.lbl_ordre_champs = New System.Windows.Forms.Label()
        Me.btn_precedent2 = New Cl_Bouton()
        Me.btn_annuler2 = New Cl_Bouton()
        Me.btn_suivant2 = New Cl_Bouton()
        Me.pnl_ecran3_ok = New System.Windows.Forms.Panel()
        Me.coch_creer_classe_fratries = New System.Windows.Forms.CheckBox()
        Me.coch_creer_classe_enseignants = New System.Windows.Forms.CheckBox()
        Me.coch_creer_classe_personnnel = New System.Windows.Forms.CheckBox()
        Me.lbl_importation_ok = New System.Windows.Forms.Label()
        Me.btn_terminer3_ok = New Cl_Bouton()
        Me.pnl_ecran3_erreur = New System.Windows.Forms.Panel()
        Me.btn_precedent3_erreur = New Cl_Bouton()
        Me.btn_terminer3_erreur = New Cl_Bouton()
        Me.lbl_importation_erreur = New System.Windows.Forms.Label()
        Me.pnl_attendre = New System.Windows.Forms.Panel()
        Me.img_patientez = New System.Windows.Forms.PictureBox()
        Me.pnl_ecran1.SuspendLayout()
        Me.pnl_ecran2.SuspendLayout()
        CType(Me.dtg_import, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_ecran3_ok.SuspendLayout()
        Me.pnl_ecran3_erreur.SuspendLayout()
        Me.pnl_attendre.SuspendLayout()
        CType(Me.img_patientez, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbl_titre
        '
        Me.lbl_titre.BackColor = System.Drawing.Color.Transparent
        Me.lbl_titre.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_titre.Location = New System.Drawing.Point(164, 10)
        Me.lbl_titre.Name = "lbl_titre"
        Me.lbl_titre.Size = New System.Drawing.Size(352, 37)
        Me.lbl_titre.TabIndex = 0
        Me.lbl_titre.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnl_ecran1
        '
        Me.pnl_ecran1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnl_ecran1.Controls.Add(Me.lbl_code)
        Me.pnl_ecran1.Controls.Add(Me.txt_code)
        Me.pnl_ecran1.Controls.Add(Me.lbl_ville)
        Me.pnl_ecran1.Controls.Add(Me.lbl_code_postal)
        Me.pnl_ecran1.Controls.Add(Me.lbl_nom)
        Me.pnl_ecran1.Controls.Add(Me.txt_ville)
        Me.pnl_ecran1.Controls.Add(Me.txt_code_postal)
        Me.pnl_ecran1.Controls.Add(Me.txt_nom_etablissement)
        Me.pnl_ecran1.Controls.Add(Me.btn_annuler1)
        Me.pnl_ecran1.Controls.Add(Me.btn_suivant1)
        Me.pnl_ecran1.Controls.Add(Me.lbl_saisie_nom_etablissement)
        Me.pnl_ecran1.Location = New System.Drawing.Point(10, 74)
        Me.pnl_ecran1.Name = "pnl_ecran1"
        Me.pnl_ecran1.Size = New System.Drawing.Size(663, 312)
        Me.pnl_ecran1.TabIndex = 1
        '
        'lbl_code
        '
        Me.lbl_code.Location = New System.Drawing.Point(10, 190)
        Me.lbl_code.Name = "lbl_code"
        Me.lbl_code.Size = New System.Drawing.Size(139, 17)
        Me.lbl_code.TabIndex = 43
        '
        'txt_code
        '
        Me.txt_code.Location = New System.Drawing.Point(173, 186)
        Me.txt_code.Name = "txt_code"
        Me.txt_code.Size = New System.Drawing.Size(134, 22)
        Me.txt_code.TabIndex = 42
        '
        'lbl_ville
        '
        Me.lbl_ville.Location = New System.Drawing.Point(10, 152)
        Me.lbl_ville.Name = "lbl_ville"
        Me.lbl_ville.Size = New System.Drawing.Size(139, 16)
        Me.lbl_ville.TabIndex = 41
        '
        'lbl_code_postal
        '
        Me.lbl_code_postal.Location = New System.Drawing.Point(10, 115)
        Me.lbl_code_postal.Name = "lbl_code_postal"
        Me.lbl_code_postal.Size = New System.Drawing.Size(139, 17)
        Me.lbl_code_postal.TabIndex = 40
        '
        'lbl_nom
        '
        Me.lbl_nom.Location = New System.Drawing.Point(10, 78)
        Me.lbl_nom.Name = "lbl_nom"
        Me.lbl_nom.Size = New System.Drawing.Size(148, 19)
        Me.lbl_nom.TabIndex = 39
        '
        'txt_ville
        '
        Me.txt_ville.Location = New System.Drawing.Point(173, 148)
        Me.txt_ville.Name = "txt_ville"
        Me.txt_ville.Size = New System.Drawing.Size(461, 22)
        Me.txt_ville.TabIndex = 38
        '
        'txt_code_postal
        '
        Me.txt_code_postal.Location = New System.Drawing.Point(173, 111)
        Me.txt_code_postal.Name = "txt_code_postal"
        Me.txt_code_postal.Size = New System.Drawing.Size(134, 22)
        Me.txt_code_postal.TabIndex = 37
        '
        'txt_nom_etablissement
        '
        Me.txt_nom_etablissement.Location = New System.Drawing.Point(173, 74)
        Me.txt_nom_etablissement.Name = "txt_nom_etablissement"
        Me.txt_nom_etablissement.Size = New System.Drawing.Size(461, 22)
        Me.txt_nom_etablissement.TabIndex = 36
        '
        'btn_annuler1
        '
        Me.btn_annuler1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_annuler1.BackColor = System.Drawing.Color.Transparent
        Me.btn_annuler1.ImageFond = Nothing
        Me.btn_annuler1.Location = New System.Drawing.Point(365, 275)
        Me.btn_annuler1.Name = "btn_annuler1"
        Me.btn_annuler1.Police = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_annuler1.Size = New System.Drawing.Size(96, 28)
        Me.btn_annuler1.TabIndex = 30
        Me.btn_annuler1.Texte = ""
        '
        'btn_suivant1
        '
        Me.btn_suivant1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_suivant1.BackColor = System.Drawing.Color.Transparent
        Me.btn_suivant1.ImageFond = Nothing
        Me.btn_suivant1.Location = New System.Drawing.Point(557, 275)
        Me.btn_suivant1.Name = "btn_suivant1"
        Me.btn_suivant1.Police = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_suivant1.Size = New System.Drawing.Size(96, 28)
        Me.btn_suivant1.TabIndex = 29
        Me.btn_suivant1.Texte = ""
        '
        'lbl_saisie_nom_etablissement
        '
        Me.lbl_saisie_nom_etablissement.Location = New System.Drawing.Point(134, 18)
        Me.lbl_saisie_nom_etablissement.Name = "lbl_saisie_nom_etablissement"
        Me.lbl_saisie_nom_etablissement.Size = New System.Drawing.Size(528, 19)
        Me.lbl_saisie_nom_etablissement.TabIndex = 0
        Me.lbl_saisie_nom_etablissement.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnl_ecran2
        '
        Me.pnl_ecran2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnl_ecran2.Controls.Add(Me.coch_import_tous_onglets)
        Me.pnl_ecran2.Controls.Add(Me.dtg_import)
        Me.pnl_ecran2.Controls.Add(Me.coch_ignore_premiere_ligne)
        Me.pnl_ecran2.Controls.Add(Me.lbl_ordre_champs)
        Me.pnl_ecran2.Controls.Add(Me.btn_precedent2)
        Me.pnl_ecran2.Controls.Add(Me.btn_annuler2)
        Me.pnl_ecran2.Controls.Add(Me.btn_suivant2)
        Me.pnl_ecran2.Location = New System.Drawing.Point(10, 74)
        Me.pnl_ecran2.Name = "pnl_ecran2"
        Me.pnl_ecran2.Size = New System.Drawing.Size(663, 312)
        Me.pnl_ecran2.TabIndex = 2
        '
        'coch_import_tous_onglets
        '
        Me.coch_import_tous_onglets.Checked = True
        Me.coch_import_tous_onglets.CheckState = System.Windows.Forms.CheckState.Checked
        Me.coch_import_tous_onglets.Location = New System.Drawing.Point(48, 61)
        Me.coch_import_tous_onglets.Name = "coch_import_tous_onglets"
        Me.coch_import_tous_onglets.Size = New System.Drawing.Size(602, 18)
        Me.coch_import_tous_onglets.TabIndex = 38
        '
        'dtg_import
        '
        Me.dtg_import.AllowNavigation = False
        Me.dtg_import.AllowSorting = False
        Me.dtg_import.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dtg_import.CaptionVisible = False
        Me.dtg_import.ColumnHeadersVisible = False
        Me.dtg_import.DataMember = ""
        Me.dtg_import.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dtg_import.Location = New System.Drawing.Point(5, 95)
        Me.dtg_import.Name = "dtg_import"
        Me.dtg_import.PreferredColumnWidth = 125
        Me.dtg_import.ReadOnly = True
        Me.dtg_import.RowHeadersVisible = False
        Me.dtg_import.Size = New System.Drawing.Size(650, 166)
        Me.dtg_import.TabIndex = 37
        '
        'coch_ignore_premiere_ligne
        '
        Me.coch_ignore_premiere_ligne.Location = New System.Drawing.Point(48, 37)
        Me.coch_ignore_premiere_ligne.Name = "coch_ignore_premiere_ligne"
        Me.coch_ignore_premiere_ligne.Size = New System.Drawing.Size(602, 18)
        Me.coch_ignore_premiere_ligne.TabIndex = 36
        '
        'lbl_ordre_champs
        '
        Me.lbl_ordre_champs.Location = New System.Drawing.Point(29, 9)
        Me.lbl_ordre_champs.Name = "lbl_ordre_champs"
        Me.lbl_ordre_champs.Size = New System.Drawing.Size(624, 19)
        Me.lbl_ordre_champs.TabIndex = 35
        '
        'btn_precedent2
        '
        Me.btn_precedent2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_precedent2.BackColor = System.Drawing.Color.Transparent
        Me.btn_precedent2.ImageFond = Nothing
        Me.btn_precedent2.Location = New System.Drawing.Point(461, 275)
        Me.btn_precedent2.Name = "btn_precedent2"
        Me.btn_precedent2.Police = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_precedent2.Size = New System.Drawing.Size(96, 28)
        Me.btn_precedent2.TabIndex = 34
        Me.btn_precedent2.Texte = ""
        '
        'btn_annuler2
        '
        Me.btn_annuler2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_annuler2.BackColor = System.Drawing.Color.Transparent
        Me.btn_annuler2.ImageFond = Nothing
        Me.btn_annuler2.Location = New System.Drawing.Point(365, 275)
        Me.btn_annuler2.Name = "btn_annuler2"
        Me.btn_annuler2.Police = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_annuler2.Size = New System.Drawing.Size(96, 28)
        Me.btn_annuler2.TabIndex = 33
        Me.btn_annuler2.Texte = ""
        '
        'btn_suivant2
        '
        Me.btn_suivant2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_suivant2.BackColor = System.Drawing.Color.Transparent
        Me.btn_suivant2.ImageFond = Nothing
        Me.btn_suivant2.Location = New System.Drawing.Point(557, 275)
        Me.btn_suivant2.Name = "btn_suivant2"
        Me.btn_suivant2.Police = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_suivant2.Size = New System.Drawing.Size(96, 28)
        Me.btn_suivant2.TabIndex = 32
        Me.btn_suivant2.Texte = ""
        '
        'pnl_ecran3_ok
        '
        Me.pnl_ecran3_ok.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnl_ecran3_ok.Controls.Add(Me.coch_creer_classe_fratries)
        Me.pnl_ecran3_ok.Controls.Add(Me.coch_creer_classe_enseignants)
        Me.pnl_ecran3_ok.Controls.Add(Me.coch_creer_classe_personnnel)
        Me.pnl_ecran3_ok.Controls.Add(Me.lbl_importation_ok)
        Me.pnl_ecran3_ok.Controls.Add(Me.btn_terminer3_ok)
        Me.pnl_ecran3_ok.Location = New System.Drawing.Point(10, 74)
        Me.pnl_ecran3_ok.Name = "pnl_ecran3_ok"
        Me.pnl_ecran3_ok.Size = New System.Drawing.Size(663, 312)
        Me.pnl_ecran3_ok.TabIndex = 3
        '
        'coch_creer_classe_fratries
        '
        Me.coch_creer_classe_fratries.AutoSize = True
        Me.coch_creer_classe_fratries.Location = New System.Drawing.Point(85, 204)
        Me.coch_creer_classe_fratries.Name = "coch_creer_classe_fratries"
        Me.coch_creer_classe_fratries.Size = New System.Drawing.Size(18, 17)
        Me.coch_creer_classe_fratries.TabIndex = 34
        Me.coch_creer_classe_fratries.UseVisualStyleBackColor = True
        '
        'coch_creer_classe_enseignants
        '
        Me.coch_creer_classe_enseignants.AutoSize = True
        Me.coch_creer_classe_enseignants.Location = New System.Drawing.Point(85, 167)
        Me.coch_creer_classe_enseignants.Name = "coch_creer_classe_enseignants"
        Me.coch_creer_classe_enseignants.Size = New System.Drawing.Size(18, 17)
        Me.coch_creer_classe_enseignants.TabIndex = 33
        Me.coch_creer_classe_enseignants.UseVisualStyleBackColor = True
        '
        'coch_creer_classe_personnnel
        '
        Me.coch_creer_classe_personnnel.AutoSize = True
        Me.coch_creer_classe_personnnel.Location = New System.Drawing.Point(85, 131)
        Me.coch_creer_classe_personnnel.Name = "coch_creer_classe_personnnel"
        Me.coch_creer_classe_personnnel.Size = New System.Drawing.Size(18, 17)
        Me.coch_creer_classe_personnnel.TabIndex = 32
        Me.coch_creer_classe_personnnel.UseVisualStyleBackColor = True
        '
        'lbl_importation_ok
        '
        Me.lbl_importation_ok.Location = New System.Drawing.Point(59, 51)
        Me.lbl_importation_ok.Name = "lbl_importation_ok"
        Me.lbl_importation_ok.Size = New System.Drawing.Size(547, 55)
        Me.lbl_importation_ok.TabIndex = 31
        '
        'btn_terminer3_ok
        '
        Me.btn_terminer3_ok.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_terminer3_ok.BackColor = System.Drawing.Color.Transparent
        Me.btn_terminer3_ok.ImageFond = Nothing
        Me.btn_terminer3_ok.Location = New System.Drawing.Point(557, 275)
        Me.btn_terminer3_ok.Name = "btn_terminer3_ok"
        Me.btn_terminer3_ok.Police = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_terminer3_ok.Size = New System.Drawing.Size(96, 28)
        Me.btn_terminer3_ok.TabIndex = 30
        Me.btn_terminer3_ok.Texte = ""
        '
        'pnl_ecran3_erreur
        '
        Me.pnl_ecran3_erreur.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnl_ecran3_erreur.BackColor = System.Drawing.Color.Transparent
        Me.pnl_ecran3_erreur.Controls.Add(Me.btn_precedent3_erreur)
        Me.pnl_ecran3_erreur.Controls.Add(Me.btn_terminer3_erreur)
        Me.pnl_ecran3_erreur.Controls.Add(Me.lbl_importation_erreur)
        Me.pnl_ecran3_erreur.Location = New System.Drawing.Point(11, 75)
        Me.pnl_ecran3_erreur.Name = "pnl_ecran3_erreur"
        Me.pnl_ecran3_erreur.Size = New System.Drawing.Size(663, 312)
        Me.pnl_ecran3_erreur.TabIndex = 4
        '
        'btn_precedent3_erreur
        '
        Me.btn_precedent3_erreur.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_precedent3_erreur.BackColor = System.Drawing.Color.Transparent
        Me.btn_precedent3_erreur.ImageFond = Nothing
        Me.btn_precedent3_erreur.Location = New System.Drawing.Point(365, 275)
        Me.btn_precedent3_erreur.Name = "btn_precedent3_erreur"
        Me.btn_precedent3_erreur.Police = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_precedent3_erreur.Size = New System.Drawing.Size(96, 28)
        Me.btn_precedent3_erreur.TabIndex = 32
        Me.btn_precedent3_erreur.Texte = ""
        '
        'btn_terminer3_erreur
        '
        Me.btn_terminer3_erreur.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_terminer3_erreur.BackColor = System.Drawing.Color.Transparent
        Me.btn_terminer3_erreur.ImageFond = Nothing
        Me.btn_terminer3_erreur.Location = New System.Drawing.Point(557, 275)
        Me.btn_terminer3_erreur.Name = "btn_terminer3_erreur"
        Me.btn_terminer3_erreur.Police = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_terminer3_erreur.Size = New System.Drawing.Size(96, 28)
        Me.btn_terminer3_erreur.TabIndex = 31
        Me.btn_terminer3_erreur.Texte = ""
        '
        'lbl_importation_erreur
        '
        Me.lbl_importation_erreur.Location = New System.Drawing.Point(50, 65)
        Me.lbl_importation_erreur.Name = "lbl_importation_erreur"
        Me.lbl_importation_erreur.Size = New System.Drawing.Size(557, 73)
        Me.lbl_importation_erreur.TabIndex = 0
        '
        'pnl_attendre
        '
        Me.pnl_attendre.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnl_attendre.Controls.Add(Me.img_patientez)
        Me.pnl_attendre.Location = New System.Drawing.Point(10, 74)
        Me.pnl_attendre.Name = "pnl_attendre"
        Me.pnl_attendre.Size = New System.Drawing.Size(663, 312)
        Me.pnl_attendre.TabIndex = 5
        '
        'img_patientez
        '
        Me.img_patientez.Location = New System.Drawing.Point(173, 125)
        Me.img_patientez.Name = "img_patientez"
        Me.img_patientez.Size = New System.Drawing.Size(306, 25)
        Me.img_patientez.TabIndex = 0
        Me.img_patientez.TabStop = False
        '
        'Form_importer
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 15)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(685, 398)
        Me.Controls.Add(Me.lbl_titre)
        Me.Controls.Add(Me.pnl_ecran3_ok)
        Me.Controls.Add(Me.pnl_ecran3_erreur)
        Me.Controls.Add(Me.pnl_attendre)
        Me.Controls.Add(Me.pnl_ecran1)
        Me.Controls.Add(Me.pnl_ecran2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "Form_importer"
        Me.pnl_ecran1.ResumeLayout(False)
        Me.pnl_ecran1.PerformLayout()
        Me.pnl_ecran2.ResumeLayout(False)
        CType(Me.dtg_import, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_ecran3_ok.ResumeLayout(False)
        Me.pnl_ecran3_ok.PerformLayout()
        Me.pnl_ecran3_erreur.ResumeLayout(False)
        Me.pnl_attendre.ResumeLayout(False)
        CType(Me.img_patientez, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
