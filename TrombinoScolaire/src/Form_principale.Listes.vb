' Runs the main window's list, settings, photo and update actions. Each list action first checks
' that a pupil database is open, that no list is already opening (liste_ouverte_en_cours) and that
' the chosen mode has a selection. It then shows pnl_ouverture_liste and hands the work to a
' background worker: an asynchronous delegate for individual and class lists, a new Thread for the
' full list. The selectionner_* methods decide which selection list is visible, and the display
' methods read that list. Photo changes write the normal photo first and build the reduced photo
' from it, while update notices reach the labels through Invoke.
Imports OleDb
Imports System.IO
Imports Microsoft.Win32
Imports TrombinoCommun
Imports System.Math
Imports System.Threading
Imports System.Runtime.InteropServices
Imports TrombinoCommun.Cl_Fonctions
Imports TrombinoCommun.Cl_Commun

Partial Public Class Form_principale
    Inherits TrombinoCommun.Form_principale


#Region "Liste individuelle"

    ''' <summary>
    ''' Checks the mode against its selection, gathers pupil identifiers and class values from the
    ''' visible control, picks a photo quality and starts afficher_liste_individuelle_thread without
    ''' waiting for it to finish.
    ''' </summary>
    Private Sub afficher_liste_individuelle()
        Try
            ' Only assigned once every check has passed, just before the worker is started.
            Dim delegate_instance_liste As Form_principale.delegate_type_liste_individuelle

            ' The checks run in order and only the first failing one is reported, so a missing
            ' database is reported before an empty selection.
            If base_eleve Is Nothing Then
                affiche_information(langue.get_texte("aucuneBDDEleveSelectionnee"), "afficher_liste_individuelle", MyBase.Name)
            ElseIf liste_ouverte_en_cours = True Then
                ' Blocks a second list while one is still opening, because both would share the
                ' opening panel and the running flag.
                TrombinoCommun.Cl_Fonctions.affiche_information(TrombinoCommun.Cl_Commun.langue.get_texte("ListeDejaOuverte"), "afficher_liste_individuelle", MyBase.Name)
            ElseIf ((opt_liste_individuelle_eleve.Checked = True) And (lst_liste_individuelle_eleves.SelectedIndex = -1)) Then
                affiche_information(langue.get_texte("selectionnerUnEleve"), "afficher_liste_individuelle", MyBase.Name)
            ElseIf ((opt_liste_individuelle_classe.Checked = True) And (lst_liste_individuelle_classes.SelectedIndex = -1)) Then
                affiche_information(langue.get_texte("selectionnerUneClasse"), "afficher_liste_individuelle", MyBase.Name)
            ElseIf ((opt_liste_individuelle_choix_eleves.Checked = True) And (lst_liste_individuelle_choix_eleves.HasItemsChecked = False)) Then
                affiche_information(langue.get_texte("selectionnerAuMoinsUnEleve"), "afficher_liste_individuelle", MyBase.Name)
            ElseIf ((opt_liste_individuelle_choix_classes.Checked = True) And (lst_liste_individuelle_choix_classes.HasItemsChecked = False)) Then
                affiche_information(langue.get_texte("selectionnerAuMoinsUneClasse"), "afficher_liste_individuelle", MyBase.Name)
            Else
                ' The panel is shown on the UI thread before the worker starts, so it appears even
                ' if the worker runs at once.
                pnl_ouverture_liste.Visible = True

                ' Stays empty in both class modes; the worker then works from
                ' classes_eleves_individuelle alone.
                Dim liste_eleves_individuelle As New List(Of String)

                If opt_liste_individuelle_eleve.Checked = True Then
                    ' One pupil mode passes the selected value as a single string, e.g. a selected
                    ' value of 42 becomes the list {"42"}.
                    liste_eleves_individuelle.Add(CStr(lst_liste_individuelle_eleves.SelectedValue))
                ElseIf opt_liste_individuelle_choix_eleves.Checked = True Then
                    ' Checked positions, not values, are collected here and are mapped to pupils
                    ' below.
                    Dim collection_eleves As CheckedListBox.CheckedIndexCollection = lst_liste_individuelle_choix_eleves.CheckedIndices
                    Dim eleves As New Cl_Eleves
                    ' Loads the class currently selected in lst_classes, sorted by nom then
                    ' prenom, so checked index i is taken to be the i-th pupil of that load; the
                    ' check list must be filled in the same order for the identifiers to match.
                    eleves.ChargerElevesClasse(lst_classes.SelectedValue.ToString,
                                                base_eleve,
                                                Cl_Eleve.champ.nom,
                                                Cl_Eleve.champ.prenom,
                                                Cl_Eleve.champ.aucun,
                                                Cl_Eleve.champ.aucun)

                    For Each selection As Integer In collection_eleves
                        ' For checked positions 0, 2 and 5, the list receives the num_auto of the
                        ' first, third and sixth loaded pupils.
                        liste_eleves_individuelle.Add(eleves(selection).num_auto.ToString)
                    Next
                End If

                ' Stays empty in both pupil modes, just as the pupil list stays empty in class
                ' modes.
                Dim classes_eleves_individuelle As New List(Of String)
                If opt_liste_individuelle_classe.Checked = True Then
                    classes_eleves_individuelle.Add(lst_liste_individuelle_classes.SelectedValue.ToString)
                ElseIf opt_liste_individuelle_choix_classes.Checked = True Then
                    ' Replaces the empty list with the one GetItemsChecked returns rather than
                    ' adding to it.
                    classes_eleves_individuelle = lst_liste_individuelle_choix_classes.GetItemsChecked
                End If

                ' The worker's third argument is the quality flag: True for maximum quality, False
                ' for reduced.
                delegate_instance_liste = New delegate_type_liste_individuelle(AddressOf afficher_liste_individuelle_thread)

                ' The quality is chosen automatically unless both sets exist among the pupils or
                ' classes of the list. Normal photos only: maximum quality (True). No normal
                ' photos: reduced quality (False). Both: the user is asked.
                If liste_eleves_individuelle.Exists(Function(eleve) existe_photos_normales("", eleve, Nothing, "")) Or classes_eleves_individuelle.Exists(Function(classe) existe_photos_normales(classe, "", Nothing, "")) Then
                    'test de pertinence de la qualité de l'image
                    If liste_eleves_individuelle.Exists(Function(eleve) existe_photos_reduites("", eleve, Nothing, "")) Or classes_eleves_individuelle.Exists(Function(classe) existe_photos_reduites(classe, "", Nothing, "")) Then
                        ' Reached only when normal and reduced photos both exist for the
                        ' selection. For example, one checked class with normal photos and another
                        ' with only reduced photos brings up this choice. The button picked is
                        ' read from boutonClick straight after construction.
                        Dim message_box As New Form_MsgBox(langue.get_texte("imprimerQualiteMaxReduite"),
                                                       langue.get_texte("qualite"),
                                                       langue.get_texte("maximale"),
                                                       langue.get_texte("reduite"),
                                                       "")

                        ' bouton1 is the "maximale" button and so passes True; bouton2 is
                        ' "reduite" and passes False.
                        If message_box.boutonClick = Form_MsgBox.bouton1 Then
                            delegate_instance_liste.BeginInvoke(liste_eleves_individuelle, classes_eleves_individuelle, True, Nothing, Nothing)
                        ElseIf message_box.boutonClick = Form_MsgBox.bouton2 Then
                            delegate_instance_liste.BeginInvoke(liste_eleves_individuelle, classes_eleves_individuelle, False, Nothing, Nothing)
                        Else
                            ' When neither button was chosen, no worker starts and
                            ' cacher_lbl_ouverture_liste runs through Invoke instead.
                            Me.Invoke(New delegate_type(AddressOf cacher_lbl_ouverture_liste))
                        End If
                    Else
                        ' Normal photos exist and no reduced ones do, so maximum quality is used
                        ' without asking.
                        delegate_instance_liste.BeginInvoke(liste_eleves_individuelle, classes_eleves_individuelle, True, Nothing, Nothing)
                    End If
                Else
                    ' No normal photo for any selected pupil or class, so reduced quality is
                    ' forced.
                    delegate_instance_liste.BeginInvoke(liste_eleves_individuelle, classes_eleves_individuelle, False, Nothing, Nothing)
                End If

            End If
        Catch ex As Exception
            ' Any failure while the list is being prepared is reported here; errors inside the
            ' worker are not caught by this block.
            affiche_erreur(langue.get_texte("erreurPreparerAffichageListeIndividuelle"), ex.Message, "afficher_liste_individuelle", MyBase.Name, True)
        End Try
    End Sub


#End Region

#Region "Liste classe"

    ''' <summary>
    ''' Works like the individual list, but the worker receives a class list, an option value and a
    ''' flag for the per-level option mode.
    ''' </summary>
    Private Sub afficher_liste_classe()
        Try
            Dim delegate_instance_liste As Form_principale.delegate_type_liste_classe
            If base_eleve Is Nothing Then
                affiche_information(langue.get_texte("aucuneBDDEleveSelectionnee"), "afficher_liste_classe", MyBase.Name)
            ElseIf liste_ouverte_en_cours = True Then
                TrombinoCommun.Cl_Fonctions.affiche_information(TrombinoCommun.Cl_Commun.langue.get_texte("ListeDejaOuverte"), "afficher_liste_classe", MyBase.Name)
            ElseIf (opt_liste_classe_classe.Checked = True) And (lst_liste_classe_classes.SelectedIndex = -1) Then
                affiche_information(langue.get_texte("selectionnerUneClasse"), "afficher_liste_classe", MyBase.Name)
            ElseIf ((opt_liste_classe_option.Checked = True) Or (opt_liste_classe_option_niveau.Checked = True)) And (lst_liste_classe_options.SelectedIndex = -1) Then
                affiche_information(langue.get_texte("selectionnerUneOption"), "afficher_liste_classe", MyBase.Name)
            ElseIf (opt_liste_classe_choix.Checked = True) And (Not lst_liste_classe_choix_classes.HasItemsChecked) Then
                affiche_information(langue.get_texte("selectionnerAuMoinsUneClasse"), "afficher_liste_classe", MyBase.Name)
            Else
                pnl_ouverture_liste.Visible = True
                Dim liste_classe As New List(Of String)
                ' Stays "" except in the two option modes, and the worker receives it in every
                ' mode.
                Dim option_choisie As String = ""
                'choix

                If opt_liste_classe_classe.Checked = True Then
                    ' SelectedValue is converted with ToString, so a selection whose value is
                    ' Nothing raises an exception that the Catch below reports.
                    liste_classe.Add(lst_liste_classe_classes.SelectedValue.ToString)
                ElseIf (opt_liste_classe_option.Checked = True) Or (opt_liste_classe_option_niveau.Checked = True) Then
                    option_choisie = lst_liste_classe_options.SelectedValue.ToString
                ElseIf opt_liste_classe_choix.Checked = True Then
                    liste_classe = lst_liste_classe_choix_classes.GetItemsChecked
                End If

                ' Worker arguments in order: classes, option, per-level flag, quality, then null
                ' callback and state.
                delegate_instance_liste = New delegate_type_liste_classe(AddressOf afficher_liste_classe_thread)

                ' As for individual lists, normal photos alone give maximum quality, no normal
                ' photos give reduced quality, and both present lets the user choose. An option
                ' leaves liste_classe empty, and "" then looks through every class.
                If liste_classe.DefaultIfEmpty("").Any(Function(classe) existe_photos_normales(classe, "", Nothing, "")) Then
                    'test de pertinence de la qualité de l'image
                    If liste_classe.DefaultIfEmpty("").Any(Function(classe) existe_photos_reduites(classe, "", Nothing, "")) Then
                        ' Shown only when the selection has both normal and reduced photos, with
                        ' the same button-to-quality mapping as the individual list.
                        Dim message_box As New Form_MsgBox(langue.get_texte("imprimerQualiteMaxReduite"),
                                                           langue.get_texte("qualite"),
                                                           langue.get_texte("maximale"),
                                                           langue.get_texte("reduite"),
                                                           "")
                        If message_box.boutonClick = Form_MsgBox.bouton1 Then
                            ' opt_liste_classe_option_niveau.Checked is read on the UI thread here
                            ' and passed by value, so the worker never reads the radio button
                            ' itself.
                            delegate_instance_liste.BeginInvoke(liste_classe, option_choisie, opt_liste_classe_option_niveau.Checked, True, Nothing, Nothing)
                        ElseIf message_box.boutonClick = Form_MsgBox.bouton2 Then
                            delegate_instance_liste.BeginInvoke(liste_classe, option_choisie, opt_liste_classe_option_niveau.Checked, False, Nothing, Nothing)
                        Else
                            ' Choosing neither button starts no worker and runs
                            ' cacher_lbl_ouverture_liste instead.
                            Me.Invoke(New delegate_type(AddressOf cacher_lbl_ouverture_liste))
                        End If
                    Else
                        ' Normal photos only: maximum quality without asking.
                        delegate_instance_liste.BeginInvoke(liste_classe, option_choisie, opt_liste_classe_option_niveau.Checked, True, Nothing, Nothing)
                    End If
                Else
                    ' No normal photos found: reduced quality.
                    delegate_instance_liste.BeginInvoke(liste_classe, option_choisie, opt_liste_classe_option_niveau.Checked, False, Nothing, Nothing)
                End If

            End If
        Catch ex As Exception
            affiche_erreur(langue.get_texte("erreurPreparerAffichageListeEleveClasse"), ex.Message, "afficher_liste_classe", MyBase.Name, True)
        End Try
    End Sub


#End Region

#Region "Liste complète"

    ''' <summary>
    ''' Needs no selection, so only the database and running-list checks apply before the worker
    ''' starts.
    ''' </summary>
    Private Sub afficher_liste_complete()
        Try
            If base_eleve Is Nothing Then
                affiche_information(langue.get_texte("aucuneBDDEleveSelectionnee"), "afficher_liste_complete", MyBase.Name)
            ElseIf liste_ouverte_en_cours = True Then
                TrombinoCommun.Cl_Fonctions.affiche_information(TrombinoCommun.Cl_Commun.langue.get_texte("ListeDejaOuverte"), "afficher_liste_complete", MyBase.Name)
            Else
                ' Uses a dedicated Thread rather than an asynchronous delegate;
                ' afficher_liste_complete_thread therefore takes no arguments.
                Dim thread_liste As New Thread(AddressOf afficher_liste_complete_thread)
                ' The panel is made visible before Start so it appears before the worker begins.
                pnl_ouverture_liste.Visible = True
                thread_liste.Start()
            End If
        Catch ex As Exception
            affiche_erreur(langue.get_texte("erreurPreparerAffichageListeComplete"), ex.Message, "afficher_liste_complete", MyBase.Name, True)
        End Try
    End Sub

#End Region

#Region "Detail des listes individuelles"
    ''' <summary>
    ''' Each selectionner_* method makes one list visible and hides the others, matching the radio
    ''' button that the display method tests.
    ''' </summary>
    Private Sub selectionner_liste_individuelle_eleve()
        Try
            lst_liste_individuelle_classes.Visible = False
            lst_liste_individuelle_eleves.Visible = True
            lst_liste_individuelle_choix_eleves.Visible = False
            lst_liste_individuelle_choix_classes.Visible = False
        Catch ex As Exception
            affiche_erreur(langue.get_texte("erreurSelectionListeIndividuelle"), ex.Message, "selectionner_liste_individuelle_eleve", MyBase.Name, True)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the single-class list read by the classe mode of afficher_liste_individuelle.
    ''' </summary>
    Private Sub selectionner_liste_individuelle_classe()
        Try
            lst_liste_individuelle_classes.Visible = True
            lst_liste_individuelle_eleves.Visible = False
            lst_liste_individuelle_choix_eleves.Visible = False
            lst_liste_individuelle_choix_classes.Visible = False
        Catch ex As Exception
            affiche_erreur(langue.get_texte("erreurSelectionListeIndividuelleClasse"), ex.Message, "selectionner_liste_individuelle_classe", MyBase.Name, True)
        End Try
    End Sub
    ''' <summary>
    ''' Shows the check list read through GetItemsChecked in the multi-class mode.
    ''' </summary>
    Private Sub selectionner_liste_individuelle_choix_classes()
        Try

            lst_liste_individuelle_classes.Visible = False
            lst_liste_individuelle_eleves.Visible = False
            lst_liste_individuelle_choix_eleves.Visible = False
            lst_liste_individuelle_choix_classes.Visible = True
        Catch ex As Exception
            affiche_erreur(langue.get_texte("erreurSelectionListeIndividuelleToutesClasse"), ex.Message, "selectionner_liste_individuelle_choix_classes", MyBase.Name, True)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the check list whose checked positions are mapped to pupils of the class selected in
    ''' lst_classes.
    ''' </summary>
    Private Sub selectionner_liste_individuelle_choix_eleves()
        Try
            lst_liste_individuelle_classes.Visible = False
            lst_liste_individuelle_eleves.Visible = False
            lst_liste_individuelle_choix_eleves.Visible = True
            lst_liste_individuelle_choix_classes.Visible = False
        Catch ex As Exception
            affiche_erreur(langue.get_texte("erreurSelectionListeIndividuelleChoixEleve"), ex.Message, "selectionner_liste_individuelle_choix_eleves", MyBase.Name, True)
        End Try
    End Sub

#End Region

#Region "Detail des listes de classes"
    ''' <summary>
    ''' Shows the single-class list for the class mode of afficher_liste_classe.
    ''' </summary>
    Private Sub selectionner_liste_classe_classe()
        Try
            lst_liste_classe_classes.Visible = True
            lst_liste_classe_options.Visible = False
            lst_liste_classe_choix_classes.Visible = False
        Catch ex As Exception
            affiche_erreur(langue.get_texte("erreurSelectionListeClasse"), ex.Message, "selectionner_liste_classe_classe", MyBase.Name, True)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the options list that afficher_liste_classe reads in both option modes.
    ''' </summary>
    Private Sub selectionner_liste_classe_option()
        Try
            lst_liste_classe_classes.Visible = False
            lst_liste_classe_options.Visible = True
            lst_liste_classe_choix_classes.Visible = False
        Catch ex As Exception
            affiche_erreur(langue.get_texte("erreurSelectionListeClasseOption"), ex.Message, "selectionner_liste_classe_option", MyBase.Name, True)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the check list read in the multi-class mode.
    ''' </summary>
    Private Sub selectionner_liste_classe_choix()
        Try
            lst_liste_classe_classes.Visible = False
            lst_liste_classe_options.Visible = False
            lst_liste_classe_choix_classes.Visible = True
        Catch ex As Exception
            ' The name reported here is selectionner_liste_classe_tous, which differs from this
            ' method's own name.
            affiche_erreur(langue.get_texte("erreurSelectionListeToutesClasses"), ex.Message, "selectionner_liste_classe_tous", MyBase.Name, True)
        End Try
    End Sub

