Imports System.Reflection
Imports Microsoft.Win32
Imports TrombinoScolaire

''' <summary>
''' Réglages, quitter, aide, à propos, déplacement de la licence au démarrage et export de la
''' liste des élèves, depuis la fenêtre principale chargée comme au lancement.
''' </summary>
Public Class ConfigurationTests

    ''' <summary>
    ''' Fait lire à Cl_Configuration un fichier de réglages à part, puis remet le fichier et les
    ''' réglages communs des autres tests.
    ''' </summary>
    Private Shared Sub Avec_ini(ByVal nom As String, ByVal action As Action)
        Programme.Preparer()
        ' The previous path is kept so the Finally block can put it back even when the action
        ' fails an assertion, and later tests go back to the shared configuration file.
        Dim chemin As String = TrombinoScolaire.Cl_Commun.chemin_fichier_configuration
        TrombinoScolaire.Cl_Commun.chemin_fichier_configuration = Path.Combine(Programme.dossier_tests, nom)
        Try
            action()
        Finally
            TrombinoScolaire.Cl_Commun.chemin_fichier_configuration = chemin
            ' Every setting the tests in this class change is reset here to one fixed baseline,
            ' and the working folder keeps a trailing slash. These are shared fields read through
            ' the type name, so a setting changed inside an action and not listed here carries
            ' over into the next test.
            TrombinoCommun.Cl_Commun.repertoire_travail = Programme.dossier_tests & "/"
            TrombinoScolaire.Cl_Commun.ouvrir_fichier_auto = False
            TrombinoScolaire.Cl_Commun.fichier_a_ouvrir_auto = ""
            TrombinoScolaire.Cl_Commun.impression_paysage = False
            TrombinoScolaire.Cl_Commun.police_listes = "Arial"
            TrombinoScolaire.Cl_Commun.taille_polices_listes = 5
            TrombinoCommun.Cl_Commun.infos_application.luminosite_photos = 0
        End Try
    End Sub

    <Fact>
    Public Sub Les_reglages_enregistres_sont_relus_au_demarrage_suivant()
        Dim f = Principale()
        ' A real base is created so that the auto-open path saved below names a file that exists;
        ' the absent-folder test shows that a base which has vanished is dropped on reload.
        Dim base As String = Programme.NouvelleBase("Reglages")
        Avec_ini("reglages.ini",
            Sub()
                Dim polices = Membre(Of ComboBox)(f, "lst_polices")
                ' The last font is chosen so the saved value differs from the Arial baseline put
                ' back before rereading; otherwise the font assertion could pass without the file
                ' being read at all.
                polices.SelectedIndex = polices.Items.Count - 1
                Dim police As String = CStr(polices.SelectedValue)
                Membre(Of TextBox)(f, "txt_repertoire_travail").Text = Programme.dossier_tests
                Membre(Of NumericUpDown)(f, "lst_tailles_polices").Value = 14
                ' The bar position is stored scaled down by ten: -3 on the bar comes back as -0.3
                ' in luminosite_photos.
                Membre(Of TrackBar)(f, "bar_luminosite").Value = -3
                Membre(Of CheckBox)(f, "coch_imprime_paysage").Checked = True
                Membre(Of CheckBox)(f, "coch_ouvrir_auto").Checked = True
                TrombinoScolaire.Cl_Commun.fichier_a_ouvrir_auto = base
                ' Repondre returns the texts of the messages shown during the call, so
                ' Assert.Empty means that saving raised no message.
                Assert.Empty(Programme.Repondre(Sub() Appeler(f, "enregistrer_configuration")))

                ' Le démarrage suivant part des valeurs par défaut et relit le fichier.
                TrombinoScolaire.Cl_Commun.police_listes = "Arial"
                TrombinoScolaire.Cl_Commun.taille_polices_listes = 5
                TrombinoCommun.Cl_Commun.infos_application.luminosite_photos = 0
                TrombinoScolaire.Cl_Commun.impression_paysage = False
                TrombinoScolaire.Cl_Commun.ouvrir_fichier_auto = False
                TrombinoScolaire.Cl_Commun.fichier_a_ouvrir_auto = ""
                ' VB does not accept a bare New as a statement, so Call … GetHashCode() only runs
                ' the constructor. The hash is discarded, and the assertions below check what the
                ' constructor read back into the shared fields.
                Call New Cl_Configuration().GetHashCode()

                Assert.Equal(police, TrombinoScolaire.Cl_Commun.police_listes)
                Assert.Equal(14, TrombinoScolaire.Cl_Commun.taille_polices_listes)
                Assert.Equal(-0.3F, TrombinoCommun.Cl_Commun.infos_application.luminosite_photos)
                Assert.True(TrombinoScolaire.Cl_Commun.impression_paysage)
                Assert.Equal(base, TrombinoScolaire.Cl_Commun.fichier_a_ouvrir_auto)
            End Sub)
    End Sub

    <Fact>
    Public Sub Annuler_remet_les_reglages_enregistres_dans_le_panneau()
        Dim f = Principale()
        Avec_ini("annuler.ini",
            Sub()
                Dim polices = Membre(Of ComboBox)(f, "lst_polices")
                ' The saved values go straight into the shared fields, then the controls are moved
                ' to other values (last font, 17, unchecked), so the test passes only if
                ' cancelling copies the shared values back.
                TrombinoScolaire.Cl_Commun.police_listes = CStr(polices.Items(0).Name)
                TrombinoScolaire.Cl_Commun.taille_polices_listes = 9
                TrombinoScolaire.Cl_Commun.impression_paysage = True
                polices.SelectedIndex = polices.Items.Count - 1
                Membre(Of NumericUpDown)(f, "lst_tailles_polices").Value = 17
                Membre(Of CheckBox)(f, "coch_imprime_paysage").Checked = False

                Appeler(f, "annuler_configuration")

                Assert.Equal(TrombinoScolaire.Cl_Commun.police_listes, CStr(polices.SelectedValue))
                ' NumericUpDown.Value is a Decimal, hence 9D.
                Assert.Equal(9D, Membre(Of NumericUpDown)(f, "lst_tailles_polices").Value)
                Assert.True(Membre(Of CheckBox)(f, "coch_imprime_paysage").Checked)

                ' Sans police enregistrée (Arial n'est pas installée ici), le choix est défait sans erreur.
                TrombinoScolaire.Cl_Commun.police_listes = Nothing
                Assert.Empty(Programme.Repondre(Sub() Appeler(f, "annuler_configuration")))
                ' With no saved font nothing matches, and SelectedIndex -1 is how the ComboBox
                ' shows that nothing is selected.
                Assert.Equal(-1, polices.SelectedIndex)
            End Sub)
    End Sub

    <Fact>
    Public Sub Un_ini_ecrit_a_la_main_ignore_les_cles_inconnues_et_les_valeurs_hors_limites()
        Avec_ini("main.ini",
            Sub()
                ' Each line tests one rejection: an unknown key, a line with no equals sign, a
                ' size of 21 and then a non-numeric size under the same key, a brightness of 2, an
                ' empty font and a two-character separator. None of them may change the values set
                ' below. Only IMPRESSION_PAYSAGE=True is valid and must be applied.
                File.WriteAllLines(TrombinoScolaire.Cl_Commun.chemin_fichier_configuration, {
                    "COULEUR=rouge", "une ligne sans egal", "TAILLE_CARACTERES=21", "LUMINOSITE=2",
                    "POLICE=", "SEPARATEUR_CSV=;;", "TAILLE_CARACTERES=abc", "IMPRESSION_PAYSAGE=True"})
                ' These values differ from the Avec_ini baseline (7 against 5, 0.5 against 0), so
                ' a rejected entry that reset a setting to its default, instead of leaving it
                ' alone, would fail.
                TrombinoScolaire.Cl_Commun.police_listes = "Arial"
                TrombinoScolaire.Cl_Commun.taille_polices_listes = 7
                TrombinoCommun.Cl_Commun.infos_application.luminosite_photos = 0.5F
                TrombinoCommun.Cl_Commun.separateur_csv = ";"

                ' Bad lines must not raise a message either.
                Assert.Empty(Programme.Repondre(Sub() Call New Cl_Configuration().GetHashCode()))

                Assert.Equal("Arial", TrombinoScolaire.Cl_Commun.police_listes)
                Assert.Equal(7, TrombinoScolaire.Cl_Commun.taille_polices_listes)
                Assert.Equal(0.5F, TrombinoCommun.Cl_Commun.infos_application.luminosite_photos)
                Assert.Equal(";", TrombinoCommun.Cl_Commun.separateur_csv)
                ' Les lignes qui suivent les cles inconnues sont lues.
                Assert.True(TrombinoScolaire.Cl_Commun.impression_paysage)
            End Sub)
    End Sub

    <Fact>
    Public Sub Un_dossier_de_travail_absent_garde_le_dossier_courant_et_le_cree()
        Avec_ini("absent.ini",
            Sub()
                ' The trailing slash gives the form that the working folder is later compared with
                ' by StartsWith.
                Dim courant As String = Path.Combine(Programme.dossier_tests, "courant") & "/"
                ' The folder is removed first, so the later Directory.Exists check proves that the
                ' load created it.
                If Directory.Exists(courant) Then Directory.Delete(courant)
                TrombinoCommun.Cl_Commun.repertoire_travail = courant
                ' The file names a working folder and a base that both lie under a folder that
                ' does not exist.
                File.WriteAllLines(TrombinoScolaire.Cl_Commun.chemin_fichier_configuration, {
                    "REPERTOIRE_TRAVAIL=" & Path.Combine(Programme.dossier_tests, "absent", "Trombino") & "/",
                    "OUVERTURE_AUTO=" & Path.Combine(Programme.dossier_tests, "absent", "base.mdb")})

                Assert.Empty(Programme.Repondre(Sub() Call New Cl_Configuration().GetHashCode()))

                ' The working folder set before loading is kept instead of the one in the file.
                Assert.StartsWith(courant, TrombinoCommun.Cl_Commun.repertoire_travail)
                Assert.True(Directory.Exists(courant))
                ' The missing folder named in the file is not created.
                Assert.False(Directory.Exists(Path.Combine(Programme.dossier_tests, "absent")))
                ' Une base disparue n'est pas rouverte.
                Assert.Equal("", TrombinoScolaire.Cl_Commun.fichier_a_ouvrir_auto)
            End Sub)
    End Sub

    <Fact>
    Public Sub Quitter_en_debug_manuel_ajoute_la_ligne_du_support_au_journal()
        Dim f = Principale()
        ' On Mono the application-data folder follows XDG_CONFIG_HOME, so the debug log lands in
        ' the Trombino Scolaire subfolder of the test folder, where it is read below.
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Programme.dossier_tests)
        TrombinoCommun.Cl_Commun.mode_debug = True
        Try
            ' The test creates that subfolder itself, so the log can be written there whether or
            ' not the program creates it.
            Directory.CreateDirectory(Path.Combine(Programme.dossier_tests, "Trombino Scolaire"))
            ' The second handler is given each window that opens; clicking btn2 answers the
            ' Auto/Manual question with the choice the test name calls manual.
            Dim vues = Programme.Repondre(Sub() Appeler(f, "gerer_envoi_infos_debug"),
                                          Sub(fenetre) Membre(Of Button)(fenetre, "btn2").PerformClick())
            Dim journal As String = File.ReadAllText(Path.Combine(Programme.dossier_tests, "Trombino Scolaire", "debug.log"))
            ' Seule la question Auto / Manuel s'ouvre : notepad.exe absent ne montre rien.
            Assert.Single(vues)
            ' The log must hold the localised support text, one space, then the support address.
            Assert.Contains(TrombinoCommun.Cl_Commun.langue.get_texte("envoiMailSupport") & " " & TrombinoCommun.Cl_Commun.email_support, journal)
        Finally
            ' Debug mode and the variable are reset even on failure, since both belong to the
            ' whole process.
            TrombinoCommun.Cl_Commun.mode_debug = False
            Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Nothing)
        End Try
    End Sub

    <Fact>
    Public Sub Le_demarrage_deplace_la_licence_de_HKLM_vers_HKCU()
        Dim f = Principale()
        Dim cle As String = TrombinoCommun.Cl_Commun.repertoire_bdr & "TrombinoScolaire"
        ' The trailing space in Essai is deliberate: the copy in HKCU must keep the value
        ' unchanged, space included.
        Cl_BaseDeRegistre.WriteValue(Cl_BaseDeRegistre.HKeyLocalMachine, cle, "nom_licence", "Essai ")
        Cl_BaseDeRegistre.WriteValue(Cl_BaseDeRegistre.HKeyLocalMachine, cle, "code_demarrage", "v-essai")
        Try
            ' appliquer_patches is the call that moves the licence values.
            Appeler(f, "appliquer_patches")

            Dim valeur As String = ""
            Assert.True(Cl_BaseDeRegistre.ReadValueStr(Cl_BaseDeRegistre.HKeyCurrentUser, cle, "nom_licence", valeur))
            Assert.Equal("Essai ", valeur)
            Assert.True(Cl_BaseDeRegistre.ReadValueStr(Cl_BaseDeRegistre.HKeyCurrentUser, cle, "code_demarrage", valeur))
            Assert.Equal("v-essai", valeur)
            ' OpenSubKey gives null only when the key is gone, so the move must delete the whole
            ' HKLM key and not just its two values.
            Assert.Null(Registry.LocalMachine.OpenSubKey(cle))
        Finally
            ' Only the two values are removed from HKCU, not the key, which also holds the
            ' demo-launch counter that the About test reads.
            Cl_BaseDeRegistre.DeleteValue(Cl_BaseDeRegistre.HKeyCurrentUser, cle, "nom_licence")
            Cl_BaseDeRegistre.DeleteValue(Cl_BaseDeRegistre.HKeyCurrentUser, cle, "code_demarrage")
            Cl_BaseDeRegistre.DeleteSubKey(Cl_BaseDeRegistre.HKeyLocalMachine, cle)
        End Try
    End Sub

    <Fact>
    Public Sub F1_ouvre_le_fichier_d_aide()
        Dim f = Principale()
        ' ProcessCmdKey is called directly with an empty Message and F1, as the form would receive
        ' them from a key press.
        Dim vues = Programme.Repondre(Sub() Appeler(f, "ProcessCmdKey", New Message(), Keys.F1))
        ' Mono n'a pas de lecteur .chm : il le dit dans sa propre fenêtre, et le programme continue.
        Assert.Contains("Trombino Scolaire fr.chm", vues.Single())
        ' The program's own error text for a window that fails to open must not appear.
        Assert.DoesNotContain(TrombinoCommun.Cl_Commun.langue.get_texte("erreurOuvertureFenetre"), vues.Single())
    End Sub

    <Fact>
    Public Sub A_propos_de_montre_la_version_et_les_lancements_de_demo_restants()
        Dim f = Principale()
        Dim vues = Programme.Repondre(Sub() Membre(Of MenuItem)(f, "mnu_aide_a_propos_de").PerformClick())
        Assert.Contains("Version 4.0", vues.Single())
        Assert.Contains("[Version de démonstration]", vues.Single())
        ' The expected count is read from the registry instead of being fixed, so the check holds
        ' whatever earlier launches left in the counter.
        Dim restants = Registry.CurrentUser.OpenSubKey(TrombinoCommun.Cl_Commun.repertoire_bdr & "TrombinoScolaire").GetValue(TrombinoCommun.Cl_Commun.bdr_nb_lancement_demo_restant)
        Assert.Contains("[" & CStr(restants) & " lancements restants]", vues.Single())
    End Sub

    <Fact>
    Public Sub Exporter_la_liste_ecrit_les_eleves_de_la_classe_en_cours()
        Dim f = Principale()
        Dim base As String = Programme.NouvelleBase("ListeEleves")
        ' Two pupils are in 6A and one is in 5B: the export must keep only the two of the selected
        ' class.
        Cl_Fonctions.ExecuterSQL(TrombinoCommun.Cl_Commun.base_eleve, "INSERT INTO infos_etablissement (libelle) VALUES ('College Essai');")
        Cl_Fonctions.ExecuterSQL(TrombinoCommun.Cl_Commun.base_eleve, "INSERT INTO eleves (numero, nom, prenom, classe, sexe_garcon, redouble) VALUES ('1', 'Martin', 'Lea', '6A', False, True), ('2', 'Durand', 'Paul', '6A', True, False), ('3', 'Bernard', 'Ines', '5B', False, False);")
        ' The title and the class list are refilled so that the window reflects the rows just
        ' inserted and 6A can be selected.
        f.remplir_informations_titre()
        f.remplir_liste_classes()
        f.get_objet_lst_classes().SelectedValue = "6A"
        ' The export folder sits beside the new base and is created ahead of time.
        Dim dossier As String = Path.Combine(Path.GetDirectoryName(base), "export")
        Directory.CreateDirectory(dossier)

        ' The handler can see the same export window more than once, so the lance flag makes it
        ' fill the window and start the export only the first time.
        Dim lance As Boolean = False
        Dim vues = Programme.Repondre(
            Sub() Membre(Of MenuItem)(f, "mnu_eleve_exporter").PerformClick(),
            Sub(fenetre)
                If TypeOf fenetre Is Form_exporter_eleves Then
                    If lance Then Return
                    lance = True
                    Membre(Of TextBox)(fenetre, "txt_repertoire").Text = dossier
                    Membre(Of RadioButton)(fenetre, "opt_pour_classe").Checked = True
                    Membre(Of RadioButton)(fenetre, "opt_format_complet").Checked = True
                    ' Après la réponse : le message de fin s'ouvre dans la fenêtre d'export.
                    fenetre.BeginInvoke(New Action(Sub() Appeler(fenetre, "exporter_liste_eleves")))
                Else
                    ' Any other window, such as the completion message, is closed so that Repondre
                    ' can finish; its text still counts in vues.
                    fenetre.Close()
                End If
            End Sub)

        Assert.Contains(vues, Function(v) v.Contains(TrombinoCommun.Cl_Commun.langue.get_texte("exportationTermineeOK")))
        ' Exactly one workbook whose name starts with the school's libelle must exist.
        Using classeur As New ClosedXML.Excel.XLWorkbook(Directory.GetFiles(dossier, "College Essai *.xlsx").Single())
            Dim feuille = classeur.Worksheet(1)
            ' Row 1 comes before the pupils. The two 6A pupils follow, sorted by surname: Durand
            ' in row 2 and Martin in row 3. The 5B pupil is absent, so the last used row is 3.
            Assert.Equal(3, feuille.LastRowUsed().RowNumber())
            Assert.Equal("Durand", feuille.Cell(2, 2).GetString())
            ' Column 6 shows Garçon for Durand, whose sexe_garcon is True, and column 8 shows
            ' REDOUBLANT for Martin, whose redouble is True.
            Assert.Equal("Garçon", feuille.Cell(2, 6).GetString())
            Assert.Equal("Martin", feuille.Cell(3, 2).GetString())
            Assert.Equal("REDOUBLANT", feuille.Cell(3, 8).GetString())
        End Using
    End Sub

End Class
