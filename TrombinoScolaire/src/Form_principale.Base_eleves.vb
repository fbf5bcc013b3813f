' Manages the life of the student Access database behind the main form: it opens, patches, fills,
' updates, imports and closes it. base_eleve is the shared connection, and Nothing means no
' database is open; Cl_InfosApplication.repertoire_en_cours follows the folder of the open file.
' Opening sets the connection, then runs schema patches on the calling thread, then starts a
' worker thread that fills the title and lists through Invoke. Import and update always close the
' current connection before handing files to other code. A separate startup routine moves licence
' values from HKLM to HKCU and can switch on debug logging.
Imports System.Threading
Imports System.IO
Imports TrombinoCommun.Cl_Commun
Imports TrombinoCommun.Cl_Fonctions
Imports TrombinoCommun
Imports OleDb

Partial Public Class Form_principale
    Inherits TrombinoCommun.Form_principale

#Region "Objets"
    'Menu
    'Onglet identite
#End Region

#Region "Privé"

#Region "Fonctions"

#Region "Importations diverses"

    ''' <summary>
    ''' Effectuer l'importation des données depuis Trombino Photos.
    ''' </summary>
    Private Sub importer_depuis_trombino_photo()
        Try
            ' The dialog only picks a folder. Its contents are then checked in a fixed order:
            ' exactly one .mdb file at its top level, then exactly one photo subfolder.
            dlg_parcourir_importation.Description = langue.get_texte("selectionnerRepertoireExportDonneesTP")

            If dlg_parcourir_importation.ShowDialog() = DialogResult.OK Then
                Dim nom_repertoire As String = dlg_parcourir_importation.SelectedPath

                If Directory.Exists(nom_repertoire) Then
                    Dim dir As New DirectoryInfo(nom_repertoire)
                    ' GetFiles without a SearchOption looks only at the top level, so a .mdb in a
                    ' subfolder is not counted. A folder holding two .mdb files gives Length 2 and
                    ' the "several databases" message.
                    Dim listeFichiers() As FileInfo = dir.GetFiles("*.mdb")

                    If listeFichiers.Length = 0 Then
                        affiche_erreur(langue.get_texte("aucuneBddEleveTrouve") + " " + nom_repertoire + ". " + langue.get_texte("selectionnerRepertoireGenererTransfertTP"), "", "importer_depuis_trombino_photo", Me.Name, False)
                    Else
                        If listeFichiers.Length > 1 Then
                            affiche_erreur(langue.get_texte("plusieursBDDElevesTrouvees") + " " + nom_repertoire + ". " + langue.get_texte("placerUneSeuleBDDEleve"), "", "importer_depuis_trombino_photo", Me.Name, False)
                        Else
                            ' The backslashes are removed from repertoire_photos so it can be used
                            ' as a directory-name pattern. GetDirectories then returns only direct
                            ' subfolders that match it.
                            Dim listeRepertoiresPhoto() As DirectoryInfo = dir.GetDirectories(repertoire_photos.Replace("\", ""))

                            If listeRepertoiresPhoto.Length = 0 Then
                                affiche_erreur(langue.get_texte("aucunRepertoirePhotoTrouve") + " " + nom_repertoire + ". " + langue.get_texte("selectionnerRepertoireGenererTransfertTP"), "", "importer_depuis_trombino_photo", Me.Name, False)
                            Else
                                If listeRepertoiresPhoto.Length > 1 Then
                                    affiche_erreur(langue.get_texte("plusieursRepertoiresPhotoTrouves") + " " + nom_repertoire + ". " + langue.get_texte("placerUneSeuleBDDEleve"), "", "importer_depuis_trombino_photo", Me.Name, False)
                                Else
                                    'tout est OK, on traite
                                    Me.fermer_connexion_base_eleves()
                                    ' The open connection is closed before the folder is handed to
                                    ' the import routine, so the current database is not held
                                    ' during the import.
                                    Me.importer_depuis_trombino_photo_ok(nom_repertoire)
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' Any exception from the dialog, the file system or the import is shown with its
            ' message and not passed to the caller.
            affiche_erreur(langue.get_texte("erreurPreparerImportTP"), ex.Message, "importer_depuis_trombino_photo", Me.Name, True)
        End Try
    End Sub

    ''' <summary>
    ''' Mettre à jour la base de données des élèves avec les informations d'une base de données.
    ''' </summary>
    Private Sub mettre_a_jour_base_de_donnees_eleves()
        Try
            ' An update needs an open database because the path of the current base is passed to
            ' the importer. With none open, only an information message is shown.
            If base_eleve Is Nothing Then
                affiche_information(langue.get_texte("devezAvoirBDDOpenPourMAJ"), "mettre_a_jour_base_de_donnees_eleves", Me.Name)
            Else
                ' The filter pairs are xls, csv, dbf and ods, in that order. The first pair is the
                ' one selected by default.
                Me.dlg_importer.Filter = "Microsoft Excel (*.xls)|*.xls|Fichier Texte (*.csv)|*.csv|Fichier DBase (*.dbf)|*.dbf|OpenOffice (*.ods)|*.ods"
                Me.dlg_importer.Title = langue.get_texte("menuFichierMAJBDDEleves")

                ' The initial folder is set only when the working directory still exists.
                ' Otherwise the dialog keeps its own starting folder.
                If Directory.Exists(repertoire_travail) Then
                    Me.dlg_importer.InitialDirectory = repertoire_travail
                End If

                If Me.dlg_importer.ShowDialog() = DialogResult.OK Then
                    ' The path is read before fermer_connexion_base_eleves runs, because that call
                    ' sets base_eleve to Nothing.
                    Dim nom_bdd_actuel As String = get_chemin_base_eleve_en_cours()
                    Me.fermer_connexion_base_eleves()
                    ' No ShowDialog call is made on Form_importer here. Its result is read through
                    ' est_importation_ok right after it is constructed with the chosen file, True
                    ' and the current base path.
                    Dim form_importation As Form_importer = New Form_importer(Me.dlg_importer.FileName, True, nom_bdd_actuel)

                    If form_importation.est_importation_ok() Then
                        ' On success, the new base returned by the importer is opened with full
                        ' data loading. On failure, the previous base stays closed.
                        Call Me.ouvrir_base_eleve(form_importation.get_nom_nouvelle_base(), True)
                    End If
                End If
            End If
        Catch ex As Exception
            affiche_erreur(langue.get_texte("erreurPreparerMAJDonnees"), ex.Message, "mettre_a_jour_base_de_donnees_eleves", Me.Name, True)
        End Try
    End Sub

