Imports System.Drawing
Imports System.Reflection

''' <summary>
''' Les travaux sur les photos (J13, J14, J19, J20, J21) dans la fenêtre principale du programme,
''' sur une base aux photos JPEG réelles.
''' </summary>
Public Class PhotosTests
    Implements IDisposable

    ''' <summary>
    ''' Après chaque test, la fenêtre principale est défaite et les réglages qu'enregistre
    ''' l'ouverture d'une base (dernier fichier, police absente ici) remis pour les tests suivants.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Defaire does nothing when no main window exists, so this Dispose also works after a test
        ' that never called Principale.
        Programme.Defaire()
        TrombinoScolaire.Cl_Commun.fichier_a_ouvrir_auto = ""
        TrombinoScolaire.Cl_Commun.police_listes = "Arial"
    End Sub

    ''' <summary>Un vrai JPEG largeur x hauteur, bleu, avec une bande rouge sur son bord gauche.</summary>
    Private Shared Sub Jpeg(ByVal chemin As String, ByVal largeur As Integer, ByVal hauteur As Integer)
        ' The Using disposes the Graphics before the Bitmap, and Save runs inside it, so the
        ' drawing is finished when the file is written.
        Using bmp As New Bitmap(largeur, hauteur), g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.Blue)
            ' The band is a fifth of the width by integer division. For 400x300 it covers x 0 to
            ' 79. The rotation tests follow this band to find which edge it ends up on.
            g.FillRectangle(Brushes.Red, 0, 0, largeur \ 5, hauteur)
            bmp.Save(chemin, Imaging.ImageFormat.Jpeg)
        End Using
    End Sub

    ''' <summary>
    ''' The Bitmap is disposed before returning, which releases the file so tests can overwrite or
    ''' delete it afterwards.
    ''' </summary>
    Private Shared Function Taille(ByVal chemin As String) As Size
        Using bmp As New Bitmap(chemin)
            Return bmp.Size
        End Using
    End Function

    Private Shared Function EstRouge(ByVal chemin As String, ByVal x As Integer, ByVal y As Integer) As Boolean
        Using bmp As New Bitmap(chemin)
            Dim p As Color = bmp.GetPixel(x, y)
            ' The loose thresholds absorb JPEG compression, since pure red rarely comes back as
            ' exactly 255,0,0. The blue background fails the B test.
            Return p.R > 180 AndAlso p.B < 90
        End Using
    End Function

    ''' <summary>
    ''' Une base neuve avec un établissement, 101 Martin Paul en 6A, 201 et 202 Petit Louis en 5B,
    ''' la photo 1 de 201 et des photos de classe, ouverte par la fenêtre principale (J2). Rend le
    ''' dossier photos.
    ''' </summary>
    Private Shared Function OuvrirCollege(ByVal nom As String) As String
        ' The window is obtained first. The new base is then filled through the base_eleve
        ' connection that NouvelleBase just set, and the window reopens it at the end.
        Dim f = Principale()
        Dim chemin As String = Programme.NouvelleBase(nom)
        ' Pupils 201 and 202 share the same name in 5B. The export tests rely on these homonyms
        ' for duplicate numbering.
        For Each sql As String In {
            "INSERT INTO infos_etablissement (libelle) VALUES ('Collège Test')",
            "INSERT INTO eleves (numero, nom, prenom, classe) VALUES ('101', 'Martin', 'Paul', '6A')",
            "INSERT INTO eleves (numero, nom, prenom, classe) VALUES ('201', 'Petit', 'Louis', '5B')",
            "INSERT INTO eleves (numero, nom, prenom, classe) VALUES ('202', 'Petit', 'Louis', '5B')"}
            Cl_Fonctions.ExecuterSQL(TrombinoCommun.Cl_Commun.base_eleve, sql)
        Next
        ' NouvelleBase has already created this photos folder next to the .mdb file.
        Dim photos As String = Path.Combine(Path.GetDirectoryName(chemin), "photos")
        ' Files are named number-index_size. Pupil 201 gets all three sizes, while 101 only gets a
        ' normal photo.
        Jpeg(Path.Combine(photos, "201-1_normal.jpg"), 300, 400)
        Jpeg(Path.Combine(photos, "201-1_reduit.jpg"), 150, 200)
        Jpeg(Path.Combine(photos, "201-1_mini.jpg"), 30, 40)
        Jpeg(Path.Combine(photos, "101-1_normal.jpg"), 300, 400)
        ' Bitmap.Save does not create folders, so classes must exist before the class photos are
        ' written.
        Directory.CreateDirectory(Path.Combine(photos, "classes"))
        For Each classe As String In {"5B", "6A"}
            Jpeg(Path.Combine(photos, "classes", classe & "_normal.jpg"), 600, 400)
            Jpeg(Path.Combine(photos, "classes", classe & "_reduit.jpg"), 300, 200)
        Next
        ' The window's own connection is closed and the base reopened through ouvrir_base_eleve,
        ' so the window loads the rows and photos added above.
        f.fermer_connexion_base_eleves()
        Programme.Repondre(Sub()
                               f.ouvrir_base_eleve(chemin, True)
                               ' Any modal window raised by the opening is closed by Repondre. The
                               ' wait lasts until the pupil list has a selection (20 s at most),
                               ' meaning the loading has finished.
                               Attendre(Function() Membre(Of ComboBox)(f, "lst_eleves").SelectedIndex > -1)
                           End Sub)
        Return photos
    End Function

    ''' <summary>Choisit l'élève dont le texte est donné dans la liste des élèves de la classe en cours.</summary>
    Private Shared Sub Choisir(ByVal f As Form, ByVal classe As String, ByVal eleve As String)
        ' The class is selected first, so that the list searched next holds that class's pupils.
        Membre(Of ComboBox)(f, "lst_classes").SelectedValue = classe
        Dim liste = Membre(Of ComboBox)(f, "lst_eleves")
        ' For homonyms, FindStringExact returns the first match. When nothing matches it returns
        ' -1, which clears the selection.
        liste.SelectedIndex = liste.FindStringExact(eleve)
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' J21 : le glisser d'une vignette sur la photo de l'élève, comme le DragDrop la passe ; reponse
    ''' agit dans Form_rotation, tout autre message est fermé.
    ''' </summary>
    Private Shared Function Glisser(ByVal f As Form, ByVal fichier As String, ByVal reponse As Action(Of Form)) As List(Of String)
        ' The DataObject carries the file path as text, with zero coordinates and key state and
        ' Copy as both allowed effect and effect. This mimics what a real drop hands to
        ' drag_photo.
        Dim donnees As New DragEventArgs(New DataObject(DataFormats.Text, fichier), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy)
        Return Programme.Repondre(Sub() Appeler(f, "drag_photo", donnees),
                                  Sub(fen)
                                      ' Every other modal window is closed so that drag_photo can
                                      ' return. The returned list still includes the rotation
                                      ' window's text.
                                      If TypeOf fen Is TrombinoScolaire.Form_rotation Then reponse(fen) Else fen.Close()
                                  End Sub)
    End Function

    <Fact>
    Public Sub Parcourir_un_dossier_montre_ses_images_en_vignettes_par_date()
        Dim f = Principale()
        Dim dossier As String = Path.Combine(Programme.dossier_tests, "photos-nouvelles")
        If Directory.Exists(dossier) Then Directory.Delete(dossier, True)
        Directory.CreateDirectory(dossier)
        ' c.bmp and d.JPG are JPEG data under other extensions, so only the file name can decide
        ' which files are listed. notes.txt must not appear.
        For Each nom As String In {"b.jpg", "a.jpeg", "c.bmp", "d.JPG"}
            Jpeg(Path.Combine(dossier, nom), 400, 300)
        Next
        File.WriteAllText(Path.Combine(dossier, "notes.txt"), "")
        ' d.JPG keeps its creation time, which is later than the 2020 dates, so the expected order
        ' by date is a, c, b, d.
        File.SetLastWriteTime(Path.Combine(dossier, "b.jpg"), New Date(2020, 1, 3))
        File.SetLastWriteTime(Path.Combine(dossier, "a.jpeg"), New Date(2020, 1, 1))
        File.SetLastWriteTime(Path.Combine(dossier, "c.bmp"), New Date(2020, 1, 2))
        Dim repertoire = Membre(Of TextBox)(f, "txt_repertoire_photo")
        Dim liste = Membre(Of Panel)(f, "pnl_liste_photos")

        repertoire.Text = dossier
        Dim vues = Programme.Repondre(Sub() Appeler(f, "ouvrir_repertoire_photo"))

        ' A readable folder raises no message.
        Assert.Empty(vues)
        Dim vignettes = liste.Controls.Cast(Of TrombinoCommun.Cl_Photo)().ToList()
        ' Each vignette holds exactly one Label, whose text is the file name.
        Assert.Equal({"a.jpeg", "c.bmp", "b.jpg", "d.JPG"}, vignettes.Select(Function(v) v.Controls.OfType(Of Label)().Single().Text).ToArray())
        Assert.All(vignettes, Sub(v) Assert.NotNull(v.image.Image))
        ' The first two vignettes sit side by side on the same row at the default width.
        Assert.True(vignettes(0).Left < vignettes(1).Left)

        ' Deux cases de large et 4 pixels, moins que la marge de gauche : une seule vignette tient par ligne.
        liste.Width = 2 * (Membre(Of PictureBox)(f, "img_photo_eleve").Width + 8) + 4
        ' The list is rebuilt at the narrow width. Every vignette must then fit fully inside the
        ' panel, with none cut off on the right.
        Appeler(f, "ouvrir_repertoire_photo")
        Assert.All(liste.Controls.Cast(Of Control)(), Sub(v) Assert.InRange(v.Left, 0, liste.Width - v.Width))

        ' A missing folder gives exactly one message, containing the repertoireNonExistant text.
        repertoire.Text = Path.Combine(Programme.dossier_tests, "photos-absent")
        vues = Programme.Repondre(Sub() Appeler(f, "ouvrir_repertoire_photo"))
        Assert.Contains(TrombinoCommun.Cl_Commun.langue.get_texte("repertoireNonExistant"), Assert.Single(vues))
    End Sub

    <Fact>
    Public Sub Glisser_une_photo_la_tourne_et_l_enregistre_en_normale_et_reduite()
        Dim f = Principale()
        Dim photos As String = OuvrirCollege("photos-glisser")
        Choisir(f, "6A", "Martin Paul")
        Dim nouvelle As String = Path.Combine(Programme.dossier_tests, "photos-nouvelle.jpg")
        ' The source is landscape, 400x300. A right (clockwise) rotation turns it into 300x400 and
        ' moves the left red band, x 0 to 79, to the top rows. This is why pixel (150,10) must be
        ' red afterwards.
        Jpeg(nouvelle, 400, 300)
        ' A memorised rotation would skip the rotation window, so it is cleared for this test to
        ' see the window.
        TrombinoScolaire.Form_rotation.rotation_memorisee = 0
        Dim temporaire As Boolean = False

        Dim vues = Glisser(f, nouvelle, Sub(fen)
                                            ' This is recorded while the rotation window is open.
                                            ' The temporary droite.jpg must exist then and be gone
                                            ' afterwards (checked below).
                                            temporaire = File.Exists(Path.Combine(Programme.dossier_tests, "droite.jpg"))
                                            Membre(Of RadioButton)(fen, "opt_droite").Checked = True
                                            Appeler(fen, "valider_rotation")
                                        End Sub)

        ' The rotation window must be the only modal window.
        Assert.Single(vues)
        Assert.True(temporaire)
        Dim normale As String = Path.Combine(photos, "101-1_normal.jpg")
        Assert.Equal(New Size(300, 400), Taille(normale))
        Assert.True(EstRouge(normale, 150, 10))
        ' The reduced copy is half the normal one: 150x200.
        Assert.Equal(New Size(150, 200), Taille(Path.Combine(photos, "101-1_reduit.jpg")))
        Assert.False(File.Exists(Path.Combine(Programme.dossier_tests, "droite.jpg")))
        Assert.NotNull(Membre(Of PictureBox)(f, "img_photo_eleve").Image)
        ' The main window is enabled again once the rotation window closes.
        Assert.True(f.Enabled)
    End Sub

    <Fact>
    Public Sub Annuler_garde_l_ancienne_photo_et_memoriser_saute_la_fenetre()
        Dim f = Principale()
        Dim photos As String = OuvrirCollege("photos-memoriser")
        Choisir(f, "5B", "Petit Louis")
        Dim normale As String = Path.Combine(photos, "201-1_normal.jpg")
        ' The bytes are kept so that a cancelled drop can be shown to leave the file
        ' byte-identical.
        Dim avant As Byte() = File.ReadAllBytes(normale)
        Dim nouvelle As String = Path.Combine(Programme.dossier_tests, "photos-nouvelle.jpg")
        Jpeg(nouvelle, 400, 300)
        TrombinoScolaire.Form_rotation.rotation_memorisee = 0

        Glisser(f, nouvelle, Sub(fen) Appeler(fen, "annuler"))
        Assert.Equal(avant, File.ReadAllBytes(normale))
        Assert.True(f.Enabled)

        ' This rotates left and memorises the choice, so the next drop uses it without showing the
        ' window.
        Glisser(f, nouvelle, Sub(fen)
                                 Membre(Of RadioButton)(fen, "opt_gauche").Checked = True
                                 Membre(Of CheckBox)(fen, "chk_memoriser").Checked = True
                                 Appeler(fen, "valider_rotation")
                             End Sub)
        ' The new source is 200x100. A memorised left (counter-clockwise) rotation gives 100x200
        ' and moves the red band, x 0 to 39, to the bottom rows. Pixel (50,195) therefore lies in
        ' it.
        Jpeg(nouvelle, 200, 100)
        ' The callback only closes the window if it appears anyway, so a failed skip cannot block
        ' the test. The empty list below proves it never appeared.
        Dim vues = Glisser(f, nouvelle, Sub(fen) fen.Close())
        ' The memorised rotation is reset before the asserts, so a failure cannot leave it set for
        ' other tests.
        TrombinoScolaire.Form_rotation.rotation_memorisee = 0

        Assert.Empty(vues)
        Assert.Equal(New Size(100, 200), Taille(normale))
        Assert.True(EstRouge(normale, 50, 195))
    End Sub

    <Fact>
    Public Sub Supprimer_la_photo_demande_puis_efface_ses_fichiers()
        Dim f = Principale()
        Dim photos As String = OuvrirCollege("photos-supprimer")
        Choisir(f, "5B", "Petit Louis")
        Assert.NotNull(Membre(Of PictureBox)(f, "img_photo_eleve").Image)
        ' The import panel is listed on the photos folder. This gives four vignettes, one per
        ' top-level file, since the classes folder is not a file.
        Appeler(f, "afficher_import_photos")
        Membre(Of TextBox)(f, "txt_repertoire_photo").Text = photos
        Appeler(f, "ouvrir_repertoire_photo")

        Dim vues = Programme.Repondre(Sub() Appeler(f, "confirmer_supprimer_photo_eleve"),
                                      Sub(fen)
                                          ' Clicking Yes confirms the deletion. Any other window
                                          ' is closed.
                                          Dim oui = Boutons(fen).FirstOrDefault(Function(b) b.Text = "Yes")
                                          If oui IsNot Nothing Then oui.PerformClick() Else fen.Close()
                                      End Sub)

        Assert.Contains(TrombinoCommun.Cl_Commun.langue.get_texte("confirmationSuppressionPhotoEleve"), Assert.Single(vues))
        ' Every file of pupil 201 is gone while 101's photo stays. The list is refreshed down to
        ' the one remaining vignette.
        Assert.Empty(Directory.GetFiles(photos, "201-*"))
        Assert.True(File.Exists(Path.Combine(photos, "101-1_normal.jpg")))
        Assert.Null(Membre(Of PictureBox)(f, "img_photo_eleve").Image)
        Assert.Single(Membre(Of Panel)(f, "pnl_liste_photos").Controls)
    End Sub

    <Fact>
    Public Sub La_photo_s_agrandit_et_un_clic_la_ferme()
        Dim f = Principale()
        OuvrirCollege("photos-zoom")
        Choisir(f, "5B", "Petit Louis")
        Dim photo As PictureBox = Nothing
        Dim agrandie As Size

        Dim vues = Programme.Repondre(Sub() Appeler(f, "zoomer_image"),
                                      Sub(fen)
                                          ' The modal window handed in may appear before
                                          ' Form_zoom_photo is in OpenForms, so the handler waits
                                          ' for it.
                                          Attendre(Function() Application.OpenForms.OfType(Of TrombinoCommun.Form_zoom_photo)().Any())
                                          Dim zoom = Application.OpenForms.OfType(Of TrombinoCommun.Form_zoom_photo)().FirstOrDefault()
                                          ' Closing the window when no zoom form is found lets the
                                          ' zoom call return instead of hanging.
                                          If zoom Is Nothing Then fen.Close() : Return
                                          photo = Membre(Of PictureBox)(zoom, "img_photo_zoom")
                                          If photo.Image IsNot Nothing Then agrandie = photo.Image.Size
                                          ' The handler is called as a click would trigger it. The
                                          ' asserts expect the zoom picture to be cleared
                                          ' afterwards and no Form_zoom to remain open.
                                          Appeler(zoom, "img_photo_zoom_Click", photo, EventArgs.Empty)
                                      End Sub)

        Assert.Single(vues)
        ' The enlarged picture must be the normal 300x400 photo, not the reduced one.
        Assert.Equal(New Size(300, 400), agrandie)
        Assert.Null(photo.Image)
        Assert.Empty(Application.OpenForms.OfType(Of TrombinoCommun.Form_zoom)())
        Assert.NotNull(Membre(Of PictureBox)(f, "img_photo_eleve").Image)
    End Sub

    ''' <summary>J14 derrière le contrôle de démo : la fenêtre construite comme Form_principale.Affichage la construit.</summary>
    Private Shared Function Exporter(ByVal f As TrombinoScolaire.Form_principale) As TrombinoCommun.Form_exporter_photos
        ' The window is built directly because the menu refuses export in demo mode, as the next
        ' test checks.
        Dim export As New TrombinoCommun.Form_exporter_photos(f, TrombinoCommun.Cl_Commun.infos_application)
        export.Show()
        ' Show is non-modal and returns at once. DoEvents lets the window's Load run before the
        ' test reads its controls.
        Application.DoEvents()
        Return export
    End Function

    Private Shared Function Boutons(ByVal controle As Control) As IEnumerable(Of Button)
        ' The search is depth-first over all children, so buttons inside panels or group boxes are
        ' found too.
        Return controle.Controls.OfType(Of Button)().Concat(controle.Controls.Cast(Of Control)().SelectMany(Function(c) Boutons(c)))
    End Function

    <Fact>
    Public Sub Le_menu_Exporter_est_refuse_en_demo_et_la_fenetre_exporte_par_classe()
        Dim f = Principale()
        Dim photos As String = OuvrirCollege("photos-exporter")
        ' Pupil 202 gets a normal photo as well, so both homonyms have something to export.
        Jpeg(Path.Combine(photos, "202-1_normal.jpg"), 300, 400)
        ' Une classe sans photo de groupe, lue la première.
        Cl_Fonctions.ExecuterSQL(TrombinoCommun.Cl_Commun.base_eleve, "INSERT INTO eleves (num_auto, numero, nom, prenom, classe) VALUES (0, '301', 'Durand', 'Marie', '4C')")
        Dim vues = Programme.Repondre(Sub() Appeler(f, "exporter_photos"))
        ' The menu path shows only the demo-refusal message.
        Assert.Contains(TrombinoCommun.Cl_Commun.langue.get_texte("fonctionnaliteExportDemo"), Assert.Single(vues))

        Dim sortie As String = Path.Combine(Programme.dossier_tests, "photos-sortie")
        If Directory.Exists(sortie) Then Directory.Delete(sortie, True)
        Directory.CreateDirectory(sortie)
        Dim export = Exporter(f)
        Membre(Of RadioButton)(export, "opt_format_perso").Checked = True
        Membre(Of TextBox)(export, "txt_format_perso").Text = "[classe]-[nom] [prenom]"
        Membre(Of RadioButton)(export, "opt_qualite_maximale").Checked = True
        Membre(Of CheckBox)(export, "chk_inlcure_photo_classe").Checked = True
        ' The export folder is preset, so the folder dialog only needs OK.
        Membre(Of FolderBrowserDialog)(export, "dlg_parcourir_export").SelectedPath = sortie
        vues = Programme.Repondre(Sub()
                                      ' The box is ticked inside the action, so any modal window
                                      ' it raises is answered too.
                                      Membre(Of CheckBox)(export, "coch_generer_ardoise").Checked = True
                                      Appeler(export, "exporter_photos")
                                  End Sub,
                                  Sub(fen)
                                      ' La boîte de choix du dossier (dossier déjà choisi) et les messages : OK.
                                      Dim bouton = Boutons(fen).FirstOrDefault(Function(b) b.Text = "OK")
                                      If bouton IsNot Nothing Then bouton.PerformClick() Else fen.Close()
                                  End Sub)
        export.Close()

        ' The final summary message must report 5 exported photos.
        Assert.Contains("5 " & TrombinoCommun.Cl_Commun.langue.get_texte("photoExportPlurielOk"), vues.Last())
        Assert.True(File.Exists(Path.Combine(sortie, "6A", "6A-Martin Paul.jpg")))
        Assert.True(File.Exists(Path.Combine(sortie, "5B", "5B-Petit Louis.jpg")))
        ' The second Petit Louis in 5B gets (2) instead of overwriting the first.
        Assert.True(File.Exists(Path.Combine(sortie, "5B", "5B-Petit Louis(2).jpg")))
        Assert.True(File.Exists(Path.Combine(sortie, "5B", "5B - Groupe.jpg")))
        Assert.True(File.Exists(Path.Combine(sortie, "6A", "6A - Groupe.jpg")))
        Assert.True(File.Exists(Path.Combine(sortie, "6A", "6A.jpg")))
        ' The custom format is stored once in the list of personal formats.
        Assert.Equal("[classe]-[nom] [prenom]", TrombinoCommun.Cl_Commun.export_formats_personnalises.Single())
    End Sub

    <Fact>
    Public Sub Un_format_n_accepte_que_des_champs_connus_entre_crochets()
        Dim f = Principale()
        Dim export = Exporter(f)
        Dim ok = Function(format As String) CBool(export.est_format_ok(format))

        Assert.True(ok("[nom] [prenom]"))
        ' Plain text with no field is accepted.
        Assert.True(ok("photo"))
        ' An empty format, an unclosed bracket or an unknown field is refused. The unknown field
        ' is refused even next to a known one.
        Assert.False(ok(""))
        Assert.False(ok("[nom"))
        Assert.False(ok("[age]"))
        Assert.False(ok("[nom]_[age]"))
        export.Close()
    End Sub

    <Fact>
    Public Sub Un_nom_de_fichier_se_construit_du_format_et_un_doublon_prend_un_numero()
        Dim f = Principale()
        Dim photos As String = OuvrirCollege("photos-noms")
        ' 201 already has a reduced photo. These add reduced photos for 202 and 101, the files
        ' this per-class export works from.
        Jpeg(Path.Combine(photos, "202-1_reduit.jpg"), 150, 200)
        Jpeg(Path.Combine(photos, "101-1_reduit.jpg"), 150, 200)
        Dim sortie As String = Path.Combine(Programme.dossier_tests, "photos-noms-sortie")
        If Directory.Exists(sortie) Then Directory.Delete(sortie, True)
        Dim export = Exporter(f)
        Membre(Of RadioButton)(export, "opt_pour_classe").Checked = True
        Dim nb As TrombinoCommun.Form_exporter_photos.Nb_photos

        ' Text outside brackets is kept literally. For 201 this gives x201_Petity.jpg.
        Dim vues = Programme.Repondre(Sub() nb = export.exporter_photos_format("x[numero]_[nom]y", sortie, False, "", "5B", False, True))
        ' Both homonyms map to Petit Louis, so the second becomes Petit Louis(2).jpg.
        Programme.Repondre(Sub() export.exporter_photos_format("[nom] [prenom]", sortie, False, "", "5B", False, True))
        ' Ordinal sorting puts '(' (0x28) before '.' (0x2E) and uppercase P before lowercase x.
        ' This fixes the expected order.
        Dim noms = Function() Directory.GetFiles(sortie).Select(Function(p) Path.GetFileName(p)).OrderBy(Function(n) n, StringComparer.Ordinal).ToArray()
        Dim exportes As String() = noms()
        Dim supprime As Boolean
        Programme.Repondre(Sub() supprime = export.supprimer_photos_format("[nom] [prenom]", sortie, False, "", "5B", False))
        export.Close()

        Assert.Empty(vues)
        ' Only the two 5B pupils are counted.
        Assert.Equal(2, nb.nb_photos_exportees)
        Assert.Equal({"Petit Louis(2).jpg", "Petit Louis.jpg", "x201_Petity.jpg", "x202_Petity.jpg"},
                     exportes)
        ' La suppression par le même format retrouve les deux homonymes.
        Assert.True(supprime)
        ' Deleting by the [nom] [prenom] format leaves only the files of the other format.
        Assert.Equal({"x201_Petity.jpg", "x202_Petity.jpg"}, noms())
    End Sub

End Class
