' Runs a modal wizard that either creates an empty database or fills an Access database from a
' dBase, text, Excel or OpenDocument file: a new database by default, or an existing one in update
' mode. The constructor builds a preview of the first source rows, shows the dialog, and returns
' only once the dialog closes; the caller then reads est_importation_ok and get_nom_nouvelle_base.
' On the mapping screen, one combo per source column sits over the grid's first row and picks the
' eleves column that source column feeds. choisir_type_importation checks these choices, copies
' them into lst_champs and starts a worker thread chosen by the file type. Each worker turns every
' source row into an INSERT or UPDATE through valeur_transformee, then
' traitements_post_importation completes and deduplicates numbers and switches to the success or
' error screen. The Jet Excel TypeGuessRows registry value is changed while the wizard is open and
' put back when it ends.
Imports System.IO
Imports System.Threading
Imports OleDb
Imports ClosedXML.Excel
Imports System.Math

''' <summary>
''' The screens are four panels: pnl_ecran1 comes first, pnl_ecran2 holds the mapping grid, and
''' pnl_ecran3_ok and pnl_ecran3_erreur give the outcome, with pnl_attendre shown while work runs.
''' Preparation and validation run on the UI thread. Each file import runs on a thread of its own,
''' which reads lst_champs, the checkboxes and the fields below, and hands every panel change back
''' to the UI thread through Invoke with delegate_type_bool.
''' </summary>
Public Class Form_importer

    ''' <summary>
    ''' Outcome the caller reads through est_importation_ok. verifier_saisies and the mapping checks
    ''' set it on the UI thread. The worker threads, initialiser_nouvelle_base_eleve and
    ''' traitements_post_importation clear it on failure, and traitements_post_importation reads it
    ''' to pick the final screen. fermer_importation_ok closes the wizard without changing it.
    ''' </summary>
    Dim importation_ok As Boolean
    ''' <summary>
    ''' Path of the source file. When it is empty there is no import: screen 1 then creates an empty
    ''' database. Otherwise its lower-cased extension picks both the preview function and the import
    ''' thread, so the two Select Case blocks must list the same extensions.
    ''' </summary>
    Dim nom_fichier_a_importer As String
    ''' <summary>
    ''' Update mode: the wizard opens on the mapping screen and creates no database. The
    ''' establishment name and postal code are not required, and the workers write UPDATE statements
    ''' into the base named by nom_nouvelle_base instead of INSERTs.
    ''' </summary>
    Dim est_update As Boolean
    ''' <summary>
    ''' Target database path. In update mode it is the existing base given to the constructor.
    ''' Otherwise initialiser_nouvelle_base_eleve replaces it with the .mdb it creates, and
    ''' get_nom_nouvelle_base hands that path to the caller.
    ''' </summary>
    Dim nom_nouvelle_base As String


    ''' <summary>
    ''' Choices offered in every combo. Column Id holds the eleves column name that goes into the
    ''' SQL, and column Nom holds the localized label. The entry with an empty Id stands for a
    ''' source column left out. remplir_datagrid fills this table, and each combo binds its own
    ''' copy.
    ''' </summary>
    Dim liste_champs_default As New DataTable
    ''' <summary>
    ''' Index of the row of liste_donnees that holds the chosen Id for each source column. The
    ''' combos are placed over this row's cells, and dessiner_datagrid reads the row back to restore
    ''' a combo's choice.
    ''' </summary>
    Dim LIGNE_NOMS_CHAMPS As Integer = 0
    ''' <summary>
    ''' Number of source rows copied into the preview after the mapping row. It limits the preview
    ''' only: the import threads read every row.
    ''' </summary>
    Dim NB_LIGNES_ECHANTILLON As Integer = 6
    ''' <summary>
    ''' One combo per source column, where index i matches column i of the source and of
    ''' liste_donnees. The combos are children of dtg_import, not of the form, so their Left is a
    ''' grid coordinate taken from GetCellBounds.
    ''' </summary>
    Private listes_deroulantes_champs As Cl_combobox()
    ''' <summary>
    ''' Preview bound to dtg_import. Row 0 is the mapping row and the rows after it are the sample.
    ''' Every column is a String named champ0, champ1 and so on.
    ''' </summary>
    Dim liste_donnees As New DataTable
    ''' <summary>
    ''' Copy of liste_donnees taken just before its first sample row is removed, so that unchecking
    ''' coch_ignore_premiere_ligne can bring that row back.
    ''' </summary>
    Dim liste_donnees_avec_premiere_ligne As DataTable
    ''' <summary>
    ''' Registry text of TypeGuessRows as read by charger_formulaire; it starts as "0". It is parsed
    ''' back with Integer.Parse when the wizard ends.
    ''' </summary>
    Private typeGuessRows As String = "0"
    ''' <summary>
    ''' True once charger_formulaire has set TypeGuessRows to 0: the value is then put back when
    ''' the wizard ends, whichever way it ends.
    ''' </summary>
    Private est_typeGuessRows_modifie As Boolean = False
    ''' <summary>
    ''' Chosen Id per source column, copied from the combos on the UI thread just before the worker
    ''' starts, so the workers never read the combos. The workers index it by source column number,
    ''' and an empty entry means that column is left out.
    ''' </summary>
    Private lst_champs As String()

    ''' <summary>
    ''' Signature used to queue scroller_datagrid with BeginInvoke.
    ''' </summary>
    Private Delegate Sub delegate_type()
    ''' <summary>
    ''' Matches afficher_panel, so that a worker thread can switch screens with Me.Invoke; Invoke
    ''' runs the call on the UI thread and waits for it to finish.
    ''' </summary>
    Private Delegate Sub delegate_type_bool(ByVal etat1 As Boolean, ByVal etat2 As Boolean, ByVal etat3_ok As Boolean, ByVal etat3_erreur As Boolean)

    ''' <summary>
    ''' The form shows itself: choisir_type_importation_preparation calls ShowDialog, so New returns
    ''' only after the wizard has closed. The preview is built before the dialog opens. When it
    ''' fails, the dialog never shows and importation_ok keeps its default False.
    ''' </summary>
    Public Sub New(ByVal nom_fichier As String, Optional ByVal est_mise_a_jour As Boolean = False, Optional ByVal nom_base_existante As String = "")
        InitializeComponent()
        nom_fichier_a_importer = nom_fichier
        est_update = est_mise_a_jour
        nom_nouvelle_base = nom_base_existante
        choisir_type_importation_preparation()
    End Sub

    Private Sub Form_importer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
    Private Sub btn_annuler1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_annuler1.evenement_click
        annuler()
    End Sub

    ''' <summary>
    ''' With no source file the wizard ends here by creating an empty database; otherwise screen 1
    ''' leads on to the mapping screen.
    ''' </summary>
    Private Sub btn_suivant1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_suivant1.evenement_click
        If String.IsNullOrEmpty(nom_fichier_a_importer) Then
            creer_base_vide()
        Else
            afficher_panel(False, True, False, False)
        End If

    End Sub
    Private Sub btn_annuler2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_annuler2.evenement_click
        annuler()
    End Sub

    ''' <summary>
    ''' Goes back to the first screen; the mapping and the preview on screen 2 are kept as they are.
    ''' </summary>
    Private Sub btn_precedent2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_precedent2.evenement_click
        afficher_panel(True, False, False, False)
    End Sub

    ''' <summary>
    ''' Validates the mapping and, when it passes, starts the import thread. This handler then
    ''' returns while the import is still running.
    ''' </summary>
    Private Sub btn_suivant2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_suivant2.evenement_click
        choisir_type_importation()
    End Sub

    ''' <summary>
    ''' On the success screen, creates the optional group records and closes the wizard.
    ''' </summary>
    Private Sub btn_terminer3_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_terminer3_ok.evenement_click
        fermer_importation_ok()
    End Sub

    ''' <summary>
    ''' Goes back to the mapping screen so the import can be retried. In a new-base import the retry
    ''' runs initialiser_nouvelle_base_eleve again. Because the earlier folder now exists, the new
    ''' folder gets the school year or a number appended.
    ''' </summary>
    Private Sub btn_precedent3_erreur_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_precedent3_erreur.evenement_click
        afficher_panel(False, True, False, False)
    End Sub
    ''' <summary>
    ''' Leaves after a failed import, with importation_ok already False.
    ''' </summary>
    Private Sub btn_terminer3_erreur_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_terminer3_erreur.evenement_click
        annuler()
    End Sub
    ''' <summary>
    ''' BeginInvoke queues scroller_datagrid on the message loop, so it runs after this event has
    ''' returned and the grid has updated FirstVisibleColumn.
    ''' </summary>
    Private Sub dtg_import_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtg_import.Scroll
        Me.BeginInvoke(New delegate_type(AddressOf scroller_datagrid))
    End Sub
    ''' <summary>
    ''' Every repaint re-places the combos, so they follow a resize of the grid as well as a scroll.
    ''' </summary>
    Private Sub dtg_import_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles dtg_import.Paint
        dessiner_datagrid()
    End Sub
    ''' <summary>
    ''' Mono's DataGrid raises no Paint: the combos are placed when the grid shows, above the
    ''' grid's own edit box. Nor Scroll: the combos follow the value of its horizontal bar, once
    ''' the grid has moved (a dragged thumb changes the value before the grid scrolls).
    ''' </summary>
    Private Sub dtg_import_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtg_import.VisibleChanged
        ' listes_deroulantes_champs stays Nothing until remplir_datagrid has run, which never
        ' happens in an empty-database wizard; this test guards that case.
        If dtg_import.Visible And listes_deroulantes_champs IsNot Nothing Then
            dessiner_datagrid()
            listes_deroulantes_champs(0).BringToFront()
            ' Removing the handler before adding it keeps exactly one subscription per bar,
            ' however many times the grid is shown again.
            For Each barre As HScrollBar In dtg_import.Controls.OfType(Of HScrollBar)()
                RemoveHandler barre.ValueChanged, AddressOf dtg_import_Scroll
                AddHandler barre.ValueChanged, AddressOf dtg_import_Scroll
            Next
        End If
    End Sub
    Private Sub coch_ignore_premiere_ligne_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles coch_ignore_premiere_ligne.CheckedChanged
        ignorer_premiere_ligne()
    End Sub

    ''' <summary>
    ''' Prepares the buttons, the wait image, the labels and the first screen, then saves and
    ''' changes the registry value. Every preparer runs after this method, so
    ''' preparer_importation_xls already reads the sheet with TypeGuessRows at 0.
    ''' </summary>
    Private Sub charger_formulaire(ByVal txt_titre As String)
        Try
            btn_annuler1.initialiser()
            btn_annuler2.initialiser()
            btn_suivant1.initialiser()
            btn_suivant2.initialiser()
            btn_precedent2.initialiser()
            btn_terminer3_ok.initialiser()
            btn_precedent3_erreur.initialiser()
            btn_terminer3_erreur.initialiser()

            ' The gif is read into memory, so the file on disk is not held open. Image.FromStream
            ' needs its stream to stay readable for as long as the image is used, so the
            ' MemoryStream is left open.
            Dim mstream As New System.IO.MemoryStream(System.IO.File.ReadAllBytes(Application.StartupPath + Cl_Commun.repertoire_images + "patientez.gif"))
            img_patientez.Image = Image.FromStream(mstream, True, False)

            ' charger_libelles sets lbl_titre to a generic title, so the specific title has to be
            ' written after it.
            charger_libelles()
            lbl_titre.Text = txt_titre
            ' Hidden here. preparer_importation_xls, preparer_importation_xlsx and
            ' preparer_importation_ods show it when they find importable sheets.
            coch_import_tous_onglets.Visible = False
            ' In update mode the first screen is skipped and the wizard opens on the mapping
            ' screen.
            If est_update Then
                afficher_panel(False, True, False, False)
            Else
                afficher_panel(True, False, False, False)
            End If
            ' Saves the current Jet 4.0 Excel TypeGuessRows value so that the end of
            ' choisir_type_importation_preparation can put it back. It then sets the value to 0,
            ' which widens the rows Jet scans to guess each column's type.
            Cl_BaseDeRegistre.ReadValueStr(Cl_BaseDeRegistre.HKeyLocalMachine, "SOFTWARE\Microsoft\Jet\4.0\Engines\Excel", "TypeGuessRows", typeGuessRows)
            Cl_BaseDeRegistre.WriteDoubleValue(Cl_BaseDeRegistre.HKeyLocalMachine, "SOFTWARE\Microsoft\Jet\4.0\Engines\Excel", "TypeGuessRows", 0)
            est_typeGuessRows_modifie = True
            ' For the obnonex licence group the code box is prefilled with the required prefix,
            ' which verifier_saisies checks.
            If Cl_Specifique.licence_appartient_groupe(Cl_Specifique.groupes.obnonex) Then
                txt_code.Text = Cl_Specifique.debutCodeEtablissement
            End If
            Logger.info(Me.Name, "charger_formulaire", "fin", Logger.TypeLog.Info)
        Catch ex As Exception
            Cl_Fonctions.affiche_erreur(langue.get_texte("erreurChargementFenetre"), ex.Message, "charger_formulaire", Me.Name, True)
        End Try
    End Sub
    ''' <summary>
    ''' Closes the wizard; choisir_type_importation_preparation then puts back the saved
    ''' TypeGuessRows.
    ''' </summary>
    Private Sub annuler()
        Try
            Me.Close()
        Catch ex As Exception
            Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurAnnulationFenetre"), ex.Message, "annuler", Me.Name, True)
        End Try
    End Sub
    ''' <summary>
    ''' Creates up to three group records in the new database, one per checked box, each with a
    ''' freshly generated number and labels from the localized singular and plural words. It then
    ''' closes. The connection is opened only when at least one box is checked.
    ''' </summary>
    Private Sub fermer_importation_ok()
        Try

            ' The three boxes are independent. Each checked box creates its group, in the order
            ' personnel, enseignants, fratries, all through one connection.
            If coch_creer_classe_personnnel.Checked Or _
                coch_creer_classe_enseignants.Checked Or _
                coch_creer_classe_fratries.Checked Then

                Dim numero_eleve_suivant As String
                Dim libelle_classe_singulier As String
                Dim libelle_classe_pluriel As String
                Dim access_connexion As OleDbConnection = Nothing

                access_connexion = Cl_Fonctions.ouvrir_connexion_access(nom_nouvelle_base)

                If coch_creer_classe_personnnel.Checked Then
                    ' The number is generated from the open connection just before each insert,
                    ' after the previous group has been written.
                    numero_eleve_suivant = Cl_Fonctions.generer_numero_eleve(access_connexion)
                    libelle_classe_singulier = Cl_Fonctions.premiere_lettre_majuscule(Cl_Commun.langue.get_texte("personnel"))
                    libelle_classe_pluriel = Cl_Fonctions.premiere_lettre_majuscule(Cl_Commun.langue.get_texte("personnels"))
                    ' All three groups use the same argument list; only the generated number and
                    ' the two labels differ between them.
                    Dim personnel_suivant As Cl_Eleve = New Cl_Eleve(0, numero_eleve_suivant, String.Empty, String.Empty, libelle_classe_singulier, String.Empty, "01", libelle_classe_pluriel, False, True, "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", False)
                    personnel_suivant.Inserer(access_connexion)
                End If

                If coch_creer_classe_enseignants.Checked Then
                    numero_eleve_suivant = Cl_Fonctions.generer_numero_eleve(access_connexion)
                    libelle_classe_singulier = Cl_Fonctions.premiere_lettre_majuscule(Cl_Commun.langue.get_texte("enseignant"))
                    libelle_classe_pluriel = Cl_Fonctions.premiere_lettre_majuscule(Cl_Commun.langue.get_texte("enseignants"))
                    Dim enseignants_suivant As Cl_Eleve = New Cl_Eleve(0, numero_eleve_suivant, String.Empty, String.Empty, libelle_classe_singulier, String.Empty, "01", libelle_classe_pluriel, False, True, "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", False)
                    enseignants_suivant.Inserer(access_connexion)
                End If

                If coch_creer_classe_fratries.Checked Then
                    numero_eleve_suivant = Cl_Fonctions.generer_numero_eleve(access_connexion)
                    libelle_classe_singulier = Cl_Fonctions.premiere_lettre_majuscule(Cl_Commun.langue.get_texte("fratrie"))
                    libelle_classe_pluriel = Cl_Fonctions.premiere_lettre_majuscule(Cl_Commun.langue.get_texte("fratries"))
                    Dim fratries_suivant As Cl_Eleve = New Cl_Eleve(0, numero_eleve_suivant, String.Empty, String.Empty, libelle_classe_singulier, String.Empty, "01", libelle_classe_pluriel, False, True, "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", False)
                    fratries_suivant.Inserer(access_connexion)
                End If

                access_connexion.Close()

            End If

            ' Close ends ShowDialog, so the constructor returns with importation_ok left as the
            ' import set it.
            Me.Close()
        Catch ex As Exception
            Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurFermetureFenetre"), ex.Message, "fermer_importation_ok", Me.Name, True)
        End Try
    End Sub
    ''' <summary>
    ''' Runs from the constructor. Each branch first calls charger_formulaire with its title, then
    ''' the matching preparer, and opens the dialog only when the preparer returns True. An unknown
    ''' extension shows a message without calling charger_formulaire. est_typeGuessRows_modifie then
    ''' stays False, and the Finally writes nothing to the registry.
    ''' </summary>
    Private Sub choisir_type_importation_preparation()
        Try
            If String.IsNullOrEmpty(nom_fichier_a_importer) Then
                charger_formulaire(langue.get_texte("titreCreerNouvelleBase"))
                Me.ShowDialog()
            Else
                Dim fichier_source As New FileInfo(nom_fichier_a_importer)
                ' ToLower makes the test case-insensitive: a file ending in .XLSX takes the .xlsx
                ' branch.
                Select Case fichier_source.Extension.ToLower
                    Case ".dbf"
                        charger_formulaire(langue.get_texte("importationDBase"))
                        If preparer_importation_dbf() Then
                            Me.ShowDialog()
                        End If
                    ' A .txt file is read exactly like a .csv file, with the same separator.
                    Case ".csv", ".txt"
                        charger_formulaire(langue.get_texte("importationTexte"))
                        If preparer_importation_csv() Then
                            Me.ShowDialog()
                        End If
                    ' An .xls file is read through the Jet Excel connection, and an .xlsx file
                    ' through ClosedXML.
                    Case ".xls"
                        charger_formulaire(langue.get_texte("importationExcel"))
                        If preparer_importation_xls() Then
                            Me.ShowDialog()
                        End If
                    Case ".xlsx"
                        charger_formulaire(langue.get_texte("importationExcel"))
                        If preparer_importation_xlsx() Then
                            Me.ShowDialog()
                        End If
                    Case ".ods"
                        charger_formulaire(langue.get_texte("importationOds"))
                        If preparer_importation_ods() Then
                            Me.ShowDialog()
                        End If
                    Case Else
                        Cl_Fonctions.affiche_information(Cl_Commun.langue.get_texte("extensionFichierInconnue"), "choisir_type_importation_preparation", Me.Name)
                End Select
            End If
        Catch ex As Exception
            Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurImportationFichier") & " " & nom_fichier_a_importer & ". " & Cl_Commun.langue.get_texte("veuillezRecommencer"), ex.Message, "choisir_type_importation_preparation", Me.Name, True)
        Finally
            ' However the wizard ends (Annuler, the last screen, the window closed, or a failed
            ' preparation), the saved TypeGuessRows is put back here, once. Integer.Parse requires
            ' the saved text to be a whole number.
            If est_typeGuessRows_modifie Then Cl_BaseDeRegistre.WriteDoubleValue(Cl_BaseDeRegistre.HKeyLocalMachine, "SOFTWARE\Microsoft\Jet\4.0\Engines\Excel", "TypeGuessRows", Integer.Parse(typeGuessRows))
        End Try

    End Sub
    ''' <summary>
    ''' Validates screen 2 in steps, each run only when the previous step left importation_ok True.
    ''' First verifier_saisies runs. Then every combo must have a selection and no Id may be chosen
    ''' twice. Then at least one column must be used. Then nom, prenom and classe must be mapped,
    ''' tested in that order so only the first absent one is reported. A numero left unmapped leads
    ''' to a yes/no question. Only after all this are the choices copied and the thread started.
    ''' </summary>
    Private Sub choisir_type_importation()
        Try
            Dim fichier_source As FileInfo
            Dim type_fichier_source As String
            Dim i, j As Integer
            Dim nom_champ As String
            Dim nom_autre_champ As String
            Dim somme_champs As String = Nothing
            Dim est_colonne_numero_ok As Boolean = False
            Dim est_colonne_nom_ok As Boolean = False
            Dim est_colonne_prenom_ok As Boolean = False
            Dim est_colonne_classe_ok As Boolean = False
            Dim est_colonne_numero_ine_ok As Boolean = False
            Dim est_colonne_date_naissance_ok As Boolean = False
            Dim est_premiere_fois_tour_boucle_selectionne_colonne_ok As Boolean = True
            Dim pas_numero_justifie As Boolean = False


            importation_ok = verifier_saisies()

            If importation_ok Then
                For j = 0 To listes_deroulantes_champs.Length - 1
                    ' A SelectedIndex of -1 means nothing is selected; the first such combo stops
                    ' the loop with a single message.
                    If listes_deroulantes_champs(j).SelectedIndex = -1 Then
                        Cl_Fonctions.affiche_erreur(langue.get_texte("selectionneChampDansListe"), "", "choisir_type_importation", Me.Name, True)
                        importation_ok = False
                        est_premiere_fois_tour_boucle_selectionne_colonne_ok = False
                        Exit For
                    Else
                        ' Each item is a row view of the combo's copy of liste_champs_default, and
                        ' (0) is its Id, the eleves column name.
                        nom_champ = listes_deroulantes_champs(j).Items(listes_deroulantes_champs(j).SelectedIndex)(0)
                        ' The empty Id of the not-used entry may appear in any number of combos;
                        ' only real column names have to be unique.
                        If nom_champ <> "" Then
                            For i = 0 To listes_deroulantes_champs.Length - 1
                                If i <> j Then
                                    ' An unselected other combo is skipped here; the outer loop
                                    ' reports it when it reaches that combo.
                                    If listes_deroulantes_champs(i).SelectedIndex >= 0 Then
                                        nom_autre_champ = listes_deroulantes_champs(i).Items(listes_deroulantes_champs(i).SelectedIndex)(0)
                                        If nom_champ = nom_autre_champ Then
                                            ' The message names the duplicate by its label, field
                                            ' (1), rather than by its Id.
                                            Cl_Fonctions.affiche_erreur(langue.get_texte("selectionneChamp2FoisDebut") & " '" & listes_deroulantes_champs(j).Items(listes_deroulantes_champs(j).SelectedIndex)(1) & "' " & langue.get_texte("selectionneChamp2FoisFin"), "", "choisir_type_importation", Me.Name, True)
                                            importation_ok = False
                                            est_premiere_fois_tour_boucle_selectionne_colonne_ok = False
                                            Exit For
                                        End If
                                    End If
                                End If
                            Next
                        End If
                        ' The Exit For above leaves only the inner loop; this line leaves the
                        ' outer loop as well.
                        If Not importation_ok Then Exit For
                        ' Concatenates the Ids. The result stays empty only when every combo is on
                        ' the not-used entry: for example, two combos on not used and one on nom
                        ' give "nom".
                        somme_champs = somme_champs & nom_champ
                    End If
                Next
                ' The flag is False once a message has been shown above, so a failed loop does not
                ' also report that no column was chosen.
                If est_premiere_fois_tour_boucle_selectionne_colonne_ok And somme_champs = "" Then
                    Cl_Fonctions.affiche_erreur(langue.get_texte("selectionnerUneColonne"), "", "choisir_type_importation", Me.Name, True)
                    importation_ok = False
                End If
            End If


            If importation_ok Then

                est_colonne_numero_ok = False
                est_colonne_nom_ok = False
                est_colonne_prenom_ok = False
                est_colonne_classe_ok = False
                est_colonne_numero_ine_ok = False
                est_colonne_date_naissance_ok = False

                For j = 0 To listes_deroulantes_champs.Length - 1
                    ' Every combo has a selection by now, so SelectedIndex is never -1 here.
                    nom_champ = listes_deroulantes_champs(j).Items(listes_deroulantes_champs(j).SelectedIndex)(0)
                    Select Case nom_champ
                        Case "numero"
                            est_colonne_numero_ok = True
                        Case "nom"
                            est_colonne_nom_ok = True

                        Case "prenom"
                            est_colonne_prenom_ok = True
                        Case "classe"
                            est_colonne_classe_ok = True
                        Case "numero_ine"
                            est_colonne_numero_ine_ok = True
                        Case "date_naissance"
                            est_colonne_date_naissance_ok = True
                    End Select
                Next
            End If

            If importation_ok Then
                ' numero_ine and date_naissance are tested here too, but no branch below stops the
                ' import for them. If only those two are unmapped, the Else branch runs, numero is
                ' mapped, and importation_ok stays True.
                If Not est_colonne_numero_ok Or Not est_colonne_nom_ok Or Not est_colonne_prenom_ok Or Not est_colonne_classe_ok Or Not est_colonne_numero_ine_ok Or Not est_colonne_date_naissance_ok Then
                    If Not est_colonne_nom_ok Then
                        importation_ok = False
                        Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("selectionnerColonneNom"), "", "choisir_type_importation", Me.Name, True)
                    ElseIf Not est_colonne_prenom_ok Then
                        importation_ok = False
                        Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("selectionnerColonnePrenom"), "", "choisir_type_importation", Me.Name, True)
                    ElseIf Not est_colonne_classe_ok Then
                        importation_ok = False
                        Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("selectionnerColonneClasse"), "", "choisir_type_importation", Me.Name, True)
                    Else
                        Dim reponse As Integer
                        Dim est_continuer As Boolean = True

                        ' Answering Yes lets the import go on without a numero column;
                        ' traitements_post_importation later gives a generated number to every row
                        ' whose numero is empty. Answering No leaves importation_ok False, and the
                        ' user stays on screen 2.
                        If Not est_colonne_numero_ok Then
                            importation_ok = False
                            If Not est_update Then
                                ' The two questions differ only in their closing text: one is for
                                ' a new base, the other for an update.
                                reponse = MsgBox(langue.get_texte("pasSelectionneNumeroDebut") & " " & infos_application.titre_application & " " & langue.get_texte("pasSelectionneNumeroFin1"), MsgBoxStyle.YesNo, langue.get_texte("numeroEleves"))
                            Else
                                reponse = MsgBox(langue.get_texte("pasSelectionneNumeroDebut") & " " & infos_application.titre_application & " " & langue.get_texte("pasSelectionneNumeroFin2"), MsgBoxStyle.YesNo, langue.get_texte("numeroEleves"))
                            End If

                            If reponse = MsgBoxResult.Yes Then
                                importation_ok = True
                            Else
                                est_continuer = False
                                Cl_Fonctions.affiche_erreur(langue.get_texte("selectionnerColonneNumero") & " " & infos_application.titre_application & " " & langue.get_texte("creerUn"), "", "choisir_type_importation", Me.Name, True)
                            End If


                        End If

                    End If
                End If
            End If


            If importation_ok Then

                ' Setting every flag to False shows pnl_attendre. This code runs on the UI thread,
                ' so Invoke runs afficher_panel at once.
                Me.Invoke(New delegate_type_bool(AddressOf afficher_panel), False, False, False, False)
                ReDim lst_champs(listes_deroulantes_champs.Length)
                Dim combo_courant As Cl_combobox
                Dim i_combo_courant As Integer = 0
                For Each combo_courant In listes_deroulantes_champs
                    ' lst_champs(i) receives the Id of combo i, so a worker can map source column
                    ' i without reading any control.
                    lst_champs(i_combo_courant) = listes_deroulantes_champs(i_combo_courant).Items(listes_deroulantes_champs(i_combo_courant).SelectedIndex)(0)
                    i_combo_courant += 1
                Next

                ' The extension test matches the one in choisir_type_importation_preparation. Each
                ' importer starts its thread and returns, leaving the wait panel up until the
                ' thread switches screens.
                fichier_source = New FileInfo(nom_fichier_a_importer)
                type_fichier_source = fichier_source.Extension.ToLower
                Select Case type_fichier_source
                    Case ".dbf"
                        importer_fichier_dbf()
                    Case ".csv"
                        importer_fichier_csv()
                    Case ".txt"
                        importer_fichier_csv()
                    Case ".xls"
                        importer_fichier_xls()
                    Case ".xlsx"
                        importer_fichier_xlsx()
                    Case ".ods"
                        importer_fichier_ods()
                    Case Else
                        Cl_Fonctions.affiche_information(Cl_Commun.langue.get_texte("extensionFichierInconnue"), "choisir_type_importation", Me.Name)
                End Select

            End If

        Catch ex As Exception
            Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurImportationFichier") & " " & nom_fichier_a_importer & ". " & Cl_Commun.langue.get_texte("veuillezRecommencer"), ex.Message, "choisir_type_importation", Me.Name, True)
        End Try

    End Sub
    ''' <summary>
    ''' Re-places the combos after a scroll without touching their selection; unlike
    ''' dessiner_datagrid, it neither restores values from the mapping row nor moves the focus.
    ''' Example: with FirstVisibleColumn 2 and VisibleColumnCount 3, combos 0 and 1 are hidden,
    ''' combos 2 to 4 are shown at their cells' Left, and any combo from 5 on is hidden.
    ''' </summary>
    Private Sub scroller_datagrid()
        Try
            Dim i As Integer
            ' Mono's DataGrid goes back to its first column on every layout, which moving or
            ' hiding a combo starts: no layout until the combos are placed, then a repaint.
            dtg_import.SuspendLayout()
            For i = 0 To dtg_import.FirstVisibleColumn - 1
                listes_deroulantes_champs(i).Visible = False
            Next
            For i = dtg_import.FirstVisibleColumn To dtg_import.FirstVisibleColumn + dtg_import.VisibleColumnCount - 1
                If listes_deroulantes_champs(i).Visible = False Then
                    listes_deroulantes_champs(i).Visible = True
                    ' Without this, a combo shown again would display its text highlighted.
                    listes_deroulantes_champs(i).SelectionLength = 0
                End If
                ' Only Left changes here; Top, Width and Height were set once, from column 0, in
                ' remplir_datagrid.
                listes_deroulantes_champs(i).Left = dtg_import.GetCellBounds(LIGNE_NOMS_CHAMPS, i).Left
            Next
            For i = dtg_import.FirstVisibleColumn + dtg_import.VisibleColumnCount To listes_deroulantes_champs.Length - 1
                listes_deroulantes_champs(i).Visible = False
            Next
            dtg_import.ResumeLayout(False)
            dtg_import.Invalidate()
        Catch ex As Exception
            Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurAffichageListeDeplacement"), ex.Message, "scroller_datagrid", Me.Name, True)
        End Try
    End Sub
    ''' <summary>
    ''' Places the combos the same way as scroller_datagrid. In addition, a combo that becomes
    ''' visible gets back the Id stored in the mapping row, so a column scrolled away and back still
    ''' shows the choice made earlier. The method then selects grid row 0 and gives the focus to the
    ''' first combo.
    ''' </summary>
    Private Sub dessiner_datagrid()
        Try
            Dim i As Integer
            For i = 0 To dtg_import.FirstVisibleColumn - 1
                listes_deroulantes_champs(i).Visible = False
            Next
            For i = dtg_import.FirstVisibleColumn To dtg_import.FirstVisibleColumn + dtg_import.VisibleColumnCount - 1
                If listes_deroulantes_champs(i).Visible = False Then
                    listes_deroulantes_champs(i).Visible = True
                    ' changer_texte_liste_deroulante keeps this cell in step with the combo.
                    ' SelectedValue looks the Id up through ValueMember, and an empty Id selects
                    ' the not-used entry.
                    listes_deroulantes_champs(i).SelectedValue = liste_donnees.Rows(LIGNE_NOMS_CHAMPS).Item(i).ToString & ""
                    listes_deroulantes_champs(i).SelectionLength = 0
                End If
                listes_deroulantes_champs(i).Left = dtg_import.GetCellBounds(LIGNE_NOMS_CHAMPS, i).Left
            Next
            For i = dtg_import.FirstVisibleColumn + dtg_import.VisibleColumnCount To listes_deroulantes_champs.Length - 1
                listes_deroulantes_champs(i).Visible = False
            Next
            dtg_import.Select(0)
            listes_deroulantes_champs(0).Focus()
        Catch ex As Exception
            Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurAffichageListeReAffichage"), ex.Message, "dessiner_datagrid", Me.Name, True)
        End Try
    End Sub
    ''' <summary>
    ''' Toggles the first sample row in the preview only. The import threads read
    ''' coch_ignore_premiere_ligne themselves and skip the first source row on their own.
    ''' </summary>
    Private Sub ignorer_premiere_ligne()
        Try
            ' Index 1 rather than 0, because row 0 of liste_donnees is the mapping row.
            Dim premiere_ligne_donnees As Integer = 1
            If coch_ignore_premiere_ligne.Checked Then
                ' With no sample row there is nothing to remove, and no copy is taken.
                If liste_donnees.Rows.Count > premiere_ligne_donnees Then
                    liste_donnees_avec_premiere_ligne = liste_donnees.Copy
                    ' The row was added and never accepted, so Delete removes it from the table at
                    ' once instead of leaving it marked as deleted.
                    liste_donnees.Rows(premiere_ligne_donnees).Delete()
                End If
            Else
                ' The copy replaces the table, and the grid is rebound to it just below.
                liste_donnees = liste_donnees_avec_premiere_ligne.Copy
            End If
            dtg_import.DataSource = liste_donnees
        Catch ex As Exception
            Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurSuppressionPremiereLigne"), ex.Message, "ignorer_premiere_ligne", Me.Name, True)
        End Try
    End Sub

    ''' <summary>
    ''' Creates the database on the UI thread and goes straight to the success screen, or back to
    ''' screen 1 when the creation failed. traitements_post_importation is not run on this path.
    ''' </summary>
    Private Sub creer_base_vide()
        Try
            importation_ok = verifier_saisies()
            If importation_ok Then
                ' Shows the wait panel while the base is being written; this code runs on the UI
                ' thread.
                Me.Invoke(New delegate_type_bool(AddressOf afficher_panel), False, False, False, False)
                initialiser_nouvelle_base_eleve()
                ' initialiser_nouvelle_base_eleve clears importation_ok when it fails, which sends
                ' the user back to screen 1 to correct the details.
                If importation_ok Then
                    afficher_panel(False, False, True, False)
                Else
                    afficher_panel(True, False, False, False)
                End If
            End If
        Catch ex As Exception
            Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurGenerationBaseVide"), ex.Message, "creer_base_vide", Me.Name, True)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the file's folder through the dBase connection and reads the table named after the
    ''' file without its extension, so name.dbf is queried as [name]. Returns False, which keeps the
    ''' dialog from opening, when the table has no record or when anything fails.
    ''' </summary>
    Private Function preparer_importation_dbf() As Boolean
        Try
            Dim chemin_base As String
            Dim nom_table As String
            Dim sql As String
            Dim access_connexion As OleDbConnection
            Dim reader As OleDbDataReader
            Dim est_fichier_contient_des_donnees As Boolean = True

            access_connexion = New OleDbConnection
            chemin_base = Path.GetDirectoryName(nom_fichier_a_importer)
            nom_table = Path.GetFileNameWithoutExtension(nom_fichier_a_importer)

            access_connexion = Cl_Fonctions.ouvrir_connexion_dbase(chemin_base)
            Logger.info(Me.Name, "preparer_importation_dbf", "metadata extraites", Logger.TypeLog.Info)
            sql = "SELECT * FROM [" & nom_table & "]"
            reader = Cl_Fonctions.ExecuterSQLRetour(access_connexion, sql, False)
            If Not reader.Read Then
                Cl_Fonctions.affiche_information(Cl_Commun.langue.get_texte("aucuneDonneesDansFichier"), "importer_fichier_dbf", Me.Name)
                est_fichier_contient_des_donnees = False
            Else
                ' The test above has read the first record: the preview reads the table again.
                reader = Cl_Fonctions.ExecuterSQLRetour(access_connexion, sql, False)
                ' The table's field count sets the number of preview columns and combos.
                Me.remplir_datagrid(reader.FieldCount)

                Dim i_ligne_courante As Integer = 0
                Dim i_champ As Integer
                ' Each value is copied as text, so the preview shows whatever ToString gives for
                ' the source type.
                While reader.Read And i_ligne_courante < NB_LIGNES_ECHANTILLON
                    liste_donnees.Rows.Add(liste_donnees.NewRow)
                    For i_champ = 0 To reader.FieldCount - 1
                        liste_donnees.Rows(liste_donnees.Rows.Count - 1).Item(i_champ) = reader.Item(i_champ).ToString
                    Next
                    i_ligne_courante += 1
                End While
            End If
            reader.Close()
            access_connexion.Close()
            preparer_importation_dbf = est_fichier_contient_des_donnees
        Catch ex As Exception
            Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurPreparationDBase") & " " & nom_fichier_a_importer & ". " & Cl_Commun.langue.get_texte("veuillezRecommencer"), ex.Message, "preparer_importation_dbf", Me.Name, True)
            preparer_importation_dbf = False
        End Try
    End Function

    ''' <summary>
    ''' Reads the file as code page 1252 and splits each line on the first character of
    ''' Cl_Commun.separateur_csv, without any handling of quotes. The first line fixes the column
    ''' count. A later line with fewer fields leaves its last cells empty, while one with more
    ''' fields makes the cell assignment throw and ends in the catch. Example with separator ";":
    ''' the line DUPONT;Jean;6A gives three columns.
    ''' </summary>
    Private Function preparer_importation_csv() As Boolean
        Try
            Dim stream_reader As StreamReader
            Dim ligne_courante As String
            Dim est_fichier_contient_des_donnees As Boolean = True
            Dim position_separateur_initial As Integer
            Dim tableau_champs As String()
            Dim i_champ, i_ligne_courante As Integer
            Dim separateur As String = Cl_Commun.separateur_csv

            If Not File.Exists(nom_fichier_a_importer) Then
                Cl_Fonctions.affiche_information(Cl_Commun.langue.get_texte("leFichierTexte") & " " & nom_fichier_a_importer & " " & Cl_Commun.langue.get_texte("nExistePasFichier"), "preparer_importation_csv", Me.Name)
                est_fichier_contient_des_donnees = False
            Else
                Logger.info(Me.Name, "preparer_importation_csv", "ouvre StreamReader", Logger.TypeLog.Info)
                ' Windows' ANSI code page 1252, whatever the machine's own. This StreamReader
                ' overload still honours a byte order mark when the file has one.
                stream_reader = New StreamReader(nom_fichier_a_importer, System.Text.Encoding.GetEncoding(1252))
                ligne_courante = stream_reader.ReadLine
                If ligne_courante Is Nothing Then
                    Cl_Fonctions.affiche_information(Cl_Commun.langue.get_texte("leFichierTexte") & " " & nom_fichier_a_importer & " " & Cl_Commun.langue.get_texte("neContientAucuneDonnees"), "preparer_importation_csv", Me.Name)
                    est_fichier_contient_des_donnees = False
                Else
                    ' InStr is 1-based and returns 0 when the separator is absent, so a first line
                    ' without it is rejected as a bad format.
                    position_separateur_initial = InStr(ligne_courante, separateur)
                    If position_separateur_initial = 0 Then
                        Cl_Fonctions.affiche_information(Cl_Commun.langue.get_texte("leFichierTexte") & " " & nom_fichier_a_importer & " " & Cl_Commun.langue.get_texte("aFormatIncorrect") & " " & separateur, "preparer_importation_csv", Me.Name)
                        est_fichier_contient_des_donnees = False
                    Else
                        ' Split takes a single Char, so only the first character of the separator
                        ' string is used.
                        tableau_champs = ligne_courante.Split(separateur(0))
                        remplir_datagrid(tableau_champs.Length)
                        i_ligne_courante = 0
                        ' The first line is already split, so it becomes the first sample row
                        ' whether or not it holds titles.
                        While ligne_courante IsNot Nothing And i_ligne_courante < NB_LIGNES_ECHANTILLON
                            liste_donnees.Rows.Add(liste_donnees.NewRow)
                            For i_champ = 0 To tableau_champs.Length - 1
                                liste_donnees.Rows(liste_donnees.Rows.Count - 1).Item(i_champ) = tableau_champs(i_champ)
                            Next
                            ligne_courante = stream_reader.ReadLine
                            i_ligne_courante += 1
                            If ligne_courante IsNot Nothing Then
                                tableau_champs = ligne_courante.Split(separateur(0))
                            End If
                        End While
                    End If
                End If
                stream_reader.Close()
            End If
            preparer_importation_csv = est_fichier_contient_des_donnees

        Catch ex As Exception
            Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurPreparationImportationTexte") & " " & nom_fichier_a_importer & ". " & Cl_Commun.langue.get_texte("veuillezRecommencer"), ex.Message, "preparer_importation_csv", Me.Name, True)
            preparer_importation_csv = False
        End Try

    End Function

    ''' <summary>
    ''' Finds the sheet to read in up to three attempts, each made only when the query before it
    ''' gave Nothing: extraire_nom_feuille_excel with True, then with False, then
    ''' extraire_nom_feuille_excelx. The list of sheets comes from the first or second attempt only.
    ''' After the preview is built, every listed sheet is queried again to count those worth
    ''' importing.
    ''' </summary>
    Private Function preparer_importation_xls() As Boolean
        Dim access_connexion As OleDbConnection = New OleDbConnection
        Dim nom_feuille_a_importer As String
        Dim sql As String
        Dim reader As OleDbDataReader
        Dim est_fichier_contient_des_donnees As Boolean
        Dim i_ligne_courante, i_champ As Integer

        Try

            est_fichier_contient_des_donnees = True
            access_connexion = Cl_Fonctions.ouvrir_connexion_excel(nom_fichier_a_importer)
            nom_feuille_a_importer = Cl_Fonctions.extraire_nom_feuille_excel(nom_fichier_a_importer, True)
            Dim liste_noms_feuilles_a_importer As List(Of String) = Cl_Fonctions.extraire_noms_feuilles_excel(nom_fichier_a_importer, True)

            Logger.info(Me.Name, "preparer_importation_xls", "metadata extraites (" & nom_feuille_a_importer & ")", Logger.TypeLog.Info)
            sql = "SELECT * FROM [" & nom_feuille_a_importer & "]"
            reader = Cl_Fonctions.ExecuterSQLRetour(access_connexion, sql, True)
            If reader Is Nothing Then
                nom_feuille_a_importer = Cl_Fonctions.extraire_nom_feuille_excel(nom_fichier_a_importer, False)
                liste_noms_feuilles_a_importer = Cl_Fonctions.extraire_noms_feuilles_excel(nom_fichier_a_importer, False)
                Logger.info(Me.Name, "preparer_importation_xls", "metadata extraites (" & nom_feuille_a_importer & ")", Logger.TypeLog.Info)
                sql = "SELECT * FROM [" & nom_feuille_a_importer & "]"
                reader = Cl_Fonctions.ExecuterSQLRetour(access_connexion, sql, True)
            End If
            If reader Is Nothing Then
                nom_feuille_a_importer = Cl_Fonctions.extraire_nom_feuille_excelx(nom_fichier_a_importer)
                Logger.info(Me.Name, "preparer_importation_xls", "metadata extraites xlsx (" & nom_feuille_a_importer & ")", Logger.TypeLog.Info)
                sql = "SELECT * FROM [" & nom_feuille_a_importer & "]"
                reader = Cl_Fonctions.ExecuterSQLRetour(access_connexion, sql, False)
            End If

            If reader Is Nothing Then
                est_fichier_contient_des_donnees = False
            Else
                ' A FieldCount of 2 or less is refused, so at least three source columns are
                ' needed.
                If reader.FieldCount <= 2 Then
                    Cl_Fonctions.affiche_information(Cl_Commun.langue.get_texte("contenueFichierIncorrect"), "preparer_importation_xls", Me.Name)
                    est_fichier_contient_des_donnees = False
                    reader.Close()
                Else
                    Logger.info(Me.Name, "preparer_importation_xls", reader.FieldCount.ToString & " colonnes", Logger.TypeLog.Info)
                    remplir_datagrid(reader.FieldCount)

                    i_ligne_courante = 0
                    While reader.Read And i_ligne_courante < NB_LIGNES_ECHANTILLON
                        liste_donnees.Rows.Add(liste_donnees.NewRow)
                        For i_champ = 0 To reader.FieldCount - 1
                            ' The preview shows each cell after Cl_Fonctions.reformate_date, while
                            ' the import passes the reader's value straight to valeur_transformee.
                            liste_donnees.Rows(liste_donnees.Rows.Count - 1).Item(i_champ) = Cl_Fonctions.reformate_date(reader.Item(i_champ).ToString)
                        Next
                        i_ligne_courante += 1
                    End While

                    reader.Close()

                    ' A sheet counts when it has more than two fields and the second field of its
                    ' first row is not empty. The first sheet is in the list as well, so it is
                    ' counted too.
                    Dim nb_feuilles_correctes As Integer = 0
                    For Each nom_feuille_a_importer In liste_noms_feuilles_a_importer
                        sql = "SELECT * FROM [" & nom_feuille_a_importer & "]"
                        reader = Cl_Fonctions.ExecuterSQLRetour(access_connexion, sql, True)
                        If Not reader Is Nothing Then
                            If reader.FieldCount > 2 Then
                                If reader.Read() Then
                                    Try
                                        ' An error while reading the field leaves that sheet
                                        ' uncounted instead of failing the whole preview.
                                        If Not String.IsNullOrEmpty(reader.Item(1).ToString) Then nb_feuilles_correctes += 1
                                    Catch ex As Exception
                                    End Try
                                End If
                            End If
                            reader.Close()
                        End If
                    Next
                    If nb_feuilles_correctes > 0 Then
                        With coch_import_tous_onglets
                            .Visible = True
                            ' The count is appended to the label set by charger_libelles: for
                            ' three sheets, the label is followed by " (3 ", the plural word and
                            ' ")". The singular word is used only for a count of 1.
                            .Text += " (" & nb_feuilles_correctes.ToString & " " & IIf(nb_feuilles_correctes = 1, Cl_Commun.langue.get_texte("nbOngletsImportablesSingulier"), Cl_Commun.langue.get_texte("nbOngletsImportablesPluriel")) & ")"
                        End With
                    End If
                End If
            End If
            access_connexion.Close()
            preparer_importation_xls = est_fichier_contient_des_donnees
        Catch ex As Exception
            ' The connection is closed on the failure path as well.
            If Not access_connexion Is Nothing Then access_connexion.Close()
            Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurPreparationImportationExcel") & " " & nom_fichier_a_importer & ". " & Cl_Commun.langue.get_texte("veuillezRecommencer"), ex.Message, "preparer_importation_xls", Me.Name, True)
            preparer_importation_xls = False
        End Try
    End Function
    ''' <summary>
    ''' Reads the workbook with ClosedXML and previews its first worksheet, refusing it when it has
    ''' two columns or fewer. The box for importing all sheets is shown straight away, before any
    ''' check; the count of suitable sheets is only appended to its label.
    ''' </summary>
    Private Function preparer_importation_xlsx() As Boolean
        Try
            Dim est_fichier_contient_des_donnees As Boolean
            Dim i_ligne_courante, i_champ, nbColonnes As Integer
            Dim classeur As XLWorkbook
            Dim feuille_de_calcul As IXLWorksheet
            Dim champ_valeur As String
            Dim nbFeuillesCorrectes As Integer

            est_fichier_contient_des_donnees = True
            coch_import_tous_onglets.Visible = True

            classeur = New XLWorkbook(nom_fichier_a_importer)
            feuille_de_calcul = classeur.Worksheets(0)

            Logger.info(Me.Name, "preparer_importation_xlsx", "metadata extraites", Logger.TypeLog.Info)
            If feuille_de_calcul.Columns.Count <= 2 Then
                Cl_Fonctions.affiche_information(Cl_Commun.langue.get_texte("contenueFichierIncorrect"), "preparer_importation_xlsx", Me.Name)
                est_fichier_contient_des_donnees = False
            Else
                Logger.info(Me.Name, "preparer_importation_xlsx", feuille_de_calcul.Columns.Count.ToString & " colonnes", Logger.TypeLog.Info)
                nbColonnes = feuille_de_calcul.Columns.Count
                Try
                    'recherche max des colonnes
                    For i_ligne_courante = 0 To feuille_de_calcul.Rows.Count - 1
                        If nbColonnes < feuille_de_calcul.Columns.Count Then nbColonnes = feuille_de_calcul.Columns.Count
                    Next
                Catch ex As Exception
                End Try
                remplir_datagrid(nbColonnes)

                i_ligne_courante = 0
                While i_ligne_courante < feuille_de_calcul.Rows.Count And i_ligne_courante < NB_LIGNES_ECHANTILLON
                    liste_donnees.Rows.Add(liste_donnees.NewRow)
                    For i_champ = 0 To nbColonnes - 1
                        Try
                            ' ClosedXML cells are 1-based, so sample row i, column j comes from
                            ' Cell(i + 1, j + 1). A cell that fails to read shows as empty.
                            champ_valeur = feuille_de_calcul.Cell(i_ligne_courante + 1, i_champ + 1).Value.ToString()
                        Catch ex As Exception
                            champ_valeur = String.Empty
                        End Try
                        liste_donnees.Rows(liste_donnees.Rows.Count - 1).Item(i_champ) = Cl_Fonctions.reformate_date(champ_valeur)
                    Next
                    i_ligne_courante += 1
                End While
                nbFeuillesCorrectes = 0
                For Each feuille_de_calcul In classeur.Worksheets
                    ' Here a sheet counts when it has more than two columns, more than two rows,
                    ' and a non-empty cell A1. This test is not the same as the one used in the
                    ' .xls preview.
                    If feuille_de_calcul.Columns.Count > 2 And feuille_de_calcul.Rows.Count > 2 Then
                        Try
                            If Not String.IsNullOrEmpty(feuille_de_calcul.Cell(1, 1).Value.ToString) Then nbFeuillesCorrectes += 1
                        Catch ex As Exception
                        End Try
                    End If

                Next
                If nbFeuillesCorrectes > 0 Then
                    With coch_import_tous_onglets
                        .Text += " (" & nbFeuillesCorrectes.ToString & " " & IIf(nbFeuillesCorrectes = 1, Cl_Commun.langue.get_texte("nbOngletsImportablesSingulier"), Cl_Commun.langue.get_texte("nbOngletsImportablesPluriel")) & ")"
                    End With
                End If
            End If
            preparer_importation_xlsx = est_fichier_contient_des_donnees
        Catch ex As Exception
            Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurPreparationImportationExcelX") & " " & nom_fichier_a_importer & ". " & Cl_Commun.langue.get_texte("veuillezRecommencer"), ex.Message, "preparer_importation_xlsx", Me.Name, True)
            preparer_importation_xlsx = False
        End Try
    End Function

    ''' <summary>
    ''' Cl_Fonctions.PrepareOds loads the file, and the other Ods functions read from what it
    ''' prepared. The preview allots one more column than OdsCompterColonnes returns, so the file is
    ''' refused only when that function returns -1 or less. The folder named by
    ''' infos_application.ods_repertoire_extraction is deleted recursively at the end of the Try; an
    ''' exception skips that delete.
    ''' </summary>
    Private Function preparer_importation_ods() As Boolean
        Try
            Dim est_fichier_contient_des_donnees As Boolean = True
            Dim chemin_temp_commun As String = infos_application.ods_repertoire_extraction
            Dim chemin_xml_commun As String = infos_application.ods_chemin_xml
            Dim lignes As List(Of List(Of String))
            Dim valeurs As List(Of String)
            Dim i_colonne_courante As Integer = 0
            Dim i_ligne_courante As Integer = 0
            Dim champ_valeur As String = ""
            Dim nbColonnes As Integer

            Cl_Fonctions.PrepareOds(nom_fichier_a_importer)
            nbColonnes = Cl_Fonctions.OdsCompterColonnes() + 1
            ' The preview passes True; the import thread passes the state of the all-sheets
            ' checkbox instead.
            lignes = Cl_Fonctions.OdsGetValeurs(True)
            Logger.info(Me.Name, "preparer_importation_ods", nbColonnes.ToString & " colonnes", Logger.TypeLog.Info)

            If nbColonnes <= 0 Then
                Cl_Fonctions.affiche_information(Cl_Commun.langue.get_texte("aucuneDonneesDansFichier"), "preparer_importation_ods", Me.Name)
                est_fichier_contient_des_donnees = False
            Else
                Me.remplir_datagrid(nbColonnes)
                For i_ligne_courante = 0 To lignes.Count - 1
                    valeurs = lignes(i_ligne_courante)
                    liste_donnees.Rows.Add(liste_donnees.NewRow)
                    ' A row may hold fewer values than there are columns; its remaining cells stay
                    ' empty.
                    For i_colonne_courante = 0 To valeurs.Count - 1
                        liste_donnees.Rows(liste_donnees.Rows.Count - 1).Item(i_colonne_courante) = valeurs.Item(i_colonne_courante)
                    Next
                    ' The test comes after the row is added, so the loop stops after index 6 and
                    ' this preview holds seven sample rows.
                    If i_ligne_courante >= NB_LIGNES_ECHANTILLON Then Exit For
                Next
                Dim noms_onglets As List(Of String) = Cl_Fonctions.OdsGetOnglets()
                ' Here every sheet name returned counts, without any test of its content.
                If noms_onglets.Count > 0 Then
                    With coch_import_tous_onglets
                        .Visible = True
                        .Text += " (" & noms_onglets.Count.ToString & " " & IIf(noms_onglets.Count = 1, Cl_Commun.langue.get_texte("nbOngletsImportablesSingulier"), Cl_Commun.langue.get_texte("nbOngletsImportablesPluriel")) & ")"
                    End With
                End If
            End If
            Directory.Delete(chemin_temp_commun, True)
            preparer_importation_ods = est_fichier_contient_des_donnees
        Catch ex As Exception
            Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurPreparationImportationCalc") & " " & nom_fichier_a_importer & ". " & Cl_Commun.langue.get_texte("veuillezRecommencer"), ex.Message, "preparer_importation_ods", Me.Name, True)
            preparer_importation_ods = False
        End Try
    End Function
    ''' <summary>
    ''' Starts the import on its own thread and returns at once; the thread itself switches the
    ''' screen when it ends.
    ''' </summary>
    Private Sub importer_fichier_dbf()

        Dim fichier_thread As Thread = New Thread(New ThreadStart(AddressOf importer_fichier_dbf_thread))
        fichier_thread.Start()

    End Sub
    ''' <summary>
    ''' Reads the table again, creates the base through initialiser_nouvelle_base_eleve, and writes
    ''' one statement per record. numero_ligne counts the records read, including a skipped title
    ''' record, and appears in the error message. When the table is empty or the template is absent,
    ''' importation_ok turns False, traitements_post_importation still runs, and the wizard ends on
    ''' the error screen.
    ''' </summary>
    Private Sub importer_fichier_dbf_thread()
        Dim numero_ligne As Integer = 0
        Try
            Dim chemin_base_source As String
            Dim nom_table_source As String
            Dim access_connexion_lecture As OleDbConnection
            Dim access_connexion_ecriture As OleDbConnection
            Dim sql As String
            Dim sql_beg As String
            Dim sql_end As String
            Dim reader As OleDbDataReader
            Dim i_champ As Integer
            Dim nom_champ As String
            Dim numero, nom, prenom As String

            access_connexion_lecture = New OleDbConnection
            access_connexion_ecriture = New OleDbConnection

            chemin_base_source = Path.GetDirectoryName(nom_fichier_a_importer)
            nom_table_source = Path.GetFileNameWithoutExtension(nom_fichier_a_importer)

            access_connexion_lecture = Cl_Fonctions.ouvrir_connexion_dbase(chemin_base_source)
            sql = "SELECT * FROM [" & nom_table_source & "]"
            reader = Cl_Fonctions.ExecuterSQLRetour(access_connexion_lecture, sql, False)
            If Not reader.Read Then
                Cl_Fonctions.affiche_information(Cl_Commun.langue.get_texte("aucuneDonneesDansFichier"), "importer_fichier_dbf_thread", Me.Name)
                importation_ok = False
            Else
                ' nom_base_access_modele is the template that initialiser_nouvelle_base_eleve
                ' copies. Its presence is checked before anything is created.
                If Not System.IO.File.Exists(nom_base_access_modele) Then
                    Cl_Fonctions.affiche_information(Cl_Commun.langue.get_texte("modeleAccess") & " " & nom_base_access_modele & " " & Cl_Commun.langue.get_texte("nonTrouve"), "importer_fichier_dbf_thread", Me.Name)
                    importation_ok = False
                Else

                    initialiser_nouvelle_base_eleve()
                    If importation_ok Then
                        access_connexion_ecriture = Cl_Fonctions.ouvrir_connexion_access(nom_nouvelle_base)
                        ' The test above has read the first record: the import reads the table
                        ' again, and skips one record for the title line, as the preview does.
                        reader = Cl_Fonctions.ExecuterSQLRetour(access_connexion_lecture, sql, False)
                        ' When the first line holds titles, one record is read and dropped;
                        ' numero_ligne still counts it.
                        If coch_ignore_premiere_ligne.Checked Then
                            If reader.Read Then
                                numero_ligne += 1
                            End If
                        End If
                        While reader.Read
                            numero_ligne += 1
                            If Not est_update Then
                                sql_beg = "INSERT INTO eleves ("
                                sql_end = ") VALUES ("
                                ' Field i goes to column lst_champs(i), and fields with an empty
                                ' Id are left out. Example: with lst_champs nom, (empty), prenom
                                ' and the record DUPONT, x, Jean, the statement is INSERT INTO
                                ' eleves (nom, prenom) VALUES ('DUPONT', 'Jean');
                                For i_champ = 0 To reader.FieldCount - 1
                                    nom_champ = lst_champs(i_champ)
                                    If nom_champ <> "" Then
                                        sql_beg = sql_beg & nom_champ & ", "
                                        sql_end = sql_end & valeur_transformee(nom_champ, reader(i_champ)) & ", "
                                    End If
                                Next
                                ' Substring cuts the trailing ", " from both halves.
                                ' choisir_type_importation guarantees at least one used column, so
                                ' there is always a separator to cut.
                                sql = sql_beg.Substring(0, sql_beg.Length - 2) & sql_end.Substring(0, sql_end.Length - 2) & ");"
                            Else
                                sql = "UPDATE eleves SET "
                                numero = ""
                                nom = ""
                                prenom = ""
                                For i_champ = 0 To reader.FieldCount - 1
                                    nom_champ = lst_champs(i_champ)
                                    If nom_champ <> "" Then
                                        ' In this dBase update, numero is also written in SET,
                                        ' with the same value it is matched on.
                                        sql = sql & nom_champ & " = " & valeur_transformee(nom_champ, reader(i_champ)) & ", "
                                        If nom_champ = "numero" Then
                                            numero = valeur_transformee(nom_champ, reader(i_champ))
                                        ElseIf nom_champ = "nom" Then
                                            nom = valeur_transformee(nom_champ, reader(i_champ))
                                        ElseIf nom_champ = "prenom" Then
                                            prenom = valeur_transformee(nom_champ, reader(i_champ))
                                        End If
                                    End If
                                Next
                                sql = sql.Substring(0, sql.Length - 2)
                                ' valeur_transformee returns numero quoted, so a mapped numero
                                ' always gives at least '' and the row is matched on numero. nom
                                ' and prenom are used only when no column maps to numero.
                                If numero <> "" Then
                                    sql = sql & " WHERE numero = " & numero & ";"
                                Else
                                    sql = sql & " WHERE nom = " & nom & " and prenom = " & prenom & ";"
                                End If
                            End If
                            ExecuterSQL(access_connexion_ecriture, sql)

                        End While
                        ' For the obnonex group, the placeholder rows are added before
                        ' traitements_post_importation runs, so they also receive numbers.
                        If Cl_Specifique.licence_appartient_groupe(Cl_Specifique.groupes.obnonex) Then generer_noms_ardoise(access_connexion_ecriture)
                        access_connexion_ecriture.Close()
                    End If
                End If
            End If
            reader.Close()
            access_connexion_lecture.Close()
            ' Runs whether the import succeeded or not. It completes the numbers, then shows the
            ' success or error screen according to importation_ok.
            traitements_post_importation()
        Catch ex As Exception
            Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurImportationDBase") & " " & nom_fichier_a_importer & " (" & numero_ligne & "). " & Cl_Commun.langue.get_texte("veuillezRecommencer"), ex.Message, "importer_fichier_dbf_thread", Me.Name, True)
            importation_ok = False
            ' This code runs on the worker thread, so the screen change has to go through Invoke
            ' to reach the UI thread.
            Me.Invoke(New delegate_type_bool(AddressOf afficher_panel), False, False, False, True)
        End Try
    End Sub
    Private Sub importer_fichier_csv()

        Dim fichier_thread As Thread = New Thread(New ThreadStart(AddressOf importer_fichier_csv_thread))
        fichier_thread.Start()

    End Sub
    ''' <summary>
    ''' Rereads the text file from its first line, with the same encoding and separator tests as the
    ''' preview. The first line is dropped only when coch_ignore_premiere_ligne is checked. The
    ''' reader and the connection are declared outside the Try so that the catch can close them.
    ''' </summary>
    Private Sub importer_fichier_csv_thread()

        Dim numero_ligne As Integer = 0
        Dim stream_reader As StreamReader = Nothing
        Dim access_connexion As OleDbConnection = Nothing
        Try
            Dim ligne_courante As String
            Dim sql As String
            Dim sql_beg As String
            Dim sql_end As String
            Dim position_separateur_initial As Integer
            Dim tableau_champs As String()
            Dim i_champ As Integer
            Dim nom_champ As String
            Dim separateur As String = Cl_Commun.separateur_csv
            Dim numero, nom, prenom As String

            access_connexion = New OleDbConnection

            If Not File.Exists(nom_fichier_a_importer) Then
                Cl_Fonctions.affiche_information(Cl_Commun.langue.get_texte("leFichierTexte") & " " & nom_fichier_a_importer & " " & Cl_Commun.langue.get_texte("nExistePasFichier"), "importer_fichier_csv_thread", Me.Name)
                importation_ok = False
            Else

                stream_reader = New StreamReader(nom_fichier_a_importer, System.Text.Encoding.GetEncoding(1252))
                ligne_courante = stream_reader.ReadLine
                If ligne_courante Is Nothing Then
                    Cl_Fonctions.affiche_information(Cl_Commun.langue.get_texte("leFichierTexte") & " " & nom_fichier_a_importer & " " & Cl_Commun.langue.get_texte("neContientAucuneDonnees"), "importer_fichier_csv_thread", Me.Name)
                    importation_ok = False
                Else
                    position_separateur_initial = InStr(ligne_courante, separateur)
                    If position_separateur_initial = 0 Then
                        Cl_Fonctions.affiche_information(Cl_Commun.langue.get_texte("leFichierTexte") & " " & nom_fichier_a_importer & " " & Cl_Commun.langue.get_texte("aFormatIncorrect") & " " & separateur, "importer_fichier_csv_thread", Me.Name)
                        importation_ok = False
                    Else
                        initialiser_nouvelle_base_eleve()
                        If importation_ok Then
                            access_connexion = Cl_Fonctions.ouvrir_connexion_access(nom_nouvelle_base)
                            If coch_ignore_premiere_ligne.Checked Then
                                If Not ligne_courante Is Nothing Then
                                    ' Reading the next line replaces the title line already read,
                                    ' so the loop starts at the first data line.
                                    ligne_courante = stream_reader.ReadLine
                                    numero_ligne += 1
                                End If

                            End If
                            While ligne_courante IsNot Nothing
                                numero_ligne += 1
                                ' An empty line writes nothing but is still counted, so
                                ' numero_ligne matches the line's position in the file, titles
                                ' included.
                                If ligne_courante <> "" Then
                                    If Not est_update Then
                                        sql_beg = "INSERT INTO eleves ("
                                        sql_end = ") VALUES ("

                                        ' Each line is split on its own, so the field count may
                                        ' differ from line to line; field i still maps to
                                        ' lst_champs(i).
                                        tableau_champs = ligne_courante.Split(separateur(0))
                                        For i_champ = 0 To tableau_champs.Length - 1
                                            nom_champ = lst_champs(i_champ)
                                            If nom_champ <> "" Then
                                                sql_beg = sql_beg & nom_champ & ", "
                                                sql_end = sql_end & valeur_transformee(nom_champ, tableau_champs(i_champ)) & ", "
                                            End If
                                        Next
                                        sql = sql_beg.Substring(0, sql_beg.Length - 2) & sql_end.Substring(0, sql_end.Length - 2) & ");"
                                    Else
                                        sql = "UPDATE eleves SET "
                                        numero = ""
                                        nom = ""
                                        prenom = ""
                                        tableau_champs = ligne_courante.Split(separateur(0))
                                        For i_champ = 0 To tableau_champs.Length - 1
                                            nom_champ = lst_champs(i_champ)
                                            If nom_champ <> "" And nom_champ <> "numero" Then
                                                sql = sql & nom_champ & " = " & valeur_transformee(nom_champ, tableau_champs(i_champ)) & ", "
                                            End If
                                            ' numero is the key matched, kept out of SET.
                                            If nom_champ = "numero" Then
                                                numero = valeur_transformee(nom_champ, tableau_champs(i_champ))
                                            ElseIf nom_champ = "nom" Then
                                                nom = valeur_transformee(nom_champ, tableau_champs(i_champ))
                                            ElseIf nom_champ = "prenom" Then
                                                prenom = valeur_transformee(nom_champ, tableau_champs(i_champ))
                                            End If
                                        Next
                                        sql = sql.Substring(0, sql.Length - 2)
                                        ' numero comes back quoted from valeur_transformee, so
                                        ' this test is always true when a column maps to numero.
                                        ' The WHERE uses nom and prenom only when none does.
                                        If numero <> "" Then
                                            sql = sql & " WHERE numero = " & numero & ";"
                                        Else
                                            sql = sql & " WHERE nom = " & nom & " and prenom = " & prenom & ";"
                                        End If
                                    End If
                                    Cl_Fonctions.ExecuterSQL(access_connexion, sql)
                                End If
                                ligne_courante = stream_reader.ReadLine
                            End While
                            If Cl_Specifique.licence_appartient_groupe(Cl_Specifique.groupes.obnonex) Then generer_noms_ardoise(access_connexion)
                            access_connexion.Close()
                        End If
                    End If
                End If
                stream_reader.Close()
            End If
            ' Reached once the reader is closed, whatever happened above; this call chooses the
            ' final screen.
            traitements_post_importation()
        Catch ex As Exception
            Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurImportationTexte") & " " & nom_fichier_a_importer & " (" & CStr(numero_ligne) & "). " & Cl_Commun.langue.get_texte("veuillezRecommencer"), ex.Message, "importer_fichier_csv_thread", Me.Name, True)
            If stream_reader IsNot Nothing Then stream_reader.Close()
            If access_connexion IsNot Nothing Then access_connexion.Close()
            importation_ok = False
            Me.Invoke(New delegate_type_bool(AddressOf afficher_panel), False, False, False, True)
        End Try
    End Sub
    Private Sub importer_fichier_xls()

        Dim fichier_thread As Thread = New Thread(New ThreadStart(AddressOf importer_fichier_xls_thread))
        fichier_thread.Start()

    End Sub

    ''' <summary>
    ''' Reads sheets through the Jet Excel connection. The same three attempts as
    ''' preparer_importation_xls give a first reader that only shows the file can be read; the rows
    ''' themselves come from the sheets in onglets, one query per sheet. With
    ''' coch_import_tous_onglets unchecked, only the first name in onglets is imported. numero_ligne
    ''' keeps counting across sheets, so the error message gives a running total.
    ''' </summary>
    Private Sub importer_fichier_xls_thread()
        Dim numero_ligne As Integer = 0
        Dim nom_feuille_calcul_source As String
        Dim access_connexion_lecture As OleDbConnection
        Dim access_connexion_ecriture As OleDbConnection
        Dim sql As String
        Dim sql_beg As String
        Dim sql_end As String
        Dim reader As OleDbDataReader
        Dim est_fichier_contient_des_donnees As Boolean
        Dim i_champ As Integer
        Dim nom_champ As String
        Dim numero, nom, prenom As String
        Dim donnee_transformee As String
        Dim est_ligne_vide As Boolean
        Dim onglets As List(Of String)


        Try
            access_connexion_lecture = New OleDbConnection
            access_connexion_ecriture = New OleDbConnection
            est_fichier_contient_des_donnees = True

            access_connexion_lecture = Cl_Fonctions.ouvrir_connexion_excel(nom_fichier_a_importer)
            nom_feuille_calcul_source = Cl_Fonctions.extraire_nom_feuille_excel(nom_fichier_a_importer, True)
            onglets = Cl_Fonctions.extraire_noms_feuilles_excel(nom_fichier_a_importer, True)
            ' An empty first sheet name stops the import before any base is created.
            If nom_feuille_calcul_source = "" Then
                Cl_Fonctions.affiche_information(Cl_Commun.langue.get_texte("aucuneFeuilleExcel"), "importer_fichier_xls_thread", Me.Name)
                importation_ok = False
            Else
                sql = "SELECT * FROM [" & nom_feuille_calcul_source & "]"
                reader = Cl_Fonctions.ExecuterSQLRetour(access_connexion_lecture, sql, True)
                If reader Is Nothing Then
                    nom_feuille_calcul_source = Cl_Fonctions.extraire_nom_feuille_excel(nom_fichier_a_importer, False)
                    onglets = Cl_Fonctions.extraire_noms_feuilles_excel(nom_fichier_a_importer, False)
                    sql = "SELECT * FROM [" & nom_feuille_calcul_source & "]"
                    reader = Cl_Fonctions.ExecuterSQLRetour(access_connexion_lecture, sql, False)
                End If


                If reader Is Nothing Then
                    nom_feuille_calcul_source = Cl_Fonctions.extraire_nom_feuille_excelx(nom_fichier_a_importer)
                    sql = "SELECT * FROM [" & nom_feuille_calcul_source & "]"
                    reader = Cl_Fonctions.ExecuterSQLRetour(access_connexion_lecture, sql, False)
                End If

                If reader Is Nothing Then
                    Cl_Fonctions.affiche_information(Cl_Commun.langue.get_texte("aucuneDonneesDansFichier"), "importer_fichier_xls_thread", Me.Name)
                    importation_ok = False
                Else

                    initialiser_nouvelle_base_eleve()
                    If importation_ok Then
                        access_connexion_ecriture = Cl_Fonctions.ouvrir_connexion_access(nom_nouvelle_base)
                        For Each nom_feuille_calcul_source In onglets
                            sql = "SELECT * FROM [" & nom_feuille_calcul_source & "]"
                            ' The probe reader, then each sheet's, is closed before the next.
                            If reader IsNot Nothing Then reader.Close()
                            reader = Cl_Fonctions.ExecuterSQLRetour(access_connexion_lecture, sql, False)
                            If Not reader Is Nothing Then
                                ' The title row is skipped on every sheet, not only on the first
                                ' one.
                                If coch_ignore_premiere_ligne.Checked Then
                                    If reader.Read Then
                                        numero_ligne += 1
                                    End If
                                End If
                                While reader.Read
                                    numero_ligne += 1
                                    If Not est_update Then
                                        sql_beg = "INSERT INTO eleves ("
                                        sql_end = ") VALUES ("
                                        ' In an insert, a row counts as empty when every used
                                        ' field transforms to nothing or to ''. sexe_garcon and
                                        ' redouble always transform to 0 or -1, so a row with
                                        ' either of them mapped is never treated as empty.
                                        est_ligne_vide = True
                                        For i_champ = 0 To reader.FieldCount - 1
                                            nom_champ = lst_champs(i_champ)
                                            If nom_champ <> "" Then
                                                sql_beg = sql_beg & nom_champ & ", "
                                                donnee_transformee = valeur_transformee(nom_champ, reader(i_champ))
                                                If Not String.IsNullOrEmpty(donnee_transformee) And donnee_transformee <> "''" Then
                                                    est_ligne_vide = False
                                                End If
                                                sql_end = sql_end & donnee_transformee & ", "
                                            End If
                                        Next
                                        sql = sql_beg.Substring(0, sql_beg.Length - 2) & sql_end.Substring(0, sql_end.Length - 2) & ");"
                                    Else
                                        sql = "UPDATE eleves SET "
                                        numero = ""
                                        nom = ""
                                        prenom = ""
                                        ' In update mode every row is run; no row is skipped as
                                        ' empty.
                                        est_ligne_vide = False
                                        For i_champ = 0 To reader.FieldCount - 1
                                            nom_champ = lst_champs(i_champ)
                                            ' numero is kept out of SET and used only in the
                                            ' WHERE.
                                            If nom_champ <> "" And nom_champ <> "numero" Then
                                                sql = sql & nom_champ & " = " & valeur_transformee(nom_champ, reader(i_champ)) & ", "
                                            End If
                                            If nom_champ = "numero" Then
                                                numero = valeur_transformee(nom_champ, reader(i_champ))
                                            ElseIf nom_champ = "nom" Then
                                                nom = valeur_transformee(nom_champ, reader(i_champ))
                                            ElseIf nom_champ = "prenom" Then
                                                prenom = valeur_transformee(nom_champ, reader(i_champ))
                                            End If
                                        Next
                                        sql = sql.Substring(0, sql.Length - 2)
                                        If numero <> "" Then
                                            sql = sql & " WHERE numero = " & numero & ";"
                                        Else
                                            sql = sql & " WHERE nom = " & nom & " and prenom = " & prenom & ";"
                                        End If
                                    End If
                                    If Not est_ligne_vide Then
                                        ExecuterSQL(access_connexion_ecriture, sql)
                                    End If
                                End While
                            End If
                            ' Stops after the first sheet in onglets unless the all-sheets box is
                            ' checked.
                            If Not coch_import_tous_onglets.Checked Then
                                Exit For
                            End If
                        Next
                        If Cl_Specifique.licence_appartient_groupe(Cl_Specifique.groupes.obnonex) Then generer_noms_ardoise(access_connexion_ecriture)
                        access_connexion_ecriture.Close()
                    End If
                End If
                ' Closes the last sheet's reader, or the probe reader when no sheet was read.
                If reader IsNot Nothing Then reader.Close()
            End If
            access_connexion_lecture.Close()
            traitements_post_importation()
        Catch ex As Exception
            Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurImportationExcel") & " " & nom_fichier_a_importer & " (" & CStr(numero_ligne) & "). " & Cl_Commun.langue.get_texte("veuillezRecommencer"), ex.Message, "importer_fichier_xls_thread", Me.Name, True)
            importation_ok = False
            Me.Invoke(New delegate_type_bool(AddressOf afficher_panel), False, False, False, True)
        End Try
    End Sub
    Private Sub importer_fichier_xlsx()

        Dim fichier_thread As Thread = New Thread(New ThreadStart(AddressOf importer_fichier_xlsx_thread))
        fichier_thread.Start()

    End Sub
    ''' <summary>
    ''' Reads with ClosedXML and writes each worksheet in turn, or only the first when
    ''' coch_import_tous_onglets is unchecked. i_ligne_courante is the 0-based row index within the
    ''' current sheet, starts at 1 when the title row is skipped, and is the number the error
    ''' message shows. Row and column counts come from each sheet's own collections, while
    ''' lst_champs stays the same for all sheets.
    ''' </summary>
    Private Sub importer_fichier_xlsx_thread()
        Dim access_connexion_ecriture As OleDbConnection
        Dim sql As String
        Dim sql_beg As String
        Dim sql_end As String
        Dim i_champ, nbColonnes As Integer
        Dim nom_champ As String
        Dim numero, nom, prenom As String
        Dim donnee_transformee As String
        Dim Feuille As IXLWorksheet
        Dim Classeur As XLWorkbook
        Dim i_ligne_courante As Integer = 0
        Dim est_ligne_vide As Boolean
        Dim est_fichier_contient_des_donnees As Boolean


        Try
            access_connexion_ecriture = New OleDbConnection
            est_fichier_contient_des_donnees = True

            ' The whole workbook is opened first. initialiser_nouvelle_base_eleve runs only after
            ' that succeeds, so an unreadable file creates no base.
            Classeur = New XLWorkbook(nom_fichier_a_importer)

            initialiser_nouvelle_base_eleve()
            If importation_ok Then
                access_connexion_ecriture = Cl_Fonctions.ouvrir_connexion_access(nom_nouvelle_base)
                For Each Feuille In Classeur.Worksheets
                    i_ligne_courante = 0
                    If coch_ignore_premiere_ligne.Checked Then
                        i_ligne_courante += 1
                    End If
                    nbColonnes = Feuille.Columns.Count
                    Try
                        'recherche max des colonnes
                        For i As Integer = 0 To Feuille.Rows.Count - 1
                            If nbColonnes < Feuille.Columns.Count Then nbColonnes = Feuille.Columns.Count
                        Next
                    Catch ex As Exception
                    End Try

                    ' The sheet's row count bounds the loop; skipping the title row just starts
                    ' the index at 1.
                    While i_ligne_courante < Feuille.Rows.Count
                        If Not est_update Then
                            sql_beg = "INSERT INTO eleves ("
                            sql_end = ") VALUES ("
                            est_ligne_vide = True
                            For i_champ = 0 To nbColonnes - 1
                                nom_champ = lst_champs(i_champ)
                                If nom_champ <> "" Then
                                    sql_beg = sql_beg & nom_champ & ", "
                                    ' Cell is 1-based, hence the + 1 on both indices. The cell's
                                    ' Value goes to valeur_transformee, which calls ToString on
                                    ' it.
                                    donnee_transformee = valeur_transformee(nom_champ, Feuille.Cell(i_ligne_courante + 1, i_champ + 1).Value)
                                    ' Uses the same empty-row rule as the .xls import.
                                    If Not String.IsNullOrEmpty(donnee_transformee) And donnee_transformee <> "''" Then
                                        est_ligne_vide = False
                                    End If
                                    sql_end = sql_end & donnee_transformee & ", "
                                End If
                            Next
                            sql = sql_beg.Substring(0, sql_beg.Length - 2) & sql_end.Substring(0, sql_end.Length - 2) & ");"
                        Else
                            sql = "UPDATE eleves SET "
                            numero = ""
                            nom = ""
                            prenom = ""
                            est_ligne_vide = False
                            For i_champ = 0 To nbColonnes - 1
                                nom_champ = lst_champs(i_champ)
                                If nom_champ <> "" And nom_champ <> "numero" Then
                                    sql = sql & nom_champ & " = " & valeur_transformee(nom_champ, Feuille.Cell(i_ligne_courante + 1, i_champ + 1).Value) & ", "
                                End If
                                If nom_champ = "numero" Then
                                    numero = valeur_transformee(nom_champ, Feuille.Cell(i_ligne_courante + 1, i_champ + 1).Value)
                                ElseIf nom_champ = "nom" Then
                                    nom = valeur_transformee(nom_champ, Feuille.Cell(i_ligne_courante + 1, i_champ + 1).Value)
                                ElseIf nom_champ = "prenom" Then
                                    prenom = valeur_transformee(nom_champ, Feuille.Cell(i_ligne_courante + 1, i_champ + 1).Value)
                                End If
                            Next
                            sql = sql.Substring(0, sql.Length - 2)
                            If numero <> "" Then
                                sql = sql & " WHERE numero = " & numero & ";"
                            Else
                                sql = sql & " WHERE nom = " & nom & " and prenom = " & prenom & ";"
                            End If
                        End If
                        If Not est_ligne_vide Then
                            ExecuterSQL(access_connexion_ecriture, sql)
                        End If
                        i_ligne_courante += 1
                    End While
                    If Not coch_import_tous_onglets.Checked Then
                        Exit For
                    End If
                Next
                If Cl_Specifique.licence_appartient_groupe(Cl_Specifique.groupes.obnonex) Then generer_noms_ardoise(access_connexion_ecriture)
                access_connexion_ecriture.Close()
            End If
            traitements_post_importation()
        Catch ex As Exception
            Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurImportationExcel") & " " & nom_fichier_a_importer & " (" & CStr(i_ligne_courante) & "). " & Cl_Commun.langue.get_texte("veuillezRecommencer"), ex.Message, "importer_fichier_xlsx_thread", Me.Name, True)
            importation_ok = False
            Me.Invoke(New delegate_type_bool(AddressOf afficher_panel), False, False, False, True)
        End Try
    End Sub

    Private Sub importer_fichier_ods()

        Dim fichier_thread As Thread = New Thread(New ThreadStart(AddressOf importer_fichier_ods_thread))
        fichier_thread.Start()

    End Sub
    ''' <summary>
    ''' numero_ligne walks the rows of lignes, and numero_colonne walks the values of one row. The
    ''' error message reports numero_ligne, which is the row index.
    ''' </summary>
    Private Sub importer_fichier_ods_thread()

        Dim numero_ligne As Integer = 0
        Dim numero_colonne As Integer = 0
        Try

            Dim access_connexion As OleDbConnection = New OleDbConnection
            Dim sql As String = ""
            Dim champ_source As String
            Dim chemin_temp_commun As String = infos_application.ods_repertoire_extraction
            Dim chemin_xml_commun As String = infos_application.ods_chemin_xml
            Dim lignes As List(Of List(Of String))
            Dim valeurs As List(Of String)
            Dim nbColonnes As Integer

            Cl_Fonctions.PrepareOds(nom_fichier_a_importer)
            ' Unlike the preview, no 1 is added to the count here; only its sign is tested.
            nbColonnes = Cl_Fonctions.OdsCompterColonnes()
            ' With the all-sheets box checked, lignes holds the rows of every sheet one after
            ' another.
            lignes = Cl_Fonctions.OdsGetValeurs(coch_import_tous_onglets.Checked)
            If nbColonnes <= 0 Then
                Cl_Fonctions.affiche_information(Cl_Commun.langue.get_texte("aucuneDonneesDansFichier"), "importer_fichier_ods_thread", Me.Name)
            Else
                initialiser_nouvelle_base_eleve()
                access_connexion = Cl_Fonctions.ouvrir_connexion_access(nom_nouvelle_base)

                Dim sql_beg As String = Nothing
                Dim sql_end As String = Nothing
                ' est_entete drops only the very first row of lignes, once for the whole list,
                ' even when rows from several sheets follow.
                Dim est_entete As Boolean = coch_ignore_premiere_ligne.Checked
                Dim nom_champ As String = Nothing
                Dim donnee_transformee As String = Nothing
                Dim numero As String = Nothing
                Dim nom As String = Nothing
                Dim prenom As String = Nothing
                If Not est_update Then
                    For numero_ligne = 0 To lignes.Count - 1
                        valeurs = lignes.Item(numero_ligne)
                        For numero_colonne = 0 To valeurs.Count - 1
                            champ_source = lst_champs(numero_colonne)
                            ' In Visual Basic, a String compared with Nothing is compared with "",
                            ' so an empty Id, the not-used entry, is left out here.
                            If champ_source <> Nothing Then
                                ' += on a Nothing string starts from "", so the first field needs
                                ' no special case.
                                sql_beg += lst_champs(numero_colonne) & ", "
                                sql_end += valeur_transformee(champ_source, valeurs(numero_colonne)) & ", "
                            End If
                        Next
                        sql_beg = sql_beg.Substring(0, sql_beg.Length - 2)
                        sql_end = sql_end.Substring(0, sql_end.Length - 2)
                        ' The statement is built for the title row as well; est_entete only
                        ' decides whether it is run.
                        sql = " INSERT INTO eleves (" & sql_beg & ") VALUES (" & sql_end & ");"
                        If est_entete Then
                            est_entete = False
                        Else
                            ExecuterSQL(access_connexion, sql)
                        End If
                        sql_beg = Nothing
                        sql_end = Nothing
                    Next
                Else
                    For numero_ligne = 0 To lignes.Count - 1
                        valeurs = lignes.Item(numero_ligne)
                        For numero_colonne = 0 To valeurs.Count - 1
                            champ_source = lst_champs(numero_colonne)
                            nom_champ = lst_champs(numero_colonne)
                            donnee_transformee = valeur_transformee(champ_source, valeurs(numero_colonne))
                            ' As for an insert, a column not used stays out of the statement.
                            If champ_source <> Nothing Then sql_beg += nom_champ & " = " & donnee_transformee & ", "
                            If nom_champ = "numero" Then
                                numero = donnee_transformee
                            End If
                            If nom_champ = "nom" Then
                                nom = donnee_transformee
                            End If
                            If nom_champ = "prenom" Then
                                prenom = donnee_transformee
                            End If
                        Next
                        sql_beg = sql_beg.Substring(0, sql_beg.Length - 2)
                        ' numero is quoted when mapped, so it is used whenever a column maps to
                        ' numero; otherwise nom and prenom must both have been set.
                        If numero <> Nothing Then
                            sql_end = "numero = " & numero
                        ElseIf nom <> Nothing And prenom <> Nothing Then
                            sql_end = "nom = " & nom & " AND prenom = " & prenom
                        End If
                        sql = " UPDATE eleves SET " & sql_beg & " WHERE " & sql_end & ";"
                        If est_entete Then
                            est_entete = False
                        Else
                            ExecuterSQL(access_connexion, sql)
                        End If
                        nom_champ = Nothing
                        donnee_transformee = Nothing
                        sql_beg = Nothing
                        sql_end = Nothing
                        ' A row whose last cells are empty is shorter: no key of this row may come
                        ' from the row before.
                        numero = Nothing
                        nom = Nothing
                        prenom = Nothing
                    Next
                End If
                If Cl_Specifique.licence_appartient_groupe(Cl_Specifique.groupes.obnonex) Then generer_noms_ardoise(access_connexion)
                access_connexion.Close()
            End If
            ' Removes the extracted folder after the import, as the preview does.
            Directory.Delete(chemin_temp_commun, True)

            access_connexion.Close()
            traitements_post_importation()
        Catch ex As Exception
            Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurImportationTexte") & " " & nom_fichier_a_importer & " (" & CStr(numero_ligne) & "). " & Cl_Commun.langue.get_texte("veuillezRecommencer"), ex.Message, "importer_fichier_ods_thread", Me.Name, True)
            importation_ok = False
            Me.Invoke(New delegate_type_bool(AddressOf afficher_panel), False, False, False, True)
        End Try
    End Sub

    ''' <summary>
    ''' Shows exactly the panels whose flag is True; with every flag False, only pnl_attendre shows.
    ''' Callers on a worker thread reach this method through Invoke with delegate_type_bool.
    ''' </summary>
    Private Sub afficher_panel(ByVal etat1 As Boolean, ByVal etat2 As Boolean, ByVal etat3_ok As Boolean, ByVal etat3_erreur As Boolean)
        Me.pnl_ecran1.Visible = etat1
        Me.pnl_ecran2.Visible = etat2
        Me.pnl_ecran3_ok.Visible = etat3_ok
        Me.pnl_ecran3_erreur.Visible = etat3_erreur
        Me.pnl_attendre.Visible = Not (etat1 Or etat2 Or etat3_erreur Or etat3_ok)
    End Sub
    ''' <summary>
    ''' Builds the choice list, the preview table with nb_champs string columns, and one combo per
    ''' column laid over the mapping row. Each preparer calls it once, before adding sample rows,
    ''' because the number of combos and of table columns is set only here.
    ''' </summary>
    Private Sub remplir_datagrid(ByVal nb_champs As Integer)
        Try

            ' Each Id below goes unchanged into the workers' SQL as a column name of eleves, so a
            ' new entry must match a column of that table. The order here is the order shown in
            ' the combos.
            liste_champs_default.Columns.Add(New DataColumn("Id", GetType(System.String)))
            liste_champs_default.Columns.Add(New DataColumn("Nom", GetType(System.String)))

            ' The first entry has an empty Id and a bracketed label. It is the not-used choice
            ' that every column starts with.
            liste_champs_default.Rows.Add(liste_champs_default.NewRow)
            liste_champs_default.Rows(liste_champs_default.Rows.Count - 1).Item(0) = ""
            liste_champs_default.Rows(liste_champs_default.Rows.Count - 1).Item(1) = "[" & Cl_Commun.langue.get_texte("nonUtilise") & "]"

            liste_champs_default.Rows.Add(liste_champs_default.NewRow)
            liste_champs_default.Rows(liste_champs_default.Rows.Count - 1).Item(0) = "numero"
            liste_champs_default.Rows(liste_champs_default.Rows.Count - 1).Item(1) = Cl_Commun.langue.get_texte("numeroLibelle")
            liste_champs_default.Rows.Add(liste_champs_default.NewRow)
            liste_champs_default.Rows(liste_champs_default.Rows.Count - 1).Item(0) = "numero_ine"
            liste_champs_default.Rows(liste_champs_default.Rows.Count - 1).Item(1) = Cl_Commun.langue.get_texte("numeroINELibelle")
            liste_champs_default.Rows.Add(liste_champs_default.NewRow)
            liste_champs_default.Rows(liste_champs_default.Rows.Count - 1).Item(0) = "nom"
            liste_champs_default.Rows(liste_champs_default.Rows.Count - 1).Item(1) = Cl_Commun.langue.get_texte("nomLibelle")
            liste_champs_default.Rows.Add(liste_champs_default.NewRow)
            liste_champs_default.Rows(liste_champs_default.Rows.Count - 1).Item(0) = "particule"
            liste_champs_default.Rows(liste_champs_default.Rows.Count - 1).Item(1) = Cl_Commun.langue.get_texte("particuleLibelle")
            liste_champs_default.Rows.Add(liste_champs_default.NewRow)
            liste_champs_default.Rows(liste_champs_default.Rows.Count - 1).Item(0) = "prenom"
            liste_champs_default.Rows(liste_champs_default.Rows.Count - 1).Item(1) = Cl_Commun.langue.get_texte("prenomLibelle")
            liste_champs_default.Rows.Add(liste_champs_default.NewRow)
            liste_champs_default.Rows(liste_champs_default.Rows.Count - 1).Item(0) = "classe"
            liste_champs_default.Rows(liste_champs_default.Rows.Count - 1).Item(1) = Cl_Commun.langue.get_texte("classeLibelle")
            liste_champs_default.Rows.Add(liste_champs_default.NewRow)
            liste_champs_default.Rows(liste_champs_default.Rows.Count - 1).Item(0) = "sexe_garcon"
            liste_champs_default.Rows(liste_champs_default.Rows.Count - 1).Item(1) = Cl_Commun.langue.get_texte("sexeLibelle")
            liste_champs_default.Rows.Add(liste_champs_default.NewRow)
            liste_champs_default.Rows(liste_champs_default.Rows.Count - 1).Item(0) = "date_naissance"
            liste_champs_default.Rows(liste_champs_default.Rows.Count - 1).Item(1) = Cl_Commun.langue.get_texte("dateNaissanceLibelle")
            liste_champs_default.Rows.Add(liste_champs_default.NewRow)
            liste_champs_default.Rows(liste_champs_default.Rows.Count - 1).Item(0) = "lieu_naissance"
            liste_champs_default.Rows(liste_champs_default.Rows.Count - 1).Item(1) = Cl_Commun.langue.get_texte("lieuNaissanceLibelle")
            liste_champs_default.Rows.Add(liste_champs_default.NewRow)
            liste_champs_default.Rows(liste_champs_default.Rows.Count - 1).Item(0) = "langue1"
            liste_champs_default.Rows(liste_champs_default.Rows.Count - 1).Item(1) = Cl_Commun.langue.get_texte("langue1Libelle")
            liste_champs_default.Rows.Add(liste_champs_default.NewRow)
            liste_champs_default.Rows(liste_champs_default.Rows.Count - 1).Item(0) = "langue2"
            liste_champs_default.Rows(liste_champs_default.Rows.Count - 1).Item(1) = Cl_Commun.langue.get_texte("langue2Libelle")
            liste_champs_default.Rows.Add(liste_champs_default.NewRow)
            liste_champs_default.Rows(liste_champs_default.Rows.Count - 1).Item(0) = "option1"
            liste_champs_default.Rows(liste_champs_default.Rows.Count - 1).Item(1) = Cl_Commun.langue.get_texte("option1Libelle")
            liste_champs_default.Rows.Add(liste_champs_default.NewRow)
            liste_champs_default.Rows(liste_champs_default.Rows.Count - 1).Item(0) = "option2"
            liste_champs_default.Rows(liste_champs_default.Rows.Count - 1).Item(1) = Cl_Commun.langue.get_texte("option2Libelle")
            liste_champs_default.Rows.Add(liste_champs_default.NewRow)
            liste_champs_default.Rows(liste_champs_default.Rows.Count - 1).Item(0) = "etablissement_origine"
            liste_champs_default.Rows(liste_champs_default.Rows.Count - 1).Item(1) = Cl_Commun.langue.get_texte("etablissementOrigineLibelle")
            liste_champs_default.Rows.Add(liste_champs_default.NewRow)
            liste_champs_default.Rows(liste_champs_default.Rows.Count - 1).Item(0) = "ville_origine"
            liste_champs_default.Rows(liste_champs_default.Rows.Count - 1).Item(1) = Cl_Commun.langue.get_texte("villeOrigineLibelle")
            liste_champs_default.Rows.Add(liste_champs_default.NewRow)
            liste_champs_default.Rows(liste_champs_default.Rows.Count - 1).Item(0) = "formation_origine"
            liste_champs_default.Rows(liste_champs_default.Rows.Count - 1).Item(1) = Cl_Commun.langue.get_texte("formationOrigineLibelle")
            liste_champs_default.Rows.Add(liste_champs_default.NewRow)
            liste_champs_default.Rows(liste_champs_default.Rows.Count - 1).Item(0) = "nom_responsable_legal"
            liste_champs_default.Rows(liste_champs_default.Rows.Count - 1).Item(1) = Cl_Commun.langue.get_texte("nomRLLibelle")
            liste_champs_default.Rows.Add(liste_champs_default.NewRow)
            liste_champs_default.Rows(liste_champs_default.Rows.Count - 1).Item(0) = "prenom_responsable_legal"
            liste_champs_default.Rows(liste_champs_default.Rows.Count - 1).Item(1) = Cl_Commun.langue.get_texte("prenomRLLibelle")
            liste_champs_default.Rows.Add(liste_champs_default.NewRow)
            liste_champs_default.Rows(liste_champs_default.Rows.Count - 1).Item(0) = "csp_responsable_legal"
            liste_champs_default.Rows(liste_champs_default.Rows.Count - 1).Item(1) = Cl_Commun.langue.get_texte("CSPRLLibelle")
            liste_champs_default.Rows.Add(liste_champs_default.NewRow)
            liste_champs_default.Rows(liste_champs_default.Rows.Count - 1).Item(0) = "adresse1_responsable_legal"
            liste_champs_default.Rows(liste_champs_default.Rows.Count - 1).Item(1) = Cl_Commun.langue.get_texte("adresse1RLLibelle")
            liste_champs_default.Rows.Add(liste_champs_default.NewRow)
            liste_champs_default.Rows(liste_champs_default.Rows.Count - 1).Item(0) = "adresse2_responsable_legal"
            liste_champs_default.Rows(liste_champs_default.Rows.Count - 1).Item(1) = Cl_Commun.langue.get_texte("adresse2RLLibelle")
            liste_champs_default.Rows.Add(liste_champs_default.NewRow)
            liste_champs_default.Rows(liste_champs_default.Rows.Count - 1).Item(0) = "code_postal_responsable_legal"
            liste_champs_default.Rows(liste_champs_default.Rows.Count - 1).Item(1) = Cl_Commun.langue.get_texte("codePostalRLLibelle")
            liste_champs_default.Rows.Add(liste_champs_default.NewRow)
            liste_champs_default.Rows(liste_champs_default.Rows.Count - 1).Item(0) = "ville_responsable_legal"
            liste_champs_default.Rows(liste_champs_default.Rows.Count - 1).Item(1) = Cl_Commun.langue.get_texte("villeRLLibelle")
            liste_champs_default.Rows.Add(liste_champs_default.NewRow)
            liste_champs_default.Rows(liste_champs_default.Rows.Count - 1).Item(0) = "tel_domicile_responsable_legal"
            liste_champs_default.Rows(liste_champs_default.Rows.Count - 1).Item(1) = Cl_Commun.langue.get_texte("telDomicileRLLibelle")
            liste_champs_default.Rows.Add(liste_champs_default.NewRow)
            liste_champs_default.Rows(liste_champs_default.Rows.Count - 1).Item(0) = "tel_travail_responsable_legal"
            liste_champs_default.Rows(liste_champs_default.Rows.Count - 1).Item(1) = Cl_Commun.langue.get_texte("telTravailRLLibelle")
            liste_champs_default.Rows.Add(liste_champs_default.NewRow)
            liste_champs_default.Rows(liste_champs_default.Rows.Count - 1).Item(0) = "tel_portable_responsable_legal"
            liste_champs_default.Rows(liste_champs_default.Rows.Count - 1).Item(1) = Cl_Commun.langue.get_texte("telPortableRLLibelle")
            liste_champs_default.Rows.Add(liste_champs_default.NewRow)
            liste_champs_default.Rows(liste_champs_default.Rows.Count - 1).Item(0) = "regime"
            liste_champs_default.Rows(liste_champs_default.Rows.Count - 1).Item(1) = Cl_Commun.langue.get_texte("regimeLibelle")
            liste_champs_default.Rows.Add(liste_champs_default.NewRow)
            liste_champs_default.Rows(liste_champs_default.Rows.Count - 1).Item(0) = "redouble"
            liste_champs_default.Rows(liste_champs_default.Rows.Count - 1).Item(1) = Cl_Commun.langue.get_texte("redoubleLibelle")

            Dim i_champ As Integer
            Dim champs_defaults As DataTable()

            For i_champ = 0 To nb_champs - 1
                liste_donnees.Columns.Add(New DataColumn("champ" & i_champ.ToString, GetType(System.String)))
            Next

            ' ReDim with nb_champs - 1 gives nb_champs slots, one per source column.
            ReDim listes_deroulantes_champs(nb_champs - 1)
            ReDim champs_defaults(nb_champs - 1)
            ' This first row becomes index LIGNE_NOMS_CHAMPS, 0; the caller adds the sample rows
            ' after it.
            liste_donnees.Rows.Add(liste_donnees.NewRow)
            ' Bound once it holds the mapping row: Mono's DataGrid, bound to an empty table, has
            ' no row for that first one.
            Me.dtg_import.DataSource = liste_donnees
            ' Every mapping cell starts with the empty Id of the first choice, so every column
            ' begins as not used.
            For i_champ = 0 To nb_champs - 1
                If i_champ < liste_champs_default.Rows.Count - 1 Then
                    liste_donnees.Rows(LIGNE_NOMS_CHAMPS).Item(i_champ) = liste_champs_default.Rows(0).Item(0)
                Else
                    liste_donnees.Rows(LIGNE_NOMS_CHAMPS).Item(i_champ) = liste_champs_default.Rows(0).Item(0)
                End If
            Next
            For i_champ = 0 To nb_champs - 1
                ' Each combo binds its own copy of the list. Combos on the same form bound to one
                ' shared table would share a position in the BindingContext, so choosing in one
                ' would change them all.
                champs_defaults(i_champ) = liste_champs_default.Copy
                listes_deroulantes_champs(i_champ) = New Cl_combobox
                listes_deroulantes_champs(i_champ).Name = "liste_deroulante_champ"
                listes_deroulantes_champs(i_champ).Visible = False
                ' Every combo takes the size and Top of column 0's mapping cell; dessiner_datagrid
                ' and scroller_datagrid set Left later.
                listes_deroulantes_champs(i_champ).Top = dtg_import.GetCellBounds(LIGNE_NOMS_CHAMPS, 0).Top
                listes_deroulantes_champs(i_champ).Left = 0
                listes_deroulantes_champs(i_champ).Width = dtg_import.GetCellBounds(LIGNE_NOMS_CHAMPS, 0).Width
                listes_deroulantes_champs(i_champ).Height = dtg_import.GetCellBounds(LIGNE_NOMS_CHAMPS, 0).Height
                ' Added before it is bound: under Mono a combo bound with no parent yet stays empty.
                Me.dtg_import.Controls.Add(listes_deroulantes_champs(i_champ))
                listes_deroulantes_champs(i_champ).DataSource = champs_defaults(i_champ)
                listes_deroulantes_champs(i_champ).ValueMember = "Id"
                listes_deroulantes_champs(i_champ).DisplayMember = "Nom"
                ' Keeps the mapping row up to date with each change of choice.
                AddHandler listes_deroulantes_champs(i_champ).SelectedIndexChanged, AddressOf changer_texte_liste_deroulante
            Next

        Catch ex As Exception
            Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurPreparationFenetre"), ex.Message, "remplir_datagrid", Me.Name, True)
        End Try
    End Sub
    ''' <summary>
    ''' Writes the chosen key into the mapping row so that dessiner_datagrid can restore the combo
    ''' when it reappears. The column is the one of the combo changed (sender), whatever the grid's
    ''' current cell.
    ''' </summary>
    Private Sub changer_texte_liste_deroulante(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' IndexOf finds which combo raised the event, and therefore which column to update.
            Dim i_colonne As Integer = Array.IndexOf(listes_deroulantes_champs, sender)
            Dim choix_courant As String = listes_deroulantes_champs(i_colonne).Items(listes_deroulantes_champs(i_colonne).SelectedIndex)(0)
            liste_donnees.Rows(LIGNE_NOMS_CHAMPS).Item(i_colonne) = choix_courant
        Catch ex As Exception
            Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurSelectionNouveauChamp"), ex.Message, "changer_texte_combo_dg", Me.Name, True)
        End Try
    End Sub
    ''' <summary>
    ''' Works only for a new base; in update mode it does nothing, and nom_nouvelle_base keeps the
    ''' path given to the constructor. It picks a folder under repertoire_travail from the cleaned
    ''' establishment name and creates it with its photo folder. It then copies the template .mdb
    ''' into it under the folder's own name and writes the establishment row and the version row.
    ''' Any failure shows a message and clears importation_ok, which every caller tests next.
    ''' </summary>
    Private Sub initialiser_nouvelle_base_eleve()
        Try
            If Not est_update Then
                Dim chemin_bdd_sans_caracteres_speciaux As String = enlever_caracteres_speciaux(txt_nom_etablissement.Text)
                Dim sql As String
                Dim access_connexion As OleDbConnection
                Dim annee_scolaire As String

                ' From August on, the school year is the current and the next year; before August,
                ' the previous and the current year. For year Y this gives Y-(Y+1) in month 9 and
                ' (Y-1)-Y in month 3.
                If Today.Month >= 8 Then
                    annee_scolaire = Today.Year.ToString & "-" & (Today.Year + 1).ToString
                Else
                    annee_scolaire = (Today.Year - 1).ToString & "-" & Today.Year.ToString
                End If
                ' If a folder already bears the school's name, the school year is appended to keep
                ' the new one apart. If that folder exists too, a number follows the year: (2),
                ' (3)... so that no earlier database is replaced.
                If Directory.Exists(repertoire_travail & chemin_bdd_sans_caracteres_speciaux) Then
                    chemin_bdd_sans_caracteres_speciaux = chemin_bdd_sans_caracteres_speciaux & " (" & annee_scolaire & ")"
                End If
                ' The name with the year appended is kept as the base for numbering, so the
                ' sequence runs name (year) (2), name (year) (3), and never name (year) (2) (3).
                Dim chemin_bdd_annee As String = chemin_bdd_sans_caracteres_speciaux
                Dim numero_base As Integer = 1
                While Directory.Exists(repertoire_travail & chemin_bdd_sans_caracteres_speciaux)
                    numero_base += 1
                    chemin_bdd_sans_caracteres_speciaux = chemin_bdd_annee & " (" & numero_base & ")"
                End While

                Cl_Fonctions.creer_repertoire(repertoire_travail & chemin_bdd_sans_caracteres_speciaux)
                Cl_Fonctions.creer_repertoire(repertoire_travail & chemin_bdd_sans_caracteres_speciaux & repertoire_photos)
                ' The draratro licence group gets an extra export folder inside the base folder.
                If Cl_Specifique.licence_appartient_groupe(Cl_Specifique.groupes.draratro) Then
                    Cl_Fonctions.creer_repertoire(repertoire_travail & chemin_bdd_sans_caracteres_speciaux & Cl_InfosApplication.repertoire_photos_export_permanent)
                End If
                ' The database file takes the folder's name: folder X under repertoire_travail
                ' holds X\X.mdb.
                nom_nouvelle_base = repertoire_travail & chemin_bdd_sans_caracteres_speciaux & "\" & chemin_bdd_sans_caracteres_speciaux & ".mdb"

                'création de la base de données
                If System.IO.File.Exists(nom_nouvelle_base) Then
                    ' The folder chosen above is a new one: no earlier database is there to be
                    ' replaced by this fresh copy of the template.
                    System.IO.File.Delete(nom_nouvelle_base)
                End If
                FileCopy(nom_base_access_modele, nom_nouvelle_base)
                access_connexion = Cl_Fonctions.ouvrir_connexion_access(nom_nouvelle_base)

                sql = "INSERT INTO infos_etablissement (libelle, code_postal, ville, annee_scolaire, code) " & _
                            "VALUES ('" & txt_nom_etablissement.Text.Replace("'", "''") & "','" & txt_code_postal.Text.Replace("'", "''") & "','" & txt_ville.Text.Replace("'", "''") & "','"
                If Today.Month >= 8 Then
                    sql = sql & Today.Year.ToString & " / " & (Today.Year + 1).ToString
                Else
                    sql = sql & (Today.Year - 1).ToString & " / " & Today.Year.ToString
                End If
                sql = sql & "', '" & txt_code.Text.Replace("'", "''") & "');"
                Cl_Fonctions.ExecuterSQL(access_connexion, sql)

                'mise a jour de la version
                sql = "INSERT INTO versions(numero_version, est_trombino) VALUES ('" & infos_application.version & "'," & IIf(infos_application.est_trombino_scolaire, "0", "-1") & ");"
                Cl_Fonctions.ExecuterSQL(access_connexion, sql)


                'fermeture de la base
                access_connexion.Close()
            End If
        Catch ex As Exception
            Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurInitialisationNouvelleBDD"), ex.Message, "initialiser_nouvelle_base_eleve", Me.Name, True)
            importation_ok = False
        End Try
    End Sub
    ''' <summary>
    ''' Turns one source value into the SQL literal for its target column. Text columns come back
    ''' quoted with inner quotes doubled; sexe_garcon and redouble come back unquoted as 0 or -1. A
    ''' value whose ToString fails, such as Nothing, is read as empty. Any other failure shows a
    ''' message and returns "".
    ''' </summary>
    Private Function valeur_transformee(ByVal nom_champ_access As String, ByVal valeur_entree_objet As Object) As String
        Try
            Dim valeur_entree As String = ""
            Dim valeur_sortie As String = ""
            Dim date_string As String

            Try
                valeur_entree = valeur_entree_objet.ToString
            Catch ex As Exception
                valeur_entree = ""
            End Try

            ' The upper-cased input is compared with the valeurFille1, valeurFille2 and valeurNon
            ' texts, with their first letters, and with "0". Any match gives 0; anything else, an
            ' empty cell included, gives -1.
            If nom_champ_access = "sexe_garcon" Then
                'cherche valeur garcon ou fille
                If valeur_entree.ToUpper = Cl_Commun.langue.get_texte("valeurFille1") Then
                    valeur_sortie = "0"
                ElseIf valeur_entree.ToUpper = Cl_Commun.langue.get_texte("valeurFille2") Then
                    valeur_sortie = "0"
                ElseIf valeur_entree.ToUpper = Cl_Commun.langue.get_texte("valeurFille1").Substring(0, 1) Then
                    valeur_sortie = "0"
                ElseIf valeur_entree.ToUpper = Cl_Commun.langue.get_texte("valeurFille2").Substring(0, 1) Then
                    valeur_sortie = "0"
                ElseIf valeur_entree = "0" Then
                    valeur_sortie = "0"
                ElseIf valeur_entree.ToUpper = Cl_Commun.langue.get_texte("valeurNon") Then
                    valeur_sortie = "0"
                ElseIf valeur_entree.ToUpper = Cl_Commun.langue.get_texte("valeurNon").Substring(0, 1) Then
                    valeur_sortie = "0"
                Else
                    valeur_sortie = "-1"
                End If
            ElseIf nom_champ_access = "redouble" Then
                'cherche valeur redoublant ou pas
                If valeur_entree.ToUpper = "R" Then
                    valeur_sortie = "-1"
                ElseIf valeur_entree.ToUpper = Cl_Commun.langue.get_texte("valeurRedouble2") Then
                    valeur_sortie = "-1"
                ElseIf valeur_entree.ToUpper = Cl_Commun.langue.get_texte("valeurRedouble3") Then
                    valeur_sortie = "-1"
                ElseIf valeur_entree.ToUpper = Cl_Commun.langue.get_texte("valeurRedouble4") Then
                    valeur_sortie = "-1"
                ElseIf valeur_entree.ToUpper = "X" Then
                    valeur_sortie = "-1"
                ElseIf valeur_entree.ToUpper = Cl_Commun.langue.get_texte("valeurOuiMini") Then
                    valeur_sortie = "-1"
                ElseIf valeur_entree.ToUpper = Cl_Commun.langue.get_texte("valeurOui") Then
                    valeur_sortie = "-1"
                ElseIf valeur_entree = "-1" Then
                    valeur_sortie = "-1"
                ElseIf valeur_entree = "1" Then
                    valeur_sortie = "-1"
                Else
                    valeur_sortie = "0"
                End If
            ElseIf nom_champ_access = "date_naissance" Then
                'cherche valeur date de naissance
                date_string = valeur_entree.Replace("'", "''")
                ' Only the first 10 characters are kept, so a value carrying a time after the date
                ' loses the time.
                If date_string.Length > 10 Then
                    date_string = date_string.Substring(0, 10)
                End If
                ' An 8-character value without a slash is reordered to dd/MM/yyyy. If characters
                ' 3-4 exceed 12 they cannot be a month, so the value is read as yyyyMMdd: for a
                ' year ending in 15, Substring(2, 2) is 15 > 12, which triggers the reordering.
                ' If characters 5-6 exceed 12 they are the start of a year, so the value is read
                ' as ddMMyyyy. Otherwise neither can be a year's start, as in 20120315, and the
                ' value is read as yyyyMMdd. Non-digits make Int32.Parse throw, which ends in the
                ' outer handler.
                If date_string.Length = 8 And Not date_string.Contains("/") Then
                    If Int32.Parse(date_string.Substring(2, 2)) > 12 Then
                        date_string = date_string.Substring(6, 2) & "/" & date_string.Substring(4, 2) & "/" & date_string.Substring(0, 4)
                    ElseIf Int32.Parse(date_string.Substring(4, 2)) > 12 Then
                        date_string = date_string.Substring(0, 2) & "/" & date_string.Substring(2, 2) & "/" & date_string.Substring(4, 4)
                    Else
                        date_string = date_string.Substring(6, 2) & "/" & date_string.Substring(4, 2) & "/" & date_string.Substring(0, 4)
                    End If
                End If
                ' dd/MM/yy gets its century: 20 below 30, 19 from 30 on.
                If date_string.Length = 8 And date_string.Contains("/") And date_string.LastIndexOf("/") = 5 Then
                    ' With the slashes removed, day and month are the first four digits and the
                    ' two-digit year is the last two.
                    Dim jour_mois_annee As String = date_string.Replace("/", "")
                    Dim jour_mois As String = jour_mois_annee.Substring(0, 4)
                    Dim annee As String = jour_mois_annee.Substring(4, 2)
                    If CInt(annee) < 30 And CInt(annee) < 80 Then
                        jour_mois_annee = jour_mois & "20" & annee
                    Else
                        jour_mois_annee = jour_mois & "19" & annee
                    End If
                    date_string = jour_mois_annee.Substring(0, 2) & "/" & jour_mois_annee.Substring(2, 2) & "/" & jour_mois_annee.Substring(4, 4)
                End If
                ' The date goes into the SQL as quoted text, in whatever form the steps above left
                ' it.
                valeur_sortie = "'" & date_string & "'"
            ElseIf nom_champ_access = "numero" Then
                'Extraction du champ numéro
                valeur_sortie = "'" & valeur_entree.Replace("'", "''").Trim() & "'"
            ElseIf nom_champ_access = "numero_ine" Then
                'Extraction du champ numéro
                valeur_sortie = "'" & valeur_entree.Replace("'", "''").Trim() & "'"
            Else
                ' Carriage returns, line feeds and tabs each become a space, then a single pass
                ' turns each pair of spaces into one: three spaces become two.
                valeur_sortie = "'" & valeur_entree.Replace("'", "''").Replace(Chr(13), " ").Replace(Chr(10), " ").Replace(Chr(9), " ").Replace("  ", " ") & "'"
            End If

            valeur_transformee = valeur_sortie

        Catch ex As Exception
            Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurTransformationValeur") & " - " & nom_champ_access & " - " & valeur_entree_objet & " - ", ex.Message, "valeur_transformee", Me.Name, True)
            valeur_transformee = ""
        End Try
    End Function

    ''' <summary>
    ''' Runs at the end of every file import thread, on that thread. It gives a generated number to
    ''' every eleves row whose numero is Null or empty. It then gives new numbers to every row
    ''' except the first of each group sharing a numero. However it ends, it reaches erreurIFI,
    ''' which shows the success or error screen.
    ''' </summary>
    Private Sub traitements_post_importation()

        Dim access_connexion As OleDbConnection = Nothing
        Dim reader As OleDbDataReader
        Dim reader_fils As OleDbDataReader
        Dim numero_eleve_suivant As String
        Dim sql As String
        Try


            'ouverture de la connexion
            access_connexion = Cl_Fonctions.ouvrir_connexion_access(nom_nouvelle_base)

            'Création des numéros d'élèves manquants
            sql = "SELECT num_auto FROM eleves WHERE numero IS NULL OR numero = '';"
            reader = Cl_Fonctions.ExecuterSQLRetour(access_connexion, sql, False)
            While reader.Read
                numero_eleve_suivant = Cl_Fonctions.generer_numero_eleve(access_connexion)
                ' An empty generated number stops the work. GoTo leaves the Try, which still runs
                ' the Finally before reaching erreurIFI.
                If numero_eleve_suivant = "" Then
                    importation_ok = False
                    GoTo erreurIFI 'GOTO autentique
                End If
                sql = "UPDATE eleves SET numero = '" & numero_eleve_suivant & "' WHERE num_auto = " & reader.Item("num_auto").ToString & ";"
                Cl_Fonctions.ExecuterSQL(access_connexion, sql)
            End While
            'Renumérotation des numéros en double
            sql = "SELECT numero, COUNT(*) FROM eleves GROUP BY numero HAVING COUNT(*) > 1;"
            reader = Cl_Fonctions.ExecuterSQLRetour(access_connexion, sql, False)
            While reader.Read
                ' The rows sharing one duplicated numero are read in num_auto order.
                sql = "SELECT num_auto FROM eleves WHERE numero = '" & reader.Item("numero").ToString.Replace("'", "''") & "' ORDER BY num_auto;"
                reader_fils = Cl_Fonctions.ExecuterSQLRetour(access_connexion, sql, False)
                ' The first row, the one with the lowest num_auto, is read and left alone, so it
                ' keeps the number. Example: numero 12 on num_auto 5, 8 and 9 leaves 5 with 12 and
                ' gives 8 and 9 new numbers.
                reader_fils.Read()
                While reader_fils.Read
                    numero_eleve_suivant = Cl_Fonctions.generer_numero_eleve(access_connexion)
                    If numero_eleve_suivant = "" Then
                        importation_ok = False
                        GoTo erreurIFI 'GOTO autentique
                    End If
                    sql = "UPDATE eleves SET numero = '" & numero_eleve_suivant & "' WHERE num_auto = " & reader_fils.Item("num_auto").ToString & ";"
                    Cl_Fonctions.ExecuterSQL(access_connexion, sql)
                End While
            End While

            access_connexion.Close()
        Catch ex As Exception
            importation_ok = False
            Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurTraitementsPostImportation"), ex.Message, "traitements_post_importation", Me.Name, True)
        Finally
            Try
                ' Closing an already closed OleDbConnection does nothing. The empty catch covers a
                ' connection left Nothing because it never opened.
                access_connexion.Close()
            Catch
            End Try

        End Try
