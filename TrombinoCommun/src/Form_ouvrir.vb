''' <summary>
''' Dialog for picking a student Access database to open, either from a list built from the working
''' directory's subfolders or through a manual file picker. On load it initialises its three
''' buttons, fills in the localised labels and adds one Cl_BaseEleve entry to the panel for each
''' qualifying folder. Both routes follow the same sequence on the main form: close the current
''' connection, show the opening label, open the chosen .mdb path, then close this dialog. A failure
''' is reported through affiche_erreur and the label is reset with afficher_lbl_ouverture(False).
''' </summary>
<CLSCompliant(True)> Public Class Form_ouvrir
    ''' <summary>
    ''' Indique si le clique gauche a été pressé
    ''' </summary>
    Private click_gauche As Boolean

    ''' <summary>
    ''' Formulaire principal de l'application
    ''' </summary>
    ''' <remarks></remarks>
    Private frm_principale As Form_principale

    ''' <summary>
    ''' The main form reference is kept because both open routes act on it rather than on this
    ''' dialog.
    ''' </summary>
    Public Sub New(ByRef frm_principale_param As Form_principale)
        MyBase.New()

        InitializeComponent()
        frm_principale = frm_principale_param
    End Sub

#Region " EVENEMENTS "
    Private Sub Form_ajouter_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Charger le formulaire
        charger_formulaire()
    End Sub

    Private Sub btn_ouverture_manuelle_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_ouverture_manuelle.evenement_click
        ' Ouvrir une fenetre de selection manuelle du dossier
        selectionner_dossier_manuellement()
    End Sub

    Private Sub btn_ouvrir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_ouvrir.evenement_click
        ouvrir_dossier()
    End Sub

    Private Sub btn_annuler_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_annuler.evenement_click
        annuler()
    End Sub
#End Region

#Region " METHODES "
    ''' <summary>
    ''' Charger le formulaire
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub charger_formulaire()
        Try
            btn_ouverture_manuelle.initialiser()
            btn_ouvrir.initialiser()
            btn_annuler.initialiser()

            ' Labels are set before the folder list is built, so the dialog shows its text even if
            ' the scan below fails.
            charger_libelles()
            remplir_dossiers()
        Catch ex As Exception
            affiche_erreur(langue.get_texte("erreurChargementFenetre"), ex.Message, "charger_formulaire", Me.Name, True)
        End Try
    End Sub

    ''' <summary>
    ''' Annuler
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub annuler()
        Try
            Me.Close()
        Catch ex As Exception
            affiche_erreur(langue.get_texte("erreurFermetureFenetre"), ex.Message, "annuler", Me.Name, True)
        End Try
    End Sub

    ''' <summary>
    ''' Ouvrir le dossier sélectionné
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ouvrir_dossier()
        Dim base_selectionnee As Cl_BaseEleve

        Try
            ' With an empty panel there is nothing to choose, so the main form is left untouched
            ' and the dialog stays open.
            If pnl_dossiers.Controls.Count = 0 Then
                Exit Sub
            End If

            base_selectionnee = Nothing
            ' Each control is cast to Cl_BaseEleve, which only holds because remplir_dossiers adds
            ' nothing else. The first selected entry wins.
            For Each base_eleve As Cl_BaseEleve In pnl_dossiers.Controls()
                If base_eleve.est_selection Then
                    base_selectionnee = base_eleve
                    Exit For
                End If
            Next

            ' If no entry is selected, the dialog stays open and the current database stays
            ' connected.
            If base_selectionnee Is Nothing Then
                Exit Sub
            End If

            Logger.info(Me.Name, "ouvrir_dossier", "fichier sélectionné=" & base_selectionnee.chemin_base_de_donnees, Logger.TypeLog.Info)

            ' The old connection is closed before the new path is opened, and the opening label is
            ' shown while the load runs.
            frm_principale.fermer_connexion_base_eleves()
            frm_principale.afficher_lbl_ouverture(True)
            frm_principale.ouvrir_base_eleve(base_selectionnee.chemin_base_de_donnees, True)

            Me.Close()
        Catch ex As Exception
            ' Me.Close is skipped on failure, so the dialog remains open for another choice.
            affiche_erreur(langue.get_texte("erreurOuvertureDossier"), ex.Message, "ouvrir_dossier", Me.Name, True)
            frm_principale.afficher_lbl_ouverture(False)
        End Try
    End Sub

    ''' <summary>
    ''' Selectionner manuellement un fichier base de données access
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub selectionner_dossier_manuellement()
        Try
            ' The dialog is hidden while the file picker is shown. Both outcomes of the picker
            ' then close it.
            Me.Hide()

            dlg_ouvrir.Filter = "Microsoft Access (*.mdb)|*.mdb"
            dlg_ouvrir.Title = langue.get_texte("ouvrirBDDEleves")

            ' If the working directory is missing, the picker opens at its default location.
            If IO.Directory.Exists(Cl_Commun.repertoire_travail) Then
                dlg_ouvrir.InitialDirectory = Cl_Commun.repertoire_travail
            End If

            If dlg_ouvrir.ShowDialog() = DialogResult.OK Then
                Logger.info(Me.Name, "selectionner_dossier_manuellement", "fichier sélectionné=" & dlg_ouvrir.FileName, Logger.TypeLog.Info)

                frm_principale.fermer_connexion_base_eleves()
                frm_principale.afficher_lbl_ouverture(True)
                frm_principale.ouvrir_base_eleve(dlg_ouvrir.FileName, True)

                Me.Close()
            Else
                Me.Close()
            End If
        Catch ex As Exception
            ' Unlike ouvrir_dossier, this error path also closes the main form's connection before
            ' reporting.
            frm_principale.fermer_connexion_base_eleves()
            affiche_erreur(langue.get_texte("erreurOuvertureBDDEleves"), ex.Message, "selectionner_dossier_manuellement", Me.Name, True)
            frm_principale.afficher_lbl_ouverture(False)
        End Try
    End Sub

    ''' <summary>
    ''' Remplir les dossiers disponible dans le panel
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub remplir_dossiers()
        Dim liste_repertoires As ArrayList
        Dim mdb As IO.FileInfo()

        Try
            ' The panel is cleared first so that repeated calls do not add duplicate entries.
            pnl_dossiers.Controls.Clear()

            If IO.Directory.Exists(Cl_Commun.repertoire_travail) Then
                ' The position only advances for accepted folders. For example, with folders A
                ' (valid), B (no .mdb) and C (valid), A gets 1 and C gets 2.
                Dim compteur_position As Integer = 1

                liste_repertoires = get_sous_repertoires_dans_repertoire(repertoire_travail, False)
                For Each repertoire As String In liste_repertoires
                    Dim di As New IO.DirectoryInfo(repertoire)
                    mdb = di.GetFiles("*.mdb")

                    ' A folder qualifies only with exactly one .mdb file; zero or several files
                    ' skip it.
                    If mdb.Count <> 1 Then
                        Continue For
                    End If

                    ' The photo path is plain concatenation with no separator added, so it is only
                    ' valid if repertoire_photos supplies one.
                    Dim chemin_photos As String = repertoire & Cl_Commun.repertoire_photos

                    ' A folder whose photo directory is missing is not listed, even when its
                    ' database exists.
                    If Not IO.Directory.Exists(chemin_photos) Then
                        ' Dossier photo non existant
                        Continue For
                    End If

                    ' Each entry gets this form, its position, the full .mdb path read later by
                    ' ouvrir_dossier, and the panel width.
                    pnl_dossiers.Controls.Add(New Cl_BaseEleve(Me, compteur_position, mdb(0).FullName, pnl_dossiers.Width))
                    compteur_position += 1
                Next
            End If
        Catch ex As Exception
            affiche_erreur(langue.get_texte("erreurRemplissageDossiers"), ex.Message, "remplir_dossiers", Me.Name, True)
        End Try
    End Sub

    ''' <summary>
    ''' Charger les libellés
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub charger_libelles()
        lbl_titre.Text = langue.get_texte("ouvrirBaseDonneesEleves")
        lbl_infos.Text = langue.get_texte("infosOuvertureBaseDonneesEleves")

        btn_ouverture_manuelle.Texte = langue.get_texte("rechercheManuelle")
        btn_ouvrir.Texte = langue.get_texte("btnOuvrir")
        btn_annuler.Texte = langue.get_texte("annuler")

        Me.Text = langue.get_texte("titreOuvrirBaseDonneesEleves")
    End Sub

    Private Sub btn_annuler_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)

    End Sub

#End Region
End Class
