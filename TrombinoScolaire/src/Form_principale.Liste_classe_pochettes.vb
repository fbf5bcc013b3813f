Imports TrombinoCommun
Imports OleDb

Partial Public Class Form_principale
    Inherits TrombinoCommun.Form_principale

    Private Sub afficher_liste_classe_pochettes(ByVal noms_classes As List(Of String), ByVal nom_option As String, ByVal est_option_niveau As Boolean, ByVal est_qualite_normale As Boolean)

        Try
            'initialisation des variables
            Dim code_html As String = "<document>"
            Dim libelle_classe As String = ""
            Dim hauteur_page As Integer = TrombinoCommun.Cl_Fonctions.get_nombre_pixels(TrombinoCommun.Cl_Commun.hauteur_page_A4_mm)
            Dim largeur_page As Integer = TrombinoCommun.Cl_Fonctions.get_nombre_pixels(TrombinoCommun.Cl_Commun.largeur_page_A4_mm)
            Dim hauteur_ligne_classe As Integer = 35 + TrombinoScolaire.Cl_Commun.taille_polices_listes
            Dim hauteur_en_tete_tableau As Integer = 30 + TrombinoScolaire.Cl_Commun.taille_polices_listes
            Dim hauteur_footer As Integer = 25 + TrombinoScolaire.Cl_Commun.taille_polices_listes
            Dim largeur_nom As Integer = 100
            Dim largeur_colonnes_pochettes As Integer = 550
            Dim nb_lignes_tableau_eleves As Integer = 20
            Dim largeur_cases_entete As Integer = CInt(largeur_colonnes_pochettes / 7)
            If TrombinoScolaire.Cl_Commun.impression_paysage = True Then
                hauteur_page = TrombinoCommun.Cl_Fonctions.get_nombre_pixels(TrombinoCommun.Cl_Commun.largeur_page_A4_mm)
                largeur_page = TrombinoCommun.Cl_Fonctions.get_nombre_pixels(TrombinoCommun.Cl_Commun.hauteur_page_A4_mm)
                largeur_colonnes_pochettes = 800
                nb_lignes_tableau_eleves = 15
            End If
            Dim nb_lignes_classe_par_page As Integer = 0
            Dim num_ligne_eleve_page As Integer = 0
            Dim hauteur_ligne_eleve As Integer = CInt((hauteur_page - hauteur_ligne_classe - hauteur_en_tete_tableau - hauteur_footer) / nb_lignes_tableau_eleves)
            Dim largeur_colonne_grande_photo As Integer = largeur_page - largeur_nom - largeur_colonnes_pochettes
            Dim hauteur_max_photo As Integer = hauteur_ligne_eleve - 2

            Dim avec_entetes_tableau As Boolean = True    'true si la première page rencontrée contient l'en-tête
            Dim requete As String = "SELECT * FROM infos_etablissement;"
            Dim reader_infos As OleDbDataReader = TrombinoCommun.Cl_Fonctions.ExecuterSQLRetour(TrombinoCommun.Cl_Commun.base_eleve, requete, False)
            Dim footer As String = ""
            If reader_infos.Read Then
                'creation du bas de tableau
                footer = "<table width=""" & largeur_page & """ height=""" & hauteur_footer & """ halign=""center"" valign=""bottom"">"
                footer &= "<tr><td>"
                footer &= "<font family=""" & Cl_Commun.police_listes & """ size=""" & TrombinoCommun.Cl_Fonctions.get_taille_police(8, Cl_Commun.taille_polices_listes) & """>" & IIf(reader_infos.Item("libelle").Equals(DBNull.Value), "", reader_infos.Item("libelle").ToString) & " - " & IIf(reader_infos.Item("ville").Equals(DBNull.Value), "", reader_infos.Item("ville").ToString) & "</font>"
                footer &= "<font family=""" & Cl_Commun.police_listes & """ size=""" & TrombinoCommun.Cl_Fonctions.get_taille_police(8, Cl_Commun.taille_polices_listes) & """>" & TrombinoCommun.Cl_Commun.langue.get_texte("anneeScolaire") & " " & IIf(reader_infos.Item("annee_scolaire").Equals(DBNull.Value), "", reader_infos.Item("annee_scolaire").ToString) & "</font>"
                footer &= "</td></tr></table>"
            End If
            reader_infos.Close()

            'on récupère les classes dont les élèves sont affichés
            Dim sql As String = "SELECT laclasse as classe FROM (SELECT DISTINCT classe as laclasse FROM eleves) ORDER BY laclasse;"
            If noms_classes.Count > 0 Then
                sql = "SELECT laclasse as classe FROM (SELECT DISTINCT classe as laclasse FROM eleves WHERE classe IN ("
                For i As Integer = 0 To noms_classes.Count - 1
                    sql &= IIf(i <> 0, ",", String.Empty) & "'" & noms_classes(i).Replace("'", "''") & "'"
                Next
                sql &= ")) ORDER BY laclasse;"
            ElseIf nom_option <> "" Then
                If est_option_niveau Then
                    sql = "SELECT DISTINCT uneoption, debut_classe, uneoption & ' (' & debut_classe & ')' as classe FROM (SELECT option1 as uneoption, left(classe, 1) as debut_classe FROM eleves WHERE trim(option1) = '" & nom_option.Replace("'", "''") & "' UNION SELECT option2, left(classe, 1) as debut_classe FROM eleves WHERE trim(option2) = '" & nom_option.Replace("'", "''") & "') ORDER BY uneoption & ' (' & debut_classe & ')';"
                Else
                    sql = "SELECT DISTINCT uneoption, '' as debut_classe, uneoption as classe FROM (SELECT option1 as uneoption FROM eleves WHERE trim(option1) = '" & nom_option.Replace("'", "''") & "' UNION SELECT option2 FROM eleves WHERE trim(option2) = '" & nom_option.Replace("'", "''") & "') ORDER BY uneoption;"
                End If
            End If
            Dim reader As OleDbDataReader = TrombinoCommun.Cl_Fonctions.ExecuterSQLRetour(TrombinoCommun.Cl_Commun.base_eleve, sql, False)

            'on remplit le code_html
            While reader.Read

                'on ajoute l'en-tête du tableau de la liste
                num_ligne_eleve_page = 1
                Dim les_eleves As New Cl_Eleves
                Dim un_eleve As New Cl_Eleve
                If Not String.IsNullOrEmpty(nom_option) Then
                    les_eleves.ChargerElevesOption(reader.Item("uneoption").ToString, reader.Item("debut_classe").ToString, TrombinoCommun.Cl_Commun.base_eleve, Cl_Eleve.champ.aucun, Cl_Eleve.champ.aucun, Cl_Eleve.champ.aucun, Cl_Eleve.champ.aucun)
                Else
                    les_eleves.ChargerElevesClasse(reader.Item("classe").ToString, TrombinoCommun.Cl_Commun.base_eleve, Cl_Eleve.champ.aucun, Cl_Eleve.champ.aucun, Cl_Eleve.champ.aucun, Cl_Eleve.champ.aucun)
                End If

                If opt_liste_classe_tri_numero.Checked = True Then
                    les_eleves.Trier(Cl_Eleve.champ.numero, Cl_Eleve.champ.nom, Cl_Eleve.champ.prenom, Cl_Eleve.champ.aucun)
                Else
                    les_eleves.Trier(Cl_Eleve.champ.nom, Cl_Eleve.champ.prenom, Cl_Eleve.champ.numero, Cl_Eleve.champ.aucun)
                End If

                For Each un_eleve In les_eleves

                    If num_ligne_eleve_page = 1 Then

                        code_html &= "<page>"
                        'pour chaque page, on ajoute un en-tête tableau
                        code_html &= "<table halign=""center"" valign=""top"">"
                        code_html &= "<tr height=""" & hauteur_ligne_classe & """>"
                        code_html &= "<td width=""" & largeur_page & """ valign=""top"" halign=""center"">"
                        code_html &= "<font font-style=""italic"" family=""" & Cl_Commun.police_listes & """ size=""" & TrombinoCommun.Cl_Fonctions.get_taille_police(14, Cl_Commun.taille_polices_listes) & """>" & libelle_classe & IIf(reader.Item("classe").Equals(DBNull.Value), "", reader.Item("classe").ToString) & "</font>"
                        code_html &= "</td></tr>"

                        code_html &= "<tr height=""" & hauteur_en_tete_tableau & """>"
                        code_html &= "<td width=""" & largeur_colonne_grande_photo + largeur_nom & """></td>"
                        'on crée un en-tête de tableau de pochettes vierge
                        code_html &= "<td border-width=""0"" width=""" & largeur_cases_entete & """>"
                        code_html &= "<font family=""" & Cl_Commun.police_listes & """ size=""" & TrombinoCommun.Cl_Fonctions.get_taille_police(8, Cl_Commun.taille_polices_listes) & """>" & TrombinoCommun.Cl_Commun.langue.get_texte("pochette") & "</font><font family=""" & Cl_Commun.police_listes & """ size=""" & TrombinoCommun.Cl_Fonctions.get_taille_police(8, Cl_Commun.taille_polices_listes) & """>" & TrombinoCommun.Cl_Commun.langue.get_texte("distribueLe") & ":</font>"
                        code_html &= "</td>"
                        code_html &= "<td border-width=""0"" width=""" & largeur_cases_entete & """>"
                        code_html &= "<font family=""" & Cl_Commun.police_listes & """ size=""" & TrombinoCommun.Cl_Fonctions.get_taille_police(8, Cl_Commun.taille_polices_listes) & """>" & TrombinoCommun.Cl_Commun.langue.get_texte("pochette") & "</font><font family=""" & Cl_Commun.police_listes & """ size=""" & TrombinoCommun.Cl_Fonctions.get_taille_police(8, Cl_Commun.taille_polices_listes) & """>" & TrombinoCommun.Cl_Commun.langue.get_texte("vendue") & "</font>"
                        code_html &= "</td>"
                        code_html &= "<td border-width=""0"" width=""" & largeur_cases_entete & """>"
                        code_html &= "<font family=""" & Cl_Commun.police_listes & """ size=""" & TrombinoCommun.Cl_Fonctions.get_taille_police(8, Cl_Commun.taille_polices_listes) & """>" & TrombinoCommun.Cl_Commun.langue.get_texte("pochette") & "</font><font family=""" & Cl_Commun.police_listes & """ size=""" & TrombinoCommun.Cl_Fonctions.get_taille_police(8, Cl_Commun.taille_polices_listes) & """>" & TrombinoCommun.Cl_Commun.langue.get_texte("auDetail") & "</font>"
                        code_html &= "</td>"
                        code_html &= "<td border-width=""0"" width=""" & largeur_cases_entete & """>"
                        code_html &= "<font family=""" & Cl_Commun.police_listes & """ size=""" & TrombinoCommun.Cl_Fonctions.get_taille_police(8, Cl_Commun.taille_polices_listes) & """>" & TrombinoCommun.Cl_Commun.langue.get_texte("pochette") & "</font><font family=""" & Cl_Commun.police_listes & """ size=""" & TrombinoCommun.Cl_Fonctions.get_taille_police(8, Cl_Commun.taille_polices_listes) & """>" & TrombinoCommun.Cl_Commun.langue.get_texte("invendue") & "</font>"
                        code_html &= "</td>"
                        code_html &= "<td border-width=""0"" width=""" & largeur_cases_entete & """>"
                        code_html &= "<font family=""" & Cl_Commun.police_listes & """ size=""" & TrombinoCommun.Cl_Fonctions.get_taille_police(8, Cl_Commun.taille_polices_listes) & """>" & TrombinoCommun.Cl_Commun.langue.get_texte("montant") & "</font><font family=""" & Cl_Commun.police_listes & """ size=""" & TrombinoCommun.Cl_Fonctions.get_taille_police(8, Cl_Commun.taille_polices_listes) & """>" & TrombinoCommun.Cl_Commun.langue.get_texte("retirage") & "</font>"
                        code_html &= "</td>"
                        code_html &= "<td border-width=""0"" width=""" & largeur_cases_entete & """>"
                        code_html &= "<font family=""" & Cl_Commun.police_listes & """ size=""" & TrombinoCommun.Cl_Fonctions.get_taille_police(8, Cl_Commun.taille_polices_listes) & """>" & TrombinoCommun.Cl_Commun.langue.get_texte("montant") & "</font><font family=""" & Cl_Commun.police_listes & """ size=""" & TrombinoCommun.Cl_Fonctions.get_taille_police(8, Cl_Commun.taille_polices_listes) & """>" & TrombinoCommun.Cl_Commun.langue.get_texte("deLaVente") & "</font>"
                        code_html &= "<font family=""" & Cl_Commun.police_listes & """ size=""" & TrombinoCommun.Cl_Fonctions.get_taille_police(8, Cl_Commun.taille_polices_listes) & """>" & TrombinoCommun.Cl_Commun.langue.get_texte("diminutifCheque") & "   " & TrombinoCommun.Cl_Commun.langue.get_texte("diminutifEspece") & "</font>"
                        code_html &= "</td>"
                        code_html &= "</tr>"
                        nb_lignes_classe_par_page += 1
                    End If

                    'on ajoute une élève
                    code_html &= "<tr height=""" & hauteur_ligne_eleve & """>"

                    'ajout de la photo
                    code_html &= "<td halign=""center"" border-width=""0"" width=""" & largeur_colonne_grande_photo & """>"
                    code_html &= "<table valign=""bottom"">"
                    code_html &= "<tr height=""" & hauteur_ligne_eleve & """>"

                    code_html &= "<td valign=""top"" halign=""center"" border-left-width=""0"" border-bottom-width=""0"" width=""" & largeur_colonne_grande_photo & """>"
                    Dim chemin_photo As String
                    'si la liste généré en pdf ou en word, on choisit en version normale, sinon version réduite (pour ne pas dépasser la limite de 350 000 caractères)
                    If est_qualite_normale Then
                        chemin_photo = un_eleve.get_chemin_photo(TrombinoCommun.Cl_Commun.TypePhoto.Normal, Cl_Commun.index_photo_en_cours)
                    Else
                        chemin_photo = un_eleve.get_chemin_photo(TrombinoCommun.Cl_Commun.TypePhoto.Reduit, Cl_Commun.index_photo_en_cours)
                    End If
                    If System.IO.File.Exists(chemin_photo) Then
                        Dim bmpsource As New Bitmap(New IO.MemoryStream(IO.File.ReadAllBytes(chemin_photo)))
                        Dim attribut_hauteur As String = ""
                        Dim attribut_largeur As String = ""
                        Dim photo_hauteur As Integer = bmpsource.Height
                        Dim photo_largeur As Integer = bmpsource.Width
                        bmpsource.Dispose()
                        Dim new_width As Integer = largeur_colonne_grande_photo
                        Dim new_height As Integer = hauteur_max_photo

                        If (photo_largeur > largeur_colonne_grande_photo) Or (photo_hauteur > hauteur_max_photo) Then
                            If hauteur_max_photo < photo_hauteur * (largeur_colonne_grande_photo / photo_largeur) Then
                                new_height = hauteur_max_photo
                                new_width = CInt(photo_largeur * new_height / photo_hauteur)
                            ElseIf largeur_colonne_grande_photo < photo_largeur * (hauteur_max_photo / photo_hauteur) Then
                                new_width = largeur_colonne_grande_photo
                                new_height = CInt(photo_hauteur * new_width / photo_largeur)
                            Else
                                If largeur_colonne_grande_photo / photo_largeur > hauteur_max_photo / photo_hauteur Then
                                    new_height = hauteur_max_photo
                                    new_width = CInt(photo_largeur * new_height / photo_hauteur)
                                Else
                                    new_width = largeur_colonne_grande_photo
                                    new_height = CInt(photo_hauteur * new_width / photo_largeur)
                                End If
                            End If
                            attribut_hauteur = "height=""" & new_height & """"
                            attribut_largeur = "width=""" & new_width & """"
                        End If
                        code_html &= "<img " & attribut_hauteur & " " & attribut_largeur & " src=""" & chemin_photo & """/>"
                    End If
                    code_html &= "</td>"

                    'ajout du nom et du prénom
                    code_html &= "<td valign=""top"" border-bottom-width=""1""  width=""" & largeur_nom & """>"
                    code_html &= "<font family=""" & Cl_Commun.police_listes & """ size=""" & TrombinoCommun.Cl_Fonctions.get_taille_police(8, Cl_Commun.taille_polices_listes) & """>" & un_eleve.nom & "</font>"
                    code_html &= "<font family=""" & Cl_Commun.police_listes & """ size=""" & TrombinoCommun.Cl_Fonctions.get_taille_police(8, Cl_Commun.taille_polices_listes) & """>" & un_eleve.prenom & "</font>"
                    code_html &= "<font family=""" & Cl_Commun.police_listes & """ size=""" & TrombinoCommun.Cl_Fonctions.get_taille_police(8, Cl_Commun.taille_polices_listes) & """>" & un_eleve.numero & "</font>"
                    code_html &= "</td>"

                    'ajout de la colonne grande
                    code_html &= "<td border-bottom-width=""1"" width=""" & largeur_colonnes_pochettes & """/>"

                    code_html &= "</tr></table>"
                    code_html &= "</td></tr>"

                    If num_ligne_eleve_page = nb_lignes_tableau_eleves Then
                        'on ajoute le footer au tableau 
                        code_html &= "</table>"
                        code_html &= footer
                        'ajout de l'image nécessaire à la version démo
                        If TrombinoCommun.Cl_Commun.infos_application.est_demo Then
                            'on ajoute la photo uniquement si elle existe
                            If Not System.IO.File.Exists(Cl_Commun.nom_image_pour_listes) Then
                                TrombinoCommun.Cl_Fonctions.affiche_erreur(TrombinoCommun.Cl_Commun.langue.get_texte("impossibleAfficherListe") & " " & Cl_Commun.nom_image_pour_listes & " " & TrombinoCommun.Cl_Commun.langue.get_texte("estNecessaire") & " " & TrombinoCommun.Cl_Commun.infos_application.titre_application & ".", "", "afficher_liste_classe_complete", Me.Name, True)
                                Return
                            End If
                            Dim pied_image As String = "<img height=""" & hauteur_page & """ width=""" & largeur_page & """ src=""" & Cl_Commun.nom_image_pour_listes & """/>"
                            code_html &= pied_image
                        End If
                        code_html &= "</page>"
                        num_ligne_eleve_page = 1 'on remet le compteur à 1 pour la page suivante

                    Else
                        num_ligne_eleve_page += 1 'on incrémente le compteur
                    End If 'fin du test de fin de page
                Next

                'ajout du footer si la dernière page ne complète pas l'effectif demandé
                'si la page encours n'était pas à ajouter au document html
                'on vérifie si on vient d'ajouter le footer au tableau 
                If Not code_html.EndsWith("</page>") Then

                    code_html &= "</table>"
                    code_html &= footer
                    'ajout de l'image nécessaire à la version démo
                    If TrombinoCommun.Cl_Commun.infos_application.est_demo Then
                        'on ajoute la photo uniquement si elle existe
                        If Not System.IO.File.Exists(Cl_Commun.nom_image_pour_listes) Then
                            TrombinoCommun.Cl_Fonctions.affiche_erreur(TrombinoCommun.Cl_Commun.langue.get_texte("impossibleAfficherListe") & " " & Cl_Commun.nom_image_pour_listes & " " & TrombinoCommun.Cl_Commun.langue.get_texte("estNecessaire") & " " & TrombinoCommun.Cl_Commun.infos_application.titre_application & ".", "", "afficher_liste_classe_complete", Me.Name, True)
                            Return
                        End If
                        Dim pied_image As String = "<img height=""" & hauteur_page & """ width=""" & largeur_page & """ src=""" & Cl_Commun.nom_image_pour_listes & """/>"
                        code_html &= pied_image
                    End If
                    code_html &= "</page>"

                End If

            End While
            reader.Close()
            code_html &= "</document>"

            'on crée le rapport HTML
            Dim report As New XMLReport(code_html, Cl_Commun.impression_paysage, 0, 0)

        Catch ex As Exception
            TrombinoCommun.Cl_Fonctions.affiche_erreur(TrombinoCommun.Cl_Commun.langue.get_texte("erreurGenererListePochetteClasse"), ex.Message, "afficher_liste_classe_pochettes", Me.Name, True)
        End Try
    End Sub

    Private Sub cacher_lbl_ouverture_liste()
        Try
            Me.pnl_ouverture_liste.Visible = False
        Catch ex As Exception
            TrombinoCommun.Cl_Fonctions.affiche_erreur(TrombinoCommun.Cl_Commun.langue.get_texte("erreurMasquageMessageAttente"), ex.Message, "cacher_lbl_ouverture_liste", Me.Name, True)
        End Try
    End Sub

    Private Sub afficher_photo(ByVal chemin_photo As String)

        Try
            'si c'est un rechargement de l'affichage de la photo, on libère l'image précédente
            If img_photo_eleve.Image IsNot Nothing Then
                img_photo_eleve.Image.Dispose()
                img_photo_eleve.Image = Nothing
                img_loupe.Image.Dispose()
                img_loupe.Image = Nothing
            End If

            Dim taille_photo As Integer = grp_informations_personnelles.Height - 6
            Dim top_photo As Integer = grp_informations_personnelles.Top + 5
            Dim left_photo As Integer = grp_informations_personnelles.Left + grp_informations_personnelles.Width + 5

            img_photo_eleve.Height = taille_photo
            img_photo_eleve.Width = taille_photo
            img_photo_eleve.Top = top_photo
            img_photo_eleve.Left = left_photo

            If IO.File.Exists(chemin_photo) Then
                Dim stream_image As New System.IO.MemoryStream(System.IO.File.ReadAllBytes(chemin_photo))
                img_photo_eleve.Image = Image.FromStream(stream_image, True, False)

                'les photos sont affichées avec les même valeurs de Height et de Width
                'on ajuste donc en fonction du ratio
                If img_photo_eleve.Image.Width > img_photo_eleve.Image.Height Then
                    img_photo_eleve.Height = img_photo_eleve.Image.Height / img_photo_eleve.Image.Width * taille_photo
                    img_photo_eleve.Top = top_photo + (taille_photo - img_photo_eleve.Image.Height / img_photo_eleve.Image.Width * taille_photo) / 2
                ElseIf img_photo_eleve.Image.Height > img_photo_eleve.Image.Width Then
                    img_photo_eleve.Width = img_photo_eleve.Image.Width / img_photo_eleve.Image.Height * taille_photo
                    img_photo_eleve.Left = left_photo + (taille_photo - img_photo_eleve.Image.Width / img_photo_eleve.Image.Height * taille_photo) / 2
                End If

                img_loupe.Top = img_photo_eleve.Top + img_photo_eleve.Height - img_loupe.Height - 1
                img_loupe.Left = img_photo_eleve.Left + 1

                Dim stream_loupe As New System.IO.MemoryStream(System.IO.File.ReadAllBytes(TrombinoCommun.Cl_Fonctions.get_repertoire_images() & TrombinoCommun.Cl_Commun.nom_img_loupe))
                img_loupe.Image = Image.FromStream(stream_loupe, True, False)
            End If
        Catch ex As Exception
            TrombinoCommun.Cl_Fonctions.affiche_erreur(TrombinoCommun.Cl_Commun.langue.get_texte("erreurAffichagePhotoEleve"), ex.Message, "afficher_photo", Me.Name, True)
        End Try
    End Sub

    Private Sub afficher_photo_classe(ByVal chemin_photo As String)

        Try
            'si c'est un rechargement de l'affichage de la photo, on libère l'image précédente
            If img_photo_classe.Image IsNot Nothing Then
                img_photo_classe.Image.Dispose()
                img_photo_classe.Image = Nothing
            End If

            Dim taille_photo As Integer = pnl_photo_classe.Width - 20
            Dim hauteur_photo As Integer = pnl_photo_classe.Height
            Dim left_photo As Integer = lbl_titre_photo_classe.Left
            img_photo_classe.Height = hauteur_photo
            img_photo_classe.Width = taille_photo
            img_photo_classe.Left = left_photo

            If IO.File.Exists(chemin_photo) Then
                'affichage et ajustement de la photo
                Dim stream_image As New System.IO.MemoryStream(System.IO.File.ReadAllBytes(chemin_photo))
                img_photo_classe.Image = Image.FromStream(stream_image, True, False)
                'les photos sont affichées avec les même valeurs de Height et de Width
                'on ajuste donc en fonction du ratio
                If img_photo_classe.Image.Width > img_photo_classe.Image.Height Then
                    img_photo_classe.Height = img_photo_classe.Image.Height / img_photo_classe.Image.Width * hauteur_photo
                    img_photo_classe.Width = img_photo_classe.Image.Width / img_photo_classe.Image.Height * hauteur_photo
                    img_photo_classe.Left = left_photo + (pnl_photo_classe.Width - img_photo_classe.Width) / 2
                ElseIf img_photo_classe.Image.Height > img_photo_classe.Image.Width Then
                    img_photo_classe.Width = img_photo_classe.Image.Width / img_photo_classe.Image.Height * taille_photo
                    img_photo_classe.Height = img_photo_classe.Image.Height / img_photo_classe.Image.Width * taille_photo
                End If
            End If
        Catch ex As Exception
            TrombinoCommun.Cl_Fonctions.affiche_erreur(TrombinoCommun.Cl_Commun.langue.get_texte("erreurAffichagePhotoClasse"), ex.Message, "afficher_photo_classe", Me.Name, True)
        End Try
    End Sub

End Class