#End Region

#Region "Infos et UI"

    ''' <summary>
    ''' Afficher le curseur sous forme de main lorsque l'on survole la photo de l'élève son rôle est bien de disparaître de l'image une fois que l'on quitte la photo
    ''' </summary>
    Private Sub afficher_curseur_photo_eleve()
        Try
            ' The hand cursor appears only when a photo is loaded. Windows Forms resets
            ' Cursor.Current on a later mouse message, so the hand does not stay once the pointer
            ' leaves the photo.
            If Me.img_photo_eleve.Image IsNot Nothing Then
                Windows.Forms.Cursor.Current = Cursors.Hand
            End If
        Catch ex As Exception
            affiche_erreur(langue.get_texte("erreurCurseurPhotoEleve"), ex.Message, "afficher_curseur_photo_eleve", Me.Name, True)
        End Try
    End Sub

    ''' <summary>
    ''' Appliquer les patches nécessaires a cette version du logiciel.
    ''' </summary>
    Private Sub appliquer_patches()
        Try
            ' Debug mode is turned on when any command-line argument equals "/debug" exactly; the
            ' comparison is case-sensitive.
            Dim mode_debug As Boolean = False

            For Each arg As String In Environment.GetCommandLineArgs
                If arg = "/debug" Then
                    mode_debug = True
                End If
            Next

            'on récupère les informations de la BDR
            Dim bdr_nom_licence_pour_version As String = ""
            Dim bdr_chaine_unique_pour_version As String = ""
            Dim bdr_cle_activation_pour_version As String = ""
            Dim bdr_version_logiciel_pour_version As String = ""

            ' Four values are read from HKLM under repertoire_bdr followed by the application
            ' title with spaces removed, so a title "My App" gives the suffix "MyApp". When
            ' ReadValueStr returns False, the local value is forced back to "", which the next
            ' steps treat as nothing to move.
            If Not Cl_BaseDeRegistre.ReadValueStr(Cl_BaseDeRegistre.HKeyLocalMachine, repertoire_bdr + infos_application.titre_application.Replace(" ", ""), bdr_nom_licence, bdr_nom_licence_pour_version) Then bdr_nom_licence_pour_version = ""
            If Not Cl_BaseDeRegistre.ReadValueStr(Cl_BaseDeRegistre.HKeyLocalMachine, repertoire_bdr + infos_application.titre_application.Replace(" ", ""), bdr_chaine_unique, bdr_chaine_unique_pour_version) Then bdr_chaine_unique_pour_version = ""
            If Not Cl_BaseDeRegistre.ReadValueStr(Cl_BaseDeRegistre.HKeyLocalMachine, repertoire_bdr + infos_application.titre_application.Replace(" ", ""), bdr_cle_activation, bdr_cle_activation_pour_version) Then bdr_cle_activation_pour_version = ""
            If Not Cl_BaseDeRegistre.ReadValueStr(Cl_BaseDeRegistre.HKeyLocalMachine, repertoire_bdr + infos_application.titre_application.Replace(" ", ""), bdr_version_logiciel_encodee, bdr_version_logiciel_pour_version) Then bdr_version_logiciel_pour_version = ""

            'on refait le chemin avec le nom de version
            If bdr_nom_licence_pour_version <> "" Then
                ' Each value found is written to HKCU under the same path before it is deleted
                ' from HKLM. If the write throws, the catch is reached first, the delete is
                ' skipped and the value stays in HKLM.
                Cl_BaseDeRegistre.WriteValue(Cl_BaseDeRegistre.HKeyCurrentUser, repertoire_bdr + infos_application.titre_application.Replace(" ", ""), bdr_nom_licence, bdr_nom_licence_pour_version)
                Cl_BaseDeRegistre.DeleteValue(Cl_BaseDeRegistre.HKeyLocalMachine, repertoire_bdr + infos_application.titre_application.Replace(" ", ""), bdr_nom_licence)
            End If

            If bdr_chaine_unique_pour_version <> "" Then
                Cl_BaseDeRegistre.WriteValue(Cl_BaseDeRegistre.HKeyCurrentUser, repertoire_bdr + infos_application.titre_application.Replace(" ", ""), bdr_chaine_unique, bdr_chaine_unique_pour_version)
                Cl_BaseDeRegistre.DeleteValue(Cl_BaseDeRegistre.HKeyLocalMachine, repertoire_bdr + infos_application.titre_application.Replace(" ", ""), bdr_chaine_unique)
            End If

            If bdr_cle_activation_pour_version <> "" Then
                Cl_BaseDeRegistre.WriteValue(Cl_BaseDeRegistre.HKeyCurrentUser, repertoire_bdr + infos_application.titre_application.Replace(" ", ""), bdr_cle_activation, bdr_cle_activation_pour_version)
                Cl_BaseDeRegistre.DeleteValue(Cl_BaseDeRegistre.HKeyLocalMachine, repertoire_bdr + infos_application.titre_application.Replace(" ", ""), bdr_cle_activation)
            End If

            If bdr_version_logiciel_pour_version <> "" Then
                Cl_BaseDeRegistre.WriteValue(Cl_BaseDeRegistre.HKeyCurrentUser, repertoire_bdr + infos_application.titre_application.Replace(" ", ""), bdr_version_logiciel_encodee, bdr_version_logiciel_pour_version)
                Cl_BaseDeRegistre.DeleteValue(Cl_BaseDeRegistre.HKeyLocalMachine, repertoire_bdr + infos_application.titre_application.Replace(" ", ""), bdr_version_logiciel_encodee)
            End If

            ' The HKLM subkey is deleted only if at least one of the four values was non-empty. A
            ' key whose values were all missing or empty is left in place.
            If bdr_nom_licence_pour_version <> "" Or bdr_chaine_unique_pour_version <> "" Or bdr_cle_activation_pour_version <> "" Or bdr_version_logiciel_pour_version <> "" Then
                Cl_BaseDeRegistre.DeleteSubKey(Cl_BaseDeRegistre.HKeyLocalMachine, repertoire_bdr + infos_application.titre_application.Replace(" ", ""))
            End If

            ' The shared debug flag and the logger's file are set up only after the registry move,
            ' and only when "/debug" was given.
            If mode_debug Then
                Cl_Commun.mode_debug = True
                Logger.InitialiserFichier()
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Appliquer les patches à faire au chargement d'une base élève en mémoire.
    ''' </summary>
    Private Sub appliquer_patches_chargement_bdd_eleve()
        Try
            ' Each block probes one column with a SELECT. If the query throws, the catch logs it
            ' and adds the column. Each probe has its own Try, so a missing column does not stop
            ' the checks that follow.
            If Not base_eleve Is Nothing Then
                Dim sql As String
                Dim table_lecture As OleDbDataReader

                'Test que la colonne "numero_photo" existe.
                Try
                    sql = "SELECT numero_photo FROM eleves;"
                    table_lecture = ExecuterSQLRetour(base_eleve, sql, True)

                    ' The empty If only reads a row. What matters is whether the query above
                    ' threw.
                    If table_lecture.Read Then

                    End If

                    ' The reader is closed before the next statement because an OleDb connection
                    ' allows only one open data reader at a time; an open reader would make the
                    ' next probe or ALTER fail.
                    table_lecture.Close()
                Catch ex As Exception
                    Logger.info(Me.Name, "appliquer_patch", "ALTER TABLE numero_photo", Logger.TypeLog.Info)

                    ' MEMO is the Jet long-text type. If the ALTER fails, ExecuterSQL shows the
                    ' error and the remaining checks still run.
                    sql = "ALTER TABLE eleves ADD numero_photo MEMO;"
                    ExecuterSQL(base_eleve, sql)
                End Try

                'Test que la colonne "particule" existe.
                Try
                    sql = "SELECT particule FROM eleves;"
                    table_lecture = ExecuterSQLRetour(base_eleve, sql, True)

                    If table_lecture.Read Then

                    End If

                    table_lecture.Close()
                Catch ex As Exception
                    Logger.info(Me.Name, "appliquer_patch", "ALTER TABLE particule", Logger.TypeLog.Info)

                    sql = "ALTER TABLE eleves ADD particule MEMO;"
                    ExecuterSQL(base_eleve, sql)
                End Try

                'Test que la colonne "est_frere_soeur" existe.
                Try
                    ' est_frere_soeur is the only column added as YESNO, the Jet boolean type; the
                    ' others are added as MEMO.
                    sql = "SELECT est_frere_soeur FROM eleves;"
                    table_lecture = ExecuterSQLRetour(base_eleve, sql, True)

                    If table_lecture.Read Then

                    End If

                    table_lecture.Close()
                Catch ex As Exception
                    Logger.info(Me.Name, "appliquer_patch", "ALTER TABLE est_frere_soeur", Logger.TypeLog.Info)

                    sql = "ALTER TABLE eleves ADD est_frere_soeur YESNO;"
                    ExecuterSQL(base_eleve, sql)
                End Try

                'Test que la colonne "code" existe.
                Try
                    ' This last probe checks the infos_etablissement table rather than eleves. It
                    ' adds code, the column that table needs.
                    sql = "SELECT code FROM infos_etablissement;"
                    table_lecture = ExecuterSQLRetour(base_eleve, sql, True)

                    If table_lecture.Read Then

                    End If

                    table_lecture.Close()
                Catch ex As Exception
                    Logger.info(Me.Name, "appliquer_patch", "ALTER TABLE code", Logger.TypeLog.Info)

                    sql = "ALTER TABLE infos_etablissement ADD code MEMO;"
                    ExecuterSQL(base_eleve, sql)
                End Try
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Activer ou désactiver les boutons de déplacement précédents et suivants
    ''' </summary>
    Private Sub activer_boutons_precedent_suivant()
        Try
            ' When the student list does not exist, only the previous and first buttons are
            ' disabled; next and last are left as they are.
            If Me.lst_eleves Is Nothing Then
                Me.btn_eleve_precedent.Enabled = False
                Me.btn_eleve_premier.Enabled = False
            Else
                ' A SelectedIndex of -1 (no selection) or 0 disables previous and first. With 5
                ' items and index 0, previous is off and next stays on.
                If Not Me.lst_eleves.SelectedIndex > 0 Then
                    Me.btn_eleve_precedent.Enabled = False
                    Me.btn_eleve_premier.Enabled = False
                Else
                    ' Enabled is changed only when the button is currently off. The first button
                    ' takes the same state as previous, and the last button the same state as
                    ' next.
                    If Me.btn_eleve_precedent.Enabled = False Then
                        Me.btn_eleve_precedent.Enabled = True
                        Me.btn_eleve_premier.Enabled = True
                    End If
                End If

                ' The last valid index is Count - 1. With 5 items and index 4, 4 < 4 is false, so
                ' next and last are disabled. An empty list gives -1 < -1, also false.
                If Not Me.lst_eleves.SelectedIndex < (Me.lst_eleves.Items.Count() - 1) Then
                    Me.btn_eleve_suivant.Enabled = False
                    Me.btn_eleve_dernier.Enabled = False
                Else
                    If Me.btn_eleve_suivant.Enabled = False Then
                        Me.btn_eleve_suivant.Enabled = True
                        Me.btn_eleve_dernier.Enabled = True
                    End If
                End If
            End If
        Catch ex As Exception
            affiche_erreur(langue.get_texte("erreurActivationBoutonsPrecedentSuivant"), ex.Message, "activer_boutons_precedent_suivant", Me.Name, True)
        End Try
    End Sub

    ''' <summary>
    ''' Mettre le titre par defaut
    ''' </summary>
    Private Sub afficher_titre_par_default()
        Try
            ' Demo builds add titre_version_demo after the application title.
            If Not infos_application.compile_version_demo Then
                Me.Text = infos_application.titre_application
            Else
                Me.Text = infos_application.titre_application + titre_version_demo
            End If
        Catch ex As Exception
            affiche_erreur(langue.get_texte("erreurAffichageTitreDefaut"), ex.Message, "afficher_titre_par_default", Me.Name, True)
        End Try
    End Sub

    ''' <summary>
    ''' Remplir les informations dans le titre du formulaire.
    ''' </summary>
    Public Sub remplir_informations_titre()
        Try
            ' The default title is set first, so the title does not keep an old establishment name
            ' when no row is found or an error occurs.
            Me.afficher_titre_par_default()
            If base_eleve Is Nothing Then
                affiche_erreur(langue.get_texte("aucuneBDDEleveSelectionnee"), "", "rempli_liste_classes", Me.Name, True)
            Else

                Dim sql As String
                Dim table_lecture As OleDbDataReader

                sql = "SELECT * FROM infos_etablissement;"
                ' Only the first row of infos_etablissement is used. Its libelle column is added
                ' to the title after titre_separateur.
                table_lecture = ExecuterSQLRetour(base_eleve, sql, False)

                If table_lecture.Read Then
                    If Not infos_application.compile_version_demo Then
                        Me.Text = infos_application.titre_application + titre_separateur + table_lecture("libelle").ToString
                    Else
                        Me.Text = infos_application.titre_application + titre_version_demo + titre_separateur + table_lecture("libelle").ToString

                    End If
                    ' The student and photo menus are enabled only when an establishment row
                    ' exists. An empty table leaves them as they were.
                    mnu_eleve.Enabled = True
                    mnu_photos.Enabled = True
                End If
                table_lecture.Close()
            End If
        Catch ex As Exception
            affiche_erreur(langue.get_texte("erreurModificationTitre"), ex.Message, "remplir_informations_titre", Me.Name, True)
            ' The worker thread reaches this method through Invoke. Calling Invoke again from the
            ' UI thread runs the close at once, so a failed read leaves no database open.
            Me.Invoke(New delegate_type(AddressOf fermer_connexion_base_eleves))
        End Try
    End Sub

