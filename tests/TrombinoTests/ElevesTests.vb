Imports System.Drawing
Imports System.Reflection
Imports TrombinoCommun.Cl_Commun

''' <summary>
''' Les travaux sur les élèves (J1, J2, J7 à J12, J17, J18) dans la fenêtre principale du programme :
''' son instance par défaut (My.Forms), celle que le programme démarre et que lit Form_principale.Modifications_eleve.
''' </summary>
Public Class ElevesTests
    Implements IDisposable

    ''' <summary>
    ''' Après chaque test, la base est fermée, n'est plus celle à rouvrir au démarrage, et la
    ''' fenêtre principale est défaite : le test suivant en démarre une neuve.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' My.Forms builds a new Form_principale when its current instance is disposed, so
        ' disposing it here gives the next test's F a fresh window.
        Dim fenetre = TrombinoScolaire.My.MyProject.Forms.Form_principale
        fenetre.fermer_connexion_base_eleves()
        fenetre.Dispose()
        TrombinoScolaire.Cl_Commun.fichier_a_ouvrir_auto = ""
        ' J1 changes the working folder, so it goes back to the trailing-slash form the other
        ' tests start from.
        repertoire_travail = Programme.dossier_tests & "/"
    End Sub

    ''' <summary>La fenêtre principale, montrée comme au démarrage (Load → charger_formulaire).</summary>
    Private Shared Function F() As TrombinoScolaire.Form_principale
        ' In VB, F.x calls F() and then reads x, so every F.… in the tests runs Preparer again and
        ' returns the same My.Forms instance. Show happens only while the window is not yet
        ' visible.
        Programme.Preparer()
        Dim fenetre = TrombinoScolaire.My.MyProject.Forms.Form_principale
        ' Show runs inside Repondre so that any message raised during Load is answered; the list
        ' of those messages is dropped here.
        If Not fenetre.Visible Then Programme.Repondre(Sub() fenetre.Show())
        Return fenetre
    End Function

    ''' <summary>Le clic gauche d'un utilisateur sur un Cl_Bouton, une image ou une liste (double-clic).</summary>
    Private Shared Sub Cliquer(ByVal controle As Control, Optional ByVal evenement As String = "OnClick")
        ' For a Cl_Bouton the events are raised on its first descendant named label (Controls.Find
        ' searches every level), not on the button itself; if there is no such descendant, index 0
        ' throws.
        Dim cible As Control = If(TypeOf controle Is Cl_Bouton, controle.Controls.Find("label", True)(0), controle)
        ' OnMouseDown, OnClick and OnDoubleClick are protected members of Control. They are
        ' therefore found by reflection with NonPublic and Instance and invoked on the target,
        ' which raises its events as a real click would.
        Dim appeler = Sub(nom As String, e As EventArgs) GetType(Control).GetMethod(nom, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(cible, {e})
        ' Sur une liste, le clic tombe sur la ligne choisie.
        Dim point As Point = If(TypeOf controle Is ListBox, CType(controle, ListBox).GetItemRectangle(CType(controle, ListBox).SelectedIndex).Location, Point.Empty) + New Size(1, 1)
        ' MouseDown comes before the click event, the order a real left click produces.
        appeler("OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, point.X, point.Y, 0))
        appeler(evenement, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Ouvre une fenêtre du type T par un menu de la fenêtre principale et y fait les actions d'un
    ''' utilisateur. Elles sont postées à la boucle de la fenêtre, hors du minuteur de Repondre (qui
    ''' ne se relance pas pendant qu'il tourne) : les messages qu'elles montrent sont fermés. Rend
    ''' le texte de ces messages.
    ''' </summary>
    Private Shared Function Dialogue(Of T As Form)(ByVal menu As MenuItem, ByVal actions As Action(Of Form)) As List(Of String)
        ' The set records the windows already handed to the actions, so a window that Repondre's
        ' handler sees again is not worked on twice.
        Dim faites As New HashSet(Of Form)
        Dim erreur As Exception = Nothing
        Dim vues = Programme.Repondre(Sub() menu.PerformClick(),
                                      Sub(fen)
                                          ' Any window that is not a T, such as a message raised
                                          ' by the actions, is closed at once.
                                          If Not TypeOf fen Is T Then
                                              fen.Close()
                                          ElseIf faites.Add(fen) Then
                                              fen.BeginInvoke(New Action(Sub()
                                                                             Try
                                                                                 actions(fen)
                                                                             Catch ex As Exception
                                                                                 erreur = ex
                                                                                 fen.Close()
                                                                             End Try
                                                                         End Sub))
                                          End If
                                      End Sub)
        If erreur IsNot Nothing Then Throw New Exception(erreur.Message, erreur)
        Return vues
    End Function

    Private Shared Function Valeur(ByVal sql As String) As Object
        Dim lecteur = Cl_Fonctions.ExecuterSQLRetour(base_eleve, sql, False)
        ' Gives the first column of the first row, or Nothing when the query returns no row.
        ' Assigning to the function name sets the result without leaving, so the reader is closed
        ' before the function returns.
        Valeur = If(lecteur.Read(), lecteur(0), Nothing)
        lecteur.Close()
    End Function

    Private Shared Sub Photo(ByVal chemin As String)
        ' Only the presence of the file matters to the photo lookups, so a blank 30 by 40 bitmap
        ' saved as JPEG is enough; the parent folders are created first.
        Directory.CreateDirectory(Path.GetDirectoryName(chemin))
        Using image As New Bitmap(30, 40)
            image.Save(chemin, Imaging.ImageFormat.Jpeg)
        End Using
    End Sub

    ''' <summary>
    ''' Une base neuve (modele.mdb) : un établissement, deux classes, une élève sans classe, la photo
    ''' normale de 1002, la réduite seule de 1003 et la photo de classe de 6A. Rend son chemin.
    ''' </summary>
    Private Shared Function College(ByVal nom As String) As String
        Dim chemin As String = Programme.NouvelleBase(nom)
        ' Pupil 1005 has a NULL class, which yields the [Sans classe] entry and the warning that
        ' J2 counts. 1004 is the only 6B pupil, and dates are day/month/year text.
        For Each sql As String In {
            "INSERT INTO infos_etablissement (libelle, code_postal, ville, annee_scolaire, code) VALUES ('Collège Test', '69001', 'Lyon', '2024-2025', '')",
            "INSERT INTO eleves (numero, nom, prenom, classe, sexe_garcon, date_naissance, langue1, regime) VALUES ('1001', 'Martin', 'Lucas', '6A', True, '12/03/2013', 'Anglais', 'Externe')",
            "INSERT INTO eleves (numero, nom, prenom, classe, sexe_garcon, date_naissance, langue1, regime) VALUES ('1002', 'Bernard', 'Emma', '6A', False, '05/07/2013', 'Allemand', 'Interne')",
            "INSERT INTO eleves (numero, nom, prenom, classe, sexe_garcon, date_naissance, langue1, regime) VALUES ('1003', 'Dubois', 'Hugo', '6A', True, '21/11/2013', 'Anglais', 'Externe')",
            "INSERT INTO eleves (numero, nom, prenom, classe, sexe_garcon) VALUES ('1004', 'Thomas', 'Léa', '6B', False)",
            "INSERT INTO eleves (numero, nom, prenom, classe, sexe_garcon) VALUES ('1005', 'Durand', 'Manon', NULL, False)"}
            Cl_Fonctions.ExecuterSQL(base_eleve, sql)
        Next
        ' Photos sit in a photos folder beside the base and are named number-1_normal.jpg or
        ' number-1_reduit.jpg, with classes/<class>_normal.jpg for a class photo. J18 expects a
        ' pupil photo for 1003 as well, so a reduced photo on its own is enough for one to show.
        Dim photos As String = Path.Combine(Path.GetDirectoryName(chemin), "photos")
        Photo(Path.Combine(photos, "1002-1_normal.jpg"))
        Photo(Path.Combine(photos, "1003-1_reduit.jpg"))
        Photo(Path.Combine(photos, "classes", "6A_normal.jpg"))
        Return chemin
    End Function

    ''' <summary>Ouvre la base dans la fenêtre principale (J2) ; rend les messages montrés.</summary>
    Private Shared Function Ouvrir(ByVal chemin As String) As List(Of String)
        ' Any open base is closed first. Inside Repondre, opening waits until a pupil is selected
        ' in lst_eleves, and the messages raised meanwhile are returned.
        F.fermer_connexion_base_eleves()
        Return Programme.Repondre(Sub()
                                      F.ouvrir_base_eleve(chemin, True)
                                      Attendre(Function() F.lst_eleves.SelectedIndex > -1)
                                  End Sub)
    End Function

    ''' <summary>Ouvre un collège neuf et y choisit la classe 6A (Bernard Emma, Dubois Hugo, Martin Lucas).</summary>
    Private Shared Sub Ouvrir6A(ByVal nom As String)
        Ouvrir(College(nom))
        ' After opening, the first class, [Sans classe], is selected (see J2); setting
        ' SelectedValue switches to 6A.
        F.lst_classes.SelectedValue = "6A"
    End Sub

    <Fact>
    Public Sub J1_Ouvrir_liste_les_dossiers_du_dossier_de_travail_et_ouvre_le_choisi()
        Dim source As String = College("j1")
        Dim travail As String = Path.Combine(Programme.dossier_tests, "travail_j1")
        ' Leftovers from a previous run are removed, so only the two folders below can be listed.
        If Directory.Exists(travail) Then Directory.Delete(travail, True)
        ' College gets a photos subfolder and SansPhotos does not. Only College.mdb is listed, so
        ' a folder without a photos subfolder is not offered.
        Directory.CreateDirectory(Path.Combine(travail, "College", "photos"))
        File.Copy(source, Path.Combine(travail, "College", "College.mdb"))
        Directory.CreateDirectory(Path.Combine(travail, "SansPhotos"))
        File.Copy(source, Path.Combine(travail, "SansPhotos", "SansPhotos.mdb"))
        F()
        ' The working folder is set after F() so that it is the one the open dialog lists.
        repertoire_travail = travail & "/"
        Dim listes As New List(Of String)
        Programme.Repondre(Sub()
                               F.mnu_fichier_ouvrir.PerformClick()
                               Attendre(Function() F.lst_eleves.SelectedIndex > -1)
                           End Sub,
                           Sub(fen)
                               If TypeOf fen Is Form_ouvrir Then
                                   ' Each Cl_BaseEleve in pnl_dossiers stands for one listed base;
                                   ' its file name is recorded before the first base is opened by
                                   ' a double-click on its picture.
                                   Dim bases = Controle(fen, "pnl_dossiers").Controls.OfType(Of Cl_BaseEleve)().ToList()
                                   listes.AddRange(bases.Select(Function(b) Path.GetFileName(b.chemin_base_de_donnees)))
                                   Cliquer(bases(0).Controls.OfType(Of PictureBox)().First(), "OnDoubleClick")
                               Else
                                   fen.Close()
                               End If
                           End Sub)
        Assert.Equal({"College.mdb"}, listes)
        Assert.Equal("Trombino Scolaire - Collège Test", F().Text)
        ' repertoire_en_cours now names the folder of the opened base.
        Assert.Equal("College", Path.GetFileName(Cl_InfosApplication.repertoire_en_cours))
    End Sub

    <Fact>
    Public Sub J2_Charger_une_base_remplit_le_titre_les_menus_et_les_listes()
        Dim vues = Ouvrir(College("j2"))
        ' The only message is the warning about pupils without a class, raised because of pupil
        ' 1005.
        Assert.Single(vues)
        Assert.Contains(langue.get_texte("attentionElevesSansClasse"), vues(0))
        Assert.Equal("Trombino Scolaire - Collège Test", F().Text)
        Assert.True(F.mnu_eleve.Enabled)
        Assert.True(F.mnu_photos.Enabled)
        ' noms lists column 0 of each row of a ComboBox's DataTable source.
        Dim noms = Function(liste As ComboBox) CType(liste.DataSource, DataTable).Rows.Cast(Of DataRow)().Select(Function(r) r(0).ToString()).ToArray()
        ' [Sans classe] comes first, followed by the classes in order.
        Assert.Equal({"[Sans classe]", "6A", "6B"}, noms(F.lst_classes))
        ' Externe belongs to two pupils but appears once in the list.
        Assert.Equal({"Externe", "Interne"}, noms(F.lst_regimes))
        Assert.Contains("Allemand", noms(F.lst_langues_vivantes1))
        ' The first class, [Sans classe], holds only Durand Manon, so she is the pupil selected
        ' and shown once loading ends.
        Assert.Equal("Durand Manon", F.lst_eleves.Text)
        Assert.Equal("Durand", F.txt_nom.Text)
    End Sub

    <Fact>
    Public Sub J2_Les_patches_ajoutent_les_colonnes_qui_manquent_a_une_ancienne_base()
        Dim chemin As String = College("ancienne")
        ' Four columns are dropped to make the new base look like an older one; opening it must
        ' put them back.
        For Each sql As String In {"ALTER TABLE eleves DROP COLUMN numero_photo", "ALTER TABLE eleves DROP COLUMN particule", "ALTER TABLE eleves DROP COLUMN est_frere_soeur", "ALTER TABLE infos_etablissement DROP COLUMN code"}
            Cl_Fonctions.ExecuterSQL(base_eleve, sql)
        Next
        ' Opening still shows only the no-class warning, so the patches themselves raise no
        ' message.
        Assert.Single(Ouvrir(chemin))
        Assert.Equal("Durand", F.txt_nom.Text)
        Assert.Equal(DBNull.Value, Valeur("SELECT numero_photo FROM eleves WHERE numero = '1001'"))
        Assert.Equal(DBNull.Value, Valeur("SELECT particule FROM eleves WHERE numero = '1001'"))
        ' Existing rows read False in the re-added est_frere_soeur, while the other re-added
        ' columns read DBNull.
        Assert.Equal(False, Valeur("SELECT est_frere_soeur FROM eleves WHERE numero = '1001'"))
        Assert.Equal(DBNull.Value, Valeur("SELECT code FROM infos_etablissement"))
    End Sub

    <Fact>
    Public Sub J17_Les_images_de_cote_changent_de_panneau()
        F()
        ' visibles gives the names of the visible panels, in this fixed order, joined by spaces.
        Dim visibles = Function() String.Join(" ", {F.pnl_eleves, F.pnl_eleves_detail, F.pnl_photo_classe, F.pnl_listes, F.pnl_configuration}.Where(Function(p) p.Visible).Select(Function(p) p.Name))
        Dim vues = Programme.Repondre(Sub()
                                          ' The photos image shows the class photo panel beside
                                          ' the pupil list. The lists image and the configuration
                                          ' image each show their own panel alone. The pupils
                                          ' image brings back the list with the detail panel.
                                          Cliquer(F.img_photos)
                                          Assert.Equal("pnl_eleves pnl_photo_classe", visibles())
                                          Cliquer(F.img_listes)
                                          Assert.Equal("pnl_listes", visibles())
                                          Cliquer(F.img_configuration)
                                          Assert.Equal("pnl_configuration", visibles())
                                          Cliquer(F.img_eleves)
                                          Assert.Equal("pnl_eleves pnl_eleves_detail", visibles())
                                      End Sub)
        ' None of the clicks raises a message.
        Assert.Empty(vues)
    End Sub

    <Fact>
    Public Sub J18_Parcourir_une_classe_montre_l_eleve_ses_photos_et_regle_les_boutons()
        Ouvrir6A("j18")
        ' La particule et frère/sœur, absents de la fenêtre, ne comptent pas comme des modifications.
        Cl_Fonctions.ExecuterSQL(base_eleve, "UPDATE eleves SET particule = 'de', est_frere_soeur = True WHERE numero = '1003'")
        Dim nom = Function() F.txt_nom.Text
        Dim actif = Function(bouton As Control) bouton.Enabled
        Dim photo = Function() F.img_photo_eleve.Image IsNot Nothing
        Dim vues = Programme.Repondre(Sub()
                                          ' 6A opens on its first pupil, Bernard, whose normal
                                          ' photo and class photo both load; with nobody before
                                          ' her, Previous and First are disabled. Dubois has only
                                          ' a reduced photo, yet a photo still shows for him.
                                          Assert.Equal("Bernard Emma", F.lst_eleves.Text)
                                          Assert.Equal("Bernard", nom())
                                          Assert.True(photo())
                                          Assert.NotNull(F.img_photo_classe.Image)
                                          ' Or and And evaluate both sides; on Booleans they give
                                          ' the same result as OrElse and AndAlso.
                                          Assert.False(actif(F.btn_eleve_precedent) Or actif(F.btn_eleve_premier))
                                          Cliquer(F.btn_eleve_suivant)
                                          Assert.Equal("Dubois", nom())
                                          Assert.True(photo())
                                          Assert.True(actif(F.btn_eleve_precedent) And actif(F.btn_eleve_premier))
                                          ' On the last pupil, Martin, Next and Last are disabled.
                                          Cliquer(F.btn_eleve_dernier)
                                          Assert.Equal("Martin", nom())
                                          Assert.False(actif(F.btn_eleve_suivant) Or actif(F.btn_eleve_dernier))
                                          Cliquer(F.btn_eleve_precedent)
                                          Assert.Equal("Dubois", nom())
                                          Cliquer(F.btn_eleve_premier)
                                          Assert.Equal("Bernard", nom())
                                      End Sub)
        Assert.Empty(vues)
        ' Une modification non enregistrée fait demander avant de changer d'élève : Arrêter reste, Continuer passe.
        F.txt_lieu_naissance.Text = "Lyon"
        ' suivant clicks Next, answers the question by clicking the named button in it, and
        ' returns the messages shown.
        Dim suivant = Function(bouton As String) Programme.Repondre(Sub() Cliquer(F.btn_eleve_suivant), Sub(fen) CType(Controle(fen, bouton), Button).PerformClick())
        ' The question appears exactly once, and after stopping, the edited text is still in the
        ' field, unsaved.
        Assert.Contains(langue.get_texte("attentionModificationsNonEnregistrer"), Assert.Single(suivant("btn2")))
        Assert.Equal("Bernard Lyon", nom() & " " & F.txt_lieu_naissance.Text)
        Assert.Single(suivant("btn1"))
        Assert.Equal("Dubois", nom())
    End Sub

    <Fact>
    Public Sub J7_Ajouter_propose_un_numero_refuse_nom_vide_et_numero_pris_puis_selectionne_l_eleve()
        Ouvrir6A("j7")
        Dim numero As String = Nothing
        ' The steps run in order: generate a number, try with an empty name, try with the taken
        ' number 1001, then add with the generated number. The first two attempts must each raise
        ' their message, and the last must succeed.
        Dim vues = Dialogue(Of Form_ajouter)(F.mnu_eleve_ajouter,
                                             Sub(fen)
                                                 Cliquer(Controle(fen, "btn_generer_numero"))
                                                 numero = Controle(fen, "txt_numero").Text
                                                 Cliquer(Controle(fen, "btn_ajouter"))
                                                 Controle(fen, "txt_nom").Text = "Nouveau"
                                                 Controle(fen, "txt_prenom").Text = "Jules"
                                                 Controle(fen, "txt_numero").Text = "1001"
                                                 Cliquer(Controle(fen, "btn_ajouter"))
                                                 Controle(fen, "txt_numero").Text = numero
                                                 Cliquer(Controle(fen, "btn_ajouter"))
                                             End Sub)
        ' The highest number is 1005, so the generated one is 1006.
        Assert.Equal("1006", numero)
        Assert.Contains(vues, Function(v) v.Contains(langue.get_texte("saisirNomFamille")))
        Assert.Contains(vues, Function(v) v.Contains(langue.get_texte("numeroDejaExistant")))
        ' The new pupil is added to 6A, the class selected in the main window.
        Assert.Equal("6A", Valeur("SELECT classe FROM eleves WHERE numero = '1006' AND nom = 'Nouveau'"))
        ' 1001 still appears once: the attempt with the taken number inserted nothing.
        Assert.Equal(1, Valeur("SELECT COUNT(*) FROM eleves WHERE numero = '1001'"))
        Assert.Equal("6A", F.lst_classes.Text)
        Assert.Equal("Nouveau Jules", F.lst_eleves.Text)
        Assert.Equal("Nouveau", F.txt_nom.Text)
    End Sub

    <Fact>
    Public Sub J8_Enregistrer_ecrit_chaque_champ_et_refuse_une_date_de_naissance_invalide()
        Ouvrir6A("j8")
        Dim enregistrer = F.mnu_eleve_enregistrer
        ' Save is disabled until a field changes; checking opt_garcon for Emma counts as a change.
        Assert.False(enregistrer.Enabled)
        F.opt_garcon.Checked = True
        Assert.True(enregistrer.Enabled)
        ' An unparseable date gives exactly one message, and the stored date stays 05/07/2013.
        F.txt_date_naissance.Text = "pas une date"
        Dim refus = Programme.Repondre(Sub() enregistrer.PerformClick())
        Assert.Single(refus)
        Assert.Contains(langue.get_texte("dateNaissanceFormat"), refus(0))
        Assert.Equal("05/07/2013", Valeur("SELECT date_naissance FROM eleves WHERE numero = '1002'"))
        F.txt_date_naissance.Text = "06/07/2013"
        F.txt_lieu_naissance.Text = "Paris"
        F.txt_ville.Text = "Lyon"
        Assert.Empty(Programme.Repondre(Sub() enregistrer.PerformClick()))
        Assert.Equal(True, Valeur("SELECT sexe_garcon FROM eleves WHERE numero = '1002'"))
        ' The query joins the columns with the Access & operator. The changed date, place and city
        ' are stored, while language, regime and class keep their values.
        Assert.Equal("06/07/2013 Paris Lyon Allemand Interne 6A", Valeur("SELECT date_naissance & ' ' & lieu_naissance & ' ' & ville_responsable_legal & ' ' & langue1 & ' ' & regime & ' ' & classe FROM eleves WHERE numero = '1002'"))
        ' After a save the menu is disabled again and the same pupil stays selected.
        Assert.False(enregistrer.Enabled)
        Assert.Equal("Bernard Emma", F.lst_eleves.Text)
        ' A second save must leave the language and regime lists on their values.
        F.txt_lieu_naissance.Text = "Lille"
        Assert.Empty(Programme.Repondre(Sub() enregistrer.PerformClick()))
        Assert.Equal("Allemand Interne", F.lst_langues_vivantes1.Text & " " & F.lst_regimes.Text)
        ' Une élève sans classe le reste : le libellé [Sans classe] n'est pas écrit comme classe.
        F.lst_classes.SelectedValue = Cl_Eleve.pas_de_classe
        F.txt_lieu_naissance.Text = "Nice"
        Assert.Empty(Programme.Repondre(Sub() enregistrer.PerformClick()))
        ' After she is saved, classe is still NULL and the new birthplace is stored.
        Assert.Equal("Nice", Valeur("SELECT lieu_naissance FROM eleves WHERE numero = '1005' AND classe IS NULL"))
        Assert.Equal(Cl_Eleve.pas_de_classe & " Durand Manon", F.lst_classes.Text & " " & F.lst_eleves.Text)
    End Sub

    <Fact>
    Public Sub J9_Modifier_la_classe_deplace_l_eleve_et_refuse_une_classe_vide()
        Ouvrir6A("j9")
        Dim classes As String = Nothing
        Dim vues = Dialogue(Of TrombinoScolaire.Form_modifier_classe)(F.mnu_eleve_modifier_classe,
                                                                      Sub(fen)
                                                                          ' The dialog's class list offers [Sans classe] and
                                                                          ' every class, read from column 0 of its rows.
                                                                          classes = String.Join(" ", CType(Controle(fen, "lst_classes"), ComboBox).Items.Cast(Of DataRowView)().Select(Function(r) r(0)))
                                                                          ' The dialog is first given an empty class, which
                                                                          ' must raise the saisirClasse message, then 6B for
                                                                          ' Bernard Emma, the pupil selected in 6A.
                                                                          Controle(fen, "lst_classes").Text = ""
                                                                          Cliquer(Controle(fen, "btn_modifier"))
                                                                          Controle(fen, "lst_classes").Text = "6B"
                                                                          Cliquer(Controle(fen, "btn_modifier"))
                                                                      End Sub)
        Assert.Equal("[Sans classe] 6A 6B", classes)
        Assert.Contains(vues, Function(v) v.Contains(langue.get_texte("saisirClasse")))
        Assert.Equal("6B", Valeur("SELECT classe FROM eleves WHERE numero = '1002'"))
        ' The main window follows her to 6B and keeps her selected.
        Assert.Equal("6B", F.lst_classes.Text)
        Assert.Equal("Bernard Emma", F.lst_eleves.Text)
    End Sub

    <Fact>
    Public Sub J10_Supprimer_demande_puis_efface_la_ligne_et_les_photos()
        Ouvrir6A("j10")
        Dim photos As String = Path.Combine(Cl_InfosApplication.repertoire_en_cours, "photos")
        ' A reduced photo is added beside her normal one, so the deletion must remove every file
        ' whose name starts with 1002-.
        Photo(Path.Combine(photos, "1002-1_reduit.jpg"))
        Dim vues = Programme.Repondre(Sub() F.mnu_eleve_supprimer.PerformClick(),
                                      Sub(fen) fen.DialogResult = DialogResult.Yes)
        Assert.Single(vues)
        ' The question names the pupil and her number.
        Assert.Contains("Bernard Emma (1002)", vues(0))
        Assert.Equal(0, Valeur("SELECT COUNT(*) FROM eleves WHERE numero = '1002'"))
        Assert.Empty(Directory.GetFiles(photos, "1002-*"))
        ' Dubois Hugo, the next pupil in 6A, is selected after the deletion.
        Assert.Equal("Dubois Hugo", F.lst_eleves.Text)
    End Sub

    <Fact>
    Public Sub J11_Rechercher_avec_etoile_trie_et_ouvre_l_eleve_choisi()
        Ouvrir(College("j11"))
        Dim trouves As New List(Of String)
        Dim vues = Dialogue(Of Form_rechercher)(F.mnu_eleve_rechercher,
                                                Sub(fen)
                                                    ' A search with no criteria must raise the
                                                    ' saisirUnCritere message.
                                                    Cliquer(Controle(fen, "btn_rechercher"))
                                                    Dim liste = CType(Controle(fen, "lst_recherche"), ListBox)
                                                    ' *r matches every surname that contains an r:
                                                    ' Bernard, Martin and Durand, but not Dubois or
                                                    ' Thomas.
                                                    Controle(fen, "txt_nom").Text = "*r"
                                                    ' Sorting by first name gives the order Emma, Lucas,
                                                    ' Manon.
                                                    Controle(fen, "lst_tri").Text = langue.get_texte("prenomLibelle")
                                                    Cliquer(Controle(fen, "btn_rechercher"))
                                                    ' Column 1 of each result row holds the surname, the
                                                    ' first name, the number in brackets and the class
                                                    ' after the dash; Durand Manon has nothing after the
                                                    ' dash, since she has no class.
                                                    trouves.AddRange(liste.Items.Cast(Of DataRowView)().Select(Function(r) r(1).ToString()))
                                                    ' Index 1 is Martin Lucas; double-clicking him opens
                                                    ' his class, 6A, with him selected.
                                                    liste.SelectedIndex = 1
                                                    Cliquer(liste, "OnDoubleClick")
                                                End Sub)
        Assert.Contains(vues, Function(v) v.Contains(langue.get_texte("saisirUnCritere")))
        Assert.Equal({"Bernard Emma  (1002)  -  6A", "Martin Lucas  (1001)  -  6A", "Durand Manon  (1005)  -  "}, trouves)
        Assert.Equal("6A", F.lst_classes.Text)
        Assert.Equal("Martin", F.txt_nom.Text)
    End Sub

    <Fact>
    Public Sub J12_Etablissement_montre_et_enregistre_la_fiche()
        Ouvrir(College("j12"))
        Dim libelle As String = Nothing
        Dim vues = Dialogue(Of Form_etablissement)(F.mnu_eleve_etablissement,
                                                   Sub(fen)
                                                       ' The dialog opens showing the stored libelle.
                                                       libelle = Controle(fen, "txt_libelle").Text
                                                       Controle(fen, "txt_ville").Text = "Villeurbanne"
                                                       Cliquer(Controle(fen, "btn_enregistrer"))
                                                   End Sub)
        Assert.Single(vues)
        Assert.Equal("Collège Test", libelle)
        ' Only the city changes: libelle, postcode and school year read as they were stored, with
        ' Villeurbanne in place of Lyon.
        Assert.Equal("Collège Test 69001 Villeurbanne 2024-2025", Valeur("SELECT libelle & ' ' & code_postal & ' ' & ville & ' ' & annee_scolaire FROM infos_etablissement"))
    End Sub

    <Fact>
    Public Sub Generer_numero_eleve_prend_le_plus_long_et_incremente_sa_partie_chiffree()
        Programme.NouvelleBase("numeros")
        ' An empty table gives 1.
        Assert.Equal("1", Cl_Fonctions.generer_numero_eleve(Nothing))
        ' "10" passe devant "9" (plus long) ; le plus long, "A0099B", garde son préfixe, son suffixe et ses zéros.
        For Each cas As String() In {({"9", "10", "11"}), ({"A0099B", "A0100B"})}
            ' Every number but the last is inserted, and the last is the expected result. The
            ' table is not emptied between cases, so the second case still holds 9 and 10. A0099B
            ' wins as the longest, and its digits 0099 plus one keep four places, which gives
            ' A0100B.
            For Each numero As String In cas.Take(cas.Length - 1)
                Cl_Fonctions.ExecuterSQL(base_eleve, "INSERT INTO eleves (numero, nom) VALUES ('" & numero & "', 'X')")
            Next
            Assert.Equal(cas.Last(), Cl_Fonctions.generer_numero_eleve(Nothing))
        Next
    End Sub

    <Fact>
    Public Sub Les_eleves_sans_classe_nulle_ou_vide_forment_une_seule_classe_sans_classe()
        Programme.NouvelleBase("sans_classe")
        ' The rows are one pupil with a NULL class, one with an empty class and one in 5A.
        For Each sql As String In {"INSERT INTO eleves (numero, nom, classe) VALUES ('1', 'A', NULL)", "INSERT INTO eleves (numero, nom, classe) VALUES ('2', 'B', '')", "INSERT INTO eleves (numero, nom, classe) VALUES ('3', 'C', '5A')"}
            Cl_Fonctions.ExecuterSQL(base_eleve, sql)
        Next
        Dim eleves As New Cl_Eleves
        Dim classes As List(Of String) = Nothing
        ' Reading the classes raises no message.
        Assert.Empty(Programme.Repondre(Sub() classes = eleves.GetClasses(base_eleve)))
        ' NULL and empty both fall under the single [Sans classe] entry, placed before 5A.
        Assert.Equal({Cl_Eleve.pas_de_classe, "5A"}, classes.ToArray())
        eleves.ChargerElevesClasse(Cl_Eleve.pas_de_classe, base_eleve, Cl_Eleve.champ.nom, Cl_Eleve.champ.aucun, Cl_Eleve.champ.aucun, Cl_Eleve.champ.aucun)
        ' Loading that entry sorted by surname gives A and B, each carrying the [Sans classe]
        ' label as its class.
        Assert.Equal({"A " & Cl_Eleve.pas_de_classe, "B " & Cl_Eleve.pas_de_classe}, eleves.Select(Function(e) e.nom & " " & e.classe).ToArray())
    End Sub

End Class
