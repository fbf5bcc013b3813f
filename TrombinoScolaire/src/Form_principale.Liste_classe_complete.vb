Imports System.IO

Imports System.Runtime.InteropServices

Imports OleDb

Partial Public Class Form_principale
    Inherits TrombinoCommun.Form_principale

#Region "Listes de classes"

    ''' <summary>
    ''' Affiche la liste de classe complète d'une classe 
    ''' </summary>
    ''' <param name="noms_classes">Noms des classes à imprimer.</param>
    ''' <param name="nom_option">Nom de l'option dont il faut imprimer les élèves.</param>
    ''' <param name="est_option_niveau">Est-ce que l'option porte le nom du niveau ou bien comprend 2 niveaux?</param>
    ''' <param name="est_qualite_normale">Est-ce que la qualité est normale ou bien verysmall?</param>
    Private Sub afficher_liste_classe_complete(ByVal noms_classes As List(Of String), _
                                               ByVal nom_option As String, _
                                               ByVal est_option_niveau As Boolean, _
                                               ByVal est_qualite_normale As Boolean)

        Try

            Dim code_xml As String = "<document>"
            Dim libelle_classe As String = ""

            Dim nb_pixels_largeur As Integer = TrombinoCommun.Cl_Fonctions.get_nombre_pixels(TrombinoCommun.Cl_Commun.largeur_page_A4_mm)
            Dim nb_pixels_hauteur As Integer = TrombinoCommun.Cl_Fonctions.get_nombre_pixels(TrombinoCommun.Cl_Commun.hauteur_page_A4_mm)

            Dim nb_colonnes As Integer = 2
            Dim nb_lignes As Integer = 9

            Dim hauteur_titre As Integer = 40 + Cl_Commun.taille_polices_listes
            Dim hauteur_pied_page As Integer = 25 + Cl_Commun.taille_polices_listes

            If Cl_Commun.impression_paysage Then
                nb_pixels_largeur = TrombinoCommun.Cl_Fonctions.get_nombre_pixels(TrombinoCommun.Cl_Commun.hauteur_page_A4_mm)
                nb_pixels_hauteur = TrombinoCommun.Cl_Fonctions.get_nombre_pixels(TrombinoCommun.Cl_Commun.largeur_page_A4_mm)
                nb_colonnes = 3
            End If

            Dim num_page_en_cours As Integer = 0
            Dim num_eleve_page As Integer = 0
            Dim num_colonne_en_cours As Integer = 0
            Dim num_eleve_en_cours As Integer = 0

            Dim largeur_cellule As Integer = nb_pixels_largeur / nb_colonnes
            Dim hauteur_cellule As Integer = (nb_pixels_hauteur - hauteur_titre - hauteur_pied_page) / nb_lignes
            Dim largeur_photo As Integer = 75
            Dim hauteur_photo As Integer = hauteur_cellule - 4

            Dim largeur_infos_eleve As Integer = nb_pixels_largeur / nb_colonnes - largeur_photo
            Dim hauteur_moitie_1 As Integer = 17

            Dim chaine_sql As String = "SELECT * FROM infos_etablissement;"

            Dim resultat As OleDb.OleDbDataReader
            resultat = TrombinoCommun.Cl_Fonctions.ExecuterSQLRetour(TrombinoCommun.Cl_Commun.base_eleve, chaine_sql, False)

            Dim entete_etablissement As String = ""

            If resultat.Read() Then

                entete_etablissement = "<table width="""
                entete_etablissement &= nb_pixels_largeur & """ height=""" & hauteur_pied_page & """ halign=""center"" valign=""bottom"">"
                entete_etablissement &= "<tr><td>"
                entete_etablissement &= "<font family=""" & Cl_Commun.police_listes & """ size=""" & TrombinoCommun.Cl_Fonctions.get_taille_police(8, Cl_Commun.taille_polices_listes) & """>" & IIf(resultat("libelle").Equals(System.DBNull.Value), "", resultat("libelle").ToString()) & " - " & IIf(resultat("ville").Equals(System.DBNull.Value), "", resultat("ville").ToString()) & "</font>"
                entete_etablissement &= "<font family=""" & Cl_Commun.police_listes & """ size=""" & TrombinoCommun.Cl_Fonctions.get_taille_police(8, Cl_Commun.taille_polices_listes) & """>" & TrombinoCommun.Cl_Commun.langue.get_texte("anneeScolaire") & " " & IIf(resultat("annee_scolaire").Equals(System.DBNull.Value), "", resultat("annee_scolaire").ToString()) & "</font>"
                entete_etablissement &= "</td></tr></table>"

            End If

            resultat.Close()

            chaine_sql = "SELECT laclasse as classe FROM (SELECT DISTINCT classe as laclasse FROM eleves) ORDER BY laclasse;"

            If noms_classes.Count > 0 Then
                chaine_sql = "SELECT laclasse as classe FROM (SELECT DISTINCT classe as laclasse" & _
                        " FROM eleves WHERE classe IN ("
                For i As Integer = 0 To noms_classes.Count - 1
                    chaine_sql &= IIf(i <> 0, ",", String.Empty) & "'" & noms_classes(i).Replace("'", "''") & "'"
                Next

                chaine_sql &= ")) ORDER BY laclasse;"
            ElseIf nom_option <> "" Then

                If est_option_niveau Then

                    chaine_sql = _
                    "SELECT DISTINCT uneoption, debut_classe, uneoption & ' (' & debut_classe & ')' as classe" & _
                        " FROM (SELECT option1 as uneoption, left(classe, 1) as debut_classe FROM eleves" & _
                        " WHERE trim(option1) = '" & nom_option.Replace("'", "''") & "'" & _
                        " UNION SELECT option2, left(classe, 1) as debut_classe FROM eleves" & _
                        " WHERE trim(option2) = '" & nom_option.Replace("'", "''") & "')" & _
                        " ORDER BY uneoption & ' (' & debut_classe & ')';"


                Else

                    chaine_sql = _
                    "SELECT DISTINCT uneoption, '' as debut_classe, uneoption as classe FROM (SELECT option1 as uneoption" & _
                        " FROM eleves" & _
                        " WHERE trim(option1) = '" & nom_option.Replace("'", "''") & "'" & _
                        " UNION SELECT option2 FROM eleves" & _
                        " WHERE trim(option2) = '" & nom_option.Replace("'", "''") & "')" & _
                        " ORDER BY uneoption;"

                End If

            End If

            resultat = TrombinoCommun.Cl_Fonctions.ExecuterSQLRetour(TrombinoCommun.Cl_Commun.base_eleve, chaine_sql, False)

            Dim eleves_classe As TrombinoCommun.Cl_Eleves
            Dim eleve As TrombinoCommun.Cl_Eleve

            Dim chemin_photo As String
            Dim image As System.Drawing.Bitmap

            Dim parametres_image_height As String
            Dim parametres_image_width As String

            Dim hauteur_redim As Integer
            Dim largeur_redim As Integer
            Dim hauteur_reelle_image As Integer
            Dim largeur_reelle_image As Integer

            While resultat.Read()

                num_page_en_cours = num_page_en_cours + 1

                'On commence une nouvelle page
                code_xml &= "<page>"
                'On ajoute le titre
                code_xml &= "<table halign=""center"" valign=""top"">"
                code_xml &= "<tr height=""" & hauteur_titre & """><td width=""" & nb_pixels_largeur & """ valign=""top"" halign=""center""><font font-style=""italic"" family=""" & Cl_Commun.police_listes & _
                    """ size=""" & TrombinoCommun.Cl_Fonctions.get_taille_police(14, Cl_Commun.taille_polices_listes) & _
                    """>" & libelle_classe & IIf(resultat("classe").Equals(System.DBNull.Value), "", resultat("classe").ToString()) & "</font>"
                code_xml &= "</td></tr>"

                'On donne la liste des classes via la table eleves
                eleves_classe = New TrombinoCommun.Cl_Eleves
                eleve = New TrombinoCommun.Cl_Eleve

                If Not String.IsNullOrEmpty(nom_option) Then
                    eleves_classe.ChargerElevesOption(resultat("uneoption").ToString(), _
                                                      resultat("debut_classe").ToString(), _
                                                      Cl_Commun.base_eleve, _
                                                      TrombinoCommun.Cl_Eleve.champ.aucun, _
                                                      TrombinoCommun.Cl_Eleve.champ.aucun, _
                                                      TrombinoCommun.Cl_Eleve.champ.aucun, _
                                                      TrombinoCommun.Cl_Eleve.champ.aucun)
                Else 'Pas option
                    eleves_classe.ChargerElevesClasse(resultat("classe").ToString, Cl_Commun.base_eleve, _
                                                      TrombinoCommun.Cl_Eleve.champ.aucun, _
                                                      TrombinoCommun.Cl_Eleve.champ.aucun, _
                                                      TrombinoCommun.Cl_Eleve.champ.aucun, _
                                                      TrombinoCommun.Cl_Eleve.champ.aucun)
                End If

                If opt_liste_classe_tri_numero.Checked Then
                    eleves_classe.Trier(TrombinoCommun.Cl_Eleve.champ.numero, TrombinoCommun.Cl_Eleve.champ.nom, TrombinoCommun.Cl_Eleve.champ.prenom, TrombinoCommun.Cl_Eleve.champ.aucun)
                Else
                    eleves_classe.Trier(TrombinoCommun.Cl_Eleve.champ.nom, TrombinoCommun.Cl_Eleve.champ.prenom, TrombinoCommun.Cl_Eleve.champ.numero, TrombinoCommun.Cl_Eleve.champ.aucun)
                End If

                Dim nombre_eleves_classe As Integer = eleves_classe.Count
                num_eleve_page = 0
                num_colonne_en_cours = 0
                num_eleve_en_cours = 0

                For Each eleve In eleves_classe

                    num_colonne_en_cours = num_colonne_en_cours + 1
                    num_eleve_en_cours = num_eleve_en_cours + 1

                    If num_colonne_en_cours = 1 Then

                        code_xml &= "<tr height=""" & hauteur_cellule & """>"
                        num_colonne_en_cours = 1
                    End If

                    num_eleve_page = num_eleve_page + 1

                    code_xml &= "<td halign=""left"" width=""" & largeur_cellule & """ border-width=""1"">"

                    'On va construire le contenu de la cellule
                    '2 cellules : 1 pour la photo, 1 pour les infos
                    code_xml &= "<table width=""100%"">"

                    'Première ligne
                    code_xml &= "<tr height=""" & hauteur_photo & """>"

                    'Photo
                    code_xml &= "<td halign=""center"" valign=""middle"" width=""" & largeur_photo & """>"

                    If est_qualite_normale Then
                        chemin_photo = eleve.get_chemin_photo(Cl_Commun.TypePhoto.Normal, _
                                                                 Cl_Commun.index_photo_en_cours)
                    Else
                        chemin_photo = eleve.get_chemin_photo(Cl_Commun.TypePhoto.Reduit, _
                                                                 Cl_Commun.index_photo_en_cours)
                    End If

                    If File.Exists(chemin_photo) Then

                        image = New System.Drawing.Bitmap(New MemoryStream(File.ReadAllBytes(chemin_photo)))

                        parametres_image_height = ""
                        parametres_image_width = ""

                        hauteur_reelle_image = image.Height
                        largeur_reelle_image = image.Width

                        largeur_redim = largeur_photo
                        hauteur_redim = hauteur_photo

                        If largeur_reelle_image > largeur_photo Or hauteur_reelle_image > hauteur_photo Then

                            If hauteur_photo < hauteur_reelle_image * (largeur_photo / largeur_reelle_image) Then

                                hauteur_redim = hauteur_photo
                                largeur_redim = (largeur_reelle_image * hauteur_redim) / hauteur_reelle_image
                            ElseIf largeur_photo < largeur_reelle_image * (hauteur_photo / hauteur_reelle_image) Then

                                largeur_redim = largeur_photo
                                hauteur_redim = (hauteur_reelle_image * largeur_redim) / largeur_reelle_image
                            ElseIf (largeur_photo / largeur_reelle_image > hauteur_photo / hauteur_reelle_image) Then

                                hauteur_redim = hauteur_photo
                                largeur_redim = (largeur_reelle_image * hauteur_redim) / hauteur_reelle_image
                            Else

                                largeur_redim = largeur_photo
                                hauteur_redim = (hauteur_reelle_image * largeur_redim) / largeur_reelle_image
                            End If

                            parametres_image_height = "height=""" & hauteur_redim & """"
                            parametres_image_width = "width=""" & largeur_redim & """"

                        End If

                        code_xml &= "<img " & parametres_image_height & " " & parametres_image_width & " src=""" & chemin_photo & """/>"

                    End If

                    code_xml &= "</td>"

                    'Infos
                    code_xml &= "<td halign=""left"" width=""" & largeur_infos_eleve & """>"

                    code_xml &= "<table width=""" & largeur_infos_eleve & """><tr height=""" & hauteur_moitie_1 & """>"
                    code_xml &= "<td halign=""left"" valign=""top"" width=""" & largeur_infos_eleve / 2 & """>"
                    code_xml &= "<font font-style=""bold"" family=""" & Cl_Commun.police_listes & """ size=""" & TrombinoCommun.Cl_Fonctions.get_taille_police(9, Cl_Commun.taille_polices_listes) & """>" & eleve.nom & " " & eleve.prenom & "</font></td>"
                    code_xml &= "<td halign=""right"" valign=""top"" width=""" & largeur_infos_eleve / 2 & """>"
                    code_xml &= "<font family=""" & Cl_Commun.police_listes & """ size=""" & TrombinoCommun.Cl_Fonctions.get_taille_police(7, Cl_Commun.taille_polices_listes) & """>" & eleve.regime & "</font>"
                    code_xml &= "<font family=""" & Cl_Commun.police_listes & """ size=""" & TrombinoCommun.Cl_Fonctions.get_taille_police(7, Cl_Commun.taille_polices_listes) & """>"
                    code_xml &= eleve.langue1
                    If eleve.langue2 <> "" Then
                        code_xml &= " - " & eleve.langue2
                    End If
                    code_xml &= "</font>"

                    If eleve.redouble Then

                        code_xml &= "<font family=""" & Cl_Commun.police_listes & """ size=""" & TrombinoCommun.Cl_Fonctions.get_taille_police(9, Cl_Commun.taille_polices_listes) & """ font-color=""white"">.</font>"
                        code_xml &= "<font family=""" & Cl_Commun.police_listes & """ size=""" & TrombinoCommun.Cl_Fonctions.get_taille_police(7, Cl_Commun.taille_polices_listes) & """ font-color=""white"">.</font>"
                        code_xml &= "<font family=""" & Cl_Commun.police_listes & """ size=""" & TrombinoCommun.Cl_Fonctions.get_taille_police(7, Cl_Commun.taille_polices_listes) & """>"
                        If nom_option <> "" Then
                            code_xml &= eleve.classe & " - "
                        End If
                        code_xml &= Cl_Commun.langue.get_texte("redoubleLibelle") & "</font>"

                    Else

                        If nom_option <> "" Then

                            code_xml &= "<font family=""" & Cl_Commun.police_listes & """ size=""" & TrombinoCommun.Cl_Fonctions.get_taille_police(9, Cl_Commun.taille_polices_listes) & """ font-color=""white"">.</font>"
                            code_xml &= "<font family=""" & Cl_Commun.police_listes & """ size=""" & TrombinoCommun.Cl_Fonctions.get_taille_police(7, Cl_Commun.taille_polices_listes) & """ font-color=""white"">.</font>"
                            code_xml &= "<font family=""" & Cl_Commun.police_listes & """ size=""" & TrombinoCommun.Cl_Fonctions.get_taille_police(7, Cl_Commun.taille_polices_listes) & """>" & _
                                eleve.classe & "</font>"

                        End If

                    End If

                    code_xml &= "</td><td></td></tr>"

                    'Date de naissance
                    code_xml &= "<tr height=""" & hauteur_photo - hauteur_moitie_1 - 10 & """>"
                    code_xml &= "<td halign=""left"" valign=""top"" width=""100%"">"
                    code_xml &= "<font family=""" & Cl_Commun.police_listes & """ size=""" & TrombinoCommun.Cl_Fonctions.get_taille_police(6, Cl_Commun.taille_polices_listes) & """> " & Cl_Commun.langue.get_texte("ne")

                    If eleve.sexe_garcon Then
                    Else
                        code_xml &= "e"
                    End If

                    code_xml &= " le " & eleve.date_naissance & " "
                    If eleve.sexe_garcon Then
                        code_xml &= "(" & Cl_Commun.langue.get_texte("sexeGarconLibelleCourt") & ")"
                    Else
                        code_xml &= "(" & Cl_Commun.langue.get_texte("sexeFilleLibelleCourt") & ")"
                    End If

                    If Not String.IsNullOrEmpty(eleve.lieu_naissance) Then
                        code_xml &= " à " & eleve.lieu_naissance
                    End If

                    code_xml &= "</font>"

                    If Not String.IsNullOrEmpty(eleve.formation_origine) Or Not String.IsNullOrEmpty(eleve.etablissement_origine) Or Not String.IsNullOrEmpty(eleve.ville_origine) Then
                        code_xml &= "<font family=""" & Cl_Commun.police_listes & """ size=""" & TrombinoCommun.Cl_Fonctions.get_taille_police(6, Cl_Commun.taille_polices_listes) & """> " & eleve.formation_origine & " - " & eleve.etablissement_origine & " - " & eleve.ville_origine & "</font>"
                    End If

                    If Not String.IsNullOrEmpty(eleve.nom_responsable_legal) Or Not String.IsNullOrEmpty(eleve.prenom_responsable_legal) Or Not String.IsNullOrEmpty(eleve.csp_responsable_legal) Then
                        code_xml &= "<font family=""" & Cl_Commun.police_listes & """ size=""" & TrombinoCommun.Cl_Fonctions.get_taille_police(7, Cl_Commun.taille_polices_listes) & """> " & eleve.nom_responsable_legal & " " & eleve.prenom_responsable_legal & " - " & eleve.csp_responsable_legal & "</font>"
                    End If

                    If Not String.IsNullOrEmpty(eleve.adresse1_responsable_legal) Then
                        code_xml &= "<font family=""" & Cl_Commun.police_listes & """ size=""" & TrombinoCommun.Cl_Fonctions.get_taille_police(7, Cl_Commun.taille_polices_listes) & """> " & eleve.adresse1_responsable_legal & "</font>"
                    End If

                    If eleve.adresse2_responsable_legal <> "" Then
                        code_xml &= "<font family=""" & Cl_Commun.police_listes & """ size=""" & TrombinoCommun.Cl_Fonctions.get_taille_police(7, Cl_Commun.taille_polices_listes) & """>" & eleve.adresse2_responsable_legal & "</font>"
                    End If

                    If Not String.IsNullOrEmpty(eleve.code_postal_responsable_legal) Or Not String.IsNullOrEmpty(eleve.ville_responsable_legal) Then
                        code_xml &= "<font family=""" & Cl_Commun.police_listes & """ size=""" & TrombinoCommun.Cl_Fonctions.get_taille_police(7, Cl_Commun.taille_polices_listes) & """> " & eleve.code_postal_responsable_legal & " - " & eleve.ville_responsable_legal & "</font>"
                    End If

                    code_xml &= "<font family=""" & Cl_Commun.police_listes & """ size=""" & TrombinoCommun.Cl_Fonctions.get_taille_police(7, Cl_Commun.taille_polices_listes) & """> "
                    If eleve.tel_domicile_responsable_legal <> "" Then
                        code_xml &= Cl_Commun.langue.get_texte("diminutifDomicile") & " " & eleve.tel_domicile_responsable_legal
                    End If

                    If eleve.tel_travail_responsable_legal <> "" Then
                        If Not code_xml.EndsWith("<font>") Then
                            code_xml &= " - "
                        End If

                        code_xml &= Cl_Commun.langue.get_texte("diminutifTravail") & " " & eleve.tel_travail_responsable_legal
                    End If

                    If eleve.tel_portable_responsable_legal <> "" Then
                        If Not code_xml.EndsWith("<font>") Then
                            code_xml &= " - "
                        End If

                        code_xml &= Cl_Commun.langue.get_texte("diminutifPortable") & " " & eleve.tel_portable_responsable_legal
                    End If

                    code_xml &= "</font></td></tr></table>"

                    code_xml &= "</td></tr></table></td>"


                    If num_eleve_page = nb_colonnes * nb_lignes And num_eleve_en_cours <> nombre_eleves_classe Then
                        num_eleve_page = 0
                        num_colonne_en_cours = 0

                        code_xml &= "</tr>"
                        code_xml &= "</table>"

                        code_xml &= entete_etablissement

                        If TrombinoCommun.Cl_Commun.infos_application.est_demo Then

                            If Not IO.File.Exists(Cl_Commun.nom_image_pour_listes) Then
                                TrombinoCommun.Cl_Fonctions.affiche_erreur(TrombinoCommun.Cl_Commun.langue.get_texte("impossibleAfficherListe") & " " & Cl_Commun.nom_image_pour_listes & " " & TrombinoCommun.Cl_Commun.langue.get_texte("estNecessaire") & " " & TrombinoCommun.Cl_Commun.infos_application.titre_application & ".", "", "afficher_liste_classe_complete", Me.Name, True)
                                Exit Sub
                            End If

                            code_xml &= "<img height=""" & nb_pixels_hauteur & """ width=""" & nb_pixels_largeur & """ src=""" & Cl_Commun.nom_image_pour_listes & """/>"

                        End If

                        code_xml &= "</page>"

                        num_page_en_cours = num_page_en_cours + 1
                        code_xml &= "<page>"

                        'Dans le cas démo, on ajoute l'image pour préserver la démo sur la liste
                        If TrombinoCommun.Cl_Commun.infos_application.est_demo Then

                            If Not IO.File.Exists(Cl_Commun.nom_image_pour_listes) Then
                                TrombinoCommun.Cl_Fonctions.affiche_erreur(TrombinoCommun.Cl_Commun.langue.get_texte("impossibleAfficherListe") & " " & Cl_Commun.nom_image_pour_listes & " " & TrombinoCommun.Cl_Commun.langue.get_texte("estNecessaire") & " " & TrombinoCommun.Cl_Commun.infos_application.titre_application & ".", "", "afficher_liste_classe_complete", Me.Name, True)
                                Exit Sub
                            End If

                            code_xml &= "<img height=""" & nb_pixels_hauteur & """ width=""" & nb_pixels_largeur & """ src=""" & Cl_Commun.nom_image_pour_listes & """/>"

                        End If

                        code_xml &= "<table halign=""center"" valign=""top"">"
                        code_xml &= "<tr height=""" & hauteur_titre & """><td width=""" & nb_pixels_largeur & """ valign=""top"" halign=""center""><font font-style=""italic"" family=""" & Cl_Commun.police_listes & _
                        """ size=""" & TrombinoCommun.Cl_Fonctions.get_taille_police(14, Cl_Commun.taille_polices_listes) & _
                        """>" & libelle_classe & IIf(resultat("classe").Equals(System.DBNull.Value), "", resultat("classe").ToString()) & "</font>"
                        code_xml &= "</td></tr>"

                    End If

                    'On commence une nouvelle ligne si nécessaire
                    If num_colonne_en_cours = nb_colonnes And num_eleve_en_cours <> nombre_eleves_classe Then

                        code_xml &= "</tr>"
                        num_colonne_en_cours = 0
                    End If

                Next

                'On ferme la table ouverte
                If Not code_xml.EndsWith("</page>") Then
                    code_xml &= "</tr>"

                    code_xml &= "</table>"

                    code_xml &= entete_etablissement

                    If TrombinoCommun.Cl_Commun.infos_application.est_demo Then

                        If Not IO.File.Exists(Cl_Commun.nom_image_pour_listes) Then
                            TrombinoCommun.Cl_Fonctions.affiche_erreur(TrombinoCommun.Cl_Commun.langue.get_texte("impossibleAfficherListe") & " " & Cl_Commun.nom_image_pour_listes & " " & TrombinoCommun.Cl_Commun.langue.get_texte("estNecessaire") & " " & TrombinoCommun.Cl_Commun.infos_application.titre_application & ".", "", "afficher_liste_classe_complete", Me.Name, True)
                            Exit Sub
                        End If

                        code_xml &= "<img height=""" & nb_pixels_hauteur & """ width=""" & nb_pixels_largeur & """ src=""" & Cl_Commun.nom_image_pour_listes & """/>"

                    End If

                    code_xml &= "</page>"

                End If

            End While

            resultat.Close()

            code_xml &= "</document>"

            Dim objEdition As New TrombinoCommun.XMLReport(code_xml, Cl_Commun.impression_paysage, 0, 0)

        Catch ex As Exception
            TrombinoCommun.Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurGenerationListeCompleteClasse"), ex.Message, "afficher_liste_classe_complete", Me.Name, True)
        End Try

    End Sub

#End Region

End Class
