Imports System.IO
Imports TrombinoCommun
Imports OleDb

Partial Public Class Form_principale
    Inherits TrombinoCommun.Form_principale

    Private Sub afficher_liste_classe_simplifiee(noms_classes As List(Of String), nom_option As String, est_option_niveau As Boolean, est_qualite_normale As Boolean)

        Try

            Dim cod_html As String = "<document>"
            Dim libelle_classe As String = ""

            'Taille de la page**************************************************

            Dim largeur_page_px As Integer = get_nombre_pixels(Cl_Commun.largeur_page_A4_mm)
            Dim hauteur_page_px As Integer = get_nombre_pixels(Cl_Commun.hauteur_page_A4_mm)

            Dim compteur_page As Integer = 0

            Dim compteur_eleve_total As Integer = 0
            Dim compteur_eleve_page As Integer = 0
            Dim compteur_eleve_ligne As Integer = 0

            Dim hauteur_titre_liste As Integer = 35 + Cl_Commun.taille_polices_listes
            Dim hauteur_entete_liste As Integer = 30 + Cl_Commun.taille_polices_listes

            Dim marge_cadre_eleve As Integer = 4

            If Cl_Commun.impression_paysage Then
                largeur_page_px = get_nombre_pixels(Cl_Commun.hauteur_page_A4_mm)
                hauteur_page_px = get_nombre_pixels(Cl_Commun.largeur_page_A4_mm)
            End If

            'Lecture des infos********************************************

            Dim req As String = "select libelle, ville, annee_scolaire from infos_etablissement;"
            Dim rd As OleDbDataReader = ExecuterSQLRetour(Cl_Commun.base_eleve, req, False)
            Dim entete_liste As String = ""
            If rd.Read() Then
                entete_liste = "<table width=""" & largeur_page_px & """ height=""" & hauteur_entete_liste & """ halign=""center"" valign=""bottom"">"
                entete_liste += "<tr><td>"
                entete_liste &= "<font family=""" & Cl_Commun.police_listes & """ size=""" & get_taille_police(8, Cl_Commun.taille_polices_listes) & """>" & IIf(rd("libelle").Equals(DBNull.Value), "", rd("libelle").ToString()) & " - " & IIf(rd("ville").Equals(DBNull.Value), "", rd("ville").ToString()) & "</font>"
                entete_liste &= "<font family=""" & Cl_Commun.police_listes & """ size=""" & get_taille_police(8, Cl_Commun.taille_polices_listes) & """>" & Cl_Commun.langue.get_texte("anneeScolaire") & " " & IIf(rd("annee_scolaire").Equals(DBNull.Value), "", rd("annee_scolaire").ToString()) & "</font>"
                entete_liste += "</td></tr></table>"
            End If
            rd.Close()

            'Lecture des classes******************************************

            Dim requete_classe As String = "SELECT laclasse as classe FROM (SELECT DISTINCT classe as laclasse FROM eleves) ORDER BY laclasse;"

            If noms_classes.Count > 0 Then
                requete_classe = "SELECT laclasse as classe FROM (SELECT DISTINCT classe as laclasse FROM eleves WHERE classe IN ("
                For i As Integer = 0 To noms_classes.Count - 1
                    requete_classe &= IIf(i <> 0, ",", String.Empty) & "'" & noms_classes.Item(i).Replace("'", "''") & "'"
                Next
                requete_classe &= ")) ORDER BY laclasse;"
            ElseIf nom_option <> "" Then
                If est_option_niveau = True Then
                    requete_classe = "SELECT DISTINCT uneoption, debut_classe, uneoption & ' (' & debut_classe & ')' as classe FROM (SELECT option1 as uneoption, left(classe, 1) as debut_classe FROM eleves WHERE trim(option1) = '" & nom_option.Replace("'", "''") & "' UNION SELECT option2, left(classe, 1) as debut_classe FROM eleves WHERE trim(option2) = '" & nom_option.Replace("'", "''") & "') ORDER BY uneoption & ' (' & debut_classe & ')';"
                Else
                    requete_classe = "SELECT DISTINCT uneoption, '' as debut_classe, uneoption as classe FROM (SELECT option1 as uneoption FROM eleves WHERE trim(option1) = '" & nom_option.Replace("'", "''") & "' UNION SELECT option2 FROM eleves WHERE trim(option2) = '" & nom_option.Replace("'", "''") & "') ORDER BY uneoption;"
                End If
            End If
            rd = ExecuterSQLRetour(Cl_Commun.base_eleve, requete_classe, False)

            'Nouvelle classe

            While rd.Read()

                compteur_page += 1

                compteur_eleve_total = 0
                compteur_eleve_page = 0
                compteur_eleve_ligne = 0

                cod_html += "<page>"

                'Création de la page

                cod_html += "<table halign=""center"" valign=""top"">"

                cod_html += "<tr height=""" & hauteur_titre_liste & """><td width=""" & largeur_page_px & """ valign=""top"" halign=""center""><font font-style=""italic"" family=""" & Cl_Commun.police_listes & """ size=""" & get_taille_police(14, Cl_Commun.taille_polices_listes) & """>" & libelle_classe & rd("classe").ToString & "</font>"
                cod_html += "</td></tr>"

                Dim lesEleves As New Cl_Eleves
                Dim l_eleve As New Cl_Eleve

                If Not String.IsNullOrEmpty(nom_option) Then
                    lesEleves.ChargerElevesOption(rd("uneoption").ToString, rd("debut_classe").ToString, Cl_Commun.base_eleve, Cl_Eleve.champ.num_auto, Cl_Eleve.champ.nom, Cl_Eleve.champ.prenom, Cl_Eleve.champ.prenom)
                Else
                    If String.IsNullOrEmpty(rd("classe").ToString) Then
                        lesEleves.ChargerElevesClasse(Cl_Eleve.pas_de_classe, Cl_Commun.base_eleve, Cl_Eleve.champ.num_auto, Cl_Eleve.champ.nom, Cl_Eleve.champ.prenom, Cl_Eleve.champ.prenom)
                    Else
                        lesEleves.ChargerElevesClasse(rd("classe").ToString, Cl_Commun.base_eleve, Cl_Eleve.champ.num_auto, Cl_Eleve.champ.nom, Cl_Eleve.champ.prenom, Cl_Eleve.champ.prenom)
                    End If
                End If

                Dim nb_eleve_classe As Integer = lesEleves.Count

                Dim nb_colonne As Integer
                Dim nb_ligne As Integer

                If Cl_Commun.impression_paysage Then
                    If nb_eleve_classe <= 20 Then
                        nb_colonne = 5
                        nb_ligne = 4
                    ElseIf nb_eleve_classe <= 25 Then
                        nb_colonne = 7
                        nb_ligne = 4
                    ElseIf nb_eleve_classe <= 30 Then
                        nb_colonne = 8
                        nb_ligne = 4
                    ElseIf nb_eleve_classe <= 35 Then
                        nb_colonne = 9
                        nb_ligne = 4
                    Else
                        nb_colonne = 10
                        nb_ligne = 4
                    End If
                Else
                    If nb_eleve_classe <= 20 Then
                        nb_colonne = 4
                        nb_ligne = 5
                    ElseIf nb_eleve_classe <= 25 Then
                        nb_colonne = 5
                        nb_ligne = 5
                    ElseIf nb_eleve_classe <= 30 Then
                        nb_colonne = 5
                        nb_ligne = 6
                    ElseIf nb_eleve_classe <= 35 Then
                        nb_colonne = 5
                        nb_ligne = 7
                    Else
                        nb_colonne = 6
                        nb_ligne = 7
                    End If
                End If

                Dim largeur_cadre_eleve_px As Integer = CInt((largeur_page_px / nb_colonne))
                Dim hauteur_cadre_eleve_px As Integer = CInt(((hauteur_page_px - hauteur_titre_liste - hauteur_entete_liste) / nb_ligne))

                Dim largeur_photo As Integer = largeur_cadre_eleve_px - marge_cadre_eleve
                Dim hauteur_photo As Integer = hauteur_cadre_eleve_px - hauteur_nom - marge_cadre_eleve

                For Each l_eleve In lesEleves

                    compteur_eleve_ligne += 1
                    compteur_eleve_page += 1
                    compteur_eleve_total += 1

                    If compteur_eleve_ligne = 1 Then cod_html &= "<tr height=""" & hauteur_cadre_eleve_px & """>"

                    cod_html &= "<td halign=""center"" width=""" & largeur_cadre_eleve_px & """>"
                    cod_html &= "<table width=""" & largeur_photo & """ border-width=""1"">"
                    cod_html &= "<tr height=""" & hauteur_cadre_eleve_px - marge_cadre_eleve & """>"

                    cod_html &= "<td halign=""center"" valign=""top"" width=""100%"">"

                    cod_html &= "<table width=""" & largeur_photo - 2 & """>"
                    cod_html &= "<tr height=""" & hauteur_photo & """>"

                    'Ajout de la photo
                    cod_html &= "<td halign=""center"" valign=""top"">"
                    Dim chemin_photo As String
                    If est_qualite_normale Then chemin_photo = l_eleve.get_chemin_photo(Cl_Commun.TypePhoto.Normal, Cl_Commun.index_photo_en_cours) Else chemin_photo = l_eleve.get_chemin_photo(Cl_Commun.TypePhoto.Reduit, Cl_Commun.index_photo_en_cours)
                    If File.Exists(chemin_photo) Then
                        Dim la_photo As New System.Drawing.Bitmap(New MemoryStream(File.ReadAllBytes(chemin_photo)))
                        Dim hauteur_parametre As String = ""
                        Dim largeur_parametre As String = ""
                        Dim hauteur_image As Integer = la_photo.Height
                        Dim largeur_image As Integer = la_photo.Width
                        la_photo.Dispose()
                        Dim largeur_px As Integer = largeur_photo
                        Dim hauteur_px As Integer = hauteur_photo
                        If largeur_image > largeur_photo Or hauteur_image > hauteur_photo Then
                            If hauteur_photo < hauteur_image * (largeur_photo / largeur_image) Then
                                hauteur_px = hauteur_photo
                                largeur_px = CInt(largeur_image * hauteur_px / hauteur_image)
                            Else
                                If largeur_photo < largeur_image * (hauteur_photo / hauteur_image) Then
                                    largeur_px = largeur_photo
                                    hauteur_px = CInt(hauteur_image * largeur_px / largeur_image)
                                ElseIf largeur_photo / largeur_image > hauteur_photo / hauteur_image Then
                                    hauteur_px = hauteur_photo
                                    largeur_px = CInt(largeur_image * hauteur_px / hauteur_image)
                                Else
                                    largeur_px = largeur_photo
                                    hauteur_px = CInt(hauteur_image * largeur_px / largeur_image)
                                End If
                            End If
                            hauteur_parametre = "height=""" & hauteur_px & """"
                            largeur_parametre = "width=""" & largeur_px & """"
                        End If
                        cod_html &= "<img " & hauteur_parametre & " " & largeur_parametre & " src=""" & chemin_photo & """/>"
                    End If
                    cod_html &= "</td></tr>"

                    'Ajout du nom de l'élève

                    cod_html &= "<tr height=""" & hauteur_nom & """><td halign=""center"">"
                    If Not chk_liste_simplifiee_sans_noms.Checked Then
                        cod_html &= "<font family=""" & Cl_Commun.police_listes & """ size=""" & get_taille_police(7, Cl_Commun.taille_polices_listes) & """>" & l_eleve.nom & " " & l_eleve.prenom

                        If nom_option <> "" Then cod_html &= " (" & l_eleve.classe & ")"
                        cod_html &= "</font>"
                    End If
                    cod_html &= "</td></tr></table>"

                    cod_html &= "</td></tr></table>"

                    cod_html &= "</td>"

                    If compteur_eleve_page = nb_colonne * nb_ligne And compteur_eleve_total <> lesEleves.Count Then

                        compteur_eleve_page = 0
                        compteur_eleve_ligne = 0

                        cod_html &= "</tr>"
                        cod_html &= "</table>"

                        'Ajout de l'entete de la liste

                        cod_html &= entete_liste

                        'Ajout de l'image de fond

                        If Cl_Commun.infos_application.est_demo Then

                            If Not File.Exists(Cl_Commun.nom_image_pour_listes) Then
                                affiche_erreur(Cl_Commun.langue.get_texte("impossibleAfficherListe") & " " & Cl_Commun.nom_image_pour_listes & " " & Cl_Commun.langue.get_texte("estNecessaire") & " " & Cl_Commun.infos_application.titre_application & ".", "", "afficher_liste_classe_simplifiee", Me.Name, True)
                                Exit Sub
                            End If

                            cod_html &= "<img height=""" & hauteur_page_px & """ width=""" & largeur_page_px & """ src=""" & Cl_Commun.nom_image_pour_listes & """/>"
                        End If

                        cod_html &= "</page>"

                        compteur_page += 1

                        cod_html &= "<page>"
                        cod_html &= "<table halign=""center"" valign=""top"">"
                        cod_html &= "<tr height=""" & hauteur_titre_liste & """><td width=""" & largeur_page_px & """ valign=""top"" halign=""center""><font font-style=""italic"" family=""" & Cl_Commun.police_listes & """ size=""" & get_taille_police(14, Cl_Commun.taille_polices_listes) & """>" & libelle_classe & rd("classe").ToString & "</font>"

                        cod_html &= "<font family=""" & Cl_Commun.police_listes & """ size=""" & get_taille_police(8, Cl_Commun.taille_polices_listes) & """>" & Cl_Commun.langue.get_texte("page") & " " & compteur_page & "</font></td></tr>"

                    End If

                    If compteur_eleve_ligne = nb_colonne And compteur_eleve_total <> lesEleves.Count Then
                        cod_html &= "</tr>"
                        compteur_eleve_ligne = 0
                    End If

                Next

                'Page incomplète

                If Not cod_html.EndsWith("</page>") Then


                    Do While compteur_eleve_ligne < nb_colonne

                        cod_html &= "<td halign=""center"" width=""" & largeur_cadre_eleve_px & """>"
                        cod_html &= "<table width=""" & largeur_photo & """>"
                        cod_html &= "<tr height=""" & hauteur_cadre_eleve_px - marge_cadre_eleve & """>"
                        cod_html &= "<td halign=""center"" valign=""top""></td></tr></table>"
                        cod_html &= "</td>"

                        compteur_eleve_ligne += 1

                    Loop

                    cod_html &= "</tr>"

                    cod_html &= "</table>"

                    'Ajout de l'entete

                    cod_html &= entete_liste

                    'Ajout de l'image de fond

                    If Cl_Commun.infos_application.est_demo Then

                        If Not File.Exists(Cl_Commun.nom_image_pour_listes) Then
                            affiche_erreur(Cl_Commun.langue.get_texte("impossibleAfficherListe") & " " & Cl_Commun.nom_image_pour_listes & " " & Cl_Commun.langue.get_texte("estNecessaire") & " " & Cl_Commun.infos_application.titre_application & ".", "", "afficher_liste_classe_simplifiee", Me.Name, True)
                            Exit Sub
                        End If

                        cod_html &= "<img height=""" & hauteur_page_px & """ width=""" & largeur_page_px & """ src=""" & Cl_Commun.nom_image_pour_listes & """/>"

                    End If

                    cod_html &= "</page>"

                End If

            End While
            rd.Close()

            cod_html &= "</document>"

            Dim rapport As New XMLReport(cod_html, Cl_Commun.impression_paysage, 0, 0)

        Catch ex As Exception
            affiche_erreur(Cl_Commun.langue.get_texte("erreurGenerationTrombi"), ex.Message, "afficher_liste_classe_simplifiee", Me.Name, True)
        End Try

    End Sub

End Class