#End Region

#Region "Configuration"

    ''' <summary>
    ''' Discards unsaved edits by reloading the stored configuration, then restores the font choice
    ''' and returns to the pupils view.
    ''' </summary>
    Private Sub annuler_configuration()
        Try
            charger_configuration()
            ' If turns a Nothing police_listes into "", so SelectedValue is never set to Nothing.
            lst_polices.SelectedValue = If(Cl_Commun.police_listes, "")
            afficher_menu(img_eleves, etat_click)
            afficher_eleves()
        Catch ex As Exception
            affiche_erreur(langue.get_texte("erreurAnnulerModificationConfiguration"), ex.Message, "annuler_configuration", MyBase.Name, True)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the working directory, copies the controls into the shared settings, writes the
    ''' configuration file and returns to the pupils view; nothing is saved unless every check
    ''' passes.
    ''' </summary>
    Private Sub enregistrer_configuration()
        Try
            Dim correct As Boolean = True

            ' An empty path stops the method here, which keeps the Substring call below safe
            ' because the text then has at least one character.
            If Me.txt_repertoire_travail.Text = "" Then
                affiche_information(langue.get_texte("selectionnerRepertoireTravail"), "enregistrer_configuration", MyBase.Name)
                Exit Sub
            End If

            If Directory.Exists(Me.txt_repertoire_travail.Text) = False Then
                affiche_information(langue.get_texte("selectionnerRepertoireTravailExistant"), "enregistrer_configuration", MyBase.Name)
                Exit Sub
            End If

            'vérification accéssibilité en lecture/écriture du répertoire de travail

            Try
                ' Listing the directory's entries throws when it can't be read, and the Catch
                ' below turns that into correct = False with a message.
                Dim chemin As New DirectoryInfo(Me.txt_repertoire_travail.Text)
                If chemin.GetFileSystemInfos().IsReadOnly = True Then
                    correct = False
                    affiche_information(langue.get_texte("selectionnerRepertoireTravailValideDans") & " '" & Me.txt_repertoire_travail.Text & "'.", "enregistrer_configuration", MyBase.Name)
                End If
            Catch ex As Exception
                correct = False
                affiche_information(langue.get_texte("selectionnerRepertoireTravailValide"), "enregistrer_configuration", MyBase.Name)
            End Try

            If correct = True Then
                ' Ensures a trailing backslash so later paths can be appended directly, e.g.
                ' "D:\Trombi" becomes "D:\Trombi\".
                If Me.txt_repertoire_travail.Text.Substring(Me.txt_repertoire_travail.Text.Length - 1) <> "\" Then
                    Me.txt_repertoire_travail.Text &= "\"
                End If
                ' The normalised text is stored, so the setting and the text box keep the same
                ' value.
                repertoire_travail = txt_repertoire_travail.Text
                mise_a_jour_auto = coch_mise_a_jour_auto.Checked

                ouvrir_fichier_auto = coch_ouvrir_auto.Checked

                police_listes = CStr(lst_polices.SelectedValue)
                ' The numeric control's Decimal value is converted with CInt, which rounds any
                ' fractional part.
                taille_polices_listes = CInt(lst_tailles_polices.Value)

                ' The slider value is divided by 10, so a slider at 12 gives a brightness of 1.2.
                infos_application.luminosite_photos = CSng(bar_luminosite.Value / 10)

                impression_paysage = coch_imprime_paysage.Checked

                ' Runs after every shared setting has been assigned, so the file holds the new
                ' values.
                Cl_Configuration.generer_fichier_configuration()

                afficher_menu(img_eleves, etat_click)
                afficher_eleves()
            End If

        Catch ex As Exception
            affiche_erreur(langue.get_texte("erreurEnregistrementConfiguration"), ex.Message, "enregistrer_configuration", MyBase.Name, True)
        End Try

    End Sub
#End Region

#Region "fonctions diverses"

    ''' <summary>
    ''' Handles KeyPress in the photo directory field; only Enter triggers an action.
    ''' </summary>
    Private Sub touches_raccourci_repertoire_photo(ByVal touche As System.Windows.Forms.KeyPressEventArgs)
        Try
            ' touche escape : aucune action
            If Asc(touche.KeyChar) = Keys.Escape Then
                ' Escape returns at once and leaves Handled unchanged.
                Exit Sub
            End If

            'touche entree
            If Asc(touche.KeyChar) = Keys.Enter Then
                ' Handled is set before opening so the Enter key is not also processed by the text
                ' box.
                touche.Handled = True
                ouvrir_repertoire_photo()
                Exit Sub
            End If

        Catch ex As Exception
            affiche_erreur(langue.get_texte("erreurAccesToucheRaccourci"), ex.Message, "touches_raccourci_repertoire_photo", MyBase.Name, True)
        End Try

    End Sub


    ''' <summary>
    ''' Enables the save menu entry and records whether a name was changed.
    ''' </summary>
    Private Sub activer_enregistrement_eleve(Optional ByVal modifie_nom_eleve As Boolean = False)
        Try
            mnu_eleve_enregistrer.Enabled = True
            ' The flag is combined with Or, so once a name change is recorded, later calls with
            ' False don't clear it.
            modification_nom_eleve = modification_nom_eleve Or modifie_nom_eleve
        Catch ex As Exception
            affiche_erreur(langue.get_texte("erreurActivationMenuEleveEnregistrer"), ex.Message, "activer_enregistrement_eleve", MyBase.Name, True)
        End Try
    End Sub

#End Region

#Region "Modification des photos"


    ''' <summary>
    ''' Replaces the current photo of eleve_en_cours with a dropped file, after an optional
    ''' rotation, and rebuilds its reduced copy.
    ''' </summary>
    Private Sub drag_photo(ByVal objet_copie As DragEventArgs)
        Try
            If base_eleve Is Nothing Then
                affiche_information(langue.get_texte("aucuneBDDOuverte"), "drag_photo", MyBase.Name)
                Exit Sub
            End If

            ' The dragged data is read as a string path; a drop with no string data throws here
            ' and the Catch reports it.
            Dim chemin_fichier_copie As String = objet_copie.Data.GetData(GetType(String)).ToString
            Dim chemin_photo As String

            ' A path that is not an existing file is ignored without any message.
            If File.Exists(chemin_fichier_copie) = True Then
                Dim rotation As New Form_rotation(chemin_fichier_copie)

                ' rotation_memorisee is shared, so once it is non-zero the dialog is skipped and
                ' the stored rotation is applied.
                If Form_rotation.rotation_memorisee = 0 Then
                    rotation.ShowDialog()
                End If


                ' Cancelling the dialog leaves the existing photos untouched, because nothing has
                ' been deleted yet.
                If rotation.operation_annulee = True Then
                    Exit Sub
                End If

                ' The old photos are removed before copying, so from this point a failure can
                ' leave the pupil without a photo.
                supprimer_photos_eleve()

                'la photo normale
                chemin_photo = eleve_en_cours.get_chemin_photo(TypePhoto.Normal, index_photo_en_cours)

                ' File.Copy without overwrite would fail on an existing target, so any leftover
                ' file is deleted first.
                If File.Exists(chemin_photo) = True Then
                    File.Delete(chemin_photo)
                End If

                'copie du fichier dans le repertoire de photos normales
                File.Copy(chemin_fichier_copie, chemin_photo)

                'la rotation de la photo normale
                rotation.faire_rotation(chemin_photo)


                ' The reduced photo uses the same photo index as the normal one.
                Dim chemin_photo_reduite As String = eleve_en_cours.get_chemin_photo(TypePhoto.Reduit, index_photo_en_cours)

                ' As above, any leftover reduced file is deleted so File.Copy does not fail.
                If File.Exists(chemin_photo_reduite) = True Then
                    File.Delete(chemin_photo_reduite)
                End If

                'copie de la photo normale dans le repertoire de photos reduites
                File.Copy(chemin_photo, chemin_photo_reduite)
                'transforme la photo en photo reduite
                rotation.reformate_image(chemin_photo_reduite, 50)

                ' The displayed image is the rotated normal photo.
                afficher_photo(chemin_photo)
            End If
        Catch ex As Exception
            affiche_erreur(langue.get_texte("erreurAssignerPhotoEleve"), ex.Message, "drag_photo", MyBase.Name, True)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the photos only after an explicit Yes; No or closing the box leaves them unchanged.
    ''' </summary>
    Private Sub confirmer_supprimer_photo_eleve()
        Try
            ' MsgBox returns a MsgBoxResult, which is stored as an Integer and compared with
            ' vbYes.
            Dim confirmation As Integer = MsgBox(langue.get_texte("confirmationSuppressionPhotoEleve"), MsgBoxStyle.YesNo, "Confirmation")

            If confirmation = vbYes Then
                supprimer_photos_eleve()
            End If
        Catch ex As Exception
            affiche_erreur(langue.get_texte("erreurConfirmerSupprimerPhoto"), ex.Message, "confirmer_supprimer_photo_eleve", MyBase.Name, True)
        End Try
    End Sub


