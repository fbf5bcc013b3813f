' Drives what the main form shows: it opens modal dialogs, switches the content panels, tracks the
' selected menu button, picks folders, moves through the student list, fills the student lists and
' loads the selected student. Dialogs that need data are opened only when `Cl_Commun.base_eleve`
' is set; otherwise an information message is shown instead. The student list is bound to a
' `DataTable` whose third column holds the `Cl_Eleve` object, and `charger_eleve` reads that
' object back into `Cl_Commun.eleve_en_cours` before showing its photos. Navigation moves only
' when `chercher_modifications_eleve` returns True. Errors are reported through
' `Cl_Fonctions.affiche_erreur` with a localized message, the exception text, a method name and
' the form name.
Imports System.IO
Imports TrombinoCommun

Partial Public Class Form_principale
    Inherits TrombinoCommun.Form_principale

    ''' <summary>
    ''' Lancer le formulaire de recherche d'un élève.
    ''' </summary>
    Private Sub rechercher_eleve()

        Try

            ' Without an open student database, the search dialog is not created and only an
            ' information message appears.
            If Cl_Commun.base_eleve Is Nothing Then
                Call Cl_Fonctions.affiche_information(Cl_Commun.langue.get_texte("aucuneBDDEleveSelectionnee"), "rechercher_eleve", Me.Name)
            Else

                ' The search dialog is given this main form as its owner argument and is shown
                ' modally, so this method returns only after it closes.
                Dim fenetre_rechercher As New Form_rechercher(Me)
                fenetre_rechercher.ShowDialog()

            End If

        Catch ex As Exception

            ' The message is built from three localized texts, with the dialog title in double
            ' quotes. It covers failures while creating or showing the dialog.
            Call Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurOuvertureFenetre") & " """ & Cl_Commun.langue.get_texte("titreRechercher") & """. " & Cl_Commun.langue.get_texte("veuillezRecommencer"), ex.Message, "rechercher_eleve", Me.Name, True)

        End Try

    End Sub

    ''' <summary>
    ''' Ouvrir le formulaire de renseignements sur l'établissement.
    ''' </summary>
    Private Sub ouvrir_informations_etablissement()

        Try

            ' Same guard as the search dialog: the establishment form opens only when a student
            ' database is selected.
            If Cl_Commun.base_eleve Is Nothing Then
                Call Cl_Fonctions.affiche_information(Cl_Commun.langue.get_texte("aucuneBDDEleveSelectionnee"), "ouvrir_informations_etablissement", Me.Name)
            Else

                Dim fenetre_etablissement As New Form_etablissement
                fenetre_etablissement.ShowDialog()

            End If

        Catch ex As Exception

            Call Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurOuvertureFenetre") & " """ & Cl_Commun.langue.get_texte("informationsEtablissement") & """. " & Cl_Commun.langue.get_texte("veuillezRecommencer"), ex.Message, "afficher_informations_etablissement", Me.Name, True)

        End Try

    End Sub

    ''' <summary>
    ''' Fenêtre des exportations des photos par traitement collectif.
    ''' </summary>
    Private Sub exporter_photos()

        Try

            ' The missing-database check comes first, so with no database the demo message is
            ' never reached.
            If Cl_Commun.base_eleve Is Nothing Then
                Call Cl_Fonctions.affiche_information(Cl_Commun.langue.get_texte("aucuneBDDEleveSelectionnee"), "exporter_photos", Me.Name)
            Else

                ' In demo mode export is refused even with a database open, and the export dialog
                ' is never created.
                If Cl_Commun.infos_application.est_demo Then
                    Call Cl_Fonctions.affiche_information(Cl_Commun.langue.get_texte("fonctionnaliteExportDemo"), "exporter_photos", Me.Name)
                Else

                    ' The export dialog receives this form and the shared application information,
                    ' which is the same object tested for demo mode just above.
                    Dim fenetre_exporter_photos As New Form_exporter_photos(Me, Cl_Commun.infos_application)
                    fenetre_exporter_photos.ShowDialog()

                End If

            End If

        Catch ex As Exception

            Call Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurOuvertureFenetre") & " """ & Cl_Commun.langue.get_texte("titreExporter") & """. " & Cl_Commun.langue.get_texte("veuillezRecommencer"), ex.Message, "exporter_photos", Me.Name, True)

        End Try

    End Sub

    ''' <summary>
    ''' Affichage de l'aide sur le logiciel.
    ''' </summary>
    Private Sub ouvrir_aide()

        Try

            ' Help does not depend on an open database, so there is no guard. The help source is
            ' whatever `Cl_Commun.aide_trombino` holds.
            Call System.Windows.Forms.Help.ShowHelp(Me, Cl_Commun.aide_trombino)

        Catch ex As Exception

            ' `Replace("&", "")` strips the menu accelerator marker, so a caption such as "&Help"
            ' reads "Help" in the message.
            Call Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurOuvertureFenetre") & " """ & Cl_Commun.langue.get_texte("menuAide").Replace("&", "") & """. " & Cl_Commun.langue.get_texte("veuillezRecommencer"), ex.Message, "ouvrir_aide", Me.Name, True)

        End Try

    End Sub

    ''' <summary>
    ''' Affichage de la boite de dialogue "A propos de".
    ''' </summary>
    Private Sub ouvrir_a_propos_de()

        Try

            Dim fenetre_a_propos_de As New Form_a_propos_de
            fenetre_a_propos_de.ShowDialog()

        Catch ex As Exception

            Call Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurOuvertureFenetre") & " """ & Cl_Commun.langue.get_texte("titreAProposDe") & """. " & Cl_Commun.langue.get_texte("veuillezRecommencer"), ex.Message, "ouvrir_a_propos_de", Me.Name, True)

        End Try

    End Sub

    Private Sub transmettre_bdd()

    End Sub

    ''' <summary>
    ''' Affichage du menu en cours et enlever l'affichage du menu précédemment affiché.
    ''' </summary>
    Private Sub afficher_menu(ByVal bouton_image As PictureBox, ByVal etat As String)

        Try

            Dim bouton_image_menu As PictureBox = Nothing

            ' Acting on the button that is already the current menu does nothing, so its selected
            ' image is never replaced by another state's image.
            If Not bouton_image.Name = menu_en_cours Then

                ' Only a click changes the current menu. For any other state, only this button's
                ' own image is updated.
                If etat = Cl_Commun.etat_click Then

                    ' Searches the menu panel by control name for the previously selected button.
                    ' The first match is used.
                    For c As Integer = 0 To pnl_menu_boutons.Controls.Count - 1

                        If pnl_menu_boutons.Controls(c).Name = menu_en_cours Then

                            bouton_image_menu = pnl_menu_boutons.Controls(c)
                            Exit For

                        End If

                    Next

                    ' When `menu_en_cours` matches no control, such as before the first click, no
                    ' previous button is reset.
                    If bouton_image_menu IsNot Nothing Then
                        Call Cl_Fonctions.init_image_bouton(bouton_image_menu, Cl_Commun.etat_off)
                    End If

                    ' Example: current is "btn_a" and "btn_b" is clicked. "btn_a" gets the off
                    ' image, `menu_en_cours` becomes "btn_b", and "btn_b" gets the click image
                    ' below.
                    menu_en_cours = bouton_image.Name

                End If

                Call Cl_Fonctions.init_image_bouton(bouton_image, etat)

            End If

        Catch ex As Exception

            Call Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurAfficherMenu"), ex.Message, "afficher_menu", Me.Name, True)

        End Try

    End Sub

    ''' <summary>
    ''' Affichage de la fenêtre de gestion des élèves.
    ''' </summary>
    Private Sub afficher_eleves()

        Try

            ' The views share six panels, and every view sets all six. `pnl_eleves` stays visible
            ' for the students, photos and photo-import views, which differ only in the second
            ' panel shown. A new panel must be added to every method here.
            pnl_eleves.Visible = True
            pnl_eleves_detail.Visible = True
            pnl_photo_classe.Visible = False
            pnl_photos.Visible = False
            pnl_listes.Visible = False
            pnl_configuration.Visible = False

        Catch ex As Exception

            Call Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurOuvertureFenetre") & " """ & Cl_Commun.langue.get_texte("donneeEleves") & """. " & Cl_Commun.langue.get_texte("veuillezRecommencer"), ex.Message, "afficher_eleves", Me.Name, True)

        End Try

    End Sub

    Private Sub afficher_photos()

        Try

            pnl_eleves.Visible = True
            pnl_eleves_detail.Visible = False
            pnl_photo_classe.Visible = True
            pnl_photos.Visible = False
            pnl_listes.Visible = False
            pnl_configuration.Visible = False

        Catch ex As Exception

            ' This reuses the same localized title as `afficher_import_photos`, because both
            ' belong to the photos menu.
            Call Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurOuvertureFenetre") & " """ & Cl_Commun.langue.get_texte("menuPhotos").Replace("&", "") & """. " & Cl_Commun.langue.get_texte("veuillezRecommencer"), ex.Message, "afficher_photos", Me.Name, True)

        End Try

    End Sub

    Private Sub afficher_import_photos()

        Try

            pnl_eleves.Visible = True
            pnl_eleves_detail.Visible = False
            pnl_photo_classe.Visible = False
            pnl_photos.Visible = True
            pnl_listes.Visible = False
            pnl_configuration.Visible = False

        Catch ex As Exception

            Call Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurOuvertureFenetre") & " """ & Cl_Commun.langue.get_texte("menuPhotos").Replace("&", "") & """. " & Cl_Commun.langue.get_texte("veuillezRecommencer"), ex.Message, "afficher_import_photos", Me.Name, True)

        End Try

    End Sub

    ''' <summary>
    ''' Affichage de la fenêtre d'édition des listes.
    ''' </summary>
    Private Sub afficher_listes()

        Try

            ' The lists view hides `pnl_eleves` as well, so the student list is not visible here.
            pnl_eleves.Visible = False
            pnl_eleves_detail.Visible = False
            pnl_photo_classe.Visible = False
            pnl_photos.Visible = False
            pnl_listes.Visible = True
            pnl_configuration.Visible = False

        Catch ex As Exception

            Call Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurOuvertureFenetre") & " """ & Cl_Commun.langue.get_texte("impressionListes") & """. " & Cl_Commun.langue.get_texte("veuillezRecommencer"), ex.Message, "afficher_listes", Me.Name, True)

        End Try

    End Sub

    ''' <summary>
    ''' Affichage de la fenêtre de gestion de la configuration.
    ''' </summary>
    Private Sub afficher_configuration()

        Try

            pnl_eleves.Visible = False
            pnl_eleves_detail.Visible = False
            pnl_photo_classe.Visible = False
            pnl_photos.Visible = False
            pnl_listes.Visible = False
            pnl_configuration.Visible = True

        Catch ex As Exception

            ' Both the accelerator marker and a trailing ellipsis are removed from the menu
            ' caption before it is quoted.
            Call Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurOuvertureFenetre") & " """ & Cl_Commun.langue.get_texte("menuOptionsConfiguration").Replace("&", "").Replace("...", "") & """. " & Cl_Commun.langue.get_texte("veuillezRecommencer"), ex.Message, "afficher_configuration", Me.Name, True)

        End Try

    End Sub

    ''' <summary>
    ''' Sélection du répertoire des photos par l'utilisateur.
    ''' </summary>
    Private Sub parcourir_repertoire_photo()

        Try

            ' The folder dialog starts at the path currently in the text box.
            dlg_parcourir_photo.SelectedPath = txt_repertoire_photo.Text

            If dlg_parcourir_photo.ShowDialog = Windows.Forms.DialogResult.OK Then
                txt_repertoire_photo.Text = dlg_parcourir_photo.SelectedPath
                ' The photo folder is reopened only on OK. Cancel leaves both the text and the
                ' loaded folder unchanged.
                ouvrir_repertoire_photo()
            End If

        Catch ex As Exception

            Call Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurOuvertureFenetre") & " """ & Cl_Commun.langue.get_texte("repertoirePhotos") & """. " & Cl_Commun.langue.get_texte("veuillezRecommencer"), ex.Message, "parcourir_repertoire_photo", Me.Name, True)

        End Try

    End Sub

    ''' <summary>
    ''' Sélection du répertoire de travail par l'utilisateur.
    ''' </summary>
    Private Sub parcourir_repertoire_travail()

        Try

            dlg_parcourir_travail.SelectedPath = txt_repertoire_travail.Text

            If dlg_parcourir_travail.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' Unlike the photo folder, choosing a work folder only updates the text box and
                ' triggers no reload.
                txt_repertoire_travail.Text = dlg_parcourir_travail.SelectedPath
            End If

        Catch ex As Exception

            Call Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurSelectionRepertoire"), ex.Message, "parcourir_repertoire_travail", Me.Name, True)

        End Try

    End Sub

    ''' <summary>
    ''' Sélection de l'élève précédent.
    ''' </summary>
    Private Sub selectionner_eleve_precedent()
        Try
            ' `And` does not short-circuit, so `chercher_modifications_eleve` runs even at the
            ' first item. It must return True for the move. Example: index 3 becomes 2, while
            ' index 0 or -1 stays.
            If chercher_modifications_eleve() And lst_eleves.SelectedIndex > 0 Then
                lst_eleves.SelectedIndex = lst_eleves.SelectedIndex - 1
            End If
        Catch ex As Exception
            Call Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurPositionnementPrecedentEleve"), ex.Message, "selectionner_eleve_precedent", Me.Name, True)
        End Try
    End Sub

    ''' <summary>
    ''' Sélection de l'élève suivant.
    ''' </summary>
    Private Sub selectionner_eleve_suivant()
        Try
            ' The last valid index is `Count - 1`. With 5 items, index 4 does not move and index 2
            ' becomes 3.
            If chercher_modifications_eleve() And lst_eleves.SelectedIndex < lst_eleves.Items.Count - 1 Then
                lst_eleves.SelectedIndex = lst_eleves.SelectedIndex + 1
            End If
        Catch ex As Exception
            Call Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurPositionnementSuivantEleve"), ex.Message, "selectionner_eleve_suivant", Me.Name, True)
        End Try
    End Sub

    ''' <summary>
    ''' Sélection du premier élève.
    ''' </summary>
    Private Sub selectionner_eleve_premier()
        Try
            ' At index 0, or with no selection (-1), nothing moves.
            If chercher_modifications_eleve() And lst_eleves.SelectedIndex > 0 Then
                lst_eleves.SelectedIndex = 0
            End If
        Catch ex As Exception
            Call Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurPositionnementPremierEleve"), ex.Message, "selectionner_eleve_premier", Me.Name, True)
        End Try
    End Sub

    ''' <summary>
    ''' Sélection du dernier élève.
    ''' </summary>
    Private Sub selectionner_eleve_dernier()
        Try
            ' With no selection (-1) and at least one item, -1 is less than `Count - 1`, so the
            ' last student gets selected. With an empty list, -1 < -1 is false.
            If chercher_modifications_eleve() And lst_eleves.SelectedIndex < lst_eleves.Items.Count - 1 Then
                lst_eleves.SelectedIndex = lst_eleves.Items.Count - 1
            End If
        Catch ex As Exception
            Call Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurPositionnementDernierEleve"), ex.Message, "selectionner_eleve_dernier", Me.Name, True)
        End Try
    End Sub

    ''' <summary>
    ''' Remplir la liste déroulante des élèves.
    ''' </summary>
    Private Sub remplir_liste_eleves()

        Try

            ' Without a database, the lists are not cleared, so their previous content stays.
            If Cl_Commun.base_eleve Is Nothing Then
                Call Cl_Fonctions.affiche_information(Cl_Commun.langue.get_texte("aucuneBDDOuverte"), "remplir_liste_eleves", Me.Name)
            Else

                Dim table As New DataTable
                Dim eleves As New Cl_Eleves
                Dim index_ligne As Integer

                ' Bindings are removed first so that the checked list's `Items.Clear` is allowed
                ' and old rows do not stay displayed.
                lst_eleves.DataSource = Nothing
                lst_eleves.Text = ""
                lst_liste_individuelle_choix_eleves.DataSource = Nothing
                lst_liste_individuelle_choix_eleves.Text = ""
                lst_liste_individuelle_choix_eleves.Items.Clear()

                ' With no class selected, both lists are left empty after the reset above.
                If lst_classes.SelectedIndex > -1 And Not lst_classes.SelectedValue Is Nothing Then

                    ' Column order matters: `Item(0)` is the id, `Item(1)` the display text and
                    ' `Item(2)` the `Cl_Eleve` object that `charger_eleve` reads back through
                    ' `row(2)`.
                    table.Columns.Add(New DataColumn("Id", GetType(Integer)))
                    table.Columns.Add(New DataColumn("Nom_Prenom", GetType(String)))
                    table.Columns.Add(New DataColumn("Eleve", GetType(Cl_Eleve)))

                    ' Loads the students of the selected class into the collection. The four field
                    ' arguments are passed exactly as `Cl_Eleves` expects them.
                    eleves.ChargerElevesClasse(lst_classes.SelectedValue.ToString, Cl_Commun.base_eleve, Cl_Eleve.champ.nom, Cl_Eleve.champ.prenom, Cl_Eleve.champ.num_auto, Cl_Eleve.champ.num_auto)

                    For Each eleve As Cl_Eleve In eleves

                        ' An empty row is appended, then filled through its index, which is always
                        ' the last row.
                        table.Rows.Add(table.NewRow)
                        index_ligne = table.Rows.Count - 1
                        table.Rows(index_ligne).Item(0) = eleve.num_auto
                        ' Example: nom "DUPONT" and prenom "Marie" give "DUPONT Marie".
                        table.Rows(index_ligne).Item(1) = eleve.nom & " " & eleve.prenom
                        table.Rows(index_ligne).Item(2) = eleve

                    Next

                    ' Keeps the class selectors of the class list and individual list views on the
                    ' class chosen here.
                    lst_liste_classe_classes.SelectedValue = lst_classes.SelectedValue
                    lst_liste_individuelle_classes.SelectedValue = lst_classes.SelectedValue

                    lst_eleves.DisplayMember = "Nom_Prenom"
                    lst_eleves.ValueMember = "Id"
                    lst_liste_individuelle_choix_eleves.DisplayMember = "Nom"
                    lst_liste_individuelle_choix_eleves.ValueMember = "Nom"

                    ' `DisplayMember` and `ValueMember` are set before binding, so the list shows
                    ' `Nom_Prenom` as soon as it is bound.
                    lst_eleves.DataSource = table

                    ' The checked list is filled from the same table in the same order. Because it
                    ' was cleared above, item index c matches row c, and every student starts
                    ' checked.
                    For c As Integer = 0 To table.Rows.Count - 1

                        Dim item As New CCBoxItem(table.Rows(c).Item(1), table.Rows(c).Item(0))
                        lst_liste_individuelle_choix_eleves.Items.Add(item)
                        lst_liste_individuelle_choix_eleves.SetItemChecked(c, True)

                    Next

                End If

            End If

        Catch ex As Exception

            Call Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurChargementClasse"), ex.Message, "remplir_liste_eleves", Me.Name, True)

        End Try

    End Sub

    ''' <summary>
    ''' Remplir la liste déroulante des élèves des listes.
    ''' </summary>
    Private Sub remplir_liste_eleves_listes()

        Try

            If Cl_Commun.base_eleve Is Nothing Then
                Call Cl_Fonctions.affiche_information(Cl_Commun.langue.get_texte("aucuneBDDOuverte"), "remplir_liste_eleves_listes", Me.Name)
            Else

                Dim table As New DataTable
                Dim eleves As New Cl_Eleves

                ' This list is rebuilt from scratch on each call, independently of the selected
                ' class.
                lst_liste_individuelle_eleves.DataSource = Nothing
                lst_liste_individuelle_eleves.Text = ""

                table.Columns.Add(New DataColumn("Id", GetType(Integer)))
                table.Columns.Add(New DataColumn("Nom_Prenom", GetType(String)))

                ' The empty class list is passed as the class filter; the result depends on how
                ' `Cl_Eleves` treats an empty filter.
                eleves.ChargerElevesClasses(New List(Of String), Cl_Commun.base_eleve, Cl_Eleve.champ.nom, Cl_Eleve.champ.prenom, Cl_Eleve.champ.num_auto, Cl_Eleve.champ.num_auto)

                For Each eleve As Cl_Eleve In eleves

                    table.Rows.Add(table.NewRow)
                    table.Rows(table.Rows.Count - 1).Item(0) = eleve.num_auto

                    ' A student with an empty nom still gets a row, but its display text stays
                    ' empty.
                    If Not eleve.nom = "" Then
                        If Not eleve.prenom = "" Then
                            ' Example: "DUPONT", "Marie", numero 12 and class "3A" give "DUPONT
                            ' Marie  (12)  -  3A", with two spaces around the parenthesis and the
                            ' dash.
                            table.Rows(table.Rows.Count - 1).Item(1) = eleve.nom & " " & eleve.prenom & "  (" & eleve.numero & ")  -  " & eleve.classe
                        Else
                            ' Without a prenom, one space precedes the parenthesis: "DUPONT (12)
                            ' -  3A".
                            table.Rows(table.Rows.Count - 1).Item(1) = eleve.nom & " (" & eleve.numero & ")  -  " & eleve.classe
                        End If
                    End If
                Next

                lst_liste_individuelle_eleves.DisplayMember = "Nom_Prenom"
                lst_liste_individuelle_eleves.ValueMember = "Id"
                lst_liste_individuelle_eleves.DataSource = table

            End If

        Catch ex As Exception

            Call Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurChargeEleveReOuvreBDD"), ex.Message, "remplir_liste_eleves_listes", Me.Name, True)

        End Try

    End Sub

    ''' <summary>
    ''' Charger les données d'un élève de la liste des élèves.
    ''' </summary>
    Private Sub charger_eleve()

        Try

            'raz zone affichage élève
            txt_nom.Text = ""
            ' Every field is cleared first, so with no selection, or on an error, the detail area
            ' is left blank rather than showing the previous student.
            txt_prenom.Text = ""
            txt_date_naissance.Text = ""
            txt_lieu_naissance.Text = ""
            opt_fille.Checked = False
            opt_garcon.Checked = False
            txt_numero.Text = ""
            txt_numero_photo.Text = ""
            txt_numero_ine.Text = ""
            lst_langues_vivantes1.SelectedValue = ""
            lst_langues_vivantes2.SelectedValue = ""
            lst_options1.SelectedValue = ""
            lst_options2.SelectedValue = ""
            lst_regimes.SelectedValue = ""
            txt_formation_origine.Text = ""
            txt_etablissement_origine.Text = ""
            txt_ville_origine.Text = ""
            coch_redouble.Checked = False
            txt_nom_representant_legal.Text = ""
            txt_prenom_representant_legal.Text = ""
            txt_tel_domicile.Text = ""
            txt_tel_mobile.Text = ""
            txt_tel_travail.Text = ""
            txt_adresse1.Text = ""
            txt_adresse2.Text = ""
            txt_code_postal.Text = ""
            txt_ville.Text = ""
            lst_csp.SelectedValue = ""

            If lst_eleves.SelectedIndex > -1 Then

                ' `SelectedItem` is the bound row view. Column 2 holds the `Cl_Eleve` stored by
                ' `remplir_liste_eleves`, and it becomes the shared current student.
                Cl_Commun.eleve_en_cours = lst_eleves.SelectedItem.row(2)

                ' `eleve_en_cours` is set before this call and before the photo lookups below,
                ' which all work from it.
                Call charger_donnees_eleves_memorisees(True)

                ' The normal photo for the current photo index is preferred. Only when its file is
                ' missing is the reduced path used, and that path is passed on even if it does not
                ' exist either.
                Dim path_photo As String = Cl_Commun.eleve_en_cours.get_chemin_photo(Cl_Commun.TypePhoto.Normal, Cl_Commun.index_photo_en_cours)

                If Not File.Exists(path_photo) Then
                    path_photo = Cl_Commun.eleve_en_cours.get_chemin_photo(Cl_Commun.TypePhoto.Reduit, Cl_Commun.index_photo_en_cours)
                End If

                'photo élève
                Call afficher_photo(path_photo)

                'photo classe
                path_photo = Cl_Commun.eleve_en_cours.get_chemin_photo_classe(Cl_Commun.TypePhoto.Normal)

                ' Same fallback for the class photo, which takes no photo index.
                If Not File.Exists(path_photo) Then
                    path_photo = Cl_Commun.eleve_en_cours.get_chemin_photo_classe(Cl_Commun.TypePhoto.Reduit)
                End If

                Call afficher_photo_classe(path_photo)
                Call activer_boutons_precedent_suivant()

                ' The opening label is hidden once a student has been shown.
                If lbl_ouverture.Visible Then
                    Call afficher_lbl_ouverture(False)
                End If

            End If

            ' The save item is disabled after every load. The error path below does the same, so a
            ' failed load never leaves saving enabled.
            mnu_eleve_enregistrer.Enabled = False

        Catch ex As Exception
            Call Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurChargementEleve"), ex.Message, "charger_eleve", Me.Name, True)
            mnu_eleve_enregistrer.Enabled = False
        End Try

    End Sub

End Class
