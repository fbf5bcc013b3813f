' Lets the user export the student list to an Excel .xlsx file built with ClosedXML. On load the
' form initialises its custom buttons, selects the simple format and the all-classes options,
' loads translated labels and proposes the user's documents folder. The export button checks the
' folder and reads the school name from infos_etablissement to build a timestamped file name. It
' then passes the path, the chosen format and the class currently selected in the main form's
' class list to exporter_liste_eleves_format, which writes one header row and one row per student.
' Each handler catches its own exceptions and reports them through Cl_Fonctions.affiche_erreur
' with a translated message.
Imports ClosedXML.Excel
Imports System.IO

Imports System.Globalization

''' <summary>
''' Classe gérant le formulaire d'export des données des élèves au format Excel
''' </summary>
<CLSCompliant(True)> _
Public Class Form_exporter_eleves
    ' copie du formulaire principal.
    Private frm_principale As Form_principale
    ' information de l'application.
    Private infosApplication As Cl_InfosApplication

    ''' <summary>
    ''' Keeps a reference to the main form because the export reads the selected value of its class
    ''' list at the moment the export button is clicked, not when this form is built.
    ''' </summary>
    Public Sub New(ByRef frm_principale_param As Form_principale, ByVal infosUneApplication As Cl_InfosApplication)
        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Initialisations.
        frm_principale = frm_principale_param
        infosApplication = infosUneApplication

    End Sub

    ''' <summary>
    ''' Running charger_formulaire on Load resets the format, the scope and the folder to their
    ''' defaults every time the window is shown.
    ''' </summary>
    Private Sub Form_exporter_eleves_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        charger_formulaire()
    End Sub

    ''' <summary>
    ''' The buttons are custom controls that raise evenement_click rather than the standard Click
    ''' event, so each handler subscribes to that event and delegates to a private method.
    ''' </summary>
    Private Sub btn_parcourir_Click(sender As Object, e As EventArgs) Handles btn_parcourir.evenement_click
        parcourir_repertoire_export()
    End Sub

    Private Sub btn_fermer_Click(sender As Object, e As EventArgs) Handles btn_fermer.evenement_click
        fermer()
    End Sub

    Private Sub btn_exporter_Click(sender As Object, e As EventArgs) Handles btn_exporter.evenement_click
        exporter_liste_eleves()
    End Sub

    ''' <summary>
    ''' Permet d'initialiser le formulaire à son ouverture.
    ''' </summary>
    Public Sub charger_formulaire()
        ' Buttons are initialised before charger_libelles assigns their Texte. Any exception in
        ' these steps aborts the rest of the loading and is shown with the erreurChargementFenetre
        ' message.
        Try
            ' Charge les différents boutons de la fenêtre.
            btn_fermer.initialiser()
            btn_exporter.initialiser()
            btn_parcourir.initialiser()

            ' initialise les variables.
            opt_format_simple.Checked = True
            opt_format_complet.Checked = False
            ' The export filters on one class only when opt_pour_classe is checked, so with this
            ' default every class is exported.
            opt_pour_tous.Checked = True

            ' charge les libelles de l'application en fonction de la langue choisie.
            charger_libelles()

            ' initalise le répertoire de l'export.
            txt_repertoire.Text = Environment.GetFolderPath(System.Environment.SpecialFolder.Personal)

        Catch ex As Exception
            Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurChargementFenetre"), ex.Message, "charger_formulaire", MyBase.Name, True)
        End Try
    End Sub

    ''' <summary>
    ''' Ferme la fenêtre courante.
    ''' </summary>
    Private Sub fermer()
        ' Closing goes through a Try block so that a failure while closing is reported with a
        ' translated message instead of being raised to the caller.
        Try
            ' ferme la fenêtre courante.
            Me.Close()

        Catch ex As Exception
            Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurFermetureFenetre"), ex.Message, "fermer", MyBase.Name, True)
        End Try
    End Sub

    ''' <summary>
    ''' Affiche la boite de dialogue permettant sélectionner le répertoire ou seront stockés
    ''' les exports.
    ''' </summary>
    Private Sub parcourir_repertoire_export()
        Try
            ' Preselecting the current text opens the dialog on the folder already chosen. The
            ' text box changes only when the user confirms with OK, so cancelling keeps the
            ' previous folder.
            dlg_repertoire_export.SelectedPath = txt_repertoire.Text

            If dlg_repertoire_export.ShowDialog() = Windows.Forms.DialogResult.OK Then
                txt_repertoire.Text = dlg_repertoire_export.SelectedPath
            End If

        Catch ex As Exception
            Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurSelectionRepertoire"), ex.Message, "parcourir_repertoire_export", MyBase.Name, True)
        End Try
    End Sub

    ''' <summary>
    ''' Exporte la liste des élèves dans un fichier Excel
    ''' </summary>
    Private Sub exporter_liste_eleves()
        Try
            ' Simple format is the default and is switched off only when the complete option is
            ' checked.
            Dim format_export_simple As Boolean = True

            ' An empty folder field stops the export with the same information message used when
            ' the folder does not exist, and the window stays open.
            If String.IsNullOrEmpty(txt_repertoire.Text) Then
                Cl_Fonctions.affiche_information(Cl_Commun.langue.get_texte("selectionnerRepertoireListeElevesExistant"), "exporter_liste_eleves", MyBase.Name)

            Else
                ' charge le nom de l'établissement.
                Dim sql As String = "SELECT libelle FROM infos_etablissement;"
                ' Only the first row of infos_etablissement is read. With no row, or a null
                ' libelle, the school name stays empty and the file name then begins with the
                ' separating space.
                Dim dataReader As OleDb.OleDbDataReader = Cl_Fonctions.ExecuterSQLRetour(Cl_Commun.base_eleve, sql, False)
                Dim nom_etablissement As String = String.Empty
                If dataReader.Read Then
                    nom_etablissement = CStr(IIf(dataReader("libelle").Equals(DBNull.Value), "", dataReader("libelle").ToString))
                End If
                ' The reader is closed here, before exporter_liste_eleves_format opens its own
                ' reader on the same base.
                dataReader.Close()

                Dim chemin_export As String = txt_repertoire.Text
                ' Appending a backslash lets the file name be concatenated straight onto the
                ' folder, so that D:\Export becomes D:\Export\ before the name is added.
                If Not chemin_export.EndsWith("\") Then
                    chemin_export = chemin_export & "\"
                End If
                ' A folder that does not exist shows the information message and keeps the window
                ' open, so the user can pick another folder.
                If Not IO.Directory.Exists(chemin_export) Then
                    Cl_Fonctions.affiche_information(Cl_Commun.langue.get_texte("selectionnerRepertoireListeElevesExistant"), "exporter_liste_eleves", MyBase.Name)

                Else
                    ' créer des chemins.
                    chemin_export = chemin_export & _
                                    Cl_Fonctions.enlever_caracteres_speciaux(nom_etablissement) & " " & _
                                    Date.Now.Year & "-" & Date.Now.Month.ToString.PadLeft(2, "0"c) & "-" & Date.Now.Day.ToString.PadLeft(2, "0"c) & " " & _
                                    Date.Now.Hour.ToString.PadLeft(2, "0"c) & "-" & Date.Now.Minute.ToString.PadLeft(2, "0"c) & "-" & Date.Now.Second.ToString.PadLeft(2, "0"c) & ".xlsx"

                    ' supprime le fichier s'il existe déjà.
                    If IO.File.Exists(chemin_export) Then
                        ' The name built above is the school name passed through
                        ' enlever_caracteres_speciaux, a space, then year-month-day and
                        ' hour-minute-second with each part padded to two digits (month 3 gives
                        ' 03, hour 9 gives 09), then .xlsx. Any file already at that path is
                        ' deleted before the new workbook is saved.
                        IO.File.Delete(chemin_export)
                    End If

                    ' récupère le format de l'export.
                    If opt_format_complet.Checked = True Then
                        ' Only the format flag is read here. The class scope is read inside
                        ' exporter_liste_eleves_format from opt_pour_classe.
                        format_export_simple = False
                    End If

                    ' export au format.
                    Dim export_OK As Boolean = exporter_liste_eleves_format(format_export_simple, chemin_export, CStr(frm_principale.get_objet_lst_classes().SelectedValue))

                    ' affiche un message.
                    If export_OK Then
                        ' A success message appears only when the export returns True. On failure
                        ' the export method has already shown its own error, and the window closes
                        ' in both cases.
                        Cl_Fonctions.affiche_information(Cl_Commun.langue.get_texte("exportationTermineeOK"), "exporter_liste_eleves", MyBase.Name)
                    End If

                    ' ferme la fenêtre.
                    Me.Close()
                End If
            End If

        Catch ex As Exception
            ' Catches failures in the steps above, such as reading the school name or deleting an
            ' existing file. In that case the window stays open.
            Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurPreparationExportationListeEleves"), ex.Message, "exporter_liste_eleves", MyBase.Name, True)
        End Try
    End Sub

    ''' <summary>
    ''' Exporte la liste des élèves dans un fichier Excel.
    ''' </summary>
    ''' <param name="format_export_simple">Indique si l'on export le format SIMPLE ou non.</param>
    ''' <param name="chemin_fichier_export">Chemin du fichier d'export.</param>
    ''' <param name="nom_classe">Nom de la classe.</param>
    ''' <returns>Vrai si tout s'est bien passé, faux sinon.</returns>
    Public Function exporter_liste_eleves_format(ByVal format_export_simple As Boolean, _
                                                 ByVal chemin_fichier_export As String, _
                                                 ByVal nom_classe As String) As Boolean
        ' retour starts True and is set to False only in the Catch block, so the result means the
        ' whole sequence, including SaveAs, ran without an exception.
        Dim retour As Boolean = True
        Try
            ' initialisations.
            Dim dataReader As OleDb.OleDbDataReader
            Dim eleve As Cl_Eleve
            Dim sql As String

            ' créer le fichier xlsx.
            Dim fichierXLS As New ClosedXML.Excel.XLWorkbook()

            ' créer la prmeière page.
            Dim page_xlsx As IXLWorksheet = fichierXLS.Worksheets.Add(Cl_Commun.langue.get_texte("nomFeuilleExcel"))
            ' Row 1 holds the column headers, so student rows start at row 2.
            Dim ligne_courante As Integer = 1

            ' créer les entetes de colonnes en fonction du format
            page_xlsx.Cell(ligne_courante, 1).Value = Cl_Commun.langue.get_texte("numeroLibelle")
            ' Columns 1 to 6 are written for both formats, in the same order as the per-student
            ' cells in the loop below.
            page_xlsx.Cell(ligne_courante, 2).Value = Cl_Commun.langue.get_texte("nomLibelle")
            page_xlsx.Cell(ligne_courante, 3).Value = Cl_Commun.langue.get_texte("prenomLibelle")
            page_xlsx.Cell(ligne_courante, 4).Value = Cl_Commun.langue.get_texte("classeLibelle")
            page_xlsx.Cell(ligne_courante, 5).Value = Cl_Commun.langue.get_texte("dateNaissanceLibelle")
            page_xlsx.Cell(ligne_courante, 6).Value = Cl_Commun.langue.get_texte("sexeLibelle")


            ' The complete format adds columns 7 to 27, that is 21 more headers. Any column added
            ' here must also be written at the same index in the complete branch of the loop.
            If format_export_simple = False Then
                ' format COMPLET.
                page_xlsx.Cell(ligne_courante, 7).Value = Cl_Commun.langue.get_texte("regimeLibelle")
                page_xlsx.Cell(ligne_courante, 8).Value = Cl_Commun.langue.get_texte("redoubleLibelle")
                page_xlsx.Cell(ligne_courante, 9).Value = Cl_Commun.langue.get_texte("numeroINELibelle")
                page_xlsx.Cell(ligne_courante, 10).Value = Cl_Commun.langue.get_texte("lieuNaissanceLibelle")
                page_xlsx.Cell(ligne_courante, 11).Value = Cl_Commun.langue.get_texte("langue1Libelle")
                page_xlsx.Cell(ligne_courante, 12).Value = Cl_Commun.langue.get_texte("langue2Libelle")
                page_xlsx.Cell(ligne_courante, 13).Value = Cl_Commun.langue.get_texte("option1Libelle")
                page_xlsx.Cell(ligne_courante, 14).Value = Cl_Commun.langue.get_texte("option2Libelle")
                page_xlsx.Cell(ligne_courante, 15).Value = Cl_Commun.langue.get_texte("etablissementOrigineLibelle")
                page_xlsx.Cell(ligne_courante, 16).Value = Cl_Commun.langue.get_texte("villeOrigineLibelle")
                page_xlsx.Cell(ligne_courante, 17).Value = Cl_Commun.langue.get_texte("formationOrigineLibelle")
                page_xlsx.Cell(ligne_courante, 18).Value = Cl_Commun.langue.get_texte("nomRLLibelle")
                page_xlsx.Cell(ligne_courante, 19).Value = Cl_Commun.langue.get_texte("prenomRLLibelle")
                page_xlsx.Cell(ligne_courante, 20).Value = Cl_Commun.langue.get_texte("CSPRLLibelle")
                page_xlsx.Cell(ligne_courante, 21).Value = Cl_Commun.langue.get_texte("adresse1RLLibelle")
                page_xlsx.Cell(ligne_courante, 22).Value = Cl_Commun.langue.get_texte("adresse2RLLibelle2")
                page_xlsx.Cell(ligne_courante, 23).Value = Cl_Commun.langue.get_texte("codePostalRLLibelle")
                page_xlsx.Cell(ligne_courante, 24).Value = Cl_Commun.langue.get_texte("villeRLLibelle")
                page_xlsx.Cell(ligne_courante, 25).Value = Cl_Commun.langue.get_texte("telDomicileRLLibelle")
                page_xlsx.Cell(ligne_courante, 26).Value = Cl_Commun.langue.get_texte("telTravailRLLibelle")
                page_xlsx.Cell(ligne_courante, 27).Value = Cl_Commun.langue.get_texte("telPortableRLLibelle")
            End If

            ' construire le SQL.
            sql = "SELECT * FROM eleves"

            ' ajoute la condition pour le filtre sur la classe.
            If opt_pour_classe.Checked = True Then
                ' Quotes in the class name are doubled so that a name containing an apostrophe
                ' stays inside the SQL literal. When opt_pour_classe is unchecked, nom_classe is
                ' ignored and all students are selected.
                sql = sql & " WHERE classe = '" & Replace(nom_classe, "'", "''") & "'"
            End If

            ' ajoute le trie.
            sql = sql & " ORDER BY classe, nom, prenom;"

            ' execute la requête.
            dataReader = Cl_Fonctions.ExecuterSQLRetour(Cl_Commun.base_eleve, sql, False)

            ' parcourt chaque enregistrement.
            While dataReader.Read
                ' The row counter is increased before writing, so the first student lands on row
                ' 2. From the reader only num_auto is used: each student is reloaded through
                ' Cl_Eleve.Charger, and a num_auto that Long.Parse cannot read ends the whole
                ' export through the Catch.
                ligne_courante += 1

                ' instancie une nouvelle occurance de la classe personne.
                eleve = New Cl_Eleve()

                ' charge les informations dans cette classe.
                eleve.Charger(Long.Parse(dataReader("num_auto").ToString), Cl_Commun.base_eleve)

                ' ajoute la ligne.
                page_xlsx.Cell(ligne_courante, 1).Value = eleve.numero
                page_xlsx.Cell(ligne_courante, 2).Value = eleve.nom
                page_xlsx.Cell(ligne_courante, 3).Value = eleve.prenom
                page_xlsx.Cell(ligne_courante, 4).Value = eleve.classe
                ' The birth date is turned into text with the French culture whatever language the
                ' application uses, so the cell holds a string rather than an Excel date.
                page_xlsx.Cell(ligne_courante, 5).Value = eleve.date_naissance.ToString(New System.Globalization.CultureInfo("fr-fr"))
                ' Sex is exported as a translated label, boy or girl, chosen from the sexe_garcon
                ' flag.
                page_xlsx.Cell(ligne_courante, 6).Value = CStr(IIf(eleve.sexe_garcon, Cl_Commun.langue.get_texte("sexeGarconLibelle"), Cl_Commun.langue.get_texte("sexeFilleLibelle")))

                ' Same test as for the headers, so the data cells always line up with the header
                ' columns of the chosen format.
                If format_export_simple = False Then
                    ' format COMPLET.
                    page_xlsx.Cell(ligne_courante, 7).Value = eleve.regime
                    ' A repeating student gets the translated valeurRedouble2 marker, and the cell
                    ' is left empty otherwise.
                    page_xlsx.Cell(ligne_courante, 8).Value = CStr(IIf(eleve.redouble, Cl_Commun.langue.get_texte("valeurRedouble2"), String.Empty))
                    page_xlsx.Cell(ligne_courante, 9).Value = eleve.numero_ine
                    page_xlsx.Cell(ligne_courante, 10).Value = eleve.lieu_naissance
                    page_xlsx.Cell(ligne_courante, 11).Value = eleve.langue1
                    page_xlsx.Cell(ligne_courante, 12).Value = eleve.langue2
                    page_xlsx.Cell(ligne_courante, 13).Value = eleve.option1
                    page_xlsx.Cell(ligne_courante, 14).Value = eleve.option2
                    page_xlsx.Cell(ligne_courante, 15).Value = eleve.etablissement_origine
                    page_xlsx.Cell(ligne_courante, 16).Value = eleve.ville_origine
                    page_xlsx.Cell(ligne_courante, 17).Value = eleve.formation_origine
                    page_xlsx.Cell(ligne_courante, 18).Value = eleve.nom_responsable_legal
                    page_xlsx.Cell(ligne_courante, 19).Value = eleve.prenom_responsable_legal
                    page_xlsx.Cell(ligne_courante, 20).Value = eleve.csp_responsable_legal
                    page_xlsx.Cell(ligne_courante, 21).Value = eleve.adresse1_responsable_legal
                    page_xlsx.Cell(ligne_courante, 22).Value = eleve.adresse2_responsable_legal
                    page_xlsx.Cell(ligne_courante, 23).Value = eleve.code_postal_responsable_legal
                    page_xlsx.Cell(ligne_courante, 24).Value = eleve.ville_responsable_legal
                    page_xlsx.Cell(ligne_courante, 25).Value = eleve.tel_domicile_responsable_legal
                    page_xlsx.Cell(ligne_courante, 26).Value = eleve.tel_travail_responsable_legal
                    page_xlsx.Cell(ligne_courante, 27).Value = eleve.tel_portable_responsable_legal

                End If
            End While

            ' ferme le data reader.
            dataReader.Close()

            ' enregistre le fichier Excel.
            fichierXLS.SaveAs(chemin_fichier_export)

        Catch ex As Exception
            retour = False
            ' SaveAs is the last step, so an exception raised earlier in the method means this
            ' call writes no file.
            Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurExportationListeEleves"), ex.Message, "exporter_liste_eleves_format", MyBase.Name, True)
        End Try

        ' The caller uses this value only to decide whether to show the success message.
        Return retour
    End Function

    ''' <summary>
    ''' Charge les libelles de l'application dans les différentes parties de IHM.
    ''' </summary>
    Private Sub charger_libelles()
        ' titre de la fenêtre.
        lbl_titre.Text = Cl_Commun.langue.get_texte("exporterListeEleves")

        ' info.
        opt_format_simple.Text = Cl_Commun.langue.get_texte("formatListeElevesSimple")
        ' Option captions, the info label and the button texts are all looked up by a fixed key,
        ' so each key used here must exist in the language data loaded in Cl_Commun.langue.
        opt_format_complet.Text = Cl_Commun.langue.get_texte("formatListeElevesComplet")
        lbl_infos.Text = Cl_Commun.langue.get_texte("infosExportationListeEleves")
        opt_pour_classe.Text = Cl_Commun.langue.get_texte("pourClasseEnCours")
        opt_pour_tous.Text = Cl_Commun.langue.get_texte("pourToutesClasses")

        ' titre de la fenetre.
        Me.Text = Cl_Commun.langue.get_texte("titreExporterListeEleves")

        ' boutons de contrôle du formulaire.
        btn_parcourir.Texte = Cl_Commun.langue.get_texte("parcourir")
        ' Button captions are set through the custom controls' Texte property, after
        ' charger_formulaire has initialised the buttons.
        btn_fermer.Texte = Cl_Commun.langue.get_texte("fermer")
        btn_exporter.Texte = Cl_Commun.langue.get_texte("btnExporter")

        ' libelle pour le répertoire de l'export.
        lbl_repertoire_export.Text = Cl_Commun.langue.get_cle("repertoireListeEleves")

    End Sub

End Class
