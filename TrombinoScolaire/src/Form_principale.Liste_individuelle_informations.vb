Imports OleDb
Imports System.IO

Partial Public Class Form_principale
    Inherits TrombinoCommun.Form_principale


#Region "Déclarations des variables"

#Region "Liste des élèves par ordre alphabétique"

#Region "informations élèves"
    Private Sub afficher_liste_individuelle_informations_thread(
ByVal numeros_eleves As List(Of String),
ByVal noms_classes As List(Of String),
ByVal est_qualite_normale As Boolean)

        Try

            Dim str_code_xml As String = "<document>"
            Dim str_entete_etablissement As String = ""
            Dim int_hauteur_entete As Integer = 25 + Cl_Commun.taille_polices_listes
            Dim str_tri As String = TrombinoCommun.Cl_Commun.langue.get_texte("listeElevesTri") & " "

            Cl_Commun.liste_ouverte_en_cours = True


            'Entete-----------------------------------------

            Dim str_sql As String = "SELECT * FROM infos_etablissement;"
            Dim dtr As OleDbDataReader = TrombinoCommun.Cl_Fonctions.ExecuterSQLRetour(TrombinoCommun.Cl_Commun.base_eleve, str_sql, False)


            If (dtr.Read) Then


                str_entete_etablissement = "<table width=""100%"" height=""" & int_hauteur_entete & """ halign=""center"" valign=""bottom"">"
                str_entete_etablissement = str_entete_etablissement &
                "<tr>"
                str_entete_etablissement = str_entete_etablissement &
                "<td>"
                str_entete_etablissement = str_entete_etablissement &
                    "<font family=""" & Cl_Commun.police_listes & """ size=""" & TrombinoCommun.Cl_Fonctions.get_taille_police(8, Cl_Commun.taille_polices_listes) & """>" &
                    IIf(dtr("libelle").Equals(DBNull.Value), "", dtr("libelle").ToString()) & " - " &
                    IIf(dtr("ville").Equals(DBNull.Value), "", dtr("ville").ToString()) & "</font>"
                str_entete_etablissement = str_entete_etablissement &
                    "<font family=""" & Cl_Commun.police_listes & """ size=""" & TrombinoCommun.Cl_Fonctions.get_taille_police(8, Cl_Commun.taille_polices_listes) & """>" &
                    TrombinoCommun.Cl_Commun.langue.get_texte("anneeScolaire") & " " &
                    IIf(dtr("annee_scolaire").Equals(DBNull.Value), "", dtr("annee_scolaire").ToString()) & "</font>"
                str_entete_etablissement = str_entete_etablissement &
                "</td>" &
                "</tr>" &
                                "</table>"

            End If
            dtr.Close()

            Dim LstEleves As New TrombinoCommun.Cl_Eleves
            Dim Eleve As New TrombinoCommun.Cl_Eleve

            If opt_liste_individuelle_eleve.Checked = True Or opt_liste_individuelle_choix_eleves.Checked = True Then
                'Eleves sélectionnés
                LstEleves.ChargerElevesNumeros(numeros_eleves, TrombinoCommun.Cl_Commun.base_eleve, Cl_Eleve.champ.aucun, Cl_Eleve.champ.aucun, Cl_Eleve.champ.aucun, Cl_Eleve.champ.aucun)
            Else
                LstEleves.ChargerElevesClasses(noms_classes, TrombinoCommun.Cl_Commun.base_eleve, Cl_Eleve.champ.aucun, Cl_Eleve.champ.aucun, Cl_Eleve.champ.aucun, Cl_Eleve.champ.aucun)
            End If

            If opt_liste_individuelle_tri_numero.Checked = True Then
                LstEleves.Trier(Cl_Eleve.champ.numero, Cl_Eleve.champ.nom, Cl_Eleve.champ.prenom, Cl_Eleve.champ.classe)
            Else
                LstEleves.Trier(Cl_Eleve.champ.nom, Cl_Eleve.champ.prenom, Cl_Eleve.champ.classe, Cl_Eleve.champ.aucun)
            End If


            Dim largeur_page As Integer = TrombinoCommun.Cl_Fonctions.get_nombre_pixels(TrombinoCommun.Cl_Commun.largeur_page_A4_mm)


            Dim hauteur_page As Integer = TrombinoCommun.Cl_Fonctions.get_nombre_pixels(TrombinoCommun.Cl_Commun.hauteur_page_A4_mm)


            'Taille des cellules
            Dim haut_cel_photo As Integer = 200
            Dim larg_cel_bordure As Integer = 160

            For Each Eleve In LstEleves
                str_code_xml = str_code_xml & "<page>"

                str_code_xml = str_code_xml & "<table>"

                str_code_xml = str_code_xml & "<tr height=""" & haut_cel_photo & """>"

                str_code_xml = str_code_xml &
                    "<td width=""" & larg_cel_bordure & """></td>"

                str_code_xml = str_code_xml &
                    "<td width=""" & (largeur_page - larg_cel_bordure - larg_cel_bordure) & """ halign=""center"">"

                str_code_xml = str_code_xml &
                    "<font size=""18"" font-style=""bold"">" & Eleve.nom & " " & Eleve.prenom & "</font>"


                str_code_xml = str_code_xml &
                    "<font size=""12"" font-style=""bold"">Classe : " & Eleve.classe & "</font>"

                str_code_xml = str_code_xml &
                    "</td>"

                str_code_xml = str_code_xml &
                    "<td width=""" & larg_cel_bordure & """ halign=""right"">"

                Dim str_path_pic As String


                If est_qualite_normale = True Then
                    str_path_pic = Eleve.get_chemin_photo(TrombinoCommun.Cl_Commun.TypePhoto.Normal, Cl_Commun.index_photo_en_cours)
                Else
                    str_path_pic = Eleve.get_chemin_photo(TrombinoCommun.Cl_Commun.TypePhoto.Reduit, Cl_Commun.index_photo_en_cours)
                End If

                If File.Exists(str_path_pic) Then

                    Dim image As New Bitmap(New MemoryStream(File.ReadAllBytes(str_path_pic)))

                    Dim strhauteur As String = ""
                    Dim strlargeur As String = ""
                    Dim hauteur_initiale As Integer = image.Height
                    Dim largeur_initiale As Integer = image.Width

                    Dim largeur_redim As Integer
                    Dim hauteur_redim As Integer

                    largeur_redim = larg_cel_bordure
                    hauteur_redim = haut_cel_photo

                    If largeur_initiale > larg_cel_bordure Or hauteur_initiale > haut_cel_photo Then

                        If haut_cel_photo < hauteur_initiale * (larg_cel_bordure / largeur_initiale) Then
                            'ON FIXE LA HAUTEUR
                            hauteur_redim = haut_cel_photo
                            largeur_redim = largeur_initiale * hauteur_redim / hauteur_initiale
                        ElseIf larg_cel_bordure < largeur_initiale * (haut_cel_photo / hauteur_initiale) Then
                            'ON FIXE LA LARGEUR
                            largeur_redim = larg_cel_bordure
                            hauteur_redim = hauteur_initiale * largeur_redim / largeur_initiale
                        Else
                            If (larg_cel_bordure / largeur_initiale > haut_cel_photo / hauteur_initiale) Then
                                'LARGEUR
                                hauteur_redim = haut_cel_photo
                                largeur_redim = largeur_initiale * hauteur_redim / hauteur_initiale
                            Else
                                'HAUTEUR
                                largeur_redim = larg_cel_bordure
                                hauteur_redim = hauteur_initiale * largeur_redim / largeur_initiale
                            End If
                        End If

                        strhauteur = "height=""" & hauteur_redim & """"
                        strlargeur = "width=""" & largeur_redim & """"

                    End If

                    str_code_xml = str_code_xml &
                    "<img " & strhauteur & " " & strlargeur & " src=""" & str_path_pic & """/>"

                End If


                str_code_xml = str_code_xml &
                    "</td>"

                str_code_xml = str_code_xml &
                    "</tr>"

                str_code_xml = str_code_xml &
                    "<tr height=""" & (hauteur_page - haut_cel_photo) & """>"

                str_code_xml = str_code_xml &
                    "<td width=""" & largeur_page & """>"

                'INFOS PERSO---------------------------------------

                str_code_xml = str_code_xml &
                    "<font size=""10"" font-style=""bold"">" & TrombinoCommun.Cl_Commun.langue.get_texte("infoPerso") & "</font>"

                str_code_xml = str_code_xml &
                    "<font font-color=""white"">.</font>"

                str_code_xml = str_code_xml &
                    "<font size=""10"">" & TrombinoCommun.Cl_Commun.langue.get_texte("dateNaissanceLibelle") & " : " &
                        Eleve.date_naissance & "</font>"

                str_code_xml = str_code_xml &
                    "<font size=""10"">" & TrombinoCommun.Cl_Commun.langue.get_texte("lieuNaissanceLibelle") & " : " &
                        Eleve.lieu_naissance & "</font>"

                str_code_xml = str_code_xml &
                    "<font size=""10"">" & TrombinoCommun.Cl_Commun.langue.get_texte("sexeLibelle") & " : " &
                        IIf(Eleve.sexe_garcon = True, TrombinoCommun.Cl_Commun.langue.get_texte("sexeGarconLibelleCourt"),
                        TrombinoCommun.Cl_Commun.langue.get_texte("sexeFilleLibelleCourt")) & "</font>"

                'INFOS SCOLAIRE---------------------------------------

                str_code_xml = str_code_xml &
                    "<font font-color=""white"">.</font>"

                str_code_xml = str_code_xml &
                    "<font font-color=""white"">.</font>"

                str_code_xml = str_code_xml &
                    "<font size=""10"" font-style=""bold"">" & TrombinoCommun.Cl_Commun.langue.get_texte("infoScolaire") & "</font>"

                str_code_xml = str_code_xml &
                    "<font font-color=""white"">.</font>"

                str_code_xml = str_code_xml &
                    "<font size=""10"">" & TrombinoCommun.Cl_Commun.langue.get_texte("numeroLibelleEtablissement") & " : " &
                        Eleve.numero & "</font>"

                str_code_xml = str_code_xml &
                    "<font size=""10"">" & TrombinoCommun.Cl_Commun.langue.get_texte("numeroINELibelle") & " : " &
                        Eleve.numero_ine & "</font>"

                str_code_xml = str_code_xml &
                    "<font size=""10"">" & TrombinoCommun.Cl_Commun.langue.get_texte("langue1Libelle") & " : " &
                        Eleve.langue1 & "</font>"

                str_code_xml = str_code_xml &
                    "<font size=""10"">" & TrombinoCommun.Cl_Commun.langue.get_texte("langue2Libelle") & " : " &
                        Eleve.langue2 & "</font>"

                str_code_xml = str_code_xml &
                    "<font size=""10"">" & TrombinoCommun.Cl_Commun.langue.get_texte("regimeLibelle") & " : " &
                        Eleve.regime & "</font>"

                str_code_xml = str_code_xml &
                    "<font size=""10"">" &
                        IIf(Eleve.redouble = True, TrombinoCommun.Cl_Commun.langue.get_texte("redoubleLibelle"), "") & "</font>"

                str_code_xml = str_code_xml &
                    "<font font-color=""white"">.</font>"

                str_code_xml = str_code_xml &
                    "<font size=""10"">" & TrombinoCommun.Cl_Commun.langue.get_texte("formationOrigineLibelle") & " : " &
                        Eleve.formation_origine & "</font>"

                str_code_xml = str_code_xml &
                    "<font size=""10"">" & TrombinoCommun.Cl_Commun.langue.get_texte("etablissementOrigineLibelle") & " : " &
                        Eleve.etablissement_origine & "</font>"

                str_code_xml = str_code_xml &
                    "<font size=""10"">" & TrombinoCommun.Cl_Commun.langue.get_texte("villeOrigineLibelle") & " : " &
                        Eleve.ville_origine & "</font>"

                'INFOS REPRESENTANT LEGAL---------------------------------------

                str_code_xml = str_code_xml &
                    "<font font-color=""white"">.</font>"

                str_code_xml = str_code_xml &
                    "<font font-color=""white"">.</font>"

                str_code_xml = str_code_xml &
                    "<font size=""10"" font-style=""bold"">" & TrombinoCommun.Cl_Commun.langue.get_texte("infoRepresentantLegal") & "</font>"

                str_code_xml = str_code_xml &
                    "<font font-color=""white"">.</font>"

                str_code_xml = str_code_xml &
                    "<font size=""10"">" & TrombinoCommun.Cl_Commun.langue.get_texte("nomLibelle") & " : " &
                        Eleve.nom_responsable_legal & "</font>"

                str_code_xml = str_code_xml &
                    "<font size=""10"">" & TrombinoCommun.Cl_Commun.langue.get_texte("prenomLibelle") & " : " &
                        Eleve.prenom_responsable_legal & "</font>"

                str_code_xml = str_code_xml &
                    "<font size=""10"">" & TrombinoCommun.Cl_Commun.langue.get_texte("adresse1RLLibelle2") & " :</font>"

                str_code_xml = str_code_xml &
                    "<font size=""10"">     " & Eleve.adresse1_responsable_legal & "</font>"

                str_code_xml = str_code_xml &
                    "<font size=""10"">     " & Eleve.adresse2_responsable_legal & "</font>"

                str_code_xml = str_code_xml &
                    "<font size=""10"">     " &
                        Eleve.code_postal_responsable_legal & " " &
                        Eleve.ville_responsable_legal & "</font>"

                str_code_xml = str_code_xml &
                    "<font font-color=""white"">.</font>"

                str_code_xml = str_code_xml &
                    "<font size=""10"">" & TrombinoCommun.Cl_Commun.langue.get_texte("telDomicileRLLibelle2") & " : " &
                        Eleve.tel_domicile_responsable_legal & "</font>"

                str_code_xml = str_code_xml &
                    "<font size=""10"">" & TrombinoCommun.Cl_Commun.langue.get_texte("telPortableRLLibelle2") & " : " &
                        Eleve.tel_portable_responsable_legal & "</font>"

                str_code_xml = str_code_xml &
                    "<font size=""10"">" & TrombinoCommun.Cl_Commun.langue.get_texte("telTravailRLLibelle2") & " : " &
                        Eleve.tel_travail_responsable_legal & "</font>"

                str_code_xml = str_code_xml &
                    "<font font-color=""white"">.</font>"

                str_code_xml = str_code_xml &
                    "<font size=""10"">" & TrombinoCommun.Cl_Commun.langue.get_texte("CSPRLLibelle2") & " : " &
                        Eleve.csp_responsable_legal & "</font>"


                str_code_xml = str_code_xml &
                    "</td>"

                str_code_xml = str_code_xml &
                    "</tr>"

                str_code_xml = str_code_xml &
                    "</table>"

                str_code_xml = str_code_xml & str_entete_etablissement

                If TrombinoCommun.Cl_Commun.infos_application.est_demo = True Then

                    'On n'a pas besoin de la licence pour cette fonction
                    If File.Exists(Cl_Commun.nom_image_pour_listes) = False Then
                        TrombinoCommun.Cl_Fonctions.affiche_erreur(TrombinoCommun.Cl_Commun.langue.get_texte("impossibleAfficherListe") & " " & Cl_Commun.nom_image_pour_listes & " " & TrombinoCommun.Cl_Commun.langue.get_texte("estNecessaire") & " " & TrombinoCommun.Cl_Commun.infos_application.titre_application & ".", "", "afficher_liste_individuelle_thread", Me.Name, True)
                        Exit Sub
                    End If


                    str_code_xml = str_code_xml &
                                "<img height=""" & hauteur_page & """ width=""" & largeur_page & """ src=""" & Cl_Commun.nom_image_pour_listes & """/>"

                End If

                str_code_xml = str_code_xml & "</page>"

            Next

            str_code_xml = str_code_xml & "</document>"


            Dim rpt As New TrombinoCommun.XMLReport(str_code_xml, False)


        Catch ex As Exception
            TrombinoCommun.Cl_Fonctions.affiche_erreur(TrombinoCommun.Cl_Commun.langue.get_texte("erreurAffichageListeIndividuelleInfo"), ex.Message, "afficher_liste_individuelle_informations_thread", Me.Name, True)
        End Try

    End Sub
#End Region

#End Region

#End Region

End Class
