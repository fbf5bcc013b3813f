' A search dialog for finding students: the user fills any of four criteria fields (name, first
' name, number, photo number) and picks a sort order. It then builds a prefix-match query, runs it
' with ExecuterSQLRetour against base_eleve, and binds the rows to the result list. Opening a
' result writes its class and Id into the main form's class and student lists, then closes the
' dialog. The main form reference comes from the constructor and is the only state shared outside
' the form. Enter and Escape act as keyboard shortcuts in every input.
Imports OleDb

Public Class Form_rechercher
    ''' <summary>
    ''' Set once in the constructor and used only by ouvrir_eleve, which dereferences it without
    ''' checking, so callers must pass a live main form.
    ''' </summary>
    Dim frm_principale As Form_principale

    Public Sub New(ByRef frm_principale_param As Form_principale)
        ' Cet appel est requis par le concepteur.
        InitializeComponent()
        frm_principale = frm_principale_param
        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
    End Sub

#Region "Evènements associés au formulaire"
    Private Sub Form_rechercher_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        charger_formulaire()
    End Sub

    ''' <summary>
    ''' The buttons are custom controls, so the handlers hook their evenement_click event instead of
    ''' the standard Click.
    ''' </summary>
    Private Sub btn_rechercher_Click(sender As System.Object, e As System.EventArgs) Handles btn_rechercher.evenement_click
        rechercher_eleves()
    End Sub

    Private Sub btn_annuler_Click(sender As System.Object, e As System.EventArgs) Handles btn_annuler.evenement_click
        annuler()
    End Sub

    Private Sub btn_ouvrir_Click(sender As System.Object, e As System.EventArgs) Handles btn_ouvrir.evenement_click
        ouvrir_eleve()
    End Sub

    ''' <summary>
    ''' The four criteria boxes and the sort list share touches_raccourci, so Enter starts a search
    ''' and Escape closes the dialog from any of them.
    ''' </summary>
    Private Sub txt_nom_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_nom.KeyPress
        touches_raccourci(e)
    End Sub

    Private Sub txt_prenom_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_prenom.KeyPress
        touches_raccourci(e)
    End Sub

    Private Sub txt_numero_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_numero.KeyPress
        touches_raccourci(e)
    End Sub

    Private Sub txt_numero_photo_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_numero_photo.KeyPress
        touches_raccourci(e)
    End Sub

    Private Sub lst_tri_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles lst_tri.KeyPress
        touches_raccourci(e)
    End Sub

    Private Sub lst_recherche_DoubleClick(sender As Object, e As System.EventArgs) Handles lst_recherche.DoubleClick
        ouvrir_eleve()
    End Sub

    ''' <summary>
    ''' In the result list, Enter opens the selected student instead of searching again.
    ''' </summary>
    Private Sub lst_recherche_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles lst_recherche.KeyPress
        touches_raccourci_recherche(e)
    End Sub
#End Region

#Region "Méthodes du formulaire"
    ''' <summary>
    ''' The steps run in a fixed order: buttons are initialised, then captions (which set the button
    ''' texts), then the sort list. An exception is reported through affiche_erreur and skips the
    ''' remaining steps.
    ''' </summary>
    Private Sub charger_formulaire()
        Try
            btn_annuler.initialiser()
            btn_rechercher.initialiser()
            btn_ouvrir.initialiser()
            charger_libelles()
            remplir_liste_tri()
        Catch ex As System.Exception
            affiche_erreur(langue.get_texte("erreurChargementFenetre"), ex.Message, "charger_formulaire", Me.Name, True)
        End Try
    End Sub

    ''' <summary>
    ''' Shared by the cancel button and the Escape shortcut in both key handlers.
    ''' </summary>
    Private Sub annuler()
        Try
            Me.Close()
        Catch ex As System.Exception
            affiche_erreur(langue.get_texte("erreurFermetureFenetre"), ex.Message, "annuler", Me.Name, True)
        End Try
    End Sub

    Private Sub rechercher_eleves()
        Dim DR As OleDbDataReader
        Dim dtRechercheEleves As New DataTable
        Dim requete_recherche As String

        Try
            ' Stopping when all four fields are empty guarantees the WHERE clause gets at least
            ' one condition, which the trailing-AND trim further down relies on.
            If txt_nom.Text = "" And txt_prenom.Text = "" And txt_numero.Text = "" And txt_numero_photo.Text = "" Then
                affiche_information(langue.get_texte("saisirUnCritere"), "rechercher_eleves", Me.Name)
            ElseIf Not critereDeTriOK() Then
                affiche_information(langue.get_texte("selectionnerUnCritere"), "rechercher_eleves", Me.Name)
            Else
                lst_recherche.DataSource = Nothing
                lst_recherche.Text = ""

                ' Column order matters: ouvrir_eleve reads the class through row(2), and
                ' ValueMember "Id" carries num_auto.
                dtRechercheEleves.Columns.Add(New DataColumn("Id", GetType(Integer)))
                dtRechercheEleves.Columns.Add(New DataColumn("Nom_prenom", GetType(String)))
                dtRechercheEleves.Columns.Add(New DataColumn("Classe", GetType(String)))

                requete_recherche = "SELECT num_auto, nom, prenom, numero, classe FROM eleves WHERE "
                ' Each filled field adds a prefix match: single quotes are doubled so the text
                ' stays inside the literal, * becomes the % wildcard, and a final % is appended.
                ' For example, O'Br*n gives nom like 'O''Br%n%'.
                If txt_nom.Text <> "" Then requete_recherche += "nom like '" + txt_nom.Text.Replace("'", "''").Replace("*", "%") + "%' AND "
                If txt_prenom.Text <> "" Then requete_recherche += "prenom like '" + txt_prenom.Text.Replace("'", "''").Replace("*", "%") + "%' AND "
                If txt_numero.Text <> "" Then requete_recherche += "numero like '" + txt_numero.Text.Replace("'", "''").Replace("*", "%") + "%' AND "
                If txt_numero_photo.Text <> "" Then requete_recherche += "numero_photo like '" + txt_numero_photo.Text.Replace("'", "''").Replace("*", "%") + "%' AND "
                ' Cuts the last four characters, "AND ", so "WHERE nom like 'Du%' AND " becomes
                ' "WHERE nom like 'Du%' " with the trailing space kept.
                requete_recherche = requete_recherche.Substring(0, requete_recherche.Length - 4) 'On enlève le AND à la fin
                ' The sort column is the Nom_champ value of the selected row, which
                ' remplir_liste_tri filled from langue texts, so the column name depends on those
                ' text keys.
                requete_recherche = requete_recherche + " ORDER BY " & lst_tri.SelectedValue & ";"

                DR = ExecuterSQLRetour(base_eleve, requete_recherche, False)

                ' The loop runs until Read returns False; each new row is appended and then filled
                ' by index Count - 1.
                Do Until Not DR.Read()
                    dtRechercheEleves.Rows.Add(dtRechercheEleves.NewRow())
                    dtRechercheEleves.Rows(dtRechercheEleves.Rows.Count - 1)(0) = DR("num_auto").ToString()
                    ' Builds the entry "nom prenom  (numero)  -  classe", with null fields
                    ' replaced by "". For example, nom A, prenom B, numero 12, classe 3B gives "A
                    ' B  (12)  -  3B".
                    dtRechercheEleves.Rows(dtRechercheEleves.Rows.Count - 1)(1) = DR("nom").ToString() + " " & IIf(DR("prenom").Equals(DBNull.Value), "", DR("prenom").ToString()) & "  (" & IIf(DR("numero").Equals(DBNull.Value), "", DR("numero").ToString()) & ")  -  " & IIf(DR("classe").Equals(DBNull.Value), "", DR("classe").ToString())
                    dtRechercheEleves.Rows(dtRechercheEleves.Rows.Count - 1)(2) = IIf(DR("classe").Equals(DBNull.Value), "", DR("classe").ToString())
                Loop
                DR.Close()

                ' DisplayMember and ValueMember are set before DataSource, so the binding uses
                ' them as soon as the table is attached.
                lst_recherche.DisplayMember = "Nom_prenom"
                lst_recherche.ValueMember = "Id"
                lst_recherche.DataSource = dtRechercheEleves
            End If
        Catch ex As System.Exception
            affiche_erreur(langue.get_texte("erreurRechercheEleve"), ex.Message, "rechercher_eleves", Me.Name, True)
        End Try
    End Sub

    Private Sub ouvrir_eleve()
        Try
            ' Reached with nothing selected, for example when the search returned no rows; the
            ' user gets a message and the dialog stays open.
            If lst_recherche.SelectedValue = Nothing Then
                affiche_information(langue.get_texte("selectionnerUnEleve"), "ouvrir_eleve", Me.Name)
            Else
                ' SelectedItem is a DataRowView over dtRechercheEleves, so row(2) is the Classe
                ' column. The class is written to the main form before the student Id.
                frm_principale.get_objet_lst_classes().Text = lst_recherche.SelectedItem.row(2).ToString()
                frm_principale.get_objet_lst_eleves().SelectedValue = lst_recherche.SelectedValue
                Me.Close()
            End If
        Catch ex As System.Exception
            affiche_erreur(langue.get_texte("erreurOuvertureEleveSelectionne"), ex.Message, "ouvrir_eleve", Me.Name, True)
        End Try
    End Sub

    ''' <summary>
    ''' The KeyChar code is compared with Keys values, since Escape (27) and Enter (13) share their
    ''' codes. Setting Handled stops the control from processing the key itself.
    ''' </summary>
    Private Sub touches_raccourci(ByVal touche As System.Windows.Forms.KeyPressEventArgs)
        Try
            If Asc(touche.KeyChar) = Keys.Escape Then
                touche.Handled = True
                annuler()
            ElseIf Asc(touche.KeyChar) = Keys.Enter Then
                touche.Handled = True
                rechercher_eleves()
            End If
        Catch ex As System.Exception
            affiche_erreur(langue.get_texte("erreurAccesToucheRaccourci"), ex.Message, "touches_raccourci", Me.Name, True)
        End Try
    End Sub

    ''' <summary>
    ''' Same as touches_raccourci, except that Enter opens the selected student instead of
    ''' searching.
    ''' </summary>
    Private Sub touches_raccourci_recherche(ByVal touche As System.Windows.Forms.KeyPressEventArgs)
        Try
            If Asc(touche.KeyChar) = Keys.Escape Then
                touche.Handled = True
                annuler()
            ElseIf Asc(touche.KeyChar) = Keys.Enter Then
                touche.Handled = True
                ouvrir_eleve()
            End If
        Catch ex As System.Exception
            affiche_erreur(langue.get_texte("erreurAccesToucheRaccourci"), ex.Message, "touches_raccourci", Me.Name, True)
        End Try
    End Sub

    ''' <summary>
    ''' Fills four sort choices, each pairing a field name (value) with a caption (display), both
    ''' read from langue.
    ''' </summary>
    Private Sub remplir_liste_tri()
        Dim dtDonneesTri As New DataTable
        Try
            lst_tri.DataSource = Nothing
            lst_tri.Text = ""

            dtDonneesTri.Columns.Add(New DataColumn("Nom_champ", GetType(String)))
            dtDonneesTri.Columns.Add(New DataColumn("Nom_affichage", GetType(String)))

            dtDonneesTri.Rows.Add(dtDonneesTri.NewRow())
            dtDonneesTri.Rows(dtDonneesTri.Rows.Count - 1)(0) = langue.get_texte("listeDonneeClasse")
            dtDonneesTri.Rows(dtDonneesTri.Rows.Count - 1)(1) = langue.get_texte("classeLibelle")

            dtDonneesTri.Rows.Add(dtDonneesTri.NewRow())
            dtDonneesTri.Rows(dtDonneesTri.Rows.Count - 1)(0) = langue.get_texte("listeDonneeNom")
            dtDonneesTri.Rows(dtDonneesTri.Rows.Count - 1)(1) = langue.get_texte("nomLibelle")

            dtDonneesTri.Rows.Add(dtDonneesTri.NewRow())
            dtDonneesTri.Rows(dtDonneesTri.Rows.Count - 1)(0) = langue.get_texte("listeDonneeNumero")
            dtDonneesTri.Rows(dtDonneesTri.Rows.Count - 1)(1) = langue.get_texte("numeroLibelle")

            dtDonneesTri.Rows.Add(dtDonneesTri.NewRow())
            dtDonneesTri.Rows(dtDonneesTri.Rows.Count - 1)(0) = langue.get_texte("listeDonneePrenom")
            dtDonneesTri.Rows(dtDonneesTri.Rows.Count - 1)(1) = langue.get_texte("prenomLibelle")

            lst_tri.DisplayMember = "Nom_affichage"
            lst_tri.ValueMember = "Nom_champ"
            lst_tri.DataSource = dtDonneesTri

            ' Sets the default criterion through the displayed text; critereDeTriOK later maps
            ' that text back to an index.
            lst_tri.Text = langue.get_texte("nomLibelle")
        Catch ex As System.Exception
            affiche_erreur(langue.get_texte("erreurInitialisationListeTri"), ex.Message, "remplir_liste_tri", Me.Name, True)
        End Try
    End Sub

    ''' <summary>
    ''' Compares the current text with each item's caption (row(1)) and needs an exact match, so
    ''' typed text that differs returns False. The same happens if an exception occurs after it is
    ''' reported.
    ''' </summary>
    Private Function critereDeTriOK() As Boolean
        Dim i As Integer
        Try
            For i = 0 To (lst_tri.Items.Count - 1)
                If lst_tri.Items(i).row(1).ToString() = lst_tri.Text Then
                    lst_tri.SelectedIndex = i
                    Return True
                End If
            Next
        Catch ex As System.Exception
            affiche_erreur(langue.get_texte("erreurComparaisonCriteresTri"), ex.Message, "critereDeTriOK", Me.Name, True)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Permet de charger les libellés du formulaire
    ''' </summary>
    Private Sub charger_libelles()
        ' lbl_nom and the default sort text both use the key nomLibelle, so the label and the
        ' preselected sort entry always show the same word.
        Me.lbl_numero.Text = langue.get_texte("numeroLibelleEtablissement")
        Me.lbl_prenom.Text = langue.get_texte("prenomLibelle")
        Me.lbl_nom.Text = langue.get_texte("nomLibelle")
        Me.lbl_titre.Text = langue.get_texte("rechercherEleve")
        Me.lbl_tri.Text = langue.get_texte("trierResultats")
        Me.lbl_numero_photo.Text = langue.get_texte("numeroPhotoLibelle")
        Me.Text = langue.get_texte("titreRechercher")
        Me.btn_ouvrir.Texte = langue.get_texte("btnOuvrir")
        Me.btn_annuler.Texte = langue.get_texte("annuler")
        Me.btn_rechercher.Texte = langue.get_texte("btnRechercher")
    End Sub

#End Region

End Class