#End Region

#Region "Mise à jour"
    ''' <summary>
    ''' Can be called from any thread: Invoke runs the label change on the UI thread and waits until
    ''' it has finished.
    ''' </summary>
    Public Overrides Sub afficher_mise_a_jour(etat As Boolean)
        Try
            If etat = True Then
                ' Shows or hides all three labels together according to etat.
                Me.Invoke(New delegate_type(AddressOf afficher_infos_mise_a_jour))
            Else
                Me.Invoke(New delegate_type(AddressOf cacher_infos_mise_a_jour))
            End If
        Catch ex As Exception
            affiche_erreur(langue.get_texte("erreurAffichageInfosMiseAJour"), ex.Message, "afficher_mise_a_jour", MyBase.Name, True)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the three labels together; it is meant to run on the UI thread through
    ''' afficher_mise_a_jour.
    ''' </summary>
    Public Sub afficher_infos_mise_a_jour()
        Try
            lbl_mise_a_jour_disponible1.Visible = True
            lbl_mise_a_jour_disponible2.Visible = True
            lbl_mise_a_jour_disponible3.Visible = True
        Catch ex As Exception
            affiche_erreur(langue.get_texte("erreurAffichageInfosMiseAJour"), ex.Message, "afficher_mise_a_jour", MyBase.Name, True)
        End Try
    End Sub

    ''' <summary>
    ''' Hides the same three labels shown by afficher_infos_mise_a_jour.
    ''' </summary>
    Public Sub cacher_infos_mise_a_jour()
        Try
            lbl_mise_a_jour_disponible1.Visible = False
            lbl_mise_a_jour_disponible2.Visible = False
            lbl_mise_a_jour_disponible3.Visible = False
        Catch ex As Exception
            ' The method name reported here is cacher_mise_a_jour.
            affiche_erreur(langue.get_texte("erreurAffichageInfosMiseAJour"), ex.Message, "cacher_mise_a_jour", MyBase.Name, True)
        End Try
    End Sub

    ''' <summary>
    ''' Process.Start passes the site_trombino address to the shell, which opens it in the default
    ''' handler.
    ''' </summary>
    Private Sub ouvrir_site_mise_a_jour()
        Try
            System.Diagnostics.Process.Start(TrombinoCommun.Cl_Commun.site_trombino)
        Catch ex As Exception
            ' The message includes the address so the user can open it by hand.
            affiche_erreur(langue.get_texte("erreurOuvertureSite") & " " & TrombinoCommun.Cl_Commun.site_trombino & ". " & langue.get_texte("veuillezRecommencer") & ".", ex.Message, "ouvrir_site_a_jour", MyBase.Name, True)
        End Try
    End Sub

#End Region

#Region "Zoom d'image"
    ''' <summary>
    ''' Opens the current pupil's photo in a modal zoom window and shows it again in the form
    ''' afterwards.
    ''' </summary>
    Private Sub zoomer_image()
        Try
            If Not base_eleve Is Nothing Then
                'affichage depuis l'image avec zoom
                Dim chemin_image As String = eleve_en_cours.get_chemin_photo(TypePhoto.Normal, index_photo_en_cours)

                'si pas de photo normale, on prend la photo reduite
                If File.Exists(chemin_image) = False Then
                    ' Falls back to the reduced photo when no normal photo exists; if neither
                    ' exists, nothing happens.
                    chemin_image = eleve_en_cours.get_chemin_photo(TypePhoto.Reduit, index_photo_en_cours)
                End If

                If File.Exists(chemin_image) = True Then
                    If (img_photo_eleve.Image IsNot Nothing) Then
                        ' The picture box image is disposed and cleared before the zoom window
                        ' opens; afficher_photo reloads it afterwards.
                        img_photo_eleve.Image.Dispose()
                        img_photo_eleve.Image = Nothing
                    End If

                    ' The zoom form receives the main form's position and size.
                    Dim zoom_image As New Form_zoom(chemin_image, Me.Left, Me.Top, Me.Width, Me.Height)
                    zoom_image.ShowDialog()
                    ' A form shown with ShowDialog is not disposed when it closes, so it is
                    ' disposed here.
                    zoom_image.Dispose()


                    ' The image is reloaded from the same path that was zoomed, which may be the
                    ' reduced photo.
                    afficher_photo(chemin_image)

                End If
            End If
        Catch ex As Exception
            affiche_erreur(langue.get_texte("erreurZoomPhotoEleve"), ex.Message, "zoomer_image", MyBase.Name, True)
        End Try
    End Sub

#End Region

End Class