#End Region

#Region "BDD"

    ''' <summary>
    ''' Ouvrir une base élève
    ''' </summary>
    ''' <param name="nom_fichier">emplacement de la base élève</param>
    Public Overrides Sub ouvrir_base_eleve(ByVal nom_fichier As String, ByVal charger_donnees As Boolean)
        Try
            ' If the file does not exist, nothing happens and no message is shown.
            If File.Exists(nom_fichier) Then
                'on vérifie s'il on n'est pas en lecture seul
                If (File.GetAttributes(nom_fichier) And FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then
                    'on enlève l'attribut lecture seule
                    File.SetAttributes(nom_fichier, FileAttributes.Normal)
                End If

                base_eleve = TrombinoCommun.Cl_Fonctions.ouvrir_connexion_access(nom_fichier)
                ' The working folder follows the opened file, and fermer_connexion_base_eleves
                ' clears it again.
                Cl_InfosApplication.repertoire_en_cours = System.IO.Path.GetDirectoryName(nom_fichier)

                ' When charger_donnees is False, only the connection and the folder are set;
                ' nothing is patched, loaded or saved.
                If charger_donnees Then
                    Cl_Commun.fichier_a_ouvrir_auto = nom_fichier

                    ' The schema patches run on the calling thread before the worker starts, so
                    ' the list and title queries see the added columns.
                    Appliquer_patches_chargement_bdd_eleve()

                    Dim thread As System.Threading.Thread = New System.Threading.Thread(AddressOf ouvrir_base_eleve_thread)
                    ' The thread is started and the configuration is saved without waiting for it.
                    ' All UI filling happens on the worker, which marshals back through Invoke.
                    thread.Start()
                    enregistrer_configuration()
                End If
            End If
        Catch ex As Exception
            affiche_erreur(langue.get_texte("erreurOuvertureBDDEleves"), ex.Message, "ouvrir_base_eleve", Me.Name, True)
            ' On failure, any connection that was opened is closed and the opening label is
            ' hidden.
            fermer_connexion_base_eleves()
            afficher_lbl_ouverture(False)
        End Try
    End Sub

    ''' <summary>
    ''' Initialiser la sélection de l'élève lors de l'ouverture de la base.
    ''' </summary>
    Private Sub ouvrir_base_eleve_thread()
        Try
            ' The args(1) declaration gives two elements (upper bound 1). Both are True, so
            ' remplir_listes_graphiques refreshes both the students and the classes.
            Dim args(1) As Object
            args(0) = True
            args(1) = True
            ' Invoke blocks the worker until each UI-thread call returns, so the title is filled
            ' before the lists.
            Me.Invoke(New delegate_type(AddressOf remplir_informations_titre))
            Me.Invoke(New delegate_type2_boolean(AddressOf remplir_listes_graphiques), args)
        Catch ex As Exception
            affiche_erreur(langue.get_texte("erreurOuvertureBDDEleves"), ex.Message, "ouvrir_base_eleve_thread", Me.Name, True)
            ' On failure, the close is marshalled to the UI thread because it clears controls
            ' owned by that thread.
            Me.Invoke(New delegate_type(AddressOf Me.fermer_connexion_base_eleves))
        End Try
    End Sub

    ''' <summary>
    ''' Fermer la connexion à la base élève.
    ''' </summary>
    Public Overrides Sub fermer_connexion_base_eleves()
        Try
            ' Every identity field, list and button is reset whether or not a base is open, so
            ' this method can be called in either state.
            Me.mnu_eleve.Enabled = False
            Me.mnu_photos.Enabled = False

            Me.txt_nom.Text = ""
            Me.txt_prenom.Text = ""
            Me.txt_date_naissance.Text = ""

            Me.txt_lieu_naissance.Text = ""
            Me.opt_fille.Checked = False
            Me.opt_garcon.Checked = False

            ' The image is disposed before the reference is cleared, so the bitmap's resources are
            ' released and not left for the garbage collector.
            If Not Me.img_photo_eleve.Image Is Nothing Then
                Me.img_photo_eleve.Image.Dispose()
                Me.img_photo_eleve.Image = Nothing
            End If

            Me.txt_numero.Text = ""
            Me.txt_numero_photo.Text = ""
            Me.txt_numero_ine.Text = ""

            ' Each DataSource is set to Nothing before the text is cleared, so the bound items are
            ' detached from the combo box.
            Me.lst_langues_vivantes1.DataSource = Nothing
            Me.lst_langues_vivantes1.SelectedText = ""
            Me.lst_langues_vivantes2.DataSource = Nothing
            Me.lst_langues_vivantes2.SelectedText = ""
            Me.lst_options1.DataSource = Nothing
            Me.lst_options1.SelectedText = ""
            Me.lst_options2.DataSource = Nothing
            Me.lst_options2.SelectedText = ""
            Me.lst_regimes.DataSource = Nothing
            Me.lst_regimes.SelectedText = ""

            Me.txt_formation_origine.Text = ""
            Me.txt_etablissement_origine.Text = ""
            Me.txt_ville_origine.Text = ""
            Me.coch_redouble.Checked = False

            Me.txt_nom_representant_legal.Text = ""
            Me.txt_prenom_representant_legal.Text = ""
            Me.txt_tel_domicile.Text = ""
            Me.txt_tel_mobile.Text = ""
            Me.txt_tel_travail.Text = ""
            Me.txt_adresse1.Text = ""
            Me.txt_adresse2.Text = ""
            Me.txt_code_postal.Text = ""
            Me.txt_ville.Text = ""
            Me.lst_csp.DataSource = Nothing
            Me.lst_csp.SelectedText = ""

            ' The class and student lists are checked for Nothing; the other lists and fields
            ' above are not.
            If Not Me.lst_classes Is Nothing Then
                Me.lst_classes.DataSource = Nothing
                Me.lst_classes.SelectedText = ""
            End If

            If Not Me.lst_eleves Is Nothing Then
                Me.lst_eleves.DataSource = Nothing
                Me.lst_eleves.SelectedText = ""
            End If

            ' Only previous and next are disabled here; first and last keep their state.
            Me.btn_eleve_precedent.Enabled = False
            Me.btn_eleve_suivant.Enabled = False

            Me.img_photo_eleve.AllowDrop = True

            ' The title is reset, the connection closed and base_eleve set to Nothing only when a
            ' base was open. Other methods read Nothing as "no database".
            If Not base_eleve Is Nothing Then
                Me.afficher_titre_par_default()
                base_eleve.Close()
                base_eleve = Nothing
                Cl_InfosApplication.repertoire_en_cours = Nothing
            End If

            Me.afficher_lbl_ouverture(False)
        Catch ex As Exception
            affiche_erreur(langue.get_texte("erreurFermetureBDDEleves"), ex.Message, "fermer_connexion_base_eleves", Me.Name, True)
        End Try
    End Sub

#End Region

#Region "Lst et cmb"

    ''' <summary>
    ''' Remplir les listes graphiques déroulantes avec les informations depuis la base élève.
    ''' </summary>
    Public Sub remplir_listes_graphiques(ByVal actualiser_eleve As Boolean, ByVal actualiser_classe As Boolean)
        Try
            ' The reference lists (régimes, langues vivantes, options, CSP) are refilled whenever
            ' a base is open, whatever the two flags say.
            If Not base_eleve Is Nothing Then
                Me.remplir_liste_regimes()
                Me.remplir_liste_langues_vivantes()
                Me.remplir_liste_options()
                Me.remplir_liste_CSP()
            End If

            If actualiser_eleve Then
                If Not base_eleve Is Nothing Then
                    remplir_liste_eleves_listes()
                End If
            End If

            ' A class refresh takes priority. With (True, True), as passed from the worker thread,
            ' remplir_liste_eleves_listes then remplir_liste_classes run. With (True, False),
            ' remplir_liste_eleves runs instead of the class refresh.
            If Not base_eleve Is Nothing Then
                If actualiser_classe Then
                    remplir_liste_classes()
                Else
                    If actualiser_eleve Then
                        remplir_liste_eleves()
                    End If
                End If
            End If
        Catch ex As Exception
            affiche_erreur(langue.get_texte("erreurRemplissageListesGraphiques"), ex.Message, "remplir_listes_graphiques", Me.Name, True)
            ' Any failure while filling closes the base through Invoke on the UI thread, so the
            ' form is never left half-filled with a connection still open.
            Me.Invoke(New delegate_type(AddressOf Me.fermer_connexion_base_eleves))
        End Try
    End Sub

    ''' <summary>
    ''' Retourner l'objet LstClasse
    ''' </summary>
    ''' <returns>objet lst_classes</returns>
    Public Overrides Function get_objet_lst_classes() As System.Windows.Forms.ComboBox
        ' This override lets code in the inherited form reach this form's class combo box.
        Return Me.lst_classes
    End Function

    ''' <summary>
    ''' Retourner l'objet LstEleves
    ''' </summary>
    ''' <returns>objet lst_eleves</returns>
    Public Overrides Function get_objet_lst_eleves() As System.Windows.Forms.ComboBox
        ' This override lets code in the inherited form reach this form's student combo box.
        Return Me.lst_eleves
    End Function

#End Region

#Region "Configuration"
    ''' <summary>
    ''' Générer le fichier de configuration
    ''' </summary>
    Public Overrides Sub generer_fichier_configuration()
        ' The work is passed to the shared routine in Cl_Configuration; this form adds nothing of
        ' its own.
        Call Cl_Configuration.generer_fichier_configuration()
    End Sub
#End Region

#End Region

#End Region

End Class
