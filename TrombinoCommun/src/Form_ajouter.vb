' Dialog that adds one student to the open database. On load it sets up its custom buttons and
' localized labels, and fills the class list with the distinct classes already in the eleves
' table. It then preselects the class chosen on the main form passed to the constructor. Adding
' checks that the name, first name, number and class are filled and refuses a number that Cl_Eleve
' finds already in use. It then inserts the row, refreshes the main form's class list and selects
' the new student there before closing. Enter and Escape in the text boxes and the class list run
' add and cancel, and each step reports exceptions through affiche_erreur.
Imports OleDb
Public Class Form_ajouter

    '---------------------------------------------------------------------------------------------------
    'se plug sur la form principale
    Private frm_principale As Form_principale

#Region "Evenements"
    '---------------------------------------------------------------------------------------------------
    Public Sub New(ByRef frm_principale_param As Form_principale)

        ' Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        Me.frm_principale = frm_principale_param

    End Sub
    ''' <summary>
    ''' Load runs after the constructor has stored frm_principale, which charger_formulaire reads to
    ''' preselect the current class.
    ''' </summary>
    Private Sub Form_ajouter_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        charger_formulaire()
    End Sub
    Private Sub btn_generer_numero_Click(sender As System.Object, e As System.EventArgs) Handles btn_generer_numero.evenement_click
        remplir_nouveau_numero_eleve()
    End Sub
    Private Sub btn_annuler_Click(sender As System.Object, e As System.EventArgs) Handles btn_annuler.evenement_click
        annuler()
    End Sub
    Private Sub btn_ajouter_Click(sender As System.Object, e As System.EventArgs) Handles btn_ajouter.evenement_click
        ajouter_eleve()
    End Sub
    Private Sub txt_nom_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_nom.KeyPress
        touches_raccourci(e)
    End Sub
    Private Sub txt_numero_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_numero.KeyPress
        touches_raccourci(e)
    End Sub
    Private Sub txt_prenom_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_prenom.KeyPress
        touches_raccourci(e)
    End Sub
    Private Sub lst_classes_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles lst_classes.KeyPress
        touches_raccourci(e)
    End Sub
#End Region

