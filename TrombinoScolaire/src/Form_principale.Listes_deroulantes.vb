' Fills the form's drop-down and checkable lists from the open student database, and handles
' related form tasks: deleting the selected student's photos and refreshing the photo panel,
' loading saved settings into controls, showing an image folder as thumbnails, saving and
' restoring the student edit fields, tooltips, and choosing the class-list layout. Each list
' filler follows the same path: check base_eleve, unbind and clear its controls, build one
' single-column "Nom" DataTable per control, then set DisplayMember and ValueMember before
' DataSource. On any error, the list fillers report it and close the database connection through
' Invoke on the form's thread. memoriser_donnees_eleves must run before
' charger_donnees_eleves_memorisees, because it creates the eleve_en_cours that the second one
' reads. ouvrir_repertoire_photo_ok sets repertoire_photo_ouvert, and supprimer_photos_eleve
' compares it with the student photo folder.
Imports TrombinoCommun
Imports OleDb
Imports System.IO


Partial Public Class Form_principale
    Inherits TrombinoCommun.Form_principale

    ''' <summary>
    ''' Binds the class names to three plain lists and adds them as checkable items to two more
    ''' lists. With no open database it only shows a message. Controls are touched only when
    ''' lst_classes exists; otherwise the tables stay empty and nothing is bound.
    ''' </summary>
    Public Overrides Sub remplir_liste_classes()
        Try
            'verifier que la base est ouverte
            If (base_eleve Is Nothing) Then
                affiche_information(langue.get_texte("aucuneBDDOuverte"), "remplir_liste_classes", Me.Name)
                Return
            End If

            'recuperer la liste des classes
            Dim les_eleves As New Cl_Eleves
            Dim les_classes As List(Of String)
            Dim une_classe As String

            ' Each bound list gets its own DataTable. Lists bound to the same source in one
            ' binding context share a current position, so selecting a class in one list would
            ' move the others.
            Dim data_source_classes, data_source_liste_individuelle_classes, data_source_classes_choix As DataTable

            'initialisation des champs
            data_source_classes = New DataTable
            data_source_liste_individuelle_classes = New DataTable
            data_source_classes_choix = New DataTable

            If Not (lst_classes Is Nothing) Then
                lst_classes.DataSource = Nothing
                lst_classes.Text = ""
                lst_liste_individuelle_classes.DataSource = Nothing
                lst_liste_individuelle_classes.Text = ""
                lst_liste_individuelle_choix_classes.DataSource = Nothing
                lst_liste_individuelle_choix_classes.Text = ""
                ' Items.Clear is allowed only once DataSource is Nothing. These two checked lists
                ' are filled by Items.Add and not by binding, so without the clear a second call
                ' would duplicate every class.
                lst_liste_individuelle_choix_classes.Items.Clear()
                lst_liste_classe_classes.DataSource = Nothing
                lst_liste_classe_classes.Text = ""
                lst_liste_classe_choix_classes.DataSource = Nothing
                lst_liste_classe_choix_classes.Text = ""
                lst_liste_classe_choix_classes.Items.Clear()

                data_source_classes.Columns.Add(New DataColumn("Nom", GetType(String)))
                data_source_liste_individuelle_classes.Columns.Add(New DataColumn("Nom", GetType(String)))
                data_source_classes_choix.Columns.Add(New DataColumn("Nom", GetType(String)))

                ' The order returned here becomes the row order of all three tables and the item
                ' order of both checked lists.
                les_classes = les_eleves.GetClasses(base_eleve, Nothing)
                For Each une_classe In les_classes
                    ' A blank row is appended and then filled through the last index. After three
                    ' classes, Rows.Count is 3, so the new value goes into row 2.
                    data_source_classes.Rows.Add(data_source_classes.NewRow)
                    data_source_liste_individuelle_classes.Rows.Add(data_source_liste_individuelle_classes.NewRow)
                    data_source_classes_choix.Rows.Add(data_source_classes_choix.NewRow)

                    data_source_classes.Rows(data_source_classes.Rows.Count - 1)(0) = une_classe
                    data_source_liste_individuelle_classes.Rows(data_source_liste_individuelle_classes.Rows.Count - 1)(0) = une_classe
                    data_source_classes_choix.Rows(data_source_classes_choix.Rows.Count - 1)(0) = une_classe

                    ' The warning is shown each time the "no class" marker appears in the list,
                    ' and the loop then goes on, so that entry is still listed like any other
                    ' class.
                    If une_classe = Cl_Eleve.pas_de_classe Then
                        affiche_erreur(langue.get_texte("attentionElevesSansClasse"), "", "remplir_liste_classes", Me.Name, True)
                    End If
                Next

                ' The display and value columns are set before DataSource, so from the first
                ' binding the lists show and return the Nom text and not the row object.
                lst_classes.DisplayMember = "Nom"
                lst_classes.ValueMember = "Nom"
                lst_liste_individuelle_classes.DisplayMember = "Nom"
                lst_liste_individuelle_classes.ValueMember = "Nom"
                lst_liste_individuelle_choix_classes.DisplayMember = "Nom"
                lst_liste_individuelle_choix_classes.ValueMember = "Nom"
                lst_liste_classe_classes.DisplayMember = "Nom"
                lst_liste_classe_classes.ValueMember = "Nom"
                lst_liste_classe_choix_classes.DisplayMember = "Nom"
                lst_liste_classe_choix_classes.ValueMember = "Nom"

                lst_classes.DataSource = data_source_classes
                lst_liste_individuelle_classes.DataSource = data_source_liste_individuelle_classes
                lst_liste_classe_classes.DataSource = data_source_classes_choix

                ' The same CCBoxItem object goes into both checked lists, with the row index as
                ' its second argument. Both lists were emptied above and are filled in the same
                ' order, so i_classe is also the position of the new item, and SetItemChecked
                ' ticks it. Every class therefore starts checked.
                For i_classe As Integer = 0 To data_source_classes_choix.Rows.Count - 1
                    Dim ccboxitem_en_cours As New CCBoxItem(CStr(data_source_classes_choix.Rows(i_classe)(0)), i_classe)

                    lst_liste_classe_choix_classes.Items.Add(ccboxitem_en_cours)
                    lst_liste_individuelle_choix_classes.Items.Add(ccboxitem_en_cours)

                    lst_liste_classe_choix_classes.SetItemChecked(i_classe, True)
                    lst_liste_individuelle_choix_classes.SetItemChecked(i_classe, True)
                Next
            End If

        Catch ex As Exception
            ' The connection is closed through Invoke so that the close runs on the form's thread
            ' whichever thread called this method.
            affiche_erreur(langue.get_texte("erreurExtractionListeClasses"), ex.Message, "remplir_liste_classes", Me.Name, True)
            Invoke(New delegate_type(AddressOf fermer_connexion_base_eleves))
        End Try
    End Sub

    ''' <summary>
    ''' Builds the list of distinct boarding-regime values, trimmed, and binds it to lst_regimes. No
    ''' empty first entry is added, so the list holds only values found in the table.
    ''' </summary>
    Public Sub remplir_liste_regimes()
        Try
            'verifier que la base est ouverte
            If (base_eleve Is Nothing) Then
                affiche_information(langue.get_texte("aucuneBDDOuverte"), "remplir_liste_regimes", Me.Name)
                Return
            End If

            Dim sqlCmd As String
            Dim myData As OleDbDataReader

            Dim data_source_regimes As New DataTable

            'initialisation des champs
            lst_regimes.DataSource = Nothing
            lst_regimes.Text = ""
            data_source_regimes.Columns.Add(New DataColumn("Nom", GetType(String)))

            'recuperer la liste des regimes
            sqlCmd = "SELECT DISTINCT regime FROM eleves WHERE regime IS NOT NULL ORDER BY regime;"

            ' The reader yields one row per distinct regime, already in order. Rows whose value is
            ' DBNull are skipped, so no blank row comes from a null.
            myData = ExecuterSQLRetour(base_eleve, sqlCmd, False)
            While myData.Read
                If Not (myData("regime").Equals(DBNull.Value)) Then
                    data_source_regimes.Rows.Add(data_source_regimes.NewRow)
                    data_source_regimes.Rows(data_source_regimes.Rows.Count - 1)(0) = myData("regime").ToString.Trim
                End If
            End While
            ' The reader must be closed before this connection can run another reader-based
            ' command.
            myData.Close()

            'remplir la liste
            lst_regimes.DisplayMember = "Nom"
            lst_regimes.ValueMember = "Nom"
            lst_regimes.DataSource = data_source_regimes

        Catch ex As Exception
            ' After an error the connection is closed, and the message asks the user to reopen the
            ' database.
            affiche_erreur(langue.get_texte("erreurRempliListeRegimeReOuvreBDD"), ex.Message, "remplir_liste_regimes", Me.Name, True)
            Invoke(New delegate_type(AddressOf fermer_connexion_base_eleves))
        End Try
    End Sub

    ''' <summary>
    ''' Both language lists get the same values: the union of langue1 and langue2 across all
    ''' students. A language met only as a second language can therefore be chosen as the first one.
    ''' </summary>
    Public Sub remplir_liste_langues_vivantes()
        Try
            'verifier que la base est ouverte
            If (base_eleve Is Nothing) Then
                affiche_information(langue.get_texte("aucuneBDDOuverte"), "remplir_liste_langues_vivantes", Me.Name)
                Return
            End If

            Dim sqlCmd As String
            Dim myData As OleDbDataReader

            ' In VB, a Dim with several names and As New creates a separate DataTable for each
            ' name, so the two lists do not share a binding position.
            Dim data_source_langue_vivante1, data_source_langue_vivante2 As New DataTable

            'initialisation des champs
            lst_langues_vivantes1.DataSource = Nothing
            lst_langues_vivantes2.DataSource = Nothing

            lst_langues_vivantes1.Text = ""
            lst_langues_vivantes2.Text = ""

            data_source_langue_vivante1.Columns.Add(New DataColumn("Nom", GetType(String)))
            data_source_langue_vivante2.Columns.Add(New DataColumn("Nom", GetType(String)))

            'recuperer la liste des langues vivantes
            sqlCmd = "SELECT DISTINCT langue_vivante FROM (SELECT langue1 as langue_vivante " & _
                      "FROM eleves WHERE langue1 IS NOT NULL UNION SELECT langue2 FROM eleves " & _
                      "WHERE langue2 IS NOT NULL) ORDER BY langue_vivante;"

            ' UNION already removes duplicates between the two columns. For example, if langue1
            ' values are {ANG, ESP} and langue2 values are {ESP, ALL}, the reader returns ALL,
            ' ANG, ESP.
            myData = ExecuterSQLRetour(base_eleve, sqlCmd, False)
            While myData.Read
                If Not (myData("langue_vivante").Equals(DBNull.Value)) Then
                    data_source_langue_vivante1.Rows.Add(data_source_langue_vivante1.NewRow)
                    data_source_langue_vivante2.Rows.Add(data_source_langue_vivante2.NewRow)

                    data_source_langue_vivante1.Rows(data_source_langue_vivante1.Rows.Count - 1)(0) = myData("langue_vivante").ToString.Trim
                    data_source_langue_vivante2.Rows(data_source_langue_vivante2.Rows.Count - 1)(0) = myData("langue_vivante").ToString.Trim
                End If
            End While
            myData.Close()

            'remplir la liste
            lst_langues_vivantes1.DisplayMember = "Nom"
            lst_langues_vivantes1.ValueMember = "Nom"
            lst_langues_vivantes2.DisplayMember = "Nom"
            lst_langues_vivantes2.ValueMember = "Nom"

            lst_langues_vivantes1.DataSource = data_source_langue_vivante1
            lst_langues_vivantes2.DataSource = data_source_langue_vivante2

        Catch ex As Exception
            affiche_erreur(langue.get_texte("erreurRempliListeLangueReOuvreBDD"), ex.Message, "remplir_liste_langues_vivantes", Me.Name, True)
            Invoke(New delegate_type(AddressOf fermer_connexion_base_eleves))
        End Try
    End Sub

    ''' <summary>
    ''' Fills the two option combos and the option list used for class lists from the union of
    ''' option1 and option2. The two combos keep an option that trims to empty, while
    ''' lst_liste_classe_options gets only non-empty ones.
    ''' </summary>
    Public Sub remplir_liste_options()
        Try
            'verifier que la base est ouverte
            If (base_eleve Is Nothing) Then
                affiche_information(langue.get_texte("aucuneBDDOuverte"), "remplir_liste_options", Me.Name)
                Return
            End If

            Dim sqlCmd As String
            Dim myData As OleDbDataReader

            ' There are three independent tables, as explained for the languages above.
            Dim data_source_option1, data_source_option2, data_source_classe_option As New DataTable

            'initialisation des champs
            lst_options1.DataSource = Nothing
            lst_options2.DataSource = Nothing
            lst_liste_classe_options.DataSource = Nothing

            lst_options1.Text = ""
            lst_options2.Text = ""
            lst_liste_classe_options.Text = ""

            data_source_option1.Columns.Add(New DataColumn("Nom", GetType(String)))
            data_source_option2.Columns.Add(New DataColumn("Nom", GetType(String)))
            data_source_classe_option.Columns.Add(New DataColumn("Nom", GetType(String)))

            'recuperer la liste des options
            sqlCmd = "SELECT DISTINCT uneoption FROM (SELECT option1 as uneoption " & _
                      "FROM eleves WHERE option1 IS NOT NULL UNION SELECT option2 FROM eleves " & _
                      "WHERE option2 IS NOT NULL) ORDER BY uneoption;"

            myData = ExecuterSQLRetour(base_eleve, sqlCmd, False)
            While myData.Read
                If Not (myData("uneoption").Equals(DBNull.Value)) Then
                    data_source_option1.Rows.Add(data_source_option1.NewRow)
                    data_source_option2.Rows.Add(data_source_option2.NewRow)

                    data_source_option1.Rows(data_source_option1.Rows.Count - 1)(0) = myData("uneoption").ToString.Trim
                    data_source_option2.Rows(data_source_option2.Rows.Count - 1)(0) = myData("uneoption").ToString.Trim

                    ' Example: options "" and "LATIN" give two rows in each combo but only "LATIN"
                    ' here, so the class-list choice never offers a blank option.
                    If myData("uneoption").ToString.Trim <> "" Then
                        data_source_classe_option.Rows.Add(data_source_classe_option.NewRow)
                        data_source_classe_option.Rows(data_source_classe_option.Rows.Count - 1)(0) = myData("uneoption").ToString.Trim
                    End If
                End If
            End While
            myData.Close()

            'remplir la liste
            lst_options1.DisplayMember = "Nom"
            lst_options1.ValueMember = "Nom"
            lst_options2.DisplayMember = "Nom"
            lst_options2.ValueMember = "Nom"
            lst_liste_classe_options.DisplayMember = "Nom"
            lst_liste_classe_options.ValueMember = "Nom"

            lst_options1.DataSource = data_source_option1
            lst_options2.DataSource = data_source_option2
            lst_liste_classe_options.DataSource = data_source_classe_option

            ' When no non-empty option exists, both option-based class-list choices are hidden.
            ' Otherwise they are shown and the first option is preselected, so the option list
            ' never starts with no selection.
            If data_source_classe_option.Rows.Count = 0 Then
                opt_liste_classe_option.Visible = False
                opt_liste_classe_option_niveau.Visible = False
            Else
                opt_liste_classe_option.Visible = True
                opt_liste_classe_option_niveau.Visible = True

                lst_liste_classe_options.SelectedIndex = 0
            End If

        Catch ex As Exception
            affiche_erreur(langue.get_texte("erreurRempliListeOptionReOuvreBDD"), ex.Message, "remplir_liste_options", Me.Name, True)
            Invoke(New delegate_type(AddressOf fermer_connexion_base_eleves))
        End Try
    End Sub

    ''' <summary>
    ''' Builds the distinct list of socio-professional categories of the legal guardian and binds it
    ''' to lst_csp, the same way as the regime list.
    ''' </summary>
    Public Sub remplir_liste_CSP()
        Try
            'verifier que la base est ouverte
            If (base_eleve Is Nothing) Then
                affiche_information(langue.get_texte("aucuneBDDOuverte"), "remplir_liste_CSP", Me.Name)
                Return
            End If

            Dim sqlCmd As String
            Dim myData As OleDbDataReader

            Dim data_source_csp As New DataTable

            'initialisation des champs
            lst_csp.DataSource = Nothing
            lst_csp.Text = ""
            data_source_csp.Columns.Add(New DataColumn("Nom", GetType(String)))

            'recuperer la liste des csp
            sqlCmd = "SELECT DISTINCT csp_responsable_legal FROM eleves WHERE csp_responsable_legal IS NOT NULL ORDER BY csp_responsable_legal;"

            ' Nulls are filtered both in the query and again through DBNull, and each value is
            ' trimmed before it is stored.
            myData = ExecuterSQLRetour(base_eleve, sqlCmd, False)
            While myData.Read
                If Not (myData("csp_responsable_legal").Equals(DBNull.Value)) Then
                    data_source_csp.Rows.Add(data_source_csp.NewRow)
                    data_source_csp.Rows(data_source_csp.Rows.Count - 1)(0) = myData("csp_responsable_legal").ToString.Trim
                End If
            End While
            myData.Close()

            'remplir la liste
            lst_csp.DisplayMember = "Nom"
            lst_csp.ValueMember = "Nom"
            lst_csp.DataSource = data_source_csp

        Catch ex As Exception
            affiche_erreur(langue.get_texte("erreurRemplissageListeCSP"), ex.Message, "remplir_liste_CSP", Me.Name, True)
            Invoke(New delegate_type(AddressOf fermer_connexion_base_eleves))
        End Try
    End Sub

    ''' <summary>
    ''' Needs an open database and a selected student. Before removing the student's photos, it
    ''' releases every image the form shows, then reloads the thumbnail panel if the panel was
    ''' showing the student photo folder.
    ''' </summary>
    Private Sub supprimer_photos_eleve()
        Try
            Dim photos_supprimees As Boolean = False

            'verifier que la base est ouverte
            If (base_eleve Is Nothing) Then
                affiche_information(langue.get_texte("aucuneBDDEleveSelectionnee"), "supprimer_photos_eleve", Me.Name)
                Return
            ElseIf (lst_eleves.SelectedItem Is Nothing) Then
                affiche_information(langue.get_texte("aucuneEleveSelectionneSuppression"), "supprimer_photos_eleve", Me.Name)
                Return
            End If

            'recuperer les coordonnees de l'eleve selectionne dans la liste
            Dim eleve_actif As Cl_Eleve = lst_eleves.SelectedItem.row(2)

            'liberer l eventuelle photo precedemment affichee
            If Not (img_photo_eleve.Image Is Nothing) Then
                ' The large picture and the magnifier are disposed together. img_loupe must hold
                ' an image whenever img_photo_eleve does; otherwise Dispose throws and the catch
                ' reports the error.
                img_photo_eleve.Image.Dispose()
                img_photo_eleve.Image = Nothing
                img_loupe.Image.Dispose()
                img_loupe.Image = Nothing
            End If

            'liberer les photos de l'eleve selectionne si sont presentes dans la liste
            If (pnl_photos.Visible And pnl_liste_photos.Controls.Count > 0) Then
                ' This appends to the field itself, so repertoire_photo_ouvert keeps the trailing
                ' backslash afterwards. The comparison that follows makes the separators alike
                ' ("/" from the folder dialog under Mono, "\" from get_repertoire_photo).
                If Not (repertoire_photo_ouvert.EndsWith("\")) Then
                    repertoire_photo_ouvert &= "\"
                End If

                ' Example: "C:/photos/" and "C:\photos\" both become "C:/photos/" and match.
                ' Thumbnails are released only when the panel shows the student photo folder; a
                ' panel showing another folder is left alone.
                If (repertoire_photo_ouvert.Replace("\", "/") = get_repertoire_photo().Replace("\", "/")) Then
                    'supprimer les photos de la liste
                    For i_photo As Integer = pnl_liste_photos.Controls.Count - 1 To 0 Step -1
                        Dim photo_eleve As Cl_Photo = pnl_liste_photos.Controls(i_photo)
                        photo_eleve.image.Image.Dispose()
                        photo_eleve.image.Image = Nothing
                    Next

                    pnl_liste_photos.Controls.Clear()
                    ' This flag makes the folder reload after the deletion, so the panel is
                    ' rebuilt from the files that remain.
                    photos_supprimees = True
                End If
            End If

            'supprimer la photo de la base
            eleve_actif.supprimer_photos()

            If (photos_supprimees) Then
                ' ouvrir_repertoire_photo rescans the folder typed in txt_repertoire_photo and
                ' resets repertoire_photo_ouvert to it.
                ouvrir_repertoire_photo()
            End If
        Catch ex As Exception
            affiche_erreur(langue.get_texte("erreurSuppressionPhotoEleve"), ex.Message, "supprimer_photos_eleve", Me.Name, True)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the stored settings into their controls in order. If one assignment throws, for
    ''' example a value outside a control's Minimum to Maximum range, the controls after it keep
    ''' their previous state and the error names the configuration file.
    ''' </summary>
    Private Sub charger_configuration()
        Try
            txt_repertoire_travail.Text = repertoire_travail
            coch_mise_a_jour_auto.Checked = mise_a_jour_auto
            coch_ouvrir_auto.Checked = Cl_Commun.ouvrir_fichier_auto
            lst_tailles_polices.Value = Cl_Commun.taille_polices_listes
            ' The brightness is stored as a fraction and the bar uses tenths: 1.5 gives 15. CInt
            ' rounds halves to even, so 0.25 gives 2.
            bar_luminosite.Value = CInt(infos_application.luminosite_photos * 10)
            coch_imprime_paysage.Checked = Cl_Commun.impression_paysage
        Catch ex As Exception
            affiche_erreur(langue.get_texte("erreurChargementParametrage") & " " & chemin_fichier_configuration, ex.Message, "charger_configuration", Me.Name, True)
        End Try
    End Sub

    ''' <summary>
    ''' Clears repertoire_photo_ouvert first, so a missing folder leaves it empty and the later
    ''' comparison in supprimer_photos_eleve fails. Only this entry point warns the user about a
    ''' missing folder.
    ''' </summary>
    Private Sub ouvrir_repertoire_photo()
        Try
            repertoire_photo_ouvert = ""
            If Not (Directory.Exists(txt_repertoire_photo.Text)) Then
                affiche_information(langue.get_texte("repertoireNonExistant"), "ouvrir_repertoire_photo", Me.Name)
                Return
            End If

            ouvrir_repertoire_photo_ok()
        Catch ex As Exception
            affiche_erreur(langue.get_texte("erreurAccesRepertoirePhoto"), ex.Message, "ouvrir_repertoire_photo", Me.Name, True)
            repertoire_photo_ouvert = ""
        End Try
    End Sub

    ''' <summary>
    ''' Repeats the existence check without a message, so it can be called directly. The thumbnails
    ''' are rebuilt only when the panel has a width, because that width sizes each Cl_Photo. With a
    ''' zero width, the folder is still recorded but the old thumbnails stay in place.
    ''' </summary>
    Private Sub ouvrir_repertoire_photo_ok()
        Try
            repertoire_photo_ouvert = ""
            If Not (Directory.Exists(txt_repertoire_photo.Text)) Then
                Return
            End If

            repertoire_photo_ouvert = txt_repertoire_photo.Text
            If pnl_liste_photos.Width > 0 Then
                'recuperer la liste des fichiers image
                Dim liste_images As ArrayList
                ' Files are sorted by file date before display, so the panel order follows
                ' CritereTri.DateFichier and not the file names.
                liste_images = get_fichiers_images_dans_repertoire(repertoire_photo_ouvert, False)

                'trier les images
                liste_images = trier_fichiers(liste_images, CritereTri.DateFichier)

                'Afficher les photos
                pnl_liste_photos.Controls.Clear()
                For i_fichier As Integer = 0 To liste_images.Count - 1
                    ' This limit applies only in demo builds. With a maximum of 10, indices 0 to 9
                    ' are added, and at index 10 the message is shown and the loop stops. The
                    ' message appears only when the folder holds more files than the limit.
                    If i_fichier >= Cl_Commun.nb_photos_repertoire_max And infos_application.compile_version_demo Then
                        affiche_information(langue.get_texte("versionDemoLimitePhoto1") & " " & CStr(Cl_Commun.nb_photos_repertoire_max) & " " & langue.get_texte("versionDemoLimitePhoto2"), "ouvrir_repertoire_photo_ok", Me.Name)
                        Exit For
                    End If
                    ' The first argument is the 1-based position in the panel. The ArrayList
                    ' elements are used late-bound through FullName and Name.
                    pnl_liste_photos.Controls.Add(New Cl_Photo(i_fichier + 1, liste_images(i_fichier).FullName, liste_images(i_fichier).Name, langue.get_texte("glisserPhoto"), True, pnl_liste_photos.Width, img_photo_eleve.Width, 0))
                Next
            End If
        Catch ex As Exception
            affiche_erreur(langue.get_texte("erreurAccesRepertoirePhoto"), ex.Message, "ouvrir_repertoire_photo_ok", Me.Name, True)
            repertoire_photo_ouvert = ""
        End Try
    End Sub

    ''' <summary>
    ''' Takes a snapshot of every edit field into a new Cl_Eleve held in eleve_en_cours. Combo boxes
    ''' are read through Text, so a value typed in the box is kept even if it is not in the list.
    ''' </summary>
    Public Sub memoriser_donnees_eleves()
        Try
            eleve_en_cours = New Cl_Eleve(CLng(lst_eleves.SelectedValue), txt_numero.Text, txt_numero_ine.Text,
                                          txt_numero_photo.Text, txt_nom.Text, String.Empty, txt_prenom.Text,
                                          lst_classes.Text, False, opt_garcon.Checked,
                                          txt_date_naissance.Text, txt_lieu_naissance.Text, lst_langues_vivantes1.Text,
                                          lst_langues_vivantes2.Text, lst_options1.Text, lst_options2.Text,
                                          txt_etablissement_origine.Text, txt_ville_origine.Text,
                                          txt_formation_origine.Text, txt_nom_representant_legal.Text,
                                          txt_prenom_representant_legal.Text, lst_csp.Text, txt_adresse1.Text,
                                          txt_adresse2.Text, txt_code_postal.Text,
                                          txt_ville.Text, txt_tel_domicile.Text, txt_tel_travail.Text,
                                          txt_tel_mobile.Text, lst_regimes.Text, coch_redouble.Checked)
        Catch ex As Exception
            affiche_erreur(langue.get_texte("erreurMiseAJourEleve"), ex.Message, "memoriser_donnees_eleves", Me.Name, True)
        End Try
    End Sub

    ''' <summary>
    ''' Writes eleve_en_cours back into the fields, so memoriser_donnees_eleves must have run first.
    ''' Pass False for charge_classe to keep the class now selected. The lists only select values
    ''' that exist in their Nom column, as filled by the remplir_liste_ methods.
    ''' </summary>
    Public Sub charger_donnees_eleves_memorisees(ByVal charge_classe As Boolean)
        Try
            txt_numero.Text = eleve_en_cours.numero
            txt_numero_photo.Text = eleve_en_cours.numero_photo
            txt_numero_ine.Text = eleve_en_cours.numero_ine
            txt_nom.Text = eleve_en_cours.nom
            txt_prenom.Text = eleve_en_cours.prenom
            If charge_classe Then
                lst_classes.SelectedValue = eleve_en_cours.classe
            End If
            opt_garcon.Checked = eleve_en_cours.sexe_garcon
            ' opt_fille is set as the opposite of opt_garcon, so one of the two choices is always
            ' checked after a reload.
            opt_fille.Checked = Not (eleve_en_cours.sexe_garcon)
            txt_date_naissance.Text = eleve_en_cours.date_naissance
            txt_lieu_naissance.Text = eleve_en_cours.lieu_naissance
            lst_langues_vivantes1.SelectedValue = eleve_en_cours.langue1
            lst_langues_vivantes2.SelectedValue = eleve_en_cours.langue2
            lst_options1.SelectedValue = eleve_en_cours.option1
            lst_options2.SelectedValue = eleve_en_cours.option2
            txt_etablissement_origine.Text = eleve_en_cours.etablissement_origine
            txt_ville_origine.Text = eleve_en_cours.ville_origine
            txt_formation_origine.Text = eleve_en_cours.formation_origine
            txt_nom_representant_legal.Text = eleve_en_cours.nom_responsable_legal
            txt_prenom_representant_legal.Text = eleve_en_cours.prenom_responsable_legal
            lst_csp.SelectedValue = eleve_en_cours.csp_responsable_legal
            txt_adresse1.Text = eleve_en_cours.adresse1_responsable_legal
            txt_adresse2.Text = eleve_en_cours.adresse2_responsable_legal
            txt_code_postal.Text = eleve_en_cours.code_postal_responsable_legal
            txt_ville.Text = eleve_en_cours.ville_responsable_legal
            txt_tel_domicile.Text = eleve_en_cours.tel_domicile_responsable_legal
            txt_tel_travail.Text = eleve_en_cours.tel_travail_responsable_legal
            txt_tel_mobile.Text = eleve_en_cours.tel_portable_responsable_legal
            lst_regimes.SelectedValue = eleve_en_cours.regime
            coch_redouble.Checked = eleve_en_cours.redouble
        Catch ex As Exception
            affiche_erreur(langue.get_texte("lectureEleveImpossible"), ex.Message, "charger_donnees_eleves_memorisees", Me.Name, True)
        End Try
    End Sub

    ''' <summary>
    ''' Attaches tooltips to the first-student and last-student buttons. Delays are in milliseconds:
    ''' each tip appears after 500, stays for 5000, and reappears after 50 when moving between
    ''' buttons. ShowAlways also shows the tips when the form is not active.
    ''' </summary>
    Private Sub creer_bulles_aide()
        Try
            Dim toolTip1 As New ToolTip
            Dim toolTip2 As New ToolTip

            toolTip1.AutoPopDelay = 5000
            toolTip1.InitialDelay = 500
            toolTip1.ReshowDelay = 50
            toolTip1.ShowAlways = True

            toolTip1.SetToolTip(btn_eleve_premier, langue.get_texte("accederPremierEleve"))

            toolTip2.AutoPopDelay = 5000
            toolTip2.InitialDelay = 500
            toolTip2.ReshowDelay = 50
            toolTip2.ShowAlways = True

            toolTip2.SetToolTip(btn_eleve_dernier, langue.get_texte("accederDernierEleve"))
        Catch ex As Exception
            affiche_erreur(langue.get_texte("erreurCreationInfosBulles"), ex.Message, "creer_bulles_aide", Me.Name, True)
        End Try
    End Sub

    ''' <summary>
    ''' Draws the class list in the layout chosen by the radio buttons: simplified, complete, or
    ''' pouches when neither of the first two is checked. liste_ouverte_en_cours stays True for the
    ''' whole run.
    ''' </summary>
    Private Sub afficher_liste_classe_thread(ByVal noms_classes As List(Of String), ByVal nom_option As String, ByVal est_option_niveau As Boolean,
                                            ByVal est_qualite_normale As Boolean)
        Try
            ' The flag is cleared and the label hidden after the layout, even when it fails.
            liste_ouverte_en_cours = True
            If opt_liste_classe_simplifie.Checked Then
                afficher_liste_classe_simplifiee(noms_classes, nom_option, est_option_niveau, est_qualite_normale)
            ElseIf opt_liste_classe_complet.Checked Then
                afficher_liste_classe_complete(noms_classes, nom_option, est_option_niveau, est_qualite_normale)
            Else
                afficher_liste_classe_pochettes(noms_classes, nom_option, est_option_niveau, est_qualite_normale)
            End If
        Catch ex As Exception
            affiche_erreur(langue.get_texte("erreurChoixAffichageListeElevesParClasse"), ex.Message, "afficher_liste_classe_thread", Me.Name, True)
        End Try
        ' Invoke hides the label on the form's thread and waits for it to finish, so the label is
        ' gone before the flag is cleared.
        Invoke(New delegate_type(AddressOf cacher_lbl_ouverture_liste))
        liste_ouverte_en_cours = False
    End Sub

End Class