' Reached after the Try or by GoTo; Invoke hands the screen change to the UI thread.
erreurIFI: 'autentique ! pour cacher cette erreur de la méchante boite !
        If importation_ok Then
            Me.Invoke(New delegate_type_bool(AddressOf afficher_panel), False, False, True, False)
        Else
            Me.Invoke(New delegate_type_bool(AddressOf afficher_panel), False, False, False, True)
        End If
    End Sub

    ''' <summary>
    ''' Sets the localized text of every label and button. charger_formulaire overwrites lbl_titre
    ''' right after, and the text of coch_import_tous_onglets is what the preparers append the sheet
    ''' count to.
    ''' </summary>
    Private Sub charger_libelles()
        lbl_titre.Text = langue.get_texte("importationFichier")
        lbl_ville.Text = langue.get_texte("villeRLLibelle2")
        lbl_code_postal.Text = langue.get_texte("codePostalRLLibelle2")
        lbl_code.Text = langue.get_texte("codeEtablissement")
        lbl_nom.Text = langue.get_texte("nomEtablissement")
        lbl_saisie_nom_etablissement.Text = langue.get_texte("saisirInformationEtablissement")
        coch_ignore_premiere_ligne.Text = langue.get_texte("ignorerPremiereLigne")
        coch_import_tous_onglets.Text = langue.get_texte("importTousOngletsXls")
        lbl_ordre_champs.Text = langue.get_texte("ordonnerChamps")
        lbl_importation_ok.Text = langue.get_texte("importationSucces")
        lbl_importation_erreur.Text = langue.get_texte("erreurImportation")
        Me.Text = langue.get_texte("titreImportationFichier")
        btn_annuler1.Texte = langue.get_texte("annuler")
        btn_suivant1.Texte = langue.get_texte("btnSuivant")
        btn_precedent2.Texte = langue.get_texte("btnPrecedent")
        btn_annuler2.Texte = langue.get_texte("annuler")
        btn_suivant2.Texte = langue.get_texte("btnSuivant")
        btn_terminer3_ok.Texte = langue.get_texte("btnTerminer")
        btn_terminer3_erreur.Texte = langue.get_texte("btnTerminer")
        btn_precedent3_erreur.Texte = langue.get_texte("btnPrecedent")
        coch_creer_classe_personnnel.Text = langue.get_texte("cocheCreerClassePersonnel")
        coch_creer_classe_enseignants.Text = langue.get_texte("cocheCreerClasseEnseignants")
        coch_creer_classe_fratries.Text = langue.get_texte("cocheCreerClasseFratries")
    End Sub

    ''' <summary>
    ''' For every distinct class, inserts one extra row with nom "AAA " followed by the class and
    ''' prenom "Ardoise". These rows have no numero and get one from traitements_post_importation.
    ''' Only the obnonex licence group calls this.
    ''' </summary>
    Private Sub generer_noms_ardoise(ByVal access_connexion As OleDbConnection)
        Try
            Dim reader_classes As OleDbDataReader
            Dim nom_eleve_suivant As String
            Dim prenom_eleve_suivant As String = "Ardoise"
            Dim sql As String

            ' DISTINCT yields one row per class value, an empty or Null class included.
            sql = "SELECT DISTINCT classe FROM eleves;"
            reader_classes = Cl_Fonctions.ExecuterSQLRetour(access_connexion, sql, False)
            If Not reader_classes Is Nothing Then
                While reader_classes.Read
                    nom_eleve_suivant = "AAA " & reader_classes.Item("classe").ToString
                    sql = "INSERT INTO eleves (nom, prenom, classe) VALUES ('" & nom_eleve_suivant.Replace("'", "''") & "', '" & prenom_eleve_suivant & "','" & reader_classes.Item("classe").ToString.Replace("'", "''") & "')"
                    Cl_Fonctions.ExecuterSQL(access_connexion, sql)
                End While
            End If


        Catch ex As Exception
            Cl_Fonctions.affiche_erreur("Erreur de génération des noms Ardoise", ex.Message, "generer_noms_ardoise", Me.Name, True)
        End Try
    End Sub
    ''' <summary>
    ''' Under the obnonex licence the code must be debutCodeEtablissement followed by exactly
    ''' nbChiffresCodeEtablissement digits. For a new database the name is required. An empty postal
    ''' code asks for confirmation under the obnonex licence and is accepted without a prompt
    ''' otherwise. Messages are shown here, so callers only test the result.
    ''' </summary>
    Private Function verifier_saisies() As Boolean
        verifier_saisies = True
        Try
            ' Each test below runs only when the ones before it passed, so at most one message is
            ' shown about the code.
            If licence_appartient_groupe(groupes.obnonex) Then
                If String.IsNullOrEmpty(txt_code.Text) Then
                    affiche_erreur(langue.get_texte("codeEtablissementInvalide"), "", "choisir_type_importation", Me.Name, True)
                    verifier_saisies = False
                ElseIf Not txt_code.Text.StartsWith(debutCodeEtablissement) Then
                    affiche_erreur(langue.get_texte("codeEtablissementInvalide"), "", "choisir_type_importation", Me.Name, True)
                    verifier_saisies = False
                ElseIf Not txt_code.Text.Length = debutCodeEtablissement.Length + nbChiffresCodeEtablissement Then
                    affiche_erreur(langue.get_texte("codeEtablissementInvalide"), "", "choisir_type_importation", Me.Name, True)
                    verifier_saisies = False
                ElseIf Not IsNumeric(txt_code.Text.Substring(debutCodeEtablissement.Length)) Then
                    affiche_erreur(langue.get_texte("codeEtablissementInvalide"), "", "choisir_type_importation", Me.Name, True)
                    verifier_saisies = False
                End If
            End If

            If verifier_saisies Then
                ' The name test is skipped in update mode, where no new base is created.
                If String.IsNullOrEmpty(txt_nom_etablissement.Text) And Not est_update Then
                    affiche_erreur(langue.get_texte("saisirLibelleEtablissement"), "", "choisir_type_importation", Me.Name, True)
                    verifier_saisies = False
                ElseIf String.IsNullOrEmpty(txt_code_postal.Text) And Not est_update Then
                    If licence_appartient_groupe(groupes.obnonex) Then
                        Dim reponse As Integer = MsgBox(langue.get_texte("pasSelectionneCodePostal") + " " + langue.get_texte("demandeConfirmationContinuer"), MsgBoxStyle.YesNo, langue.get_texte("titreConfirmation"))

                        If reponse = MsgBoxResult.Yes Then
                            verifier_saisies = True
                        Else
                            verifier_saisies = False
                        End If
                    End If

                End If
            End If
        Catch ex As Exception
            ' An exception shows a message and leaves the result as it stood: True, unless a test
            ' had already failed.
            affiche_erreur(langue.get_texte("erreurVerificationSaisiesImportation"), ex.Message, "verifier_saisies", Me.Name, True)
        End Try
    End Function
    ''' <summary>
    ''' Read by the caller once the constructor has returned.
    ''' </summary>
    Public Function est_importation_ok() As Boolean
        Return importation_ok
    End Function
    ''' <summary>
    ''' The created .mdb path for a new base, or the path given to the constructor in update mode.
    ''' </summary>
    Public Function get_nom_nouvelle_base() As String
        Return nom_nouvelle_base
    End Function
End Class
