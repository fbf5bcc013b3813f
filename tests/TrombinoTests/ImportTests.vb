''' <summary>
''' Jobs J3, J4, J5 and J27: the import wizard (Form_importer) driven as the user drives it, and
''' the main window's Fichier menu items that start it.
''' </summary>
Public Class ImportTests

    Private Shared ReadOnly donnees As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../data"))

    ''' <summary>
    ''' Answers the wizard the way the user does: the establishment name on screen 1, one field
    ''' per column (Nothing = not used) on screen 2, the given boxes on the success screen, then
    ''' Terminer. A second visit of screen 2 means a check refused the mapping: Annuler. Any other
    ''' window (a message) is closed. Each step runs after the timer's tick, so that the messages
    ''' it opens are answered too.
    ''' </summary>
    Private Shared Function Reponses(ByVal champs As String(), Optional ByVal ignorer As Boolean = True, Optional ByVal tous_onglets As Boolean = False, Optional ByVal coches As String() = Nothing) As Action(Of Form)
        ' visites lives in the closure, so each call of Reponses gets its own counter. It counts
        ' the visits of screen 2 over the whole run of the wizard.
        Dim visites As Integer = 0
        ' While a step is queued or running, further calls of the returned handler for the wizard
        ' are ignored, so one screen is never answered twice by two queued steps.
        Dim occupe As Boolean = False
        Dim etape = Sub(fenetre As Form)
                        ' Screen 1 gets a fixed establishment name and town. Nettoyer deletes
                        ' folders that begin with this same name, so the two must stay in step.
                        If Controle(fenetre, "pnl_ecran1").Visible Then
                            Controle(fenetre, "txt_nom_etablissement").Text = "Collège Jules Ferry"
                            Controle(fenetre, "txt_ville").Text = "Lyon"
                            Cliquer(fenetre, "btn_suivant1")
                        ElseIf Controle(fenetre, "pnl_ecran2").Visible Then
                            ' The first visit fills in the mapping. A second visit only happens
                            ' when btn_suivant2 left the wizard on screen 2, and Annuler then ends
                            ' the run instead of refilling it forever.
                            visites += 1
                            If visites > 1 Then Cliquer(fenetre, "btn_annuler2") : Return
                            CType(Controle(fenetre, "coch_ignore_premiere_ligne"), CheckBox).Checked = ignorer
                            CType(Controle(fenetre, "coch_import_tous_onglets"), CheckBox).Checked = tous_onglets
                            ' Find with True also searches nested controls. The tests take
                            ' listes(i) as the combo of column i, so the order of the matches is
                            ' relied on.
                            Dim listes = fenetre.Controls.Find("liste_deroulante_champ", True)
                            ' Math.Min keeps the loop inside both arrays. With seven fields and a
                            ' four-column preview, only four combos are set; an empty champs array
                            ' sets none.
                            For i As Integer = 0 To Math.Min(champs.Length, listes.Length) - 1
                                ' Nothing leaves the combo as it is, which is how a column is kept
                                ' unused.
                                If champs(i) IsNot Nothing Then CType(listes(i), ComboBox).SelectedValue = champs(i)
                            Next
                            Cliquer(fenetre, "btn_suivant2")
                        ElseIf Controle(fenetre, "pnl_ecran3_ok").Visible Then
                            ' If(coches, {}) turns the absent optional argument into an empty
                            ' loop. Each name is a check box of the success screen, ticked before
                            ' Terminer.
                            For Each coche As String In If(coches, {})
                                CType(Controle(fenetre, coche), CheckBox).Checked = True
                            Next
                            Cliquer(fenetre, "btn_terminer3_ok")
                        ElseIf Controle(fenetre, "pnl_ecran3_erreur").Visible Then
                            ' The error screen is closed with its own Terminer, so a failing
                            ' import still ends the wizard and est_importation_ok can be asserted
                            ' false.
                            Cliquer(fenetre, "btn_terminer3_erreur")
                        End If
                    End Sub
        ' Any window that is not the wizard, such as a message, is closed at once. The wizard
        ' itself is answered one step at a time.
        Return Sub(fenetre)
                   If Not TypeOf fenetre Is Form_importer Then
                       fenetre.Close()
                   ElseIf Not occupe Then
                       occupe = True
                       ' BeginInvoke posts the step to the wizard's message loop, so it runs after
                       ' the current event has returned. A message the step opens then reaches
                       ' this handler and is closed, instead of blocking the step.
                       fenetre.BeginInvoke(Sub()
                                               Try
                                                   etape(fenetre)
                                               Finally
                                                   occupe = False
                                               End Try
                                           End Sub)
                   End If
               End Sub
    End Function

    ''' <summary>The wizard's buttons are Cl_Bouton: their click handler is called as a click does.</summary>
    Private Shared Sub Cliquer(ByVal fenetre As Form, ByVal bouton As String)
        ' The handler name is the control name plus "_Click". It is called with no sender and
        ' empty arguments, so the button need not be on screen.
        Appeler(fenetre, bouton & "_Click", Nothing, EventArgs.Empty)
    End Sub

    ''' <summary>Runs the wizard on a file of the test data; rend the form once it has closed.</summary>
    Private Shared Function Importer(ByVal fichier As String, ByVal reponse As Action(Of Form), Optional ByRef vues As List(Of String) = Nothing) As Form_importer
        ' An empty name is passed through as "", which opens the wizard with no file; the
        ' value-transform test uses this.
        Programme.Preparer()
        Dim chemin As String = If(fichier = "", "", Path.Combine(donnees, fichier))
        ' Nettoyer runs before the wizard opens, so the folder asserts see only the base this
        ' import makes.
        Nettoyer()
        Dim assistant_ferme As Form_importer = Nothing
        ' The wizard is built inside the action given to Repondre, so its windows reach reponse.
        ' assistant_ferme is read after Repondre returns, and vues receives Repondre's result,
        ' which the tests search for message texts.
        vues = Programme.Repondre(Sub() assistant_ferme = New Form_importer(chemin), reponse)
        Return assistant_ferme
    End Function

    ''' <summary>Removes the bases an earlier test made for the establishment.</summary>
    Private Shared Sub Nettoyer()
        ' The trailing "*" also matches any folder whose name only begins with the establishment
        ' name.
        For Each dossier As String In Directory.GetDirectories(Programme.dossier_tests, "Collège Jules Ferry*")
            Directory.Delete(dossier, True)
        Next
    End Sub

    ''' <summary>The rows of a query on a base, each as its values joined by "|".</summary>
    Private Shared Function Lignes(ByVal base As String, ByVal sql As String) As List(Of String)
        Dim connexion = Cl_Fonctions.ouvrir_connexion_access(base)
        Dim lecteur = Cl_Fonctions.ExecuterSQLRetour(connexion, sql)
        Dim resultat As New List(Of String)
        While lecteur.Read
            ' Each value is turned into text with ToString, so booleans read back as True/False
            ' and dates as dd/MM/yyyy, as the expected strings show. For example, the row 1001,
            ' Martin, Élodie, 6A becomes "1001|Martin|Élodie|6A".
            resultat.Add(String.Join("|", Enumerable.Range(0, lecteur.FieldCount).Select(Function(i) lecteur.Item(i).ToString)))
        End While
        connexion.Close()
        Return resultat
    End Function

    ''' <summary>
    ''' These are the fields in the column order of the standard test files: number, name, first
    ''' name, class, birth date, sex, repeating.
    ''' </summary>
    Private Shared ReadOnly colonnes As String() = {"numero", "nom", "prenom", "classe", "date_naissance", "sexe_garcon", "redouble"}
    ''' <summary>
    ''' Ordering by num_auto gives the rows in insertion order, so the expected lists follow the
    ''' file's line order.
    ''' </summary>
    Private Const eleves As String = "SELECT numero, nom, prenom, classe FROM eleves ORDER BY num_auto"
    ''' <summary>
    ''' These are the expected rows of the four-pupil files, in the format Lignes produces.
    ''' </summary>
    Private Shared ReadOnly quatre As String() = {"1001|Martin|Élodie|6A", "1002|Dupont|Lucas|6A", "1003|Lefèvre|Chloé|6B", "1004|N'Diaye|Noé|6B"}

    <Fact>
    Public Sub Un_fichier_csv_donne_une_nouvelle_base_avec_son_etablissement()
        Dim assistant = Importer("eleves.csv", Reponses(colonnes))
        Assert.True(assistant.est_importation_ok())
        Dim base As String = assistant.get_nom_nouvelle_base()
        ' Backslashes are replaced so that GetFullPath can normalise the returned path where "/"
        ' is the separator. The base sits in a folder named after the establishment and carries
        ' the same name.
        Assert.Equal(Path.Combine(Programme.dossier_tests, "Collège Jules Ferry", "Collège Jules Ferry.mdb"), Path.GetFullPath(base.Replace("\", "/")))
        Assert.True(Directory.Exists(Path.Combine(Programme.dossier_tests, "Collège Jules Ferry", "photos")))
        Assert.Equal(quatre, Lignes(base, eleves))
        ' Dates come back as dd/MM/yyyy and sex and repeating as False/True, so both columns were
        ' stored as booleans.
        Assert.Equal({"15/03/2013|False|False", "07/02/2013|True|True"}, Lignes(base, "SELECT date_naissance, sexe_garcon, redouble FROM eleves WHERE classe = '6A' ORDER BY num_auto"))
        ' A single row with both the name and the town shows that screen 1's answers were stored
        ' together.
        Assert.Single(Lignes(base, "SELECT libelle FROM infos_etablissement WHERE libelle = 'Collège Jules Ferry' AND ville = 'Lyon'"))
        Assert.Single(Lignes(base, "SELECT numero_version FROM versions"))
    End Sub

    <Fact>
    Public Sub Un_fichier_txt_numerote_les_eleves_sans_numero_et_les_doublons()
        Dim base As String = Importer("eleves.txt", Reponses(colonnes)).get_nom_nouvelle_base()
        ' Numbers 1001 and 1004 are kept, while the second and third pupils, without a number or
        ' with a duplicate one, receive 1005 and 1006.
        Assert.Equal({"1001|Martin|Élodie|6A", "1005|Dupont|Lucas|6A", "1006|Lefèvre|Chloé|6B", "1004|N'Diaye|Noé|6B"}, Lignes(base, eleves))
    End Sub

    <Fact>
    Public Sub Un_fichier_csv_de_Windows_garde_ses_accents()
        ' Windows-1252, as a spreadsheet saves it there.
        Assert.Equal({"1|Cœur|Anaïs|6A", "2|Lefèvre|Théo|5B"}, Lignes(Importer("accents.csv", Reponses(colonnes)).get_nom_nouvelle_base(), eleves))
    End Sub

    <Fact>
    Public Sub La_huitieme_colonne_se_choisit_apres_avoir_fait_defiler_la_grille()
        ' The fields are chosen after scrolling right; scrolled back left, the combos shown anew
        ' take back each its own field on the grid's repaint.
        Dim suite = Reponses({})
        ' placee records whether the eighth combo, once shown, sat over the eighth column. It is
        ' asserted after the wizard has closed.
        Dim placee As Boolean = False
        ' choisis makes the scrolling and choosing happen on the first visit of screen 2 only.
        Dim choisis As Boolean = False
        Dim defiler = Sub(f As Form)
                          ' The scrolling is done before suite(f), so the fields are chosen before
                          ' suite clicks Suivant.
                          If TypeOf f Is Form_importer AndAlso Controle(f, "pnl_ecran2").Visible AndAlso Not choisis Then
                              ' A click in the bar's track, right then left of its thumb, as the user scrolls.
                              Dim grille = CType(Controle(f, "dtg_import"), DataGrid)
                              ' The horizontal bar is found among the grid's child controls; First
                              ' throws if the grid has none.
                              Dim barre = grille.Controls.OfType(Of HScrollBar)().First()
                              Dim cliquer_barre = Sub(x As Integer)
                                                      ' The press is at x, on the bar's vertical middle,
                                                      ' so a point near either end lands in the track
                                                      ' beside the thumb and pages the grid.
                                                      Dim clic As New MouseEventArgs(MouseButtons.Left, 1, x, barre.Height \ 2, 0)
                                                      Appeler(barre, "OnMouseDown", clic)
                                                      Appeler(barre, "OnMouseUp", clic)
                                                  End Sub
                              ' A point 20 pixels from the right end is in the track right of the
                              ' thumb, which scrolls right until the eighth column shows.
                              cliquer_barre(barre.Width - 20)
                              Dim listes = f.Controls.Find("liste_deroulante_champ", True)
                              ' Index 7 is the combo of the eighth column, shown only once the
                              ' grid has scrolled.
                              Attendre(Function() listes(7).Visible)
                              ' The combo must sit at the left edge of cell (0, 7) as the scrolled
                              ' grid places it now.
                              placee = listes(7).Visible AndAlso listes(7).Left = grille.GetCellBounds(0, 7).Left
                              ' Only columns 1 to 3 and 8 are mapped; indexes 3 to 6 stay Nothing
                              ' and keep their combos as they are.
                              Dim champs As String() = {"numero", "nom", "prenom", Nothing, Nothing, Nothing, Nothing, "classe"}
                              For i As Integer = 0 To champs.Length - 1
                                  If champs(i) IsNot Nothing Then CType(listes(i), ComboBox).SelectedValue = champs(i)
                              Next
                              ' A point 20 pixels from the left end scrolls back, hiding the
                              ' eighth column before the repaint.
                              cliquer_barre(20)
                              ' A repaint, as Windows raises it (Mono's DataGrid raises none).
                              Appeler(f, "dtg_import_Paint", grille, New PaintEventArgs(grille.CreateGraphics(), grille.ClientRectangle))
                              ' The flag is set last, so a later call on screen 2 goes straight to
                              ' suite.
                              choisis = True
                          End If
                          suite(f)
                      End Sub
        ' huit_colonnes.csv has eight columns, so the eighth is only reached by scrolling.
        Dim assistant = Importer("huit_colonnes.csv", defiler)
        Assert.True(placee)
        Assert.True(assistant.est_importation_ok())
        ' The single row holds number, name and first name from columns 1 to 3 and the class from
        ' column 8.
        Assert.Equal({"1|A|a|6A"}, Lignes(assistant.get_nom_nouvelle_base(), eleves))
    End Sub

    <Fact>
    Public Sub Un_fichier_xls_donne_sa_premiere_feuille_et_les_classes_choisies()
        ' The three boxes ask for the staff, teacher and sibling classes;
        ' coch_creer_classe_personnnel is the control's name as it stands.
        Dim assistant = Importer("eleves.xls", Reponses(colonnes, coches:={"coch_creer_classe_personnnel", "coch_creer_classe_enseignants", "coch_creer_classe_fratries"}))
        Assert.True(assistant.est_importation_ok())
        Dim base As String = assistant.get_nom_nouvelle_base()
        ' Take(4) keeps the rows from the sheet, and Skip(4) keeps those that the ticked boxes
        ' add.
        Assert.Equal(quatre, Lignes(base, eleves).Take(4))
        ' Each added class holds one pupil, numbered after the imported ones from 1005 to 1007, in
        ' the order staff, teachers, siblings.
        Assert.Equal({"1005|Personnel|01|Personnels", "1006|Enseignant|01|Enseignants", "1007|Fratrie|01|Fratries"}, Lignes(base, eleves).Skip(4))
    End Sub

    <Fact>
    Public Sub Un_fichier_xlsx_donne_une_nouvelle_base()
        Assert.Equal(quatre, Lignes(Importer("eleves.xlsx", Reponses(colonnes)).get_nom_nouvelle_base(), eleves))
    End Sub

    <Fact>
    Public Sub Un_fichier_dbf_donne_tous_ses_eleves()
        ' No title line in a dBase table: its columns are nom, prénom, classe, date, sexe, numéro.
        Dim champs As String() = {"nom", "prenom", "classe", Nothing, "sexe_garcon", "numero"}
        ' ignorer:=False keeps the first record, and the date column (index 3) stays unmapped.
        Assert.Equal(quatre, Lignes(Importer("eleves.dbf", Reponses(champs, ignorer:=False)).get_nom_nouvelle_base(), eleves))
    End Sub

    <Fact>
    Public Sub Un_fichier_ods_donne_une_nouvelle_base()
        ' A file whose preview fails (a title alone on its first line) leaves nothing behind that
        ' stops the next one.
        Assert.False(Importer("ligne_de_titre.ods", Reponses(colonnes)).est_importation_ok())
        Dim assistant = Importer("eleves.ods", Reponses(colonnes))
        Assert.True(assistant.est_importation_ok())
        Assert.Equal(quatre, Lignes(assistant.get_nom_nouvelle_base(), eleves))
        ' Two adjacent identical cells are stored as one cell repeated twice.
        Assert.Equal({"1001|Thomas|Thomas|6A"}, Lignes(Importer("cellules_repetees.ods", Reponses(colonnes)).get_nom_nouvelle_base(), eleves))
    End Sub

    <Fact>
    Public Sub Les_controles_de_l_assistant_gardent_leurs_messages()
        Dim langue = TrombinoCommun.Cl_Commun.langue
        Dim vues As List(Of String) = Nothing
        ' Nom not mapped, then a column mapped twice: each refused with its message.
        Assert.False(Importer("eleves.csv", Reponses({"numero", Nothing, "prenom", "classe"}), vues).est_importation_ok())
        Assert.Contains(vues, Function(v) v.Contains(Cl_Commun.langue.get_texte("selectionnerColonneNom")))
        ' When nom is on two columns, the duplicate message is matched only by its opening text,
        ' selectionneChamp2FoisDebut.
        Assert.False(Importer("eleves.csv", Reponses({"numero", "nom", "nom", "classe"}), vues).est_importation_ok())
        Assert.Contains(vues, Function(v) v.Contains(Cl_Commun.langue.get_texte("selectionneChamp2FoisDebut")))
        ' A text file without the separator of the settings: its message, and no wizard.
        Dim separateur As String = Cl_Commun.separateur_csv
        ' A tab separator makes the comma file unreadable. Finally restores the setting even if
        ' the assert fails, so later tests see the usual separator.
        Cl_Commun.separateur_csv = vbTab
        Try
            Assert.False(Importer("eleves.csv", Reponses(colonnes), vues).est_importation_ok())
        Finally
            Cl_Commun.separateur_csv = separateur
        End Try
        ' Exactly one window was seen, the format message, and the wizard never appeared.
        Assert.Equal(1, vues.Count)
        Assert.Contains(Cl_Commun.langue.get_texte("aFormatIncorrect"), vues(0))
        ' Cancel on screen 1: nothing imported, no base made.
        Assert.False(Importer("eleves.csv", Sub(f) Cliquer(f, "btn_annuler1")).est_importation_ok())
        Assert.False(Directory.Exists(Path.Combine(Programme.dossier_tests, "Collège Jules Ferry")))
    End Sub

    <Fact>
    Public Sub Les_valeurs_sont_transformees_pour_le_sexe_le_redoublement_et_les_dates()
        ' The wizard opens with no file and is closed at once. Its valeur_transformee is then
        ' called on the returned form.
        Dim assistant = Importer("", Sub(f) f.Close())
        ' valeur gives the SQL literal that the wizard builds from a field's text.
        Dim valeur = Function(champ As String, texte As String) CStr(Appeler(assistant, "valeur_transformee", champ, texte))
        ' For sex, "fille" gives 0 and an empty cell gives -1, the value Access uses for true.
        Assert.Equal("0", valeur("sexe_garcon", "fille"))
        Assert.Equal("-1", valeur("sexe_garcon", ""))
        ' For repeating, "R" gives -1 and an empty cell gives 0.
        Assert.Equal("-1", valeur("redouble", "R"))
        Assert.Equal("0", valeur("redouble", ""))
        ' The formats with a time, ddMMyyyy and yyyyMMdd all give the same quoted dd/MM/yyyy date.
        For Each jour As String In {"15/03/2013 00:00:00", "15032013", "20130315"}
            Assert.Equal("'15/03/2013'", valeur("date_naissance", jour))
        Next
        ' A second yyyyMMdd date, 20120315, shows that the year is read from the text.
        Assert.Equal("'15/03/2012'", valeur("date_naissance", "20120315"))
        ' Numbers are trimmed and quoted as text: " 12 " gives '12'.
        Assert.Equal("'12'", valeur("numero", " 12 "))
        ' The apostrophe is doubled for SQL and the tab becomes a space.
        Assert.Equal("'l''école Saint Jean'", valeur("etablissement_origine", "l'école" & vbTab & "Saint Jean"))
    End Sub

    ''' <summary>A new main window as the program starts it, working in the tests' folder.</summary>
    Private Shared Function Fenetre() As TrombinoScolaire.Form_principale
        ' neuve:=True asks for a new main window. Nettoyer follows, so no base of the test school
        ' is left on disk.
        Dim principale = Programme.Principale(neuve:=True)
        Nettoyer()
        Return principale
    End Function

    ''' <summary>Clicks a menu item of the main window, then lets it load the base it opens.</summary>
    Private Shared Sub Menu(ByVal principale As TrombinoScolaire.Form_principale, ByVal nom As String, Optional ByVal ouvre As Boolean = True)
        ' Membre reaches the menu item by its field name, and PerformClick raises its Click as a
        ' user's choice does.
        Membre(Of MenuItem)(principale, nom).PerformClick()
        ' ouvre:=False is for menus expected to open no base, where waiting for classes would wait
        ' for a list that never fills.
        If ouvre Then Attendre(Function() Classes(principale).Count > 0)
    End Sub

    Private Shared Function Classes(ByVal principale As TrombinoScolaire.Form_principale) As List(Of String)
        ' Items are read through GetItemText, so the class names are compared as the list shows
        ' them.
        Dim liste = principale.get_objet_lst_classes()
        Return liste.Items.Cast(Of Object).Select(Function(i) liste.GetItemText(i)).ToList()
    End Function

    ''' <summary>Answers a file or folder dialog with chemin and Open (OK); other windows go to suite.</summary>
    Private Shared Function Choisir(ByVal chemin As String, ByVal suite As Action(Of Form)) As Action(Of Form)
        Return Sub(fenetre)
                   ' Only dialogs whose form type is named DialogForm are answered here; every
                   ' other window, the wizard included, goes to suite.
                   If fenetre.GetType().Name <> "DialogForm" Then suite(fenetre) : Return
                   ' The editable combo is the file-name box. When none is found, chemin is not
                   ' typed and the dialog is accepted as it stands.
                   Dim nom = fenetre.Controls.OfType(Of ComboBox)().FirstOrDefault(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
                   If nom IsNot Nothing Then nom.Text = chemin
                   ' First picks the first button labelled Open or OK and throws when there is
                   ' none.
                   fenetre.Controls.OfType(Of Button)().First(Function(b) b.Text = "Open" Or b.Text = "OK").PerformClick()
               End Sub
    End Function

    <Fact>
    Public Sub Menu_Importer_ouvre_la_nouvelle_base_dans_la_fenetre()
        Dim principale = Fenetre()
        ' The file dialog gets eleves.csv, and the wizard is answered as in the first csv test.
        Programme.Repondre(Sub() Menu(principale, "mnu_fichier_importer"), Choisir(Path.Combine(donnees, "eleves.csv"), Reponses(colonnes)))
        Assert.Equal({"6A", "6B"}, Classes(principale))
        ' The window opened the new base: its classes are listed and the current base path ends
        ' with the school's file name.
        Assert.EndsWith("Collège Jules Ferry.mdb", Cl_Fonctions.get_chemin_base_eleve_en_cours())
    End Sub

    <Fact>
    Public Sub Un_import_qui_echoue_le_dit_et_la_fenetre_reste_en_service()
        Dim principale = Fenetre()
        ' Line 8 has two fields more than the lines shown.
        Dim vues = Programme.Repondre(Sub() Menu(principale, "mnu_fichier_importer", False), Choisir(Path.Combine(donnees, "huitieme_ligne.csv"), Reponses(colonnes)))
        ' The error message names the faulty line in parentheses, (8).
        Assert.Contains(vues, Function(v) v.Contains(Cl_Commun.langue.get_texte("erreurImportationTexte")) And v.Contains("(8)"))
        ' A second import through the same window succeeds, so the failure left the window usable.
        Programme.Repondre(Sub() Menu(principale, "mnu_fichier_importer"), Choisir(Path.Combine(donnees, "eleves.csv"), Reponses(colonnes)))
        Assert.Equal({"6A", "6B"}, Classes(principale))
    End Sub

    <Fact>
    Public Sub Menu_Nouvelle_base_vide_cree_et_ouvre_une_base()
        Dim principale = Fenetre()
        ' Reponses with no fields answers whatever screens are shown, and the teacher class box is
        ' ticked.
        Programme.Repondre(Sub() Menu(principale, "mnu_fichier_nouvelle_base"), Reponses({}, coches:={"coch_creer_classe_enseignants"}))
        Dim base As String = Cl_Fonctions.get_chemin_base_eleve_en_cours()
        Assert.EndsWith("Collège Jules Ferry.mdb", base)
        Assert.Equal({"Enseignants"}, Classes(principale))
        ' The only pupil is the one of the teacher class, numbered 1.
        Assert.Equal({"1|Enseignant|01|Enseignants"}, Lignes(base, eleves))
        Assert.Single(Lignes(base, "SELECT libelle FROM infos_etablissement"))
        ' A second and a third base of the same school in the same year: each in its own folder.
        Dim bases As New List(Of String) From {base}
        ' Nettoyer is not called between rounds, so the earlier bases stay and each new one must
        ' go elsewhere.
        For i As Integer = 1 To 2
            Programme.Repondre(Sub() Menu(principale, "mnu_fichier_nouvelle_base"), Reponses({}, coches:={"coch_creer_classe_enseignants"}))
            bases.Add(Cl_Fonctions.get_chemin_base_eleve_en_cours())
        Next
        ' Three distinct paths show that no base replaced another.
        Assert.Equal(3, bases.Distinct().Count())
        Assert.All(bases, Sub(b) Assert.Equal({"1|Enseignant|01|Enseignants"}, Lignes(b, eleves)))
    End Sub

    <Fact>
    Public Sub Menu_Mettre_a_jour_change_la_base_ouverte_par_numero()
        Dim principale = Fenetre()
        Dim base As String = Programme.NouvelleBase("Mise à jour")
        ' The insert goes to Cl_Commun.base_eleve while the query reads base, so the two are
        ' expected to be one base. MARTIN and Elodie differ from the file, so the update must
        ' rewrite them.
        Cl_Fonctions.ExecuterSQL(Cl_Commun.base_eleve, "INSERT INTO eleves (numero, nom, prenom, classe) VALUES ('1001', 'MARTIN', 'Elodie', '6A'), ('1002', 'Dupont', 'Lucas', '6A')")
        Programme.Repondre(Sub() Menu(principale, "mnu_fichier_update"), Choisir(Path.Combine(donnees, "eleves.csv"), Reponses(colonnes)))
        ' The names now come from the file and the birth date is filled in, yet there are still
        ' only two rows: 1003 and 1004 were not added.
        Assert.Equal({"1001|Martin|Élodie|6A|15/03/2013", "1002|Dupont|Lucas|6A|07/02/2013"}, Lignes(base, "SELECT numero, nom, prenom, classe, date_naissance FROM eleves ORDER BY num_auto"))
        ' Only 6A is listed, since no pupil of 6B was added.
        Assert.Equal({"6A"}, Classes(principale))
    End Sub

    <Fact>
    Public Sub Une_mise_a_jour_ods_laisse_de_cote_les_colonnes_non_utilisees()
        Dim base As String = Programme.NouvelleBase("Mise à jour ods")
        Cl_Fonctions.ExecuterSQL(Cl_Commun.base_eleve, "INSERT INTO eleves (numero, nom, prenom, classe) VALUES ('1001', 'Martin', 'Élodie', '5A')")
        ' With True and base given to its constructor, the wizard changes that existing base, as
        ' the assert after it checks. The four fields map the first columns and the rest stay
        ' unused.
        Programme.Repondre(Sub() Call New Form_importer(Path.Combine(donnees, "eleves.ods"), True, base).est_importation_ok(), Reponses({"numero", "nom", "prenom", "classe"}))
        ' The class 5A became 6A from the file, and no other pupil was added.
        Assert.Equal({"1001|Martin|Élodie|6A"}, Lignes(base, eleves))
        ' A new pupil, whose number (the last column) is still empty, matches no one.
        Programme.Repondre(Sub() Call New Form_importer(Path.Combine(donnees, "numero_en_dernier.ods"), True, base).est_importation_ok(), Reponses({"nom", "prenom", "classe", "numero"}))
        ' The base is unchanged by the second file.
        Assert.Equal({"1001|Martin|Élodie|6A"}, Lignes(base, eleves))
    End Sub

    ''' <summary>A Trombino Photo export: one base of the establishment and its photos X.jpg, X_reduit.jpg.</summary>
    Private Shared Function Export(ByVal principale As TrombinoScolaire.Form_principale, ByVal ParamArray bases As String()) As String
        ' The export folder is rebuilt on each call, so files from an earlier export never count.
        Dim dossier As String = Path.Combine(Programme.dossier_tests, "export")
        If Directory.Exists(dossier) Then Directory.Delete(dossier, True)
        Directory.CreateDirectory(Path.Combine(dossier, "photos"))
        For Each nom As String In bases
            ' Each base is a copy of modele.mdb from the program's folder, holding the school
            ' Lycée Photo and pupil 2001. When no names are given, the folder holds no base.
            File.Copy(Path.Combine(Application.StartupPath, "modele.mdb"), Path.Combine(dossier, nom))
            Dim connexion = Cl_Fonctions.ouvrir_connexion_access(Path.Combine(dossier, nom))
            Cl_Fonctions.ExecuterSQL(connexion, "INSERT INTO infos_etablissement (libelle) VALUES ('Lycée Photo')")
            Cl_Fonctions.ExecuterSQL(connexion, "INSERT INTO eleves (numero, nom, prenom, classe) VALUES ('2001', 'Petit', 'Léa', '2nde1')")
            connexion.Close()
        Next
        ' Both photo names use the pupil number 2001.
        For Each photo As String In {"2001.jpg", "2001_reduit.jpg"}
            File.Copy(Path.Combine(donnees, "photo.jpg"), Path.Combine(dossier, "photos", photo))
        Next
        ' The folder dialog's path is set in advance, and Choisir("") then accepts it as it is.
        Membre(Of FolderBrowserDialog)(principale, "dlg_parcourir_importation").SelectedPath = dossier
        Return dossier
    End Function

    ''' <summary>
    ''' Lycée Photo is the school name that Export writes, and the copy is expected in a folder of
    ''' that name.
    ''' </summary>
    Private Shared ReadOnly destination As String = Path.Combine(Programme.dossier_tests, "Lycée Photo")

    <Fact>
    Public Sub Menu_Importer_depuis_Trombino_Photo_copie_renomme_et_ouvre()
        Dim principale = Fenetre()
        ' The folder is deleted first, so the import finds none and asks nothing.
        If Directory.Exists(destination) Then Directory.Delete(destination, True)
        Export(principale, "Lycee.mdb")
        Programme.Repondre(Sub() Menu(principale, "mnu_fichier_importer_trombino_photo"), Choisir("", Nothing))
        ' The base keeps its file name in the new folder.
        Assert.Equal({"Lycee.mdb"}, Directory.GetFiles(destination).Select(Function(f) Path.GetFileName(f)))
        ' The photos are renamed to the number followed by -1_normal and -1_reduit. OrderBy makes
        ' the comparison independent of the listing order.
        Assert.Equal({"2001-1_normal.jpg", "2001-1_reduit.jpg"}, Directory.GetFiles(Path.Combine(destination, "photos")).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f))
        Assert.Equal({"2nde1"}, Classes(principale))
    End Sub

    <Fact>
    Public Sub Trombino_Photo_vers_un_dossier_existant_rajoute_vide_ou_renomme()
        Dim principale = Fenetre()
        ' ancien is the name typed when the existing folder is to be renamed.
        Dim ancien As String = destination & " ancien"
        If Directory.Exists(ancien) Then Directory.Delete(ancien, True)
        Dim photos As String = Path.Combine(destination, "photos")
        Dim choix = Function(bouton As String) Choisir("", Sub(f)
                                                             ' Each round clicks one button of the message: by
                                                             ' the asserts, btn1 keeps the folder's content,
                                                             ' while btn2 and btn3 start from an empty folder.
                                                             If TypeOf f Is Form_MsgBox Then CType(Controle(f, bouton), Button).PerformClick()
                                                             ' A window with a text box asks for a new name for
                                                             ' the existing folder, so ancien is typed and the
                                                             ' window accepted.
                                                             If f.Controls.OfType(Of TextBox).Any() Then f.Controls.OfType(Of TextBox).First().Text = ancien : f.AcceptButton.PerformClick()
                                                         End Sub)
        For Each bouton As String In {"btn1", "btn2", "btn3"}
            ' Each round starts with the folder existing and holding an extra photo, so the import
            ' must ask what to do.
            Directory.CreateDirectory(photos)
            File.WriteAllText(Path.Combine(photos, "autre.jpg"), "")
            Export(principale, "Lycee.mdb")
            Programme.Repondre(Sub() Menu(principale, "mnu_fichier_importer_trombino_photo"), choix(bouton))
            Assert.True(File.Exists(Path.Combine(photos, "2001-1_normal.jpg")))
            ' Rajouter keeps what was there; Vider and Renommer start from an empty folder.
            Assert.Equal(bouton = "btn1", File.Exists(Path.Combine(photos, "autre.jpg")))
        Next
        ' After the round that renamed the folder, the old folder and its extra photo are found
        ' under ancien.
        Assert.True(File.Exists(Path.Combine(ancien, "photos", "autre.jpg")))
    End Sub

    <Fact>
    Public Sub Trombino_Photo_sans_base_ou_avec_deux_bases_le_dit()
        Dim principale = Fenetre()
        Dim langue = TrombinoCommun.Cl_Commun.langue
        ' The export holds no base at all.
        Export(principale)
        ' The message is closed by the handler, and ouvre is False since no base opens.
        Dim vues = Programme.Repondre(Sub() Menu(principale, "mnu_fichier_importer_trombino_photo", False), Choisir("", Sub(f) f.Close()))
        Assert.Contains(vues, Function(v) v.Contains(langue.get_texte("aucuneBddEleveTrouve")))
        ' Two bases in one export are refused as well, each case with its own message.
        Export(principale, "a.mdb", "b.mdb")
        vues = Programme.Repondre(Sub() Menu(principale, "mnu_fichier_importer_trombino_photo", False), Choisir("", Sub(f) f.Close()))
        Assert.Contains(vues, Function(v) v.Contains(langue.get_texte("plusieursBDDElevesTrouvees")))
    End Sub

End Class
