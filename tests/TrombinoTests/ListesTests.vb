Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Reflection

''' <summary>
''' Les listes imprimées (J22 fiches individuelles, J23 listes de classe, J24 liste complète) de la
''' fenêtre principale : la description des pages, relue par XMLReport et montrée dans l'aperçu.
''' </summary>
Public Class ListesTests

    Private Const Cache As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic
    ''' <summary>La dernière page dessinée par Apercu.</summary>
    Private Shared derniere_page As Bitmap

    Private Shared ReadOnly Property F As TrombinoScolaire.Form_principale
        Get
            Return Programme.Principale()
        End Get
    End Property

    Private Shared Sub Choisir(ByVal ParamArray boutons() As RadioButton)
        For Each bouton As RadioButton In boutons
            bouton.Checked = True
        Next
    End Sub

    ''' <summary>
    ''' Une base neuve avec un établissement, les élèves donnés (numéro, nom, classe, option) et une
    ''' photo normale JPEG par élève (réduite aussi si demandé), ouverte par la fenêtre principale.
    ''' </summary>
    Private Shared Function College(ByVal nom As String, ByVal eleves As IEnumerable(Of String()), Optional ByVal reduites As Boolean = False) As String
        Dim chemin As String = Programme.NouvelleBase(nom)
        Cl_Fonctions.ExecuterSQL(TrombinoCommun.Cl_Commun.base_eleve, "INSERT INTO infos_etablissement (libelle, ville, annee_scolaire) VALUES ('Collège Test', 'Lyon', '2024-2025')")
        For Each e As String() In eleves
            Cl_Fonctions.ExecuterSQL(TrombinoCommun.Cl_Commun.base_eleve, "INSERT INTO eleves (numero, nom, prenom, classe, option1, sexe_garcon, date_naissance) VALUES ('" & e(0) & "', '" & e(1) & "', 'Prénom', '" & e(2) & "', '" & e(3) & "', True, '01/02/2012')")
            For Each suffixe As String In If(reduites, {"_normal", "_reduit"}, {"_normal"})
                Using photo As New Bitmap(120, 160)
                    photo.Save(Path.Combine(Path.GetDirectoryName(chemin), "photos", e(0) & "-1" & suffixe & ".jpg"), Imaging.ImageFormat.Jpeg)
                End Using
            Next
        Next
        F.fermer_connexion_base_eleves()
        ' Ouvrir une base enregistre les réglages, dont la police des listes lue dans lst_polices :
        ' Nothing quand elle n'est pas installée ici. Elle est remise pour les autres tests.
        Dim police As String = TrombinoScolaire.Cl_Commun.police_listes
        Programme.Repondre(Sub()
                               F.ouvrir_base_eleve(chemin, True)
                               Attendre(Function() F.lst_eleves.SelectedIndex > -1)
                           End Sub)
        TrombinoScolaire.Cl_Commun.police_listes = police
        Return Path.GetDirectoryName(chemin)
    End Function

    Private Shared Function Classe(ByVal nom As String, ByVal nombre As Integer, Optional ByVal premier As Integer = 1001, Optional ByVal matiere As String = "") As IEnumerable(Of String())
        Return Enumerable.Range(premier, nombre).Select(Function(n) New String() {n.ToString(), "Eleve" & n, nom, matiere})
    End Function

    ''' <summary>Ce qu'XMLReport a relu d'une page : textes, "tr" par ligne, "img chemin" par image.</summary>
    Private Shared Function Contenu(ByVal element As TagElement) As List(Of String)
        Dim vu As New List(Of String)
        If TypeOf element Is TrombinoCommun.Text Then vu.Add(CStr(GetType(TrombinoCommun.Text).GetField("textContent", Cache).GetValue(element)))
        If TypeOf element Is Img Then vu.Add("img " & CStr(GetType(Img).GetField("imageSource", Cache).GetValue(element)))
        If TypeOf element Is Tr Then vu.Add("tr")
        For Each enfant As TagElement In Enfants(element)
            vu.AddRange(Contenu(enfant))
        Next
        Return vu
    End Function

    ''' <summary>
    ''' Lance action en répondant « Maximale » à la question de qualité ; l'aperçu qu'elle montre (de
    ''' n'importe quel fil) est imprimé vers un PreviewPrintController, qui doit dessiner autant de
    ''' pages qu'XMLReport en a relu, puis fermé ; avec imprimer, son bouton Imprimer est d'abord cliqué.
    ''' Rend ces pages ; les autres messages vont dans messages.
    ''' </summary>
    Private Shared Function Apercu(ByVal action As Action, Optional ByVal messages As List(Of String) = Nothing, Optional ByVal imprimer As Boolean = False) As TagElement()
        Dim pages() As TagElement = {}
        Dim dessinees As Integer = 0
        Dim sortes As New List(Of Type)
        Dim vues = Programme.Repondre(action,
            Sub(fen)
                sortes.Add(fen.GetType())
                If TypeOf fen Is Form_MsgBox Then
                    CType(fen.Controls.Find("btn1", True)(0), Button).PerformClick()
                    Return
                End If
                If TypeOf fen Is Cl_PrintPreviewDialog Then
                    ' Lu et imprimé sur le fil de l'aperçu, qui dessine aussi ce document.
                    Dim lire As Action =
                        Sub()
                            Dim document As PrintDocument = CType(fen, PrintPreviewDialog).Document
                            Dim champ = GetType(PrintDocument).GetFields(Cache).First(Function(x) x.FieldType Is GetType(PrintPageEventHandler))
                            Dim rapport = CType(champ.GetValue(document), PrintPageEventHandler).Target
                            pages = CType(GetType(XMLReport).GetField("elements", Cache).GetValue(rapport), TagElement())
                            If imprimer Then
                                Dim barre = fen.Controls.OfType(Of ToolBar)().Single()
                                GetType(ToolBar).GetMethod("OnButtonClick", Cache).Invoke(barre, {New ToolBarButtonClickEventArgs(barre.Buttons(0))})
                            End If
                            Dim controleur As New PreviewPrintController
                            document.PrintController = controleur
                            document.Print()
                            dessinees = controleur.GetPreviewPageInfo().Length
                            If dessinees > 0 Then derniere_page = CType(controleur.GetPreviewPageInfo().Last().Image, Bitmap)
                            fen.Close()
                        End Sub
                    If fen.InvokeRequired Then fen.Invoke(lire) Else lire()
                ElseIf fen.InvokeRequired Then
                    fen.Invoke(New Action(AddressOf fen.Close))
                Else
                    fen.Close()
                End If
            End Sub)
        Assert.Equal(pages.Length, dessinees)
        If messages IsNot Nothing Then messages.AddRange(vues.Where(Function(v, i) sortes(i) IsNot GetType(Form_MsgBox) AndAlso sortes(i) IsNot GetType(Cl_PrintPreviewDialog)))
        Return pages
    End Function

    Private Shared Function Enfants(ByVal element As TagElement) As TagElement()
        Return If(CType(GetType(TagElement).GetField("elements", Cache).GetValue(element), TagElement()), {})
    End Function

    ''' <summary>Le premier texte d'une page, son titre.</summary>
    Private Shared Function Titre(ByVal page As List(Of String)) As String
        Return page.First(Function(x) x <> "tr")
    End Function

    <Fact>
    Public Sub Les_fiches_informations_d_une_classe_donnent_une_page_par_eleve_avec_sa_photo()
        Dim dossier = College("fiches", Classe("6A", 3).Concat(Classe("6B", 1, 2001)))
        Choisir(F.opt_liste_individuelle_informations, F.opt_liste_individuelle_classe, F.opt_liste_individuelle_tri_nom)
        Dim messages As New List(Of String)
        Dim pages = Apercu(Sub() Appeler(F, "afficher_liste_individuelle_thread", New List(Of String), New List(Of String) From {"6A"}, True), messages)
        Assert.Empty(messages)
        Assert.Equal(3, pages.Length)
        For i As Integer = 0 To 2
            Dim page = Contenu(pages(i))
            Assert.Contains("Eleve" & (1001 + i) & " Prénom", page)
            Assert.Contains("Classe : 6A", page)
            Assert.Contains("img " & dossier & "\photos\" & (1001 + i) & "-1_normal.jpg", page)
            Assert.Contains("Collège Test - Lyon", page)
            Assert.Contains("img " & TrombinoScolaire.Cl_Commun.nom_image_pour_listes, page)
        Next
    End Sub

    <Fact>
    Public Sub Les_fiches_trimestrielle_et_semestrielle_portent_leurs_periodes()
        College("periodes", Classe("6A", 2))
        For Each periode In {New With {.choix = F.opt_liste_individuelle_trimestriel, .images = {"premier_trimestre", "deuxieme_trimestre", "troisieme_trimestre"}},
                             New With {.choix = F.opt_liste_individuelle_semestrielle, .images = {"premier_semestre", "deuxieme_semestre"}}}
            Choisir(periode.choix, F.opt_liste_individuelle_choix_eleves, F.opt_liste_individuelle_tri_numero)
            Dim pages = Apercu(Sub() Appeler(F, "afficher_liste_individuelle_thread", New List(Of String) From {"2"}, New List(Of String), False))
            Dim page = Contenu(pages.Single())
            Assert.Contains("Eleve1002 Prénom", page)
            Assert.Equal(periode.images.Select(Function(i) "img " & Application.StartupPath & "\images\" & i & ".gif"), page.Where(Function(x) x.Contains("\images\")))
            Assert.Equal(1, page.Where(Function(x) x = "img " & TrombinoScolaire.Cl_Commun.nom_image_pour_listes).Count())
        Next
    End Sub

    <Fact>
    Public Sub La_liste_simplifiee_d_une_classe_montre_photos_et_noms()
        Dim dossier = College("simplifiee", Classe("6A", 3).Concat(Classe("6B", 1, 2001)))
        Choisir(F.opt_liste_classe_simplifie, F.opt_liste_classe_classe)
        Dim page = Contenu(Apercu(Sub() Appeler(F, "afficher_liste_classe_thread", New List(Of String) From {"6A"}, "", False, True)).Single())
        Assert.Equal("6A", Titre(page))
        For n As Integer = 1001 To 1003
            Assert.Contains("img " & dossier & "\photos\" & n & "-1_normal.jpg", page)
            Assert.Contains("Eleve" & n & " Prénom", page)
        Next
        Assert.DoesNotContain(page, Function(x) x.Contains("2001"))
        Assert.Contains("img " & TrombinoScolaire.Cl_Commun.nom_image_pour_listes, page)
    End Sub

    <Fact>
    Public Sub La_grille_simplifiee_suit_l_effectif_et_l_orientation()
        College("grille", Classe("6A", 21))
        Choisir(F.opt_liste_classe_simplifie, F.opt_liste_classe_classe)
        Try
            For Each cas In {New With {.paysage = False, .colonnes = 5, .lignes = 5}, New With {.paysage = True, .colonnes = 7, .lignes = 3}}
                TrombinoScolaire.Cl_Commun.impression_paysage = cas.paysage
                Dim lignes = Enfants(Enfants(Apercu(Sub() Appeler(F, "afficher_liste_classe_thread", New List(Of String) From {"6A"}, "", False, False)).Single())(0))
                Assert.Equal(cas.paysage, derniere_page.Width > derniere_page.Height)
                Assert.Equal(1 + cas.lignes, lignes.Length)
                Assert.All(lignes.Skip(1), Sub(ligne) Assert.Equal(cas.colonnes, Enfants(ligne).Length))
            Next
        Finally
            TrombinoScolaire.Cl_Commun.impression_paysage = False
        End Try
    End Sub

    <Fact>
    Public Sub La_liste_complete_de_quelques_classes_donne_une_page_par_classe()
        Dim dossier = College("complete", Classe("6A", 2).Concat(Classe("6B", 1, 2001)).Concat(Classe("5A", 1, 3001)))
        Choisir(F.opt_liste_classe_complet, F.opt_liste_classe_choix, F.opt_liste_classe_tri_nom)
        Dim pages = Apercu(Sub() Appeler(F, "afficher_liste_classe_thread", New List(Of String) From {"6A", "6B"}, "", False, True)).Select(AddressOf Contenu).ToList()
        Assert.Equal({"6A", "6B"}, pages.Select(AddressOf Titre))
        Assert.Equal({"Eleve1001 Prénom", "Eleve1002 Prénom"}, pages(0).Where(Function(x) x.StartsWith("Eleve")))
        Assert.Contains("img " & dossier & "\photos\2001-1_normal.jpg", pages(1))
        Assert.All(pages, Sub(p) Assert.Contains("img " & TrombinoScolaire.Cl_Commun.nom_image_pour_listes, p))
    End Sub

    <Fact>
    Public Sub Les_pochettes_d_une_option_par_niveau_regroupent_ses_eleves()
        College("pochettes", Classe("6A", 2, 1001, "LATIN").Concat(Classe("6A", 1, 1003)).Concat(Classe("5B", 1, 2001, "LATIN")))
        Choisir(F.opt_liste_classe_pochettes, F.opt_liste_classe_option_niveau, F.opt_liste_classe_tri_numero)
        Dim pages = Apercu(Sub() Appeler(F, "afficher_liste_classe_thread", New List(Of String), "LATIN", True, True)).Select(AddressOf Contenu).ToList()
        Assert.Equal({"LATIN (5)", "LATIN (6)"}, pages.Select(AddressOf Titre))
        Assert.Equal({"Eleve2001"}, pages(0).Where(Function(x) x.StartsWith("Eleve")))
        Assert.Equal({"Eleve1001", "1001", "Eleve1002", "1002"}, pages(1).Where(Function(x) x.StartsWith("Eleve") OrElse x.StartsWith("100")))
    End Sub

    <Fact>
    Public Sub La_liste_de_tous_les_eleves_tient_63_lignes_par_page()
        College("tous", Classe("6A", 40).Concat(Classe("5A", 24, 2001)))
        Choisir(F.opt_liste_complete_tri_numero)
        Dim debut As Date = Date.Now
        Dim pages = Apercu(Sub() Appeler(F, "afficher_liste_complete_thread"), imprimer:=True).Select(AddressOf Contenu).ToList()
        Assert.Equal(2, pages.Count)
        ' L'imprimante PDF de CUPS écrit dans ~/PDF la page 2, celle d'Eleve2024, en image telle que l'aperçu la montre.
        Dim pdf As FileInfo = Nothing
        Attendre(Function()
                     pdf = Directory.CreateDirectory(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")).GetFiles("*.pdf").Where(Function(x) x.LastWriteTime > debut).OrderBy(Function(x) x.LastWriteTime).LastOrDefault()
                     Return pdf IsNot Nothing AndAlso File.ReadAllText(pdf.FullName).TrimEnd().EndsWith("%%EOF")
                 End Function)
        Process.Start("pdfimages", "-png -f 2 -l 2 """ & pdf.FullName & """ " & Programme.dossier_tests & "/imprimee").WaitForExit()
        Using imprimee As New Bitmap(Programme.dossier_tests & "/imprimee-000.png")
            Assert.Equal(derniere_page.Size, imprimee.Size)
            Assert.Equal(0, Enumerable.Range(0, imprimee.Width * imprimee.Height).Count(Function(i) imprimee.GetPixel(i Mod imprimee.Width, i \ imprimee.Width).R <> derniere_page.GetPixel(i Mod imprimee.Width, i \ imprimee.Width).R))
        End Using
        Assert.Contains("page 1/2", pages(0))
        Assert.Contains("page 2/2", pages(1))
        Assert.Equal(Enumerable.Range(1001, 40).Concat(Enumerable.Range(2001, 23)).Select(Function(n) " Eleve" & n), pages(0).Where(Function(x) x.StartsWith(" Eleve")))
        Assert.Equal({" Eleve2024"}, pages(1).Where(Function(x) x.StartsWith(" Eleve")))
        Assert.All(pages, Sub(p) Assert.Contains("img " & TrombinoScolaire.Cl_Commun.nom_image_pour_listes, p))
    End Sub

    <Fact>
    Public Sub Sans_Tpictures_les_listes_sont_refusees_avec_leur_message()
        College("sansimage", Classe("6A", 1))
        Choisir(F.opt_liste_individuelle_informations, F.opt_liste_classe_simplifie)
        Dim image As String = Path.Combine(Application.StartupPath, "Tpictures.dll")
        File.Move(image, image & ".cache")
        Try
            For Each liste As Action In {Sub() Appeler(F, "afficher_liste_individuelle_thread", New List(Of String), New List(Of String) From {"6A"}, True),
                                         Sub() Appeler(F, "afficher_liste_classe_thread", New List(Of String) From {"6A"}, "", False, True),
                                         Sub() Appeler(F, "afficher_liste_complete_thread")}
                Dim messages As New List(Of String)
                Assert.Empty(Apercu(liste, messages))
                Assert.Contains(TrombinoCommun.Cl_Commun.langue.get_texte("impossibleAfficherListe") & " " & TrombinoScolaire.Cl_Commun.nom_image_pour_listes, messages.Single())
            Next
        Finally
            File.Move(image & ".cache", image)
        End Try
    End Sub

    <Fact>
    Public Sub Un_choix_manquant_ou_une_liste_en_cours_est_refuse_avec_son_message()
        College("choix", Classe("6A", 1, 1001, "LATIN"))
        Dim messages As New List(Of String)
        Choisir(F.opt_liste_classe_option)
        F.lst_liste_classe_options.SelectedIndex = -1
        messages.AddRange(Programme.Repondre(Sub() Appeler(F, "afficher_liste_classe")))
        Choisir(F.opt_liste_classe_choix)
        F.lst_liste_classe_choix_classes.SetItemChecked(0, False)
        messages.AddRange(Programme.Repondre(Sub() Appeler(F, "afficher_liste_classe")))
        Choisir(F.opt_liste_individuelle_choix_eleves)
        F.lst_liste_individuelle_choix_eleves.SetItemChecked(0, False)
        messages.AddRange(Programme.Repondre(Sub() Appeler(F, "afficher_liste_individuelle")))
        TrombinoScolaire.Cl_Commun.liste_ouverte_en_cours = True
        Try
            messages.AddRange(Programme.Repondre(Sub() Appeler(F, "afficher_liste_complete")))
        Finally
            TrombinoScolaire.Cl_Commun.liste_ouverte_en_cours = False
        End Try
        Assert.Equal(4, messages.Count)
        For Each cle In {"selectionnerUneOption", "selectionnerAuMoinsUneClasse", "selectionnerAuMoinsUnEleve", "ListeDejaOuverte"}.Select(Function(x, i) New With {x, i})
            Assert.Contains(TrombinoCommun.Cl_Commun.langue.get_texte(cle.x), messages(cle.i))
        Next
    End Sub

    <Fact>
    Public Sub Sans_eleve_ni_classe_choisis_seuls_les_listes_d_une_classe_s_ouvrent_avec_ses_photos()
        Dim dossier = College("sansunique", Classe("6A", 2))
        Dim panneau = F.pnl_ouverture_liste
        ' La liste d'un seul élève, ou d'une seule classe, est vide : la qualité vient des élèves listés.
        Choisir(F.opt_liste_individuelle_informations, F.opt_liste_individuelle_classe)
        F.lst_liste_individuelle_eleves.SelectedIndex = -1
        Dim fiches = Apercu(Sub()
                                Appeler(F, "afficher_liste_individuelle")
                                Attendre(Function() Not panneau.Visible)
                            End Sub).Select(AddressOf Contenu).ToList()
        Assert.Equal(2, fiches.Count)
        Assert.Contains("img " & dossier & "\photos\1002-1_normal.jpg", fiches(1))
        Choisir(F.opt_liste_classe_simplifie, F.opt_liste_classe_choix)
        F.lst_liste_classe_choix_classes.SetItemChecked(0, True)
        F.lst_liste_classe_classes.SelectedIndex = -1
        Dim page = Contenu(Apercu(Sub()
                                      Appeler(F, "afficher_liste_classe")
                                      Attendre(Function() Not panneau.Visible)
                                  End Sub).Single())
        Assert.Contains("img " & dossier & "\photos\1001-1_normal.jpg", page)
        Assert.False(TrombinoScolaire.Cl_Commun.liste_ouverte_en_cours)
    End Sub

    <Fact>
    Public Sub La_mise_en_page_place_images_textes_et_tableaux_selon_leur_alignement()
        Programme.Preparer()
        Dim rouge As String = Path.Combine(Programme.dossier_tests, "rouge.png")
        Using image As New Bitmap(100, 100)
            Using g As Graphics = Graphics.FromImage(image)
                g.Clear(Color.Red)
            End Using
            image.Save(rouge, Imaging.ImageFormat.Png)
        End Using
        ' La page centre l'image et le texte ; le tableau, en bas à gauche, déclare 400 de haut pour une ligne de 100.
        Apercu(Sub()
                   Dim rapport As New XMLReport("<document><page><img width=""100"" height=""100"" src=""" & rouge & """/><font width=""400"" height=""40"" size=""20"">Texte</font>" &
                                                "<table width=""300"" height=""400"" halign=""left"" valign=""bottom"" border-width=""1""><tr height=""100""><td></td></tr></table></page></document>")
               End Sub)
        Dim l As Integer = derniere_page.Width, h As Integer = derniere_page.Height
        Dim noirs = Function(x0 As Integer, y0 As Integer, x1 As Integer, y1 As Integer) Enumerable.Range(x0, x1 - x0).Sum(Function(x) Enumerable.Range(y0, y1 - y0).Count(Function(y) derniere_page.GetPixel(x, y).A > 128 AndAlso derniere_page.GetPixel(x, y).R < 100))
        Dim milieu As Color = derniere_page.GetPixel(l \ 2, h \ 2)
        Assert.True(milieu.R > 200 AndAlso milieu.G < 80, milieu.ToString())
        Assert.NotEqual(0, noirs(l \ 2 - 200, h \ 2 - 20, l \ 2 - 100, h \ 2 + 20))
        Assert.NotEqual(0, noirs(100, h - TrombinoCommun.Cl_Commun.marge_haut_bas_impression - 401, 200, h - TrombinoCommun.Cl_Commun.marge_haut_bas_impression - 398))
    End Sub

    <Fact>
    Public Sub Les_fiches_des_eleves_coches_se_font_hors_du_fil_de_la_fenetre()
        Dim dossier = College("coches", Classe("6A", 3), reduites:=True)
        Choisir(F.opt_liste_individuelle_informations, F.opt_liste_individuelle_choix_eleves, F.opt_liste_individuelle_tri_nom)
        Dim choix = F.lst_liste_individuelle_choix_eleves
        choix.SetItemChecked(1, False)
        Assert.Equal("Eleve1001 Prénom, Eleve1003 Prénom", choix.Text)
        Dim panneau = F.pnl_ouverture_liste
        Dim pages = Apercu(Sub()
                               Appeler(F, "afficher_liste_individuelle")
                               Attendre(Function() Not panneau.Visible)
                           End Sub).Select(AddressOf Contenu).ToList()
        Assert.Equal({"Eleve1001 Prénom", "Eleve1003 Prénom"}, pages.Select(Function(p) p.First(Function(x) x.StartsWith("Eleve"))))
        Assert.Contains("img " & dossier & "\photos\1003-1_normal.jpg", pages(1))
        Assert.True(F.Enabled)
        Assert.False(TrombinoScolaire.Cl_Commun.liste_ouverte_en_cours)
    End Sub

End Class
