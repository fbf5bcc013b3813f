''' <summary>
''' Export window: file names are built from a format where pupil fields sit between brackets,
''' photos are copied to a chosen folder, class group photos and class-name slates can be added, and
''' files exported with a format can be deleted again.
''' </summary>
<CLSCompliant(True)> Public Class Form_exporter_photos

    ''' <summary>
    ''' Gives the selected pupil and class for the export and writes the configuration file.
    ''' </summary>
    Private frm_principale As Form_principale
    Private infosApplication As Cl_InfosApplication

    '####################################################################################################################################################################################
    ' - >
    Public Sub New(ByRef frm_principale_param As Form_principale, infosUneApplication As Cl_InfosApplication)

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        frm_principale = frm_principale_param
        infosApplication = infosUneApplication
    End Sub

    Private Sub Form_exporter_photos_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        charger_formulaire()

    End Sub


    '####################################################################################################################################################################################
    ' - >  ' l'utilisateur a cliqué sur un bouton radio 
    Private Sub opt_format1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opt_format1.CheckedChanged

        selectionne_format1()

    End Sub


    '####################################################################################################################################################################################
    ' - >  ' l'utilisateur a cliqué sur un bouton radio 
    Private Sub opt_format2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opt_format2.CheckedChanged

        selectionne_format2()

    End Sub


    '####################################################################################################################################################################################
    ' - >  ' l'utilisateur a cliqué sur un bouton radio 
    Private Sub opt_format_perso_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opt_format_perso.CheckedChanged

        selectionne_format_perso()

    End Sub


    '####################################################################################################################################################################################
    ' - > L'utilisateur veut fermer la fenetre
    Private Sub btn_fermer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_fermer.evenement_click

        fermer()

    End Sub


    '####################################################################################################################################################################################
    ' - > L'utilisateur veut exporter les photos
    Private Sub btn_exporter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_exporter.evenement_click

        exporter_photos()

    End Sub


    '####################################################################################################################################################################################
    ' - > L'utilisateur veut insérer un champs
    Private Sub btn_inserer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_inserer.evenement_click

        inserer_champ()

    End Sub

    '####################################################################################################################################################################################
    ' - >
    Private Sub opt_pour_tous_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opt_pour_tous.CheckedChanged

        active_coche_toutes_les_classes(True)

    End Sub


    '####################################################################################################################################################################################
    ' - >
    Private Sub opt_pour_classe_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opt_pour_classe.CheckedChanged

        active_coche_toutes_les_classes(False)

    End Sub


    '####################################################################################################################################################################################
    ' - >
    Private Sub opt_pour_eleve_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opt_pour_eleve.CheckedChanged

        active_coche_toutes_les_classes(False)

    End Sub

    ' - >
    Private Sub coch_generer_ardoise_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles coch_generer_ardoise.CheckedChanged

        alerter_ardoise()

    End Sub

    '####################################################################################################################################################################################
    ' - > Charger les informations du formulaire
    Public Sub charger_formulaire()
        Try

            btn_fermer.initialiser()
            btn_exporter.initialiser()
            btn_inserer.initialiser()

            ' Setting these fires the CheckedChanged handlers, which set which format boxes and
            ' the field list are enabled.
            opt_format1.Checked = True
            opt_format2.Checked = False
            opt_format_perso.Checked = False

            opt_qualite_reduite.Checked = True

            ' Runs the all-classes handler, which enables the slate and subfolder boxes; the
            ' designer default is the current-class option.
            opt_pour_tous.Checked = True
            coch_sous_repertoire.Checked = True

            ' Shown next to each format so the user sees the extension added to every exported
            ' file.
            lbl_extension1.Text = Cl_Commun.extension_photos
            lbl_extension2.Text = Cl_Commun.extension_photos
            lbl_extension_perso.Text = Cl_Commun.extension_photos

            ' May lock the choice to one photo per pupil and may uncheck and disable class photos.
            active_coche_photos_par_eleve_defaut()

            ' Charger les libellés
            charger_libelles()

            ' Remplir les listes déroulantes
            remplir_liste_champs()
            remplir_liste_formats_personnalises()

        Catch ex As Exception
            Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurChargementFenetre"), ex.Message, "charger_formulaire", Me.Name, True)
        End Try
    End Sub

    '####################################################################################################################################################################################
    ' - > Fermeture de la fenetre 
    Private Sub fermer()
        Try
            Me.Close()
        Catch ex As Exception
            Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurFermetureFenetre"), ex.Message, "fermer", Me.Name, True)
        End Try
    End Sub

    '####################################################################################################################################################################################
    ' - > L'utilisateur veut exporter les photos 
    Private Sub exporter_photos()
        Dim format_export As String
        Dim utilise_qualite_normale As Boolean
        Dim nb_photos_ok As Nb_photos
        Dim nb_photos_classe As Nb_photos

        Try
            utilise_qualite_normale = True

            ' Déterminer le format d'exportation
            If opt_format1.Checked Then
                format_export = txt_format1.Text
            ElseIf opt_format2.Checked Then
                format_export = txt_format2.Text
            Else
                format_export = txt_format_perso.Text
            End If


            ' Tester si le format est OK
            If Not CBool(est_format_ok(format_export)) Then

                ' Message d'erreur
                Cl_Fonctions.affiche_information(Cl_Commun.langue.get_texte("formatIncorrect"), "exporter_photos", Me.Name)

            Else

                ' Afficher la fenetre permettant à l'utilisateur de choisir où exporter ses photos
                If dlg_parcourir_export.ShowDialog() = DialogResult.OK Then

                    ' Déterminer la qualité d'exportation
                    If opt_qualite_reduite.Checked Then
                        ' The normal quality is the maximum one; the reduced option sets it False.
                        utilise_qualite_normale = False
                    ElseIf opt_qualite_maximale.Checked Then
                        utilise_qualite_normale = True
                    End If

                    'Parcours des dossiers à exporter
                    '---------------------------------
                    ' renvoie le nombre de photo exportées.
                    nb_photos_ok = exporter_photos_format(format_export, dlg_parcourir_export.SelectedPath, utilise_qualite_normale, frm_principale.get_objet_lst_eleves().SelectedValue, frm_principale.get_objet_lst_classes().SelectedValue, coch_sous_repertoire.Checked, True)

                    ' Exporter les photos de classes
                    '--------------------------------
                    If chk_inlcure_photo_classe.Checked Then
                        ' nb_photos_classe stays all zeros when class photos are not included, so
                        ' the sums below still hold.
                        nb_photos_classe = exporter_photos_classe(dlg_parcourir_export.SelectedPath, utilise_qualite_normale, coch_sous_repertoire.Checked)
                    End If

                    ' Exporter les photos d'ardoises
                    '--------------------------------
                    If coch_generer_ardoise.Enabled And coch_generer_ardoise.Checked Then
                        ' Slate images are not added to the total shown below.
                        Dim nb_photos_ardoise As Nb_photos = exporter_photos_ardoises(dlg_parcourir_export.SelectedPath, coch_sous_repertoire.Checked)
                    End If

                    ' Enregistrer le format personnalisé (dans le fichier de configuration)
                    If Not opt_format1.Checked And Not opt_format2.Checked Then
                        ' Only one custom format is kept: the list is cleared and refilled with
                        ' the current text, which remplir_liste_formats_personnalises loads next
                        ' time. This runs after any confirmed folder choice, even when nothing was
                        ' exported.
                        Cl_Commun.export_formats_personnalises.Clear()
                        Cl_Commun.export_formats_personnalises.Add(txt_format_perso.Text)
                        frm_principale.generer_fichier_configuration()
                    End If

                    ' Affiche un résultat
                    If nb_photos_ok.nb_photos_exportees + nb_photos_classe.nb_photos_exportees > 0 Then

                        ' message a afficher.
                        Dim chaine As String
                        Dim chaine_photo As String

                        ' More than one photo picks the plural texts, exactly one the singular.
                        If nb_photos_ok.nb_photos_exportees + nb_photos_classe.nb_photos_exportees > 1 Then
                            chaine = "exportationPlurielTermineeOK"
                            chaine_photo = "photoExportPlurielOk"
                        Else
                            chaine = "exportationTermineeOK"
                            chaine_photo = "photoExportSingulierOk"
                        End If

                        Cl_Fonctions.affiche_information(Cl_Commun.langue.get_texte(chaine) & vbCrLf & (nb_photos_ok.nb_photos_exportees + nb_photos_classe.nb_photos_exportees) & " " & Cl_Commun.langue.get_texte(chaine_photo), "exporter_photos", Me.Name)
                        ' The window closes only when at least one photo was exported; on zero it
                        ' stays open.
                        Close()
                    Else
                        ' Nothing exported: if files exist in the quality not chosen, the quality
                        ' message is shown, otherwise the general failure message.
                        If utilise_qualite_normale And (nb_photos_ok.nb_photos_reduites_possible > 0 Or nb_photos_classe.nb_photos_reduites_possible > 0) Then
                            Cl_Fonctions.affiche_information(Cl_Commun.langue.get_texte("exportation0PhotosQualite"), "exporter_photos", Me.Name)
                        ElseIf Not utilise_qualite_normale And (nb_photos_ok.nb_photos_normales_possible > 0 Or nb_photos_classe.nb_photos_normales_possible > 0) Then
                            Cl_Fonctions.affiche_information(Cl_Commun.langue.get_texte("exportation0PhotosQualite"), "exporter_photos", Me.Name)
                        Else
                            Cl_Fonctions.affiche_information(Cl_Commun.langue.get_texte("exportationTermineeErreur"), "exporter_photos", Me.Name)
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurExportationPhotos"), ex.Message, "exporter_photos", Me.Name, True)
        End Try
    End Sub

    '####################################################################################################################################################################################
    ' - >  Faire un clique sur format 1
    Private Sub selectionne_format1()
        Try

            ' Etat des contrôles
            txt_format1.Enabled = True
            txt_format2.Enabled = False
            txt_format_perso.Enabled = False

            lst_champs.Enabled = False
            btn_inserer.Enabled = False

        Catch ex As Exception
            Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurSelectionFormat1"), ex.Message, "selectionne_format1", Me.Name, True)
        End Try
    End Sub

    '####################################################################################################################################################################################
    ' - >  Faire un clique sur format 2
    Private Sub selectionne_format2()
        Try

            ' Etat des contrôles
            txt_format1.Enabled = False
            txt_format2.Enabled = True
            txt_format_perso.Enabled = False

            lst_champs.Enabled = False
            btn_inserer.Enabled = False

        Catch ex As Exception
            Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurSelectionFormat2"), ex.Message, "selectionne_format2", Me.Name, True)
        End Try
    End Sub

    '####################################################################################################################################################################################
    ' - >  Faire un clique sur format personnalisé
    Private Sub selectionne_format_perso()
        Try

            ' Etat des contrôles
            txt_format1.Enabled = False
            txt_format2.Enabled = False
            txt_format_perso.Enabled = True

            lst_champs.Enabled = True
            btn_inserer.Enabled = True

        Catch ex As Exception
            Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurSelectionFormatPersonnalise"), ex.Message, "selectionne_format_perso", Me.Name, True)
        End Try
    End Sub

    ''' <summary>
    ''' Only the all-classes option (etat True) enables slates and subfolders, and switching to it
    ''' checks the subfolder box again. The slate box is unchecked only when disabled, so enabling
    ''' never checks it and alerter_ardoise shows no message then.
    ''' </summary>
    Public Sub active_coche_toutes_les_classes(ByVal etat As Boolean)

        ' si il n'est pas cocher et qu'il ne peu pas etre cocher on desactive sa case
        If Not etat Then
            coch_generer_ardoise.Checked = etat
        End If

        coch_generer_ardoise.Enabled = etat

        coch_sous_repertoire.Checked = etat
        coch_sous_repertoire.Enabled = etat

    End Sub


    Private Sub alerter_ardoise()

        ' The notice shows only when the box becomes checked; any error is ignored so toggling
        ' never stops the form.
        Try
            If coch_generer_ardoise.Checked Then
                Cl_Fonctions.affiche_information(Cl_Commun.langue.get_texte("informeArdoiseFormat"), "alerter_ardoise", Me.Name)
            End If

        Catch ex As Exception
        End Try

    End Sub

    '####################################################################################################################################################################################
    ' - > Remplir la liste déroulante contenant les champs a utiliser 
    Private Sub remplir_liste_champs()

        Try
            ' Texte holds each code wrapped in brackets; est_format_ok reads it as column 1 of
            ' each row, so the column order matters.
            Dim dt_champs As New DataTable

            ' Vider la liste
            lst_champs.DataSource = Nothing
            lst_champs.Text = ""

            ' Déclartion des colonnes 0 = nom du champs 1 = code du champs
            dt_champs.Columns.Add(New DataColumn("Nom", GetType(String)))
            dt_champs.Columns.Add(New DataColumn("Texte", GetType(String)))

            ' Numéro
            dt_champs.Rows.Add(dt_champs.NewRow)
            dt_champs.Rows(dt_champs.Rows.Count - 1).Item(0) = Cl_Commun.langue.get_texte("numeroLibelle")
            dt_champs.Rows(dt_champs.Rows.Count - 1).Item(1) = "[" & Cl_Commun.langue.get_texte("numeroCode") & "]"

            ' Numéro Photo
            dt_champs.Rows.Add(dt_champs.NewRow)
            dt_champs.Rows(dt_champs.Rows.Count - 1).Item(0) = Cl_Commun.langue.get_texte("numeroPhotoLibelle")
            dt_champs.Rows(dt_champs.Rows.Count - 1).Item(1) = "[" & Cl_Commun.langue.get_texte("numeroPhotoCode") & "]"

            ' Nom
            dt_champs.Rows.Add(dt_champs.NewRow)
            dt_champs.Rows(dt_champs.Rows.Count - 1).Item(0) = Cl_Commun.langue.get_texte("nomLibelle")
            dt_champs.Rows(dt_champs.Rows.Count - 1).Item(1) = "[" & Cl_Commun.langue.get_texte("nomCode") & "]"

            ' Particule
            dt_champs.Rows.Add(dt_champs.NewRow)
            dt_champs.Rows(dt_champs.Rows.Count - 1).Item(0) = Cl_Commun.langue.get_texte("particuleLibelle")
            dt_champs.Rows(dt_champs.Rows.Count - 1).Item(1) = "[" & Cl_Commun.langue.get_texte("particuleCode") & "]"

            ' Prénom
            dt_champs.Rows.Add(dt_champs.NewRow)
            dt_champs.Rows(dt_champs.Rows.Count - 1).Item(0) = Cl_Commun.langue.get_texte("prenomLibelle")
            dt_champs.Rows(dt_champs.Rows.Count - 1).Item(1) = "[" & Cl_Commun.langue.get_texte("prenomCode") & "]"

            ' Classe
            dt_champs.Rows.Add(dt_champs.NewRow)
            dt_champs.Rows(dt_champs.Rows.Count - 1).Item(0) = Cl_Commun.langue.get_texte("classeLibelle")
            dt_champs.Rows(dt_champs.Rows.Count - 1).Item(1) = "[" & Cl_Commun.langue.get_texte("classeCode") & "]"

            ' Date naissance
            dt_champs.Rows.Add(dt_champs.NewRow)
            dt_champs.Rows(dt_champs.Rows.Count - 1).Item(0) = Cl_Commun.langue.get_texte("dateNaissanceLibelle")
            dt_champs.Rows(dt_champs.Rows.Count - 1).Item(1) = "[" & Cl_Commun.langue.get_texte("dateNaissanceCode") & "]"

            ' Numéro INE
            dt_champs.Rows.Add(dt_champs.NewRow)
            dt_champs.Rows(dt_champs.Rows.Count - 1).Item(0) = Cl_Commun.langue.get_texte("numeroINELibelle")
            dt_champs.Rows(dt_champs.Rows.Count - 1).Item(1) = "[" & Cl_Commun.langue.get_texte("numeroINECode") & "]"

            ' Remplir la liste
            lst_champs.DisplayMember = "Nom"
            lst_champs.ValueMember = "Texte"
            lst_champs.DataSource = dt_champs

        Catch ex As Exception
            Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurChargementListe"), ex.Message, "remplir_liste_champs", Me.Name, True)
        End Try
    End Sub

    '####################################################################################################################################################################################
    ' - > Remplir la liste déroulante contenant les anciens formats                
    Private Sub remplir_liste_formats_personnalises()

        Try
            ' Activer le premier élément si il y en a
            If Cl_Commun.export_formats_personnalises.Count > 0 Then
                ' Only the first stored format is used; exporter_photos keeps only one.
                txt_format_perso.Text = Cl_Commun.export_formats_personnalises.Item(0)
            End If

        Catch ex As Exception
            Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurChargementFormats"), ex.Message, "remplir_liste_formats_personnalises", Me.Name, True)
        End Try
    End Sub

    '####################################################################################################################################################################################
    ' - > Insérer un champs dans le format
    Private Sub inserer_champ()
        ' Replaces the selected text of txt_format_perso with the chosen code and puts the caret
        ' after it: "ab" with the caret at 1 and code "[x]" gives "a[x]b", caret at 4.
        Try
            ' insertion
            If lst_champs.SelectedIndex > -1 Then

                ' Mémoriser l'index en cours
                Dim index As Integer = txt_format_perso.SelectionStart

                ' Insérer
                txt_format_perso.Text = txt_format_perso.Text.Substring(0, txt_format_perso.SelectionStart) & lst_champs.SelectedValue & txt_format_perso.Text.Substring(txt_format_perso.SelectionStart + txt_format_perso.SelectionLength)

                ' Déplacer le curseur
                txt_format_perso.SelectionStart = index + lst_champs.SelectedValue.ToString.Length

                ' Le mettre au focus
                txt_format_perso.Focus()

            End If

        Catch ex As Exception
            Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurInsertionChamp"), ex.Message, "inserer_champ", Me.Name, True)
        End Try
    End Sub

    '####################################################################################################################################################################################
    ' - > Tester si le format est correct ( si les crochets sont bien placés ) 
    Public Function est_format_ok(ByVal format_export As String) As String

        ' Par défaut c'est OK 
        Dim format_ok As Boolean = True
        Dim index_crochet_ouvrant As Integer
        Dim index_crochet_fermant As Integer

        ' format_ok True means the format is accepted. An empty format is refused, one with no
        ' "[" is accepted, each "[" needs a later "]", and each bracketed token, brackets
        ' included, must equal a Texte value of lst_champs. The result comes back as the String
        ' "True" or "False", turned back by CBool in exporter_photos.
        Try

            ' Initialiser les chaines de caractères
            Dim crochet_ouvrant As String = "["
            Dim crochet_fermant As String = "]"

            If String.IsNullOrEmpty(format_export) Then
                ' le champs est vide
                format_ok = False
            Else

                index_crochet_ouvrant = format_export.IndexOf(crochet_ouvrant)

                ' Pour tous les crochets
                While index_crochet_ouvrant >= 0

                    ' Tester si il y a un crochet fermant.
                    index_crochet_fermant = format_export.IndexOf(crochet_fermant, index_crochet_ouvrant + 1)

                    If index_crochet_fermant < 0 Then
                        format_ok = False
                        Exit While
                    Else
                        ' Extraire le champ
                        Dim sous_chaine As String = format_export.Substring(index_crochet_ouvrant, index_crochet_fermant - index_crochet_ouvrant + 1)
                        format_ok = False

                        ' vérifier si il fait partit des champs sélectionnables.
                        For i As Integer = 0 To lst_champs.Items.Count - 1

                            ' Items are DataRowView rows of the table built in
                            ' remplir_liste_champs; column 1 is "Texte", the bracketed code, so
                            ' this check needs that list filled first.
                            If lst_champs.Items(i).row(1).ToString = sous_chaine Then
                                format_ok = True
                                Exit For
                            End If
                        Next

                        ' si le champs n'y es pas on sort de la boucle qui continue de tester 
                        If format_ok = False Then
                            Exit While
                        End If

                        ' The search resumes at the "]", so text between fields is not checked:
                        ' "a[x]b[y]" tests "[x]" then "[y]".
                        index_crochet_ouvrant = format_export.IndexOf(crochet_ouvrant, index_crochet_fermant)

                    End If

                End While
            End If


        Catch ex As Exception
            Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurTestFormat"), ex.Message, "est_format_ok", Me.Name, True)
            ' Any exception rejects the format.
            format_ok = False
        End Try

        Return format_ok
    End Function

    '####################################################################################################################################################################################
    ' - > Extraire des champs d'un format  
    Public Function extraire_champs_format(ByVal format_export As String) As String()

        ' Returns Nothing when the format has no "[", and also after an unmatched "[" or a Nothing
        ' format raises an exception, once the error has been shown; callers treat Nothing as
        ' nothing to do.
        Dim tab_champs() As String = Nothing

        Try
            ' Initialiser les chaines de caractères
            Dim crochet_ouvrant As String = "["
            Dim crochet_fermant As String = "]"

            Dim index_crochet_ouvrant As Integer = format_export.IndexOf(crochet_ouvrant)
            Dim index_crochet_fermant As Integer
            Dim sous_chaine As String
            Dim index_tab As Integer = 0

            ' Pour tous les crochets
            While index_crochet_ouvrant >= 0

                ' Trouver le crochet fermant.
                index_crochet_fermant = format_export.IndexOf(crochet_fermant, index_crochet_ouvrant + 1)

                ' Extraire le champ
                sous_chaine = format_export.Substring(index_crochet_ouvrant, index_crochet_fermant - index_crochet_ouvrant + 1)

                ' Grows by one entry per field and keeps the brackets: "[a]-[b]" gives {"[a]",
                ' "[b]"}.
                ReDim Preserve tab_champs(index_tab)
                tab_champs(index_tab) = sous_chaine

                index_crochet_ouvrant = format_export.IndexOf(crochet_ouvrant, index_crochet_fermant)
                index_tab += 1

            End While

        Catch ex As Exception
            Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurExtractionChamps"), ex.Message, "extraire_champs_format", Me.Name, True)
            tab_champs = Nothing
        End Try

        Return tab_champs
    End Function

    '####################################################################################################################################################################################
    ' - > Exporter une photo à partir d'un format

    Public Structure Nb_photos
        ''' <summary>
        ''' All counts start at 0. nb_photos_exportees counts photos copied; the two possible counts
        ''' are source files found in each quality, used to explain an empty export.
        ''' </summary>
        Public nb_photos_exportees As Integer
        Public nb_photos_reduites_possible As Integer
        Public nb_photos_normales_possible As Integer
    End Structure

    Public Function exporter_photos_format(ByVal format_export As String, ByVal repertoire_export As String, ByVal utilise_qualite_normale As Boolean, ByVal num_auto_eleve As String, ByVal nom_classe As String, ByVal creer_sous_repertoire_par_classe As Boolean, ByVal inclure_frere_soeur As Boolean) As Nb_photos

        Dim count_total As Nb_photos = New Nb_photos
        Dim index_crochet_ouvrant As Integer
        Dim index_crochet_fermant As Integer

        Try
            ' Champs a prendre en compte dans le format
            ' Doivent etre placés entre crochets droit et gauche : EX : [num]
            Dim crochet_ouvrant As String = "["
            Dim crochet_fermant As String = "]"
            Dim i As Integer
            Dim porte_champs As String
            Dim champs_ok As Boolean = True

            ' Traduire les champs du format si la langue n'est pas le français
            If Cl_Langue.code <> "fr" Then
                ' The SQL and the reader lookups below use the bracketed names as columns; for any
                ' language other than "fr" the format first goes through traduire_champs.
                format_export = Cl_Commun.langue.traduire_champs(format_export)
            End If

            ' Obtenir la liste des champs devant etre utilisé
            Dim tab_champs() As String = extraire_champs_format(format_export)

            If Not tab_champs Is Nothing Then


                Dim requete_test As String = "SELECT "
                Dim groupe_test As String = ""


                ' * NE PAS OUBLIER DE MODIFIER AUSSI DANS LA FONCTION DE SUPPRESSION *


                ' Parcourir tous les champs spécifiés
                For i = 0 To tab_champs.Length - 1
                    ' Entries keep their brackets and go into the SELECT and GROUP BY lists as
                    ' they are, so the name in each pair of brackets has to be a column of eleves.
                    requete_test &= tab_champs(i) & ", "
                Next
                ' compte le nombre d'enregistrement d'un meme eleve
                requete_test &= "count(*) FROM eleves"

                Dim sql_eleves As String = "SELECT num_auto, numero, nom, particule, prenom, classe, date_naissance, numero_photo, numero_ine, est_frere_soeur FROM eleves"

                If opt_pour_eleve.Checked Then
                    ' Val turns non-numeric or empty text into 0, so only a number reaches the SQL
                    ' text, e.g. num_auto = 0.
                    sql_eleves &= " WHERE num_auto = " & CLng(Val(num_auto_eleve))
                    requete_test &= " WHERE num_auto = " & CLng(Val(num_auto_eleve))
                ElseIf opt_pour_classe.Checked Then
                    ' Single quotes are doubled so a class name containing one stays inside the
                    ' string literal.
                    sql_eleves &= " WHERE classe = '" & Replace(nom_classe, "'", "''") & "'"
                    requete_test &= " WHERE classe = '" & Replace(nom_classe, "'", "''") & "'"
                    '    si on a choisi d'integrer toutes les photos classes dans des sous repertoire
                ElseIf creer_sous_repertoire_par_classe Then
                    ' Each class has its own folder, so homonyms are looked for class by class.
                    groupe_test = "classe, "
                End If

                ' AND is used only where a WHERE was already appended above.
                If Not inclure_frere_soeur Then
                    If opt_pour_eleve.Checked Or opt_pour_classe.Checked Then
                        sql_eleves &= " AND est_frere_soeur = 0"
                    Else
                        sql_eleves &= " WHERE est_frere_soeur = 0"
                    End If

                    If opt_pour_eleve.Checked Or opt_pour_classe.Checked Then
                        requete_test &= " AND est_frere_soeur = 0"
                    Else
                        requete_test &= " WHERE est_frere_soeur = 0"
                    End If
                End If


                sql_eleves &= ";"

                requete_test &= " GROUP BY " & groupe_test

                For i = 0 To tab_champs.Length - 1
                    requete_test &= tab_champs(i) & ", "
                Next

                ' la requete renvoie un message si le nombre d'enregistrement pour un meme eleve est supérieur à 1
                requete_test = requete_test.Substring(0, requete_test.Length - 2) & " HAVING COUNT(*) > 1;"

                ' Any row here means two or more selected pupils share every field of the format
                ' and would get the same base name, later split by "(2)" suffixes; e.g. two pupils
                ' with the same nom under a format using only that field.
                Dim reader_test As OleDb.OleDbDataReader = Cl_Fonctions.ExecuterSQLRetour(Cl_Commun.base_eleve, requete_test, False)

                If reader_test.Read Then
                    Cl_Fonctions.affiche_information(Cl_Commun.langue.get_texte("attentionHomonymes"), "exporter_photos_format", Me.Name)
                End If
                reader_test.Close()

                ' Récupérer la liste des élèves 
                Dim reader As OleDb.OleDbDataReader = Cl_Fonctions.ExecuterSQLRetour(Cl_Commun.base_eleve, sql_eleves, False)

                ' Pour chaque enregistrement arrivant, on exporte les photos
                While reader.Read

                    ' Charger un élève
                    Dim eleve As New Cl_Eleve
                    ' Photo paths come from eleve, loaded by num_auto, while name fields come from
                    ' the reader row.
                    eleve.Charger(Long.Parse(reader.Item("num_auto").ToString), Cl_Commun.base_eleve)

                    Dim nb_photos_traiter As Integer

                    ' Travailler sur une ou toutes les photos
                    If opt_une_photo_par_eleve.Checked Then
                        ' One photo means index 1 only; otherwise every photo counted in the
                        ' chosen quality, from 1.
                        nb_photos_traiter = 1
                    Else
                        If utilise_qualite_normale Then
                            nb_photos_traiter = eleve.get_nb_photos(Cl_Commun.TypePhoto.Normal)
                        Else
                            nb_photos_traiter = eleve.get_nb_photos(Cl_Commun.TypePhoto.Reduit)
                        End If
                    End If

                    ' prendre en compte toutes les photos 
                    For index_photo As Integer = 1 To nb_photos_traiter

                        Dim chemin_photo As String
                        ' Définir le chemin de la photo source et destination 
                        chemin_photo = eleve.get_chemin_photo(Cl_Commun.TypePhoto.Normal, index_photo)

                        ' Tester si le chemin existe
                        If IO.File.Exists(chemin_photo) Then
                            ' Both qualities are counted whatever is exported; exporter_photos
                            ' uses these to tell an empty export from one where files exist only
                            ' in the other quality.
                            count_total.nb_photos_normales_possible += 1
                        End If

                        ' Définir le chemin de la photo source et destination 
                        chemin_photo = eleve.get_chemin_photo(Cl_Commun.TypePhoto.Reduit, index_photo)

                        ' Tester si le chemin existe
                        If IO.File.Exists(chemin_photo) Then
                            count_total.nb_photos_reduites_possible += 1
                        End If

                        ' The quality chosen by the caller decides which file is copied.
                        If utilise_qualite_normale Then

                            ' Définir le chemin de la photo source et destination 
                            chemin_photo = eleve.get_chemin_photo(Cl_Commun.TypePhoto.Normal, index_photo)
                        Else
                            ' Définir le chemin de la photo source et destination 
                            chemin_photo = eleve.get_chemin_photo(Cl_Commun.TypePhoto.Reduit, index_photo)
                        End If

                        ' Tester si le chemin existe
                        If IO.File.Exists(chemin_photo) Then

                            Dim nouveau_format_export As String
                            Dim nouveau_format_0 As String
                            Dim nouveau_format_1 As String
                            Dim chemin_repertoire_exp As String

                            nouveau_format_export = ""
                            nouveau_format_0 = ""
                            nouveau_format_1 = ""

                            ' Remplacer les champs par les valeurs

                            ' Au début du format il y a de quoi modifier.
                            index_crochet_ouvrant = format_export.IndexOf(crochet_ouvrant)
                            ' IndexOf is at least 0 here because extraire_champs_format found
                            ' fields; a format starting with "[" has no leading text.
                            If index_crochet_ouvrant <> 0 Then
                                nouveau_format_0 = format_export.Substring(0, index_crochet_ouvrant)
                            End If

                            index_crochet_ouvrant = format_export.IndexOf(crochet_ouvrant)
                            ' Fields are replaced in order. The text between two fields is added
                            ' only once something has already been written, so an empty first
                            ' value also drops the separator after it: with "x[nom]_[prenom]y",
                            ' nom "A" and prenom "B" give "xA_By", but an empty nom gives "xBy".
                            While index_crochet_ouvrant >= 0

                                If Not nouveau_format_export = "" Then
                                    ' Il y a une valeure avant 
                                    nouveau_format_export &= format_export.Substring(index_crochet_fermant + 1, index_crochet_ouvrant - index_crochet_fermant - 1)
                                End If

                                ' Trouver l'index du crochet fermant
                                index_crochet_fermant = format_export.IndexOf(crochet_fermant, index_crochet_ouvrant + 1)

                                ' Extraire le champs
                                porte_champs = format_export.Substring(index_crochet_ouvrant + 1, index_crochet_fermant - index_crochet_ouvrant - 1)

                                Try

                                    ' est_frere_soeur adds "ZFS-" only when the column reads
                                    ' "True", and nothing otherwise.
                                    If porte_champs = "est_frere_soeur" Then

                                        If reader(porte_champs).ToString = "True" Then
                                            nouveau_format_export &= "ZFS" & "-"
                                        End If

                                    Else

                                        ' reader(porte_champs) needs a column listed in
                                        ' sql_eleves; any other name throws, is caught, and the
                                        ' field adds nothing to the name.
                                        nouveau_format_export &= reader(porte_champs).ToString

                                    End If

                                Catch ex As Exception
                                    champs_ok = False
                                End Try

                                index_crochet_ouvrant = format_export.IndexOf(crochet_ouvrant, index_crochet_fermant)
                            End While

                            ' A la fin du format il y a de quoi modifier.
                            If index_crochet_fermant <> format_export.Length Then
                                nouveau_format_1 = format_export.Substring(index_crochet_fermant + 1, format_export.Length - index_crochet_fermant - 1)
                            End If

                            ' Ajouter au nom de fichier : une photo sur x
                            If opt_plusieurs_photos_par_eleve.Checked And nb_photos_traiter > 1 Then
                                ' The suffix follows the trailing text, e.g. photo 2 of 3 adds " -
                                ' 2 " then the exportXsurY text then " 3"; it is skipped when the
                                ' pupil has only one photo.
                                nouveau_format_1 &= " - " & index_photo.ToString & " " & Cl_Commun.langue.get_texte("exportXsurY") & " " & nb_photos_traiter.ToString
                            End If

                            ' Finaliser le format d'exportation
                            nouveau_format_export = nouveau_format_0 & nouveau_format_export & nouveau_format_1


                            ' Tester si le nouveau format contient quelquechose
                            If nouveau_format_export <> "" Then

                                ' Trouver le chemin de destination pour ce fichier 
                                chemin_repertoire_exp = repertoire_export & "\"

                                ' Créer un sous-repertoire par classe
                                If coch_sous_repertoire.Enabled And coch_sous_repertoire.Checked Then
                                    ' Subfolders depend on the checkbox being both enabled and
                                    ' checked; active_coche_toutes_les_classes enables it only for
                                    ' the all-classes option.
                                    chemin_repertoire_exp &= Cl_Fonctions.enlever_caracteres_speciaux(reader.Item("classe").ToString) & "\"
                                End If

                                ' Creer le repertoire si il n'existe pas
                                If Not IO.Directory.Exists(chemin_repertoire_exp) Then
                                    IO.Directory.CreateDirectory(chemin_repertoire_exp)
                                End If

                                ' Finaliser le chemin de la photo
                                Dim chemin_photo_exp As String = chemin_repertoire_exp & Cl_Fonctions.enlever_caracteres_speciaux(nouveau_format_export) & Cl_Commun.extension_photos

                                ' i is reused as the copy number.
                                i = 1
                                ' An existing file is never overwritten: if name plus
                                ' extension_photos is taken, "(2)" is tried, then "(3)" and so on,
                                ' counting files left by earlier exports too.
                                While IO.File.Exists(chemin_photo_exp)
                                    i += 1
                                    chemin_photo_exp = chemin_repertoire_exp & Cl_Fonctions.enlever_caracteres_speciaux(nouveau_format_export) & "(" & i & ")" & Cl_Commun.extension_photos
                                End While

                                ' Copier le fichier
                                IO.File.Copy(chemin_photo, chemin_photo_exp)
                                count_total.nb_photos_exportees += 1
                                Try
                                    ' File.Copy gives the copy a new creation time; this sets the
                                    ' source's, and a failure here does not stop the export.
                                    IO.File.SetCreationTime(chemin_photo_exp, IO.File.GetCreationTime(chemin_photo))
                                Catch ex As Exception
                                End Try

                            End If

                        End If
                    Next
                End While

                reader.Close()

            End If
        Catch ex As Exception
            Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurExportationPhotos"), ex.Message, "exporter_photos_format", Me.Name, True)
        End Try

        Return count_total
    End Function

    Public Function exporter_photos_classe(ByVal repertoire_export As String, ByVal utilise_qualite_normale As Boolean, ByVal creer_sous_repertoire_par_classe As Boolean) As Nb_photos

        Dim count_total As Nb_photos = New Nb_photos

        Try
            Dim chemin_photo As String
            Dim chemin_photo_exp As String

            ' One row per class: the pupil with the smallest num_auto stands for the class and
            ' gives the class photo path.
            Dim requete_sql As String = "SELECT * FROM eleves WHERE num_auto IN (SELECT MIN(num_auto) FROM eleves GROUP BY classe)"

            ' Récupérer la liste des élèves 
            Dim reader As OleDb.OleDbDataReader = Cl_Fonctions.ExecuterSQLRetour(Cl_Commun.base_eleve, requete_sql, False)

            Dim eleve As Cl_Eleve

            ' Pour chaque enregistrement arrivant, on exporte les photos
            While reader.Read

                ' Charger un élève
                eleve = New Cl_Eleve
                eleve.Charger(Long.Parse(reader.Item("num_auto").ToString), Cl_Commun.base_eleve)

                If utilise_qualite_normale Then
                    chemin_photo = eleve.get_chemin_photo_classe(Cl_Commun.TypePhoto.Normal)
                    ' Counted as possible without checking that the file exists.
                    count_total.nb_photos_normales_possible += 1
                Else
                    chemin_photo = eleve.get_chemin_photo_classe(Cl_Commun.TypePhoto.Reduit)
                    count_total.nb_photos_reduites_possible += 1
                End If

                ' Trouver le chemin de destination pour ce fichier 
                chemin_photo_exp = repertoire_export & "\"

                ' Créer un sous-repertoire par classe
                If coch_sous_repertoire.Enabled And coch_sous_repertoire.Checked Then
                    chemin_photo_exp &= Cl_Fonctions.enlever_caracteres_speciaux(reader.Item("classe").ToString) & "\"
                End If

                ' Creer le repertoire si il n'existe pas
                If Not IO.Directory.Exists(chemin_photo_exp) Then
                    IO.Directory.CreateDirectory(chemin_photo_exp)
                End If

                ' Finaliser le chemin de la photo
                chemin_photo_exp &= Cl_Fonctions.enlever_caracteres_speciaux(reader.Item("classe").ToString) & " - Groupe" & Cl_Commun.extension_photos

                ' Tester si le fichier existe avant de le copier, il doit etre remplacé 
                If IO.File.Exists(chemin_photo_exp) Then
                    ' File.Copy here does not overwrite, so an earlier group file is deleted
                    ' first; class photos are replaced, while pupil photos get numbered copies.
                    IO.File.Delete(chemin_photo_exp)
                End If

                ' A class without a group photo file is skipped, as pupils without photos are.
                If IO.File.Exists(chemin_photo) Then
                    IO.File.Copy(chemin_photo, chemin_photo_exp)
                    count_total.nb_photos_exportees += 1
                End If

            End While

            reader.Close()

        Catch ex As Exception
            Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurExportationPhotosClasse"), ex.Message, "exporter_photos_classe", Me.Name, True)
        End Try

        Return count_total
    End Function

    ''' <summary>
    ''' Writes one 592 x 592 white image per class with the class name in black Arial 24 at (100,
    ''' 250), named after the class. It is saved with the PNG encoder whatever extension_photos is,
    ''' and replaces an existing file.
    ''' </summary>
    Private Function exporter_photos_ardoises(ByVal repertoire_export As String, ByVal creer_sous_repertoire_par_classe As Boolean) As Nb_photos

        Dim count_total As Nb_photos = New Nb_photos

        Try
            Dim chemin_photo_exp As String


            ' Same one-row-per-class query as exporter_photos_classe.
            Dim requete_sql As String = "SELECT * FROM eleves WHERE num_auto IN (SELECT MIN(num_auto) FROM eleves GROUP BY classe)"

            ' Récupérer la liste des élèves 
            Dim reader As OleDb.OleDbDataReader = Cl_Fonctions.ExecuterSQLRetour(Cl_Commun.base_eleve, requete_sql, False)

            Dim eleve As Cl_Eleve

            ' Pour chaque enregistrement arrivant, on exporte les photos
            While reader.Read

                ' Charger un élève
                eleve = New Cl_Eleve
                eleve.Charger(Long.Parse(reader.Item("num_auto").ToString), Cl_Commun.base_eleve)


                Dim classe As String = reader.Item("classe").ToString

                ' Trouver le chemin de destination pour ce fichier 
                chemin_photo_exp = repertoire_export & "\"

                ' Créer un sous-repertoire par classe
                If coch_sous_repertoire.Enabled And coch_sous_repertoire.Checked Then
                    chemin_photo_exp &= Cl_Fonctions.enlever_caracteres_speciaux(classe) & "\"
                End If

                ' Creer le repertoire si il n'existe pas
                If Not IO.Directory.Exists(chemin_photo_exp) Then
                    IO.Directory.CreateDirectory(chemin_photo_exp)
                End If

                ' Finaliser le chemin de la photo
                chemin_photo_exp &= Cl_Fonctions.enlever_caracteres_speciaux(classe) & Cl_Commun.extension_photos

                ' generer une image d'ardoise
                Dim ardoise As New Bitmap(592, 592)

                ' Dessiner dans une image et spécifier la police et sa taille
                Dim dessin As Graphics = Graphics.FromImage(ardoise)
                Dim police As New Font("Arial", 24)


                ' 3 Effacer la zone d'impression
                dessin.Clear(Color.White)


                ' 4 creer la brush simple
                Dim pinceau As Brush = New SolidBrush(Color.Black)


                ' 6 dessiner
                dessin.DrawString(classe, police, pinceau, 100, 250)

                ' 7 sauvegarder le dessin dans l'image 
                dessin.Save()

                ' 8 sauvegarder l'image dans un fichier
                Dim flux As New IO.FileStream(chemin_photo_exp, IO.FileMode.Create, IO.FileAccess.Write)
                ardoise.Save(flux, Imaging.ImageFormat.Png)
                flux.Close()


                ' 9 faire le menage pour liberer la memoire utilisée par les outils de dessin d'image 
                pinceau.Dispose()
                police.Dispose()

                dessin.Dispose()
                ardoise.Dispose()
                count_total.nb_photos_exportees += 1
            End While

            reader.Close()

        Catch ex As Exception
            Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurExportationPhotosArdoise"), ex.Message, "exporter_photos_ardoises", Me.Name, True)
        End Try

        Return count_total
    End Function

    '####################################################################################################################################################################################
    ' - > Supprimer des photos d'élèves à partir d'un format
    Public Function supprimer_photos_format(ByVal format_export As String, ByVal repertoire_export As String, ByVal utilise_qualite_normale As Boolean, ByVal num_auto_eleve As String, ByVal nom_classe As String, ByVal creer_sous_repertoire_par_classe As Boolean) As Boolean

        ' Deletes files whose names are rebuilt from the format. Only photo 1 is considered, and
        ' names here take only field values and the text between fields: no leading or trailing
        ' text, no photo-count suffix, no "ZFS-" marker. Returns False when a field is not among
        ' the selected columns or after an exception.
        Dim succes As Boolean
        Dim requete_sql As String
        Dim requete_test As String
        Dim reader As OleDb.OleDbDataReader
        Dim eleve As Cl_Eleve
        Dim chemin_photo, chemin_photo_exp, chemin_repertoire_exp As String
        Dim tab_champs() As String
        Dim index_crochet_ouvrant As Integer
        Dim index_crochet_fermant As Integer

        Try

            ' Initialiser les chaines de caractères
            Dim crochet_ouvrant As String = "["
            Dim crochet_fermant As String = "]"

            Dim i As Integer
            Dim nouveau_format_export As String
            Dim porte_champs As String

            Dim champs_ok As Boolean = True

            ' Obtenir la liste des champs devant etre utilisé
            tab_champs = extraire_champs_format(format_export)

            If Not tab_champs Is Nothing Then


                requete_test = "SELECT "

                For i = 0 To tab_champs.Length - 1
                    requete_test &= tab_champs(i) & ", "
                Next
                requete_test &= "count(*) FROM eleves"

                ' Construire la requete
                requete_sql = "SELECT num_auto, numero, nom, particule, prenom, classe, date_naissance, numero_photo, numero_ine FROM eleves"
                ' num_auto_eleve wins when not empty, then nom_classe; both empty means every pupil.
                If num_auto_eleve <> "" Then
                    requete_sql &= " WHERE num_auto = " & CLng(Val(num_auto_eleve))
                    requete_test &= " WHERE num_auto = " & CLng(Val(num_auto_eleve))
                ElseIf nom_classe <> "" Then
                    requete_sql &= " WHERE classe = '" & Replace(nom_classe, "'", "''") & "'"
                    requete_test &= " WHERE classe = '" & Replace(nom_classe, "'", "''") & "'"
                End If

                requete_sql &= ";"

                requete_test &= " GROUP BY "

                For i = 0 To tab_champs.Length - 1
                    requete_test &= tab_champs(i) & ", "
                Next

                requete_test = requete_test.Substring(0, requete_test.Length - 2) & " HAVING COUNT(*) > 1;"

                Dim reader_test As OleDb.OleDbDataReader = Cl_Fonctions.ExecuterSQLRetour(Cl_Commun.base_eleve, requete_test, False)


                If reader_test.Read Then
                    Cl_Fonctions.affiche_information(Cl_Commun.langue.get_texte("attentionHomonymes"), "exporter_photos_format", Me.Name)
                End If
                reader_test.Close()

                ' Récupérer la liste des élèves 
                reader = Cl_Fonctions.ExecuterSQLRetour(Cl_Commun.base_eleve, requete_sql, False)

                ' Pour chaque enregistrement arrivant, on supprime les photos
                While reader.Read

                    ' Charger un élève
                    eleve = New Cl_Eleve
                    eleve.Charger(Long.Parse(reader.Item("num_auto").ToString), Cl_Commun.base_eleve)

                    If utilise_qualite_normale Then

                        ' Définir le chemin de la photo source et destination 
                        chemin_photo = eleve.get_chemin_photo(Cl_Commun.TypePhoto.Normal, 1)
                    Else
                        ' Définir le chemin de la photo source et destination 
                        chemin_photo = eleve.get_chemin_photo(Cl_Commun.TypePhoto.Reduit, 1)
                    End If

                    ' Tester si le chemin existe
                    If IO.File.Exists(chemin_photo) Then

                        ' Déclaration des variables
                        nouveau_format_export = ""

                        ' Remplacer les champs par les valeurs
                        index_crochet_ouvrant = format_export.IndexOf(crochet_ouvrant)
                        While index_crochet_ouvrant >= 0

                            ' Remplacer les valeurs
                            If Not nouveau_format_export = "" Then
                                ' Il y a une valeure avant 
                                nouveau_format_export &= format_export.Substring(index_crochet_fermant + 1, index_crochet_ouvrant - index_crochet_fermant - 1)
                            End If

                            ' Trouver l'index du crochet fermant
                            index_crochet_fermant = format_export.IndexOf(crochet_fermant, index_crochet_ouvrant + 1)

                            ' Extraire le champs
                            porte_champs = format_export.Substring(index_crochet_ouvrant + 1, index_crochet_fermant - index_crochet_ouvrant - 1)

                            Try
                                ' est_frere_soeur is not selected here, so that field throws,
                                ' adds nothing and makes the function return False.
                                nouveau_format_export &= reader(porte_champs).ToString
                            Catch ex As Exception
                                champs_ok = False
                            End Try

                            index_crochet_ouvrant = format_export.IndexOf(crochet_ouvrant, index_crochet_fermant)
                        End While

                        ' Tester si le nom de l'élève existe
                        If nouveau_format_export <> "" Then

                            ' Trouver le chemin de destination pour ce fichier 
                            chemin_repertoire_exp = repertoire_export & "\"

                            ' Créer un sous-repertoire par classe
                            If creer_sous_repertoire_par_classe Then
                                ' Here the parameter decides the subfolder, not the checkbox.
                                chemin_repertoire_exp &= Cl_Fonctions.enlever_caracteres_speciaux(reader.Item("classe").ToString) & "\"
                            End If

                            ' Creer le repertoire si il n'existe pas
                            If Not IO.Directory.Exists(chemin_repertoire_exp) Then
                                IO.Directory.CreateDirectory(chemin_repertoire_exp)
                            End If

                            ' Finaliser le chemin de la photo 
                            chemin_photo_exp = chemin_repertoire_exp & Cl_Fonctions.enlever_caracteres_speciaux(nouveau_format_export) & Cl_Commun.extension_photos

                            ' Prendre en compte les doublons
                            i = 2
                            ' Walks "(2)", "(3)", … as the export numbers copies, while each exists
                            ' and keeps the last one found; when "(2)" does not exist, the
                            ' unnumbered name is the one deleted.
                            While IO.File.Exists(chemin_repertoire_exp & Cl_Fonctions.enlever_caracteres_speciaux(nouveau_format_export) & "(" & i & ")" & Cl_Commun.extension_photos)
                                chemin_photo_exp = chemin_repertoire_exp & Cl_Fonctions.enlever_caracteres_speciaux(nouveau_format_export) & "(" & i & ")" & Cl_Commun.extension_photos
                                i += 1
                            End While

                            ' Supprimer le fichier
                            If IO.File.Exists(chemin_photo_exp) Then
                                IO.File.Delete(chemin_photo_exp)
                            End If
                        End If
                    End If
                End While

                reader.Close()

            End If

            ' Renvoie un succès
            succes = champs_ok

        Catch ex As Exception
            Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurExportationPhotos"), ex.Message, "exporter_photos_format", Me.Name, True)
            succes = False
        End Try

        Return succes
    End Function

    '####################################################################################################################################################################################
    ' - > Supprimer une photo nominative d'un élève
    Public Function supprimer_photos_draratro(ByVal eleve As Cl_Eleve, ByVal index_photo As Integer) As Boolean

        Dim succes As Boolean
        Dim chemin_photo As String

        Try

            ' A missing file still returns True; False comes only after an exception.
            chemin_photo = eleve.get_chemin_photo_nominative(index_photo)

            ' Tester si le chemin existe
            If IO.File.Exists(chemin_photo) Then

                ' Supprimer le fichier
                IO.File.Delete(chemin_photo)

            End If

            ' Renvoie un succès
            succes = True

        Catch ex As Exception
            Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurSuppressionPhotoEleve"), ex.Message, "supprimer_photos_draratro", Me.Name, True)
            succes = False
        End Try

        Return succes
    End Function

    '####################################################################################################################################################################################
    ' - > Charger les libellés du formulaires 
    Private Sub charger_libelles()
        Me.lbl_titre.Text = Cl_Commun.langue.get_texte("exporterPhotos")

        ' RadioBoutons
        Me.opt_format1.Text = Cl_Commun.langue.get_texte("formatNom")
        Me.opt_format2.Text = Cl_Commun.langue.get_texte("formatNumero")
        Me.opt_format_perso.Text = Cl_Commun.langue.get_texte("formatPersonnalise")

        ' Champs de texte
        Me.txt_format1.Text = Cl_Commun.langue.get_texte("champsFormat1")
        Me.txt_format2.Text = Cl_Commun.langue.get_texte("champsFormat2")

        ' Label
        Me.lbl_infos.Text = Cl_Commun.langue.get_texte("selectionnerFormatExportation")

        ' RadioBoutons
        Me.opt_pour_eleve.Text = Cl_Commun.langue.get_texte("pourEleveEnCours")
        Me.opt_pour_classe.Text = Cl_Commun.langue.get_texte("pourClasseEnCours")
        Me.opt_pour_tous.Text = Cl_Commun.langue.get_texte("pourToutesClasses")

        ' Cocher 
        Me.coch_sous_repertoire.Text = Cl_Commun.langue.get_texte("creerSousRepertoire")
        Me.coch_generer_ardoise.Text = Cl_Commun.langue.get_texte("genererArdoise")

        ' Qualite des photos
        Me.lbl_qualite.Text = Cl_Commun.langue.get_texte("qualitePhotos")
        Me.opt_qualite_maximale.Text = Cl_Commun.langue.get_texte("maximale")
        Me.opt_qualite_reduite.Text = Cl_Commun.langue.get_texte("reduite")

        ' Nb photos par eleve
        Me.lbl_nb_photos_par_eleve.Text = Cl_Commun.langue.get_texte("nbPhotosParEleve")
        Me.opt_une_photo_par_eleve.Text = Cl_Commun.langue.get_texte("nbPhotosParEleveUn")
        Me.opt_plusieurs_photos_par_eleve.Text = Cl_Commun.langue.get_texte("nbPhotosParEleveToutes")

        ' Fenetre
        Me.Text = Cl_Commun.langue.get_texte("titreExporter")
        Me.chk_inlcure_photo_classe.Text = Cl_Commun.langue.get_texte("exportInclurePhotoClasse")

        ' Bouton
        Me.btn_exporter.Texte = Cl_Commun.langue.get_texte("btnExporter")
        Me.btn_fermer.Texte = Cl_Commun.langue.get_texte("fermer")
        Me.btn_inserer.Texte = Cl_Commun.langue.get_texte("btnInserer")

    End Sub

    '####################################################################################################################################################################################
    ' - > Activer la checkbox de selection du nombre maximum de photo pour un eleve si un eleve en a plus d'une 
    Private Sub active_coche_photos_par_eleve_defaut()
        Try

            ' rechercher une photo sur cet eleve
            Dim tab_fichiers As ArrayList = Nothing
            Dim rep_images As String = Cl_InfosApplication.repertoire_en_cours & Cl_Commun.repertoire_photos
            Dim index_photo As Integer = 2

            ' A match for "*-2_*" in the photo folder preselects the several-photos option;
            ' Nothing or no match locks the choice to one photo.
            tab_fichiers = Cl_Fonctions.get_fichiers_images_dans_repertoire_filtre(rep_images, "*-" & index_photo.ToString & "_*", False)

            ' In this mode the panel is hidden and one photo per pupil is forced, whatever files
            ' exist.
            If infosApplication.est_trombino_scolaire Then

                Me.opt_une_photo_par_eleve.Checked = True
                Me.pnl_nb_photos_par_eleve.Visible = False

            Else

                If tab_fichiers Is Nothing Then
                    Me.opt_une_photo_par_eleve.Checked = True
                    Me.opt_plusieurs_photos_par_eleve.Enabled = False
                    Me.opt_une_photo_par_eleve.Enabled = False
                    Me.lbl_nb_photos_par_eleve.Enabled = False

                ElseIf tab_fichiers.Count > 0 Then

                    Me.opt_plusieurs_photos_par_eleve.Checked = True
                Else

                    Me.opt_une_photo_par_eleve.Checked = True
                    Me.opt_plusieurs_photos_par_eleve.Enabled = False
                    Me.opt_une_photo_par_eleve.Enabled = False
                    Me.lbl_nb_photos_par_eleve.Enabled = False
                End If
            End If

            ' dans le cas ou il ne reste plus de photo de classe ( ou qu'il n'y en as pas eût ) 
            rep_images = Cl_InfosApplication.repertoire_en_cours & Cl_Commun.repertoire_photos & Cl_Commun.sous_repertoire_photos_classes
            tab_fichiers = Cl_Fonctions.get_fichiers_images_dans_repertoire_filtre(rep_images, "*", False)

            ' With no class photo file the option is unchecked and disabled, so exporter_photos
            ' never calls exporter_photos_classe.
            If tab_fichiers Is Nothing OrElse tab_fichiers.Count = 0 Then
                Me.chk_inlcure_photo_classe.Checked = False
                Me.chk_inlcure_photo_classe.Enabled = False
            End If


        Catch ex As Exception
            Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurChargerCocheNbPhotosDefaut"), ex.Message, "active_coche_photos_par_eleve_defaut", Me.Name, True)
        End Try

    End Sub

    '####################################################################################################################################################################################
    ' - > permet de cocher créée par la fenetre principale
    Public Sub cocher_eleve_en_cours()
        opt_pour_eleve.Checked = True
    End Sub

    '####################################################################################################################################################################################
    ' - > permet de cocher créée par la fenetre principale
    Public Sub cocher_tous_les_eleves()
        opt_pour_tous.Checked = True
    End Sub

End Class