#Region "Methodes"
    '---------------------------------------------------------------------------------------------------
    Private Sub charger_formulaire()
        Try
            'initialisation boutons
            btn_annuler.initialiser()
            btn_ajouter.initialiser()
            btn_generer_numero.initialiser()
            'libelles 
            charger_libelles()
            ' chargement de la liste des classes
            remplir_liste_classes()
            ' selection de la classe courante
            If frm_principale.get_objet_lst_classes.SelectedValue IsNot Nothing Then lst_classes.SelectedValue = frm_principale.get_objet_lst_classes.SelectedValue
        Catch ex As Exception
            affiche_erreur(langue.get_texte("erreurChargementFenetre"), ex.Message, "charger_formulaire", Name, True)
        End Try
    End Sub
    '---------------------------------------------------------------------------------------------------
    Private Sub annuler()
        Try
            Me.Close()
        Catch ex As Exception
            affiche_erreur(langue.get_texte("erreurFermetureFenetre"), ex.Message, "annuler", Name, True)
        End Try
    End Sub
    '---------------------------------------------------------------------------------------------------
    Private Sub remplir_nouveau_numero_eleve()
        Try
            ' The generated number only fills the text box; uniqueness is checked again in
            ' ajouter_eleve when the student is actually added.
            txt_numero.Text = generer_numero_eleve(Nothing)
        Catch ex As Exception
            affiche_erreur(langue.get_texte("erreurRemplissageNouveauNumeroEleve"), ex.Message, "remplir_nouveau_numero_eleve", Name, True)
        End Try
    End Sub
    '--------------------------------------------------------------------------------------------------------------------------------------------------
    Private Sub ajouter_eleve()
        Dim eleve_ As New Cl_Eleve
        Dim osql As String
        Dim reader_maxnum As OleDbDataReader

        ' Fields are checked in the order nom, prenom, numero, classe, and only the first empty
        ' one is reported; every such branch ends the method without writing to the database.
        Try
            'verifier que l'utilisateur a bien mis des valeurs dans les champs
            If txt_nom.Text = "" Then
                affiche_information(langue.get_texte("saisirNomFamille"), "modifier_eleve", Name)
            ElseIf txt_prenom.Text = "" Then
                affiche_information(langue.get_texte("saisirPrenom"), "modifier_eleve", Name)
            ElseIf txt_numero.Text = "" Then
                affiche_information(langue.get_texte("saisirNumeroEleve"), "modifier_eleve", Name)
            ElseIf lst_classes.Text = "" Then
                affiche_information(langue.get_texte("saisirClasse"), "modifier_eleve", Name)
                Exit Sub
            Else
                'vérifier que le numéro élève n'est pas déjà utilisé
                eleve_.Charger(txt_numero.Text, base_eleve)
                ' A num_auto above zero is treated as an existing student with this number, so the
                ' insert is refused and the form stays open for correction.
                If eleve_.num_auto > 0 Then
                    ' Numéro d'élève déjà utilisé.
                    MsgBox(langue.get_texte("numeroDejaExistant"), MsgBoxStyle.OkOnly, langue.get_texte("titreajouterEleve"))
                    Exit Sub
                Else
                    'ajoute nouvel eleve dans la liste
                    osql = "INSERT INTO eleves (nom, prenom, numero, classe, date_naissance) VALUES (" & "'" & txt_nom.Text.Replace("'", "''") & "'," & "'" & txt_prenom.Text.Replace("'", "''") & "'," & "'" & txt_numero.Text.Replace("'", "''") & "'," & "'" & lst_classes.Text.Replace("'", "''") & "', " & "'" & txt_date_naissance.Text.Replace("'", "''") & "');"
                    ' Each value is wrapped in single quotes with any embedded quote doubled, so a
                    ' name such as O'Brien stays one SQL string literal; the birth date goes in as
                    ' the typed text.
                    ExecuterSQL(base_eleve, osql)
                    'remplir la liste des classes dans la forme principale, et changer la valeur retournée pour qu'elle soit égale à la classe de la personne ajoutée
                    frm_principale.remplir_liste_classes()
                    ' The main form's class list is rebuilt first so that a class introduced by
                    ' this student is among its items when its Text is set to it.
                    frm_principale.get_objet_lst_classes.Text = lst_classes.Text
                    'MAJ: sélection de l'élève
                    osql = "SELECT MAX(num_auto) as max_num FROM eleves;"
                    ' The highest num_auto is taken as the row just inserted and becomes the
                    ' SelectedValue of the main form's student list, so that student is shown
                    ' selected once this dialog closes.
                    reader_maxnum = ExecuterSQLRetour(base_eleve, osql, False)
                    If reader_maxnum.Read Then
                        frm_principale.get_objet_lst_eleves.SelectedValue = CInt(reader_maxnum("max_num"))
                    End If
                    ' The reader is closed before the form closes so the database is not left with
                    ' an open reader.
                    reader_maxnum.Close()
                    Close()
                End If
            End If
        Catch ex As Exception
            ' An exception raised after ExecuterSQL leaves the row inserted while this form stays
            ' open with its fields unchanged.
            affiche_erreur(langue.get_texte("erreurAjoutDonneesEleve"), ex.Message, "ajouter_eleve", Name, True)
        End Try
    End Sub
    '---------------------------------------------------------------------------------------------------
    Private Sub touches_raccourci(ByVal touche As KeyPressEventArgs)
        Try
            ' KeyChar 27 matches Keys.Escape and 13 matches Keys.Enter; setting Handled keeps the
            ' control from processing the key itself before the form cancels or adds.
            If Asc(touche.KeyChar) = CInt(Keys.Escape) Then
                touche.Handled = True
                annuler()
            ElseIf Asc(touche.KeyChar) = CInt(Keys.Enter) Then
                touche.Handled = True
                ajouter_eleve()
            End If
        Catch ex As Exception
            affiche_erreur(langue.get_texte("erreurAccesToucheRaccourci"), ex.Message, "touches_raccourci", Name, True)
        End Try
    End Sub
    '---------------------------------------------------------------------------------------------------
    Private Sub remplir_liste_classes()
        Dim table_classes As New DataTable
        Dim reader_classes As Oledb.OleDbDataReader
        Dim osql As String
        Try
            ' Without an open database there is nothing to query, so the list is left as it is and
            ' the user is told.
            If base_eleve Is Nothing Then
                affiche_information(langue.get_texte("aucuneBDDOuverte"), "remplir_liste_classes", Name)
                Exit Sub
            End If
            'Vider la liste des classes
            lst_classes.DataSource = Nothing
            ' The DataSource is detached before Text is cleared so the list can be emptied and
            ' then rebound to a fresh table.
            lst_classes.Text = ""
            ' Créer la colonnes de la table classes
            table_classes.Columns.Add(New DataColumn(langue.get_texte("nomLibelle"), GetType(String)))
            'Lire les classes
            osql = "SELECT DISTINCT CStr(classe) as str_classe FROM eleves ORDER BY CStr(classe);"
            ' CStr makes classes compare and sort as text, so "10" sorts before "9", and DISTINCT
            ' yields one row per class.
            reader_classes = ExecuterSQLRetour(base_eleve, osql, False)
            Do While reader_classes.Read
                table_classes.Rows.Add(table_classes.NewRow)
                ' Each class goes into the table's only column of the row just added, found as the
                ' last row.
                table_classes.Rows(table_classes.Rows.Count - 1).Item(0) = reader_classes("str_classe").ToString
            Loop
            reader_classes.Close()
            'remplir la listebox des classes avec la table des classes.
            lst_classes.DisplayMember = langue.get_texte("nomLibelle")
            ' Display and value members both use the single column, named by the localized
            ' nomLibelle text, so SelectedValue and Text both hold the class name that
            ' charger_formulaire assigns and the insert reads.
            lst_classes.ValueMember = langue.get_texte("nomLibelle")
            ' DataSource is assigned last, once DisplayMember and ValueMember already name the
            ' column.
            lst_classes.DataSource = table_classes
        Catch ex As Exception
            affiche_erreur(langue.get_texte("erreurExtractionListeClasses"), ex.Message, "remplir_liste_classes", Name, True)
        End Try
    End Sub
    '---------------------------------------------------------------------------------------------------
    Private Sub charger_libelles()
        'Sub permettant de charger tous les libellés.
        lbl_titre.Text = langue.get_texte("ajouterNouvelEleve")
        lbl_numero.Text = langue.get_texte("numeroLibelleEtablissement")
        lbl_prenom.Text = langue.get_texte("prenomLibelle")
        lbl_nom.Text = langue.get_texte("nomLibelle")
        lbl_classe.Text = langue.get_texte("classeLibelle")
        lbl_date_de_naissance.Text = langue.get_texte("dateNaissanceLibelle")
        Text = langue.get_texte("titreajouterEleve")
        ' The custom buttons take their caption through their Texte property rather than Text.
        btn_ajouter.Texte = langue.get_texte("AjouterEleve")
        btn_annuler.Texte = langue.get_texte("annuler")
        btn_generer_numero.Texte = langue.get_texte("btnGenererNumero")
    End Sub
#End Region

End Class
