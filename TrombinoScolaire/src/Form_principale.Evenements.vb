' Routes every menu item, navigation image, button, list and field event of the main window to a
' routine defined elsewhere in this partial class or in its TrombinoCommun base, and holds the
' startup, open, import, quit and student add, save and delete logic. Loading runs
' charger_formulaire, which creates the shared infos_application, loads configuration and labels,
' sets the default images and options, and may open a database given at start. Field edits only
' call activer_enregistrement_eleve; the values reach the database later, when enregistrer_eleve
' builds one UPDATE keyed on the selected student's num_auto. Most actions first check
' TrombinoCommun.Cl_Commun.base_eleve, the shared open database, and report failures through
' Cl_Fonctions.affiche_erreur with the routine name and the form name.
Imports System.ComponentModel

Partial Public Class Form_principale
    Inherits TrombinoCommun.Form_principale

    ''' <summary>
    ''' All startup work runs inside charger_formulaire, whose Try block catches any failure and
    ''' reports it with a localised message, so the exception does not escape the Load event.
    ''' </summary>
    Private Sub Form_principale_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        charger_formulaire()
    End Sub

    ''' <summary>
    ''' Closing the window goes through quitter, which writes the configuration file and then ends
    ''' the whole process with End, so the normal form shutdown does not continue after it.
    ''' </summary>
    Private Sub Form_principale_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        quitter()
    End Sub

    Private Sub Form_principale_SizeChanged(sender As Object, e As System.EventArgs) Handles Me.SizeChanged
    End Sub

    ''' <summary>
    ''' lorsqu'on clique sur le menu "Fichier" > "Ouvrir"
    ''' </summary>
    Private Sub mnu_fichier_ouvrir_Click(sender As Object, e As EventArgs) Handles mnu_fichier_ouvrir.Click
        ' Opens the modal open-database window; the True argument is passed to the optional
        ' charger_donnees parameter.
        ouvrir_fichier(True)
    End Sub

    ''' <summary>
    ''' lorsqu'on clique sur le menu "Fichier" > "Importer"
    ''' </summary>
    Private Sub mnu_fichier_importer_Click(sender As Object, e As EventArgs) Handles mnu_fichier_importer.Click
        ' Lets the user choose an Excel, text, dBase or OpenOffice file and, if the import
        ' succeeds, opens the base built from it.
        importer_fichier()
    End Sub

    ''' <summary>
    ''' lorsqu'on clique sur le menu "Fichier" > "Mettre à jour la base de données"
    ''' </summary>
    Private Sub mnu_fichier_update_Click(sender As Object, e As EventArgs) Handles mnu_fichier_update.Click
        ' Runs the base-class routine that updates the student database; nothing else is done
        ' here.
        mettre_a_jour_base_de_donnees_eleves()
    End Sub

    ''' <summary>
    ''' lorsqu'on clique sur le menu "Fichier" > "Importer" > "Depuis Trombino photo"
    ''' </summary>
    Private Sub mnu_fichier_importer_trombino_photo_Click(sender As Object, e As EventArgs) Handles mnu_fichier_importer_trombino_photo.Click
        importer_depuis_trombino_photo()
    End Sub

    ''' <summary>
    ''' lorsqu'on clique sur le menu "Fichier" > "Nouvelle base vide"
    ''' </summary>
    Private Sub mnu_fichier_nouvelle_base_Click(sender As Object, e As EventArgs) Handles mnu_fichier_nouvelle_base.Click
        ' Runs the import wizard without a source file and, if it succeeds, opens the new base the
        ' same way as after an import.
        creer_base_vide()
    End Sub

    ''' <summary>
    ''' lorsqu'on clique sur le menu "Fichier" > "Quitter"
    ''' </summary>
    Private Sub mnu_fichier_quitter_Click(sender As Object, e As EventArgs) Handles mnu_fichier_quitter.Click
        ' Uses the same quitter routine as closing the window, so both ways of leaving write the
        ' configuration and can send debug information.
        quitter()
    End Sub

    ''' <summary>
    ''' lorsqu'on clique sur le menu "Eleve" > "Ajouter"
    ''' </summary>
    Private Sub mnu_eleve_ajouter_Click(sender As Object, e As EventArgs) Handles mnu_eleve_ajouter.Click
        ' ajouter_eleve opens the add window only when a student database is open; otherwise it
        ' shows an information message.
        ajouter_eleve()
    End Sub

    ''' <summary>
    ''' lorsqu'on clique sur le menu "Eleve" > "Enregistrer"
    ''' </summary>
    Private Sub mnu_eleve_enregistrer_Click(sender As Object, e As EventArgs) Handles mnu_eleve_enregistrer.Click
        enregistrer_eleve()
    End Sub

    ''' <summary>
    ''' lorsqu'on clique sur le menu "Eleve" > "Modifier la classe"
    ''' </summary>
    Private Sub mnu_eleve_modifier_Click(sender As Object, e As EventArgs) Handles mnu_eleve_modifier_classe.Click
        ' modifier_classe_eleve needs both an open database and a selected student before it opens
        ' the class-change window.
        modifier_classe_eleve()
    End Sub

    ''' <summary>
    ''' lorsqu'on clique sur le menu "Eleve" > "Supprimer"
    ''' </summary>
    Private Sub mnu_eleve_supprimer_Click(sender As Object, e As EventArgs) Handles mnu_eleve_supprimer.Click
        ' supprimer_eleve asks for a Yes/No confirmation, deletes the row and its photos, then
        ' refreshes the lists and moves the selection back one place.
        supprimer_eleve()
    End Sub

    ''' <summary>
    ''' lorsqu'on clique sur le menu "Eleve" > "Rechercher"
    ''' </summary>
    Private Sub mnu_eleve_rechercher_Click(sender As Object, e As EventArgs) Handles mnu_eleve_rechercher.Click
        rechercher_eleve()
    End Sub

    ''' <summary>
    ''' lorsqu'on clique sur le menu "Eleve" > "Etablissement"
    ''' </summary>
    Private Sub mnu_eleve_etablissement_Click(sender As Object, e As EventArgs) Handles mnu_eleve_etablissement.Click
        ouvrir_informations_etablissement()
    End Sub

    ''' <summary>
    ''' lorsqu'on clique sur le menu "Eleve" > "Exporter la liste des élèves"
    ''' </summary>
    Private Sub mnu_eleve_exporter_Click(sender As Object, e As EventArgs) Handles mnu_eleve_exporter.Click
        Try
            ' The export window is built with this form and the shared infos_application;
            ' ShowDialog keeps this form waiting until the export window closes.
            Dim fenetre_exporter As New TrombinoCommun.Form_exporter_eleves(Me, TrombinoCommun.Cl_Commun.infos_application)
            fenetre_exporter.ShowDialog()
        Catch ex As Exception
            ' The message joins three localised texts: the generic window-opening failure, the
            ' export window title in double quotes, and a request to try again; ex.Message, the
            ' routine name and the form name go as separate arguments.
            TrombinoCommun.Cl_Fonctions.affiche_erreur(TrombinoCommun.Cl_Commun.langue.get_texte("erreurOuvertureFenetre") + " """ + TrombinoCommun.Cl_Commun.langue.get_texte("titreExporterListeEleves") + """. " + TrombinoCommun.Cl_Commun.langue.get_texte("veuillezRecommencer"), ex.Message, "mnu_eleve_exporter_Click", Me.Name, True)
        End Try
    End Sub

    ''' <summary>
    ''' lorsqu'on clique sur le menu "Photos" > "Exporter"
    ''' </summary>
    Private Sub mnu_photos_exporter_Click(sender As Object, e As EventArgs) Handles mnu_photos_exporter.Click
        ' Photo export and photo deletion are routed to routines of this class or its base; the
        ' deletion goes through a confirming routine rather than removing the photos at once.
        exporter_photos()
    End Sub

    ''' <summary>
    ''' lorsqu'on clique sur le menu "Photos" > "Supprimer"
    ''' </summary>
    Private Sub mnu_photos_supprimer_Click(sender As Object, e As EventArgs) Handles mnu_photos_supprimer.Click
        confirmer_supprimer_photo_eleve()
    End Sub

    ''' <summary>
    ''' lorsqu'on clique sur le menu "Aide" > "Aide"
    ''' </summary>
    Private Sub mnu_aide_aide_Click(sender As Object, e As EventArgs) Handles mnu_aide_aide.Click
        ' Both help entries open windows of the base; hlp_aide gets its help file in
        ' charger_formulaire, so the help menu relies on that setup having run.
        ouvrir_aide()
    End Sub

    ''' <summary>
    ''' lorsqu'on clique sur le menu "Aide" > "A propos de..."
    ''' </summary>
    Private Sub mnu_aide_a_propos_de_Click(sender As Object, e As EventArgs) Handles mnu_aide_a_propos_de.Click
        ouvrir_a_propos_de()
    End Sub

    ''' <summary>
    ''' lorsqu'on clique sur l'image "eleves"
    ''' </summary>
    Private Sub img_eleves_Click(sender As Object, e As System.EventArgs) Handles img_eleves.Click
        ' The image is first switched to its clicked state and only then is the students page
        ' shown; the hover handlers below use etat_on and etat_off for the same image.
        afficher_menu(img_eleves, TrombinoCommun.Cl_Commun.etat_click)
        afficher_eleves()
    End Sub

    ''' <summary>
    ''' lorsqu'on passe la souris au dessus de l'image "elèves"
    ''' </summary>
    Private Sub img_eleves_MouseEnter(sender As Object, e As System.EventArgs) Handles img_eleves.MouseEnter
        ' Hover states for the students image; afficher_menu receives the image control itself
        ' together with the wanted state.
        afficher_menu(img_eleves, TrombinoCommun.Cl_Commun.etat_on)
    End Sub

    ''' <summary>
    ''' lorsqu'on ne passe plus la souris au dessus de l'image "elèves"
    ''' </summary>
    Private Sub img_eleves_MouseLeave(sender As Object, e As System.EventArgs) Handles img_eleves.MouseLeave
        afficher_menu(img_eleves, TrombinoCommun.Cl_Commun.etat_off)
    End Sub

    ''' <summary>
    ''' lorsqu'on clique sur l'image "photos"
    ''' </summary>
    Private Sub img_photos_Click(sender As Object, e As System.EventArgs) Handles img_photos.Click
        ' Same click pattern as the students image: set the clicked image state, then show the
        ' photos page.
        afficher_menu(img_photos, TrombinoCommun.Cl_Commun.etat_click)
        afficher_photos()
    End Sub

    ''' <summary>
    ''' lorsqu'on passe la souris au dessus de l'image "photos"
    ''' </summary>
    Private Sub img_photos_MouseEnter(sender As Object, e As System.EventArgs) Handles img_photos.MouseEnter
        afficher_menu(img_photos, TrombinoCommun.Cl_Commun.etat_on)
    End Sub

    ''' <summary>
    ''' lorsqu'on ne passe plus la souris au dessus de l'image "photos"
    ''' </summary>
    Private Sub img_photos_MouseLeave(sender As Object, e As System.EventArgs) Handles img_photos.MouseLeave
        afficher_menu(img_photos, TrombinoCommun.Cl_Commun.etat_off)
    End Sub

    ''' <summary>
    ''' lorsqu'on clique sur l'image "listes"
    ''' </summary>
    Private Sub img_listes_Click(sender As Object, e As System.EventArgs) Handles img_listes.Click
        ' Same click pattern for the lists page: the image state is set before afficher_listes
        ' runs.
        afficher_menu(img_listes, TrombinoCommun.Cl_Commun.etat_click)
        afficher_listes()
    End Sub

    ''' <summary>
    ''' lorsqu'on passe la souris au dessus de l'image "listes"
    ''' </summary>
    Private Sub img_listes_MouseEnter(sender As Object, e As System.EventArgs) Handles img_listes.MouseEnter
        afficher_menu(img_listes, TrombinoCommun.Cl_Commun.etat_on)
    End Sub

    ''' <summary>
    ''' lorsqu'on ne passe plus la souris au dessus de l'image "listes"
    ''' </summary>
    Private Sub img_listes_MouseLeave(sender As Object, e As System.EventArgs) Handles img_listes.MouseLeave
        afficher_menu(img_listes, TrombinoCommun.Cl_Commun.etat_off)
    End Sub

    ''' <summary>
    ''' lorsqu'on clique sur l'image "configuration"
    ''' </summary>
    Private Sub img_configuration_Click(sender As Object, e As System.EventArgs) Handles img_configuration.Click
        ' Same click pattern for the configuration page: the image state is set before
        ' afficher_configuration runs.
        afficher_menu(img_configuration, TrombinoCommun.Cl_Commun.etat_click)
        afficher_configuration()
    End Sub

    ''' <summary>
    ''' lorsqu'on passe la souris au dessus de l'image "configuration"
    ''' </summary>
    Private Sub img_configuration_MouseEnter(sender As Object, e As System.EventArgs) Handles img_configuration.MouseEnter
        afficher_menu(img_configuration, TrombinoCommun.Cl_Commun.etat_on)
    End Sub

    ''' <summary>
    ''' lorsqu'on ne passe plus la souris au dessus de l'image "configuration"
    ''' </summary>
    Private Sub img_configuration_MouseLeave(sender As Object, e As System.EventArgs) Handles img_configuration.MouseLeave
        afficher_menu(img_configuration, TrombinoCommun.Cl_Commun.etat_off)
    End Sub

    ''' <summary>
    ''' lorsqu'on choisit une classe
    ''' </summary>
    Private Sub lst_classes_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles lst_classes.SelectedIndexChanged
        ' Choosing a class refills lst_eleves for that class; enregistrer_eleve relies on this
        ' when it changes lst_classes.SelectedValue and then looks the student up again by
        ' num_auto.
        remplir_liste_eleves()
    End Sub

    Private Sub lst_eleves_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles lst_eleves.SelectedIndexChanged
        ' Each change of the selected student reloads the form fields through charger_eleve.
        charger_eleve()
    End Sub

    ''' <summary>
    ''' lorsqu'on clique sur le bouton pour passer à l'élève précédent
    ''' </summary>
    Private Sub btn_eleve_precedent_Click(sender As Object, e As System.EventArgs) Handles btn_eleve_precedent.evenement_click
        ' The four navigation buttons raise evenement_click, an event of their own control type,
        ' not the standard Click; they are set up with initialiser during loading.
        selectionner_eleve_precedent()
    End Sub

    ''' <summary>
    ''' lorsqu'on clique sur le bouton pour passer à l'élève suivant
    ''' </summary>
    Private Sub btn_eleve_suivant_Click(sender As Object, e As System.EventArgs) Handles btn_eleve_suivant.evenement_click
        selectionner_eleve_suivant()
    End Sub

    ''' <summary>
    ''' lorsqu'on clique sur le bouton pour revenir au premier élève
    ''' </summary>
    Private Sub btn_eleve_premier_Click(sender As Object, e As System.EventArgs) Handles btn_eleve_premier.evenement_click
        selectionner_eleve_premier()
    End Sub

    ''' <summary>
    ''' lorsqu'on clique sur le bouton pour revenir au dernier élève
    ''' </summary>
    Private Sub btn_eleve_dernier_Click(sender As Object, e As System.EventArgs) Handles btn_eleve_dernier.evenement_click
        selectionner_eleve_dernier()
    End Sub

    Private Sub txt_nom_TextChanged(sender As Object, e As System.EventArgs) Handles txt_nom.TextChanged
        ' Only the surname, first name and number handlers pass True; every other field handler in
        ' this class passes False to the same routine.
        activer_enregistrement_eleve(True)
    End Sub

    Private Sub txt_prenom_TextChanged(sender As System.Object, e As System.EventArgs) Handles txt_prenom.TextChanged
        activer_enregistrement_eleve(True)
    End Sub

    Private Sub opt_garcon_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles opt_garcon.CheckedChanged
        activer_enregistrement_eleve(False)
    End Sub

    Private Sub opt_fille_CheckedChanged(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub txt_date_naissance_TextChanged(sender As System.Object, e As System.EventArgs) Handles txt_date_naissance.TextChanged
        activer_enregistrement_eleve(False)
    End Sub

    Private Sub txt_lieu_naissance_TextChanged(sender As System.Object, e As System.EventArgs) Handles txt_lieu_naissance.TextChanged
        activer_enregistrement_eleve(False)
    End Sub

    Private Sub txt_numero_TextChanged(sender As System.Object, e As System.EventArgs) Handles txt_numero.TextChanged
        activer_enregistrement_eleve(True)
    End Sub

    Private Sub txt_numero_ine_TextChanged(sender As System.Object, e As System.EventArgs) Handles txt_numero_ine.TextChanged
        activer_enregistrement_eleve(False)
    End Sub

    ''' <summary>
    ''' Both SelectedIndexChanged and TextChanged are handled for each of these lists, so picking an
    ''' entry and changing the text both call activer_enregistrement_eleve.
    ''' </summary>
    Private Sub lst_langues_vivantes1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles lst_langues_vivantes1.SelectedIndexChanged
        activer_enregistrement_eleve(False)
    End Sub

    Private Sub lst_langues_vivantes1_TextChanged(sender As System.Object, e As System.EventArgs) Handles lst_langues_vivantes1.TextChanged
        activer_enregistrement_eleve(False)
    End Sub

    Private Sub lst_langues_vivantes2_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles lst_langues_vivantes2.SelectedIndexChanged
        activer_enregistrement_eleve(False)
    End Sub

    Private Sub lst_langues_vivantes2_TextChanged(sender As System.Object, e As System.EventArgs) Handles lst_langues_vivantes2.TextChanged
        activer_enregistrement_eleve(False)
    End Sub

    Private Sub lst_options1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles lst_options1.SelectedIndexChanged
        activer_enregistrement_eleve(False)
    End Sub

    Private Sub lst_options1_TextChanged(sender As System.Object, e As System.EventArgs) Handles lst_options1.TextChanged
        activer_enregistrement_eleve(False)
    End Sub

    Private Sub lst_options2_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles lst_options2.SelectedIndexChanged
        activer_enregistrement_eleve(False)
    End Sub

    Private Sub lst_options2_TextChanged(sender As System.Object, e As System.EventArgs) Handles lst_options2.TextChanged
        activer_enregistrement_eleve(False)
    End Sub

    Private Sub lst_regimes_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles lst_regimes.SelectedIndexChanged
        activer_enregistrement_eleve(False)
    End Sub

    Private Sub lst_regimes_TextChanged(sender As System.Object, e As System.EventArgs) Handles lst_regimes.TextChanged
        activer_enregistrement_eleve(False)
    End Sub

    Private Sub txt_formation_origine_TextChanged(sender As System.Object, e As System.EventArgs) Handles txt_formation_origine.TextChanged
        activer_enregistrement_eleve(False)
    End Sub

    Private Sub txt_etablissement_origine_TextChanged(sender As System.Object, e As System.EventArgs) Handles txt_etablissement_origine.TextChanged
        activer_enregistrement_eleve(False)
    End Sub

    Private Sub txt_ville_origine_TextChanged(sender As System.Object, e As System.EventArgs) Handles txt_ville_origine.TextChanged
        activer_enregistrement_eleve(False)
    End Sub

    ''' <summary>
    ''' The repeat-year check box uses the same routine as the text fields; its value is later
    ''' written as the VB text of a Boolean in the UPDATE.
    ''' </summary>
    Private Sub coch_redouble_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles coch_redouble.CheckedChanged
        activer_enregistrement_eleve(False)
    End Sub

    Private Sub txt_nom_representant_legal_TextChanged(sender As System.Object, e As System.EventArgs) Handles txt_nom_representant_legal.TextChanged
        activer_enregistrement_eleve(False)
    End Sub

    Private Sub txt_prenom_representant_legal_TextChanged(sender As System.Object, e As System.EventArgs) Handles txt_prenom_representant_legal.TextChanged
        activer_enregistrement_eleve(False)
    End Sub

    Private Sub txt_tel_domicile_TextChanged(sender As System.Object, e As System.EventArgs) Handles txt_tel_domicile.TextChanged
        activer_enregistrement_eleve(False)
    End Sub

    Private Sub txt_tel_mobile_TextChanged(sender As System.Object, e As System.EventArgs) Handles txt_tel_mobile.TextChanged
        activer_enregistrement_eleve(False)
    End Sub

    Private Sub txt_tel_travail_TextChanged(sender As System.Object, e As System.EventArgs) Handles txt_tel_travail.TextChanged
        activer_enregistrement_eleve(False)
    End Sub

    Private Sub txt_adresse1_TextChanged(sender As System.Object, e As System.EventArgs) Handles txt_adresse1.TextChanged
        activer_enregistrement_eleve(False)
    End Sub

    Private Sub txt_adresse2_TextChanged(sender As System.Object, e As System.EventArgs) Handles txt_adresse2.TextChanged
        activer_enregistrement_eleve(False)
    End Sub

    Private Sub txt_code_postal_TextChanged(sender As System.Object, e As System.EventArgs) Handles txt_code_postal.TextChanged
        activer_enregistrement_eleve(False)
    End Sub

    Private Sub txt_ville_TextChanged(sender As System.Object, e As System.EventArgs) Handles txt_ville.TextChanged
        activer_enregistrement_eleve(False)
    End Sub

    Private Sub lst_csp_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles lst_csp.SelectedIndexChanged
        activer_enregistrement_eleve(False)
    End Sub

    Private Sub lst_csp_TextChanged(sender As System.Object, e As System.EventArgs) Handles lst_csp.TextChanged
        activer_enregistrement_eleve(False)
    End Sub

    ''' <summary>
    ''' Browsing for a photo folder uses the custom evenement_click event like the other custom
    ''' buttons.
    ''' </summary>
    Private Sub btn_parcourir_photo_Click(sender As System.Object, e As System.EventArgs) Handles btn_parcourir_photo.evenement_click
        parcourir_repertoire_photo()
    End Sub

    ''' <summary>
    ''' Each choice of scope for the individual lists runs its own selection routine;
    ''' charger_formulaire sets the per-class choice as the default.
    ''' </summary>
    Private Sub opt_liste_individuelle_eleve_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles opt_liste_individuelle_eleve.CheckedChanged
        selectionner_liste_individuelle_eleve()
    End Sub

    Private Sub opt_liste_individuelle_classe_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles opt_liste_individuelle_classe.CheckedChanged
        selectionner_liste_individuelle_classe()
    End Sub

    Private Sub opt_liste_individuelle_choix_eleves_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles opt_liste_individuelle_choix_eleves.CheckedChanged
        selectionner_liste_individuelle_choix_eleves()
    End Sub

    Private Sub opt_liste_individuelle_choix_classes_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles opt_liste_individuelle_choix_classes.CheckedChanged
        selectionner_liste_individuelle_choix_classes()
    End Sub

    Private Sub btn_liste_individuelle_afficher_Click(sender As System.Object, e As System.EventArgs) Handles btn_liste_individuelle_afficher.evenement_click
        afficher_liste_individuelle()
    End Sub

    Private Sub opt_liste_classe_classe_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles opt_liste_classe_classe.CheckedChanged
        selectionner_liste_classe_classe()
    End Sub

    Private Sub opt_liste_classe_option_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles opt_liste_classe_option.CheckedChanged
        selectionner_liste_classe_option()
    End Sub

    ''' <summary>
    ''' The option-by-level choice reuses the routine of the plain option choice, so both choices
    ''' lead to the same selection routine.
    ''' </summary>
    Private Sub opt_liste_classe_option_niveau_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles opt_liste_classe_option_niveau.CheckedChanged
        selectionner_liste_classe_option()
    End Sub

    Private Sub opt_liste_classe_choix_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles opt_liste_classe_choix.CheckedChanged
        selectionner_liste_classe_choix()
    End Sub

    Private Sub btn_liste_classe_afficher_Click(sender As System.Object, e As System.EventArgs) Handles btn_liste_classe_afficher.evenement_click
        ' The class-list and complete-list display buttons each start one routine; the sort and
        ' layout options are set in charger_formulaire.
        afficher_liste_classe()
    End Sub

    Private Sub btn_liste_complete_afficher_Click(sender As System.Object, e As System.EventArgs) Handles btn_liste_complete_afficher.evenement_click
        afficher_liste_complete()
    End Sub

    Private Sub btn_parcourir_repertoire_travail_Click(sender As System.Object, e As System.EventArgs) Handles btn_parcourir_repertoire_travail.evenement_click
        ' Configuration page: browse for the working folder, cancel the edits or save them, each
        ' through its own routine.
        parcourir_repertoire_travail()
    End Sub

    Private Sub btn_annuler_Click(sender As System.Object, e As System.EventArgs) Handles btn_annuler.evenement_click
        annuler_configuration()
    End Sub

    Private Sub btn_enregistrer_Click(sender As System.Object, e As System.EventArgs) Handles btn_enregistrer.evenement_click
        enregistrer_configuration()
    End Sub

    Private Sub txt_repertoire_photo_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_repertoire_photo.KeyPress
        ' The key event arguments are passed on whole, so the routine can read the pressed key and
        ' set Handled.
        touches_raccourci_repertoire_photo(e)
    End Sub

    Private Sub img_photo_eleve_DragDrop(sender As System.Object, e As System.Windows.Forms.DragEventArgs) Handles img_photo_eleve.DragDrop
        ' Only drops accepted in DragEnter reach this handler, since WinForms raises DragDrop only
        ' when the effect is not None.
        drag_photo(e)
    End Sub

    Private Sub img_photo_eleve_DragEnter(sender As System.Object, e As System.Windows.Forms.DragEventArgs) Handles img_photo_eleve.DragEnter
        ' Only data offered as text is accepted with a copy effect; anything else gets None, so
        ' the drop cursor is refused and DragDrop is not raised.
        If e.Data.GetDataPresent(DataFormats.Text) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub lbl_mise_a_jour_disponible1_Click(sender As System.Object, e As System.EventArgs) Handles lbl_mise_a_jour_disponible1.Click
        ' The three update labels all open the update site through the same routine.
        ouvrir_site_mise_a_jour()
    End Sub

    Private Sub lbl_mise_a_jour_disponible2_Click(sender As System.Object, e As System.EventArgs) Handles lbl_mise_a_jour_disponible2.Click
        ouvrir_site_mise_a_jour()
    End Sub

    Private Sub lbl_mise_a_jour_disponible3_Click(sender As System.Object, e As System.EventArgs) Handles lbl_mise_a_jour_disponible3.Click
        ouvrir_site_mise_a_jour()
    End Sub

    Private Sub img_photo_eleve_Click(sender As Object, e As System.EventArgs) Handles img_photo_eleve.Click
        ' Clicking the photo zooms it; the MouseMove handlers of the photo and of the magnifier
        ' both call afficher_curseur_photo_eleve.
        zoomer_image()
    End Sub

    Private Sub img_photo_eleve_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles img_photo_eleve.MouseMove
        afficher_curseur_photo_eleve()
    End Sub

    Private Sub img_photo_eleve_MouseLeave(sender As Object, e As System.EventArgs) Handles img_photo_eleve.MouseLeave
        ' Leaving the photo or the magnifier sets Cursor.Current back to the default cursor,
        ' undoing whatever the move handlers chose.
        Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    Private Sub img_loupe_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles img_loupe.MouseMove
        afficher_curseur_photo_eleve()
    End Sub

    Private Sub img_loupe_MouseLeave(sender As Object, e As System.EventArgs) Handles img_loupe.MouseLeave
        Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    Private Sub btn_import_photos_Click(sender As Object, e As System.EventArgs) Handles btn_import_photos.evenement_click
        ' The photo import button opens the import view through afficher_import_photos.
        afficher_import_photos()
    End Sub

#Region "private sub"

    ''' <summary>
    ''' evenement lorsque le formulaire est chargé
    ''' </summary>
    Private Sub charger_formulaire()
        Try
            ' The shared infos_application is replaced with a new Cl_Commun of this project before
            ' any other step, since the licence window below and the export window later are both
            ' built from it.
            TrombinoCommun.Cl_Commun.infos_application = New Cl_Commun
            Dim configuration As New Cl_Configuration
            ' Configuration is loaded before labels, the window title, the font list and the help
            ' file are set.
            charger_configuration()
            Dim ouverture As New TrombinoCommun.Form_licence(TrombinoCommun.Cl_Commun.infos_application)
            charger_libelles()
            afficher_titre_par_default()
            remplir_liste_polices()
            hlp_aide.HelpNamespace = TrombinoCommun.Cl_Commun.aide_trombino

            ' definit les images par defaut
            TrombinoCommun.Cl_Fonctions.init_image_bouton(img_eleves, TrombinoCommun.Cl_Commun.etat_click)
            TrombinoCommun.Cl_Fonctions.init_image_bouton(img_photos, TrombinoCommun.Cl_Commun.etat_off)
            TrombinoCommun.Cl_Fonctions.init_image_bouton(img_listes, TrombinoCommun.Cl_Commun.etat_off)
            TrombinoCommun.Cl_Fonctions.init_image_bouton(img_configuration, TrombinoCommun.Cl_Commun.etat_off)
            menu_en_cours = "img_eleves"

            ' initialise les boutons 
            btn_eleve_precedent.initialiser()
            btn_eleve_suivant.initialiser()
            btn_eleve_premier.initialiser()
            btn_eleve_dernier.initialiser()
            activer_boutons_precedent_suivant()

            btn_parcourir_photo.initialiser()
            btn_liste_classe_afficher.initialiser()
            btn_liste_individuelle_afficher.initialiser()
            btn_liste_complete_afficher.initialiser()
            btn_parcourir_repertoire_travail.initialiser()
            btn_annuler.initialiser()
            btn_enregistrer.initialiser()
            btn_import_photos.initialiser()

            afficher_eleves()

            ' initialise les valeurs par defaut
            opt_liste_individuelle_informations.Checked = True
            opt_liste_individuelle_semestrielle.Checked = False
            opt_liste_individuelle_trimestriel.Checked = False
            opt_liste_individuelle_eleve.Checked = False
            opt_liste_individuelle_classe.Checked = True
            opt_liste_individuelle_choix_classes.Checked = False
            opt_liste_individuelle_tri_numero.Checked = False
            opt_liste_individuelle_tri_nom.Checked = True
            opt_liste_classe_simplifie.Checked = True
            opt_liste_classe_complet.Checked = False
            opt_liste_classe_pochettes.Checked = False
            opt_liste_classe_classe.Checked = True
            opt_liste_classe_option.Checked = False
            opt_liste_classe_option_niveau.Checked = False
            opt_liste_classe_choix.Checked = False
            opt_liste_classe_tri_numero.Checked = False
            opt_liste_classe_tri_nom.Checked = True

            opt_liste_complete_tri_numero.Checked = False
            opt_liste_complete_tri_nom.Checked = True

            ' creer les bulles d'aide
            creer_bulles_aide()

            ' affiche la mise a jour si disponible
            afficher_mise_a_jour(False)

            Dim miseAJour As TrombinoCommun.Cl_MiseAJour = New TrombinoCommun.Cl_MiseAJour(Me)

            ' mise au premier plan du label "ouverture..."
            lbl_ouverture.BringToFront()
            pnl_ouverture_liste.BringToFront()

            ' patchs a appliquer
            appliquer_patches()

            ' The current photo index starts at 1 at every launch.
            Cl_Commun.index_photo_en_cours = 1

            ' ouverture de la base de donnees
            If Not Cl_Commun.fichier_a_ouvrir_auto = "" Then
                fermer_connexion_base_eleves()
                afficher_lbl_ouverture(True)
                ouvrir_base_eleve(Cl_Commun.fichier_a_ouvrir_auto, True)
            End If

        Catch ex As Exception
            ' Any failure during loading is reported as an application loading error; the
            ' remaining startup steps after the failing one are skipped.
            TrombinoCommun.Cl_Fonctions.affiche_erreur(TrombinoCommun.Cl_Commun.langue.get_texte("erreurChargementApplication"), ex.Message, "charger_formulaire", Me.Name, True)
        End Try
    End Sub

    ''' <summary>
    ''' affiche la fenetre d'ouverture
    ''' </summary>
    Private Sub ouvrir_fichier(Optional charger_donnees As Boolean = True)
        Try
            ' The open window receives this form and is shown modally; if anything throws, the
            ' connection is closed and the opening label hidden, so the window is not left showing
            ' the opening state.
            Dim ouverture As New TrombinoCommun.Form_ouvrir(Me)
            ouverture.ShowDialog()
        Catch ex As Exception
            fermer_connexion_base_eleves()
            TrombinoCommun.Cl_Fonctions.affiche_erreur(TrombinoCommun.Cl_Commun.langue.get_texte("erreurOuvertureBDDEleves"), ex.Message, "ouvrir_fichier", Me.Name, True)
            afficher_lbl_ouverture(False)
        End Try
    End Sub

    ''' <summary>
    ''' importer un fichier
    ''' </summary>
    Private Sub importer_fichier()
        Try
            ' Four filter groups, each a label followed by its patterns joined with semicolons:
            ' Excel, text, dBase and OpenOffice files.
            dlg_importer.Filter = "Microsoft Excel (*.xls,*.xlsx)|*.xls;*.xlsx|Fichier Texte (*.csv,*.txt)|*.csv;*.txt|Fichier DBase (*.dbf)|*.dbf|OpenOffice (*.ods)|*.ods"
            dlg_importer.Title = TrombinoCommun.Cl_Commun.langue.get_texte("ImporterBDDEleves")
            ' The dialog starts in the configured working folder, and its title comes from the
            ' language texts.
            dlg_importer.InitialDirectory = TrombinoCommun.Cl_Commun.repertoire_travail

            If dlg_importer.ShowDialog() = Windows.Forms.DialogResult.OK Then
                TrombinoCommun.Logger.info(Me.Name, "importer_fichier", "fichier selectionné=" + dlg_importer.FileName, TrombinoCommun.Logger.TypeLog.info)
                ' The current base is closed before the import wizard runs, so a failed or
                ' cancelled import leaves no base open.
                fermer_connexion_base_eleves()
                ' The wizard gets the chosen file name; its outcome is read through
                ' est_importation_ok and the name of the new base through get_nom_nouvelle_base.
                Dim import As New TrombinoCommun.Form_importer(dlg_importer.FileName, False, "")
                ' Only a successful import opens the new base, under the name returned by the
                ' wizard.
                If import.est_importation_ok() Then ouvrir_base_eleve(import.get_nom_nouvelle_base(), True)
            End If
        Catch ex As Exception
            TrombinoCommun.Cl_Fonctions.affiche_erreur(TrombinoCommun.Cl_Commun.langue.get_texte("erreurOuvertureImportationBDDEleve"), ex.Message, "importer_fichier", Me.Name, True)
        End Try
    End Sub

    ''' <summary>
    ''' créer une base vide : l'assistant d'importation sans fichier, puis la nouvelle base est
    ''' ouverte comme après une importation
    ''' </summary>
    Private Sub creer_base_vide()
        Try
            ' As in importer_fichier, the connection is closed before the wizard, so even a
            ' cancelled creation leaves no base open.
            fermer_connexion_base_eleves()
            Dim import As New TrombinoCommun.Form_importer("", False, "")
            If import.est_importation_ok() Then ouvrir_base_eleve(import.get_nom_nouvelle_base(), True)
        Catch ex As Exception
            TrombinoCommun.Cl_Fonctions.affiche_erreur(TrombinoCommun.Cl_Commun.langue.get_texte("erreurGenerationBaseVide"), ex.Message, "creer_base_vide", Me.Name, True)
        End Try
    End Sub

    ''' <summary>
    '''  quitter l'application
    ''' </summary>
    Private Sub quitter()
        Try
            ' generer le fichier de configuration
            Cl_Configuration.generer_fichier_configuration()

            ' recuperer les infos de debug
            Dim arguments As String() = Environment.GetCommandLineArgs()
            For Each argument As String In arguments
                If argument = "/debug" Then gerer_envoi_infos_debug()
            Next

            End
        Catch ex As Exception
            TrombinoCommun.Cl_Fonctions.affiche_erreur(TrombinoCommun.Cl_Commun.langue.get_texte("erreurFermetureApplication"), ex.Message, "quitter", Me.Name, True)
        End Try
    End Sub

    ''' <summary>
    ''' ajouter un eleve
    ''' </summary>
    Private Sub ajouter_eleve()
        Try
            ' base_eleve being Nothing means no student database is open; in that case only an
            ' information message is shown.
            If TrombinoCommun.Cl_Commun.base_eleve Is Nothing Then
                TrombinoCommun.Cl_Fonctions.affiche_information(TrombinoCommun.Cl_Commun.langue.get_texte("aucuneBDDEleveSelectionnee"), "ajouter_eleve", Me.Name)
            Else
                Dim fenetre_ajouter As New TrombinoCommun.Form_ajouter(Me)
                fenetre_ajouter.ShowDialog()

            End If
        Catch ex As Exception
            TrombinoCommun.Cl_Fonctions.affiche_erreur(TrombinoCommun.Cl_Commun.langue.get_texte("erreurOuvertureFenetre") + " """ + TrombinoCommun.Cl_Commun.langue.get_texte("titreajouterEleve") + """. " + TrombinoCommun.Cl_Commun.langue.get_texte("veuillezRecommencer"), ex.Message, "ajouter_eleve", Me.Name, True)
        End Try
    End Sub

    ''' <summary>
    ''' modifier la classe de l'eleve selectionnée
    ''' </summary>
    Private Sub modifier_classe_eleve()
        Try
            If TrombinoCommun.Cl_Commun.base_eleve Is Nothing Then
                TrombinoCommun.Cl_Fonctions.affiche_information(TrombinoCommun.Cl_Commun.langue.get_texte("aucuneBDDEleveSelectionnee"), "modifier_classe_eleve", Me.Name)
            Else
                If lst_eleves.SelectedItem Is Nothing Then
                    TrombinoCommun.Cl_Fonctions.affiche_information(TrombinoCommun.Cl_Commun.langue.get_texte("aucuneEleveSelectionneModification"), "modifier_classe_eleve", Me.Name)
                Else
                    ' SelectedValue holds the student's num_auto, the same key used in the WHERE
                    ' clauses of the save and delete queries; CInt converts it for the
                    ' class-change window.
                    Dim num_auto_eleve As Integer = CInt(lst_eleves.SelectedValue)
                    Dim fenetre_modifier_classe As New Form_modifier_classe(num_auto_eleve, Me)
                    fenetre_modifier_classe.ShowDialog()
                End If
            End If
        Catch ex As Exception
            TrombinoCommun.Cl_Fonctions.affiche_erreur(TrombinoCommun.Cl_Commun.langue.get_texte("erreurOuvertureFenetre") + " """ + TrombinoCommun.Cl_Commun.langue.get_texte("titreModifierClasse") + """. " + TrombinoCommun.Cl_Commun.langue.get_texte("veuillezRecommencer"), ex.Message, "modifier_classe_eleve", Me.Name, True)
        End Try
    End Sub

    ''' <summary>
    ''' enregistrer l'eleve en parametre
    ''' </summary>
    Private Sub enregistrer_eleve()
        Try
            If TrombinoCommun.Cl_Commun.base_eleve Is Nothing Then
                TrombinoCommun.Cl_Fonctions.affiche_information(TrombinoCommun.Cl_Commun.langue.get_texte("aucuneBDDEleveSelectionnee"), "enregistrer_eleve", Me.Name)
            Else
                Dim requete As String
                Dim OK_date_naissance As Boolean = True

                ' verif de la date de naissance
                If Not txt_date_naissance.Text = "" Then
                    If Not IsDate(txt_date_naissance.Text) Then
                        TrombinoCommun.Cl_Fonctions.affiche_information(TrombinoCommun.Cl_Commun.langue.get_texte("dateNaissanceFormat"), "enregistrer_eleve", Me.Name)
                        OK_date_naissance = False
                    End If
                End If

                ' Every text value has its single quotes doubled so it stays inside its SQL
                ' literal, e.g. O'Neil is sent as 'O''Neil'; the class becomes NULL when
                ' lst_classes shows Cl_Eleve.pas_de_classe; the two Booleans are joined as their
                ' VB text True or False; the row is chosen by the selected student's num_auto.
                If OK_date_naissance Then
                    ' creation de la requete de mise a jour
                    requete = "UPDATE eleves SET " &
                    "numero = '" & txt_numero.Text.Replace("'", "''") & "', " &
                    "numero_ine = '" & txt_numero_ine.Text.Replace("'", "''") & "', " &
                    "nom = '" & txt_nom.Text.Replace("'", "''") & "', " &
                    "prenom = '" & txt_prenom.Text.Replace("'", "''") & "', " &
                    "classe = " & If(lst_classes.Text = Cl_Eleve.pas_de_classe, "NULL", "'" & lst_classes.Text.Replace("'", "''") & "'") & ", " &
                    "sexe_garcon = " & opt_garcon.Checked & ", " &
                    "date_naissance = '" & txt_date_naissance.Text & "', " &
                    "lieu_naissance = '" & txt_lieu_naissance.Text.Replace("'", "''") & "', " &
                    "langue1 = '" & lst_langues_vivantes1.Text.Replace("'", "''") & "', " &
                    "langue2 = '" & lst_langues_vivantes2.Text.Replace("'", "''") & "', " &
                    "option1 = '" & lst_options1.Text.Replace("'", "''") & "', " &
                    "option2 = '" & lst_options2.Text.Replace("'", "''") & "', " &
                    "etablissement_origine = '" & txt_etablissement_origine.Text.Replace("'", "''") & "', " &
                    "ville_origine = '" & txt_ville_origine.Text.Replace("'", "''") & "', " &
                    "formation_origine = '" & txt_formation_origine.Text.Replace("'", "''") & "', " &
                    "nom_responsable_legal = '" & txt_nom_representant_legal.Text.Replace("'", "''") & "', " &
                    "prenom_responsable_legal = '" & txt_prenom_representant_legal.Text.Replace("'", "''") & "', " &
                    "csp_responsable_legal = '" & lst_csp.Text.Replace("'", "''") & "', " &
                    "adresse1_responsable_legal = '" & txt_adresse1.Text.Replace("'", "''") & "', " &
                    "adresse2_responsable_legal = '" & txt_adresse2.Text.Replace("'", "''") & "', " &
                    "code_postal_responsable_legal = '" & txt_code_postal.Text.Replace("'", "''") & "', " &
                    "ville_responsable_legal = '" & txt_ville.Text.Replace("'", "''") & "', " &
                    "tel_domicile_responsable_legal = '" & txt_tel_domicile.Text.Replace("'", "''") & "', " &
                    "tel_travail_responsable_legal = '" & txt_tel_travail.Text.Replace("'", "''") & "', " &
                    "tel_portable_responsable_legal = '" & txt_tel_mobile.Text.Replace("'", "''") & "', " &
                    "regime = '" & lst_regimes.Text.Replace("'", "''") & "', " &
                    "redouble = " & coch_redouble.Checked &
                    " WHERE num_auto = " & lst_eleves.SelectedValue & ";"

                    ' execution de la requete
                    TrombinoCommun.Cl_Fonctions.ExecuterSQL(TrombinoCommun.Cl_Commun.base_eleve, requete)

                    ' sauvegarde des donnees eleves
                    memoriser_donnees_eleves()

                    ' recharge les listes graphiques
                    Dim index_eleve As Integer = lst_eleves.SelectedIndex
                    ' After the query runs and memoriser_donnees_eleves is called, the lists are
                    ' rebuilt with the current modification_nom_eleve flag and the former row
                    ' index is selected again.
                    remplir_listes_graphiques(Cl_Commun.modification_nom_eleve, False)
                    lst_eleves.SelectedIndex = index_eleve
                    ' If the saved class differs from the selected one, the class list moves to
                    ' it, which refills lst_eleves through lst_classes_SelectedIndexChanged; the
                    ' student is then found by num_auto, since the old index no longer applies.
                    ' Example: a student moved from 5A to 4B is selected again inside 4B.
                    If lst_classes.SelectedValue <> Cl_Commun.eleve_en_cours.classe Then
                        lst_classes.SelectedValue = Cl_Commun.eleve_en_cours.classe
                        lst_eleves.SelectedValue = Cl_Commun.eleve_en_cours.num_auto
                    End If
                    ' The stored data are reloaded only after both lists are settled, then the
                    ' selected list item's third column is given the current student object.
                    charger_donnees_eleves_memorisees(False)
                    ' met a jour l'eleve en cours dans la liste
                    lst_eleves.Items(lst_eleves.SelectedIndex).row(2) = Cl_Commun.eleve_en_cours
                    ' The save menu is disabled once the write has succeeded; on an exception it
                    ' stays as it was.
                    mnu_eleve_enregistrer.Enabled = False

                    ' The name flag is reset so the next save does not pass an old value to
                    ' remplir_listes_graphiques.
                    Cl_Commun.modification_nom_eleve = False
                End If
            End If
        Catch ex As Exception
            TrombinoCommun.Cl_Fonctions.affiche_erreur(TrombinoCommun.Cl_Commun.langue.get_texte("erreurMiseAJourEleve"), ex.Message, "enregistrer_eleve", Me.Name, True)
        End Try
    End Sub


    ''' <summary>
    ''' supprimer un eleve
    ''' </summary>
    Private Sub supprimer_eleve()
        Try
            If TrombinoCommun.Cl_Commun.base_eleve Is Nothing Then
                TrombinoCommun.Cl_Fonctions.affiche_information(TrombinoCommun.Cl_Commun.langue.get_texte("aucuneBDDEleveSelectionnee"), "supprimer_eleve", Me.Name)
            Else
                If lst_eleves.SelectedItem Is Nothing Then
                    TrombinoCommun.Cl_Fonctions.affiche_information(TrombinoCommun.Cl_Commun.langue.get_texte("aucuneEleveSelectionneSuppression"), "supprimer_eleve", Me.Name)
                Else
                    ' confirmation de la suppression
                    Dim resultat_confirmation As Integer = MsgBox(TrombinoCommun.Cl_Commun.langue.get_texte("surSupprimerEleve") + " " & Cl_Commun.eleve_en_cours.nom & " " & Cl_Commun.eleve_en_cours.prenom & " (" & Cl_Commun.eleve_en_cours.numero & ") ?", MsgBoxStyle.YesNo, TrombinoCommun.Cl_Commun.langue.get_texte("confirmationDeSuppression"))
                    ' Only Yes deletes; the question shows the current student's surname, first
                    ' name and number taken from eleve_en_cours.
                    If resultat_confirmation = MsgBoxResult.Yes Then
                        ' The log records the list index of the student, not num_auto.
                        TrombinoCommun.Logger.info(Me.Name, "supprimer_eleve", "eleve index=" + lst_eleves.SelectedIndex.ToString, TrombinoCommun.Logger.TypeLog.info)
                        ' suppression de l'eleve
                        Dim index_a_selectionner As Integer
                        ' The row is deleted by num_auto, then the student's photos are removed,
                        ' while lst_eleves still lists the deleted student.
                        Dim requete As String = "DELETE FROM eleves WHERE num_auto = " & lst_eleves.SelectedValue & ";"
                        TrombinoCommun.Cl_Fonctions.ExecuterSQL(TrombinoCommun.Cl_Commun.base_eleve, requete)

                        ' suppression de la photo 
                        supprimer_photos_eleve()

                        ' rafraichir la liste des eleves ou des classes si il ne reste plus qu'un eleve dans la liste
                        If lst_eleves.Items.Count = 1 Then
                            ' The count was taken before any refresh, so 1 means the deleted
                            ' student was the only one listed; the class list is then rebuilt and
                            ' the class before the current one is selected. Example: with class
                            ' index 2 selected, index 1 is chosen; from index 0 it stays 0 if any
                            ' class remains.
                            index_a_selectionner = lst_classes.SelectedIndex - 1
                            If index_a_selectionner < 0 Then index_a_selectionner = 0

                            ' rafraichir la liste des classes
                            remplir_liste_classes()

                            ' selectionne la classe precedente
                            If index_a_selectionner < lst_classes.Items.Count Then lst_classes.SelectedIndex = index_a_selectionner
                        Else
                            ' Otherwise both student lists are refilled and the previous student
                            ' is selected. Example: deleting index 3 of 5 selects index 2 of the
                            ' remaining 4; deleting index 0 selects the new first student.
                            index_a_selectionner = lst_eleves.SelectedIndex - 1
                            If index_a_selectionner < 0 Then index_a_selectionner = 0

                            ' rafraichir la liste des eleves
                            remplir_liste_eleves()
                            remplir_liste_eleves_listes()

                            ' selectionne l'eleve precedent
                            If index_a_selectionner < lst_eleves.Items.Count Then lst_eleves.SelectedIndex = index_a_selectionner
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            ' A failure in the query, the photo removal or the list refresh is reported as a
            ' deletion error; the steps already done are not rolled back.
            TrombinoCommun.Cl_Fonctions.affiche_erreur(TrombinoCommun.Cl_Commun.langue.get_texte("erreurSuppressionEleve"), ex.Message, "supprimer_eleve", Me.Name, True)
        End Try
    End Sub

#End Region
End Class
