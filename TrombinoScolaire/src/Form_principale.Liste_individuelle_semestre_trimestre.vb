Imports System.Drawing.Printing
Imports TrombinoCommun

Partial Public Class Form_principale
    Inherits TrombinoCommun.Form_principale

#Region "Méthodes privées"


    '---------------------------------------------------------
    ' Procédure : afficher_liste_individuelle_semestre_trimestre_thread
    ' Objet     : Réaliser la liste individuelle semestrielle/trimestrielle
    ' Paramètres: numeros_eleves : liste des élèves dont il faut faire la liste
    '             noms_classes : liste des classes dont il faut faire la liste
    '             est_qualite_normale : indique si la liste et faite avec des photos de bonne qualité
    '---------------------------------------------------------
    Private Sub afficher_liste_individuelle_semestre_trimestre_thread(ByVal numeros_eleves As List(Of String), ByVal noms_classes As List(Of String), ByVal est_qualite_normale As Boolean)
        Try
            Dim sql, code As String
            Dim lecteur As OleDb.OleDbDataReader
            Dim code_page_entete, texte_entete As String
            Dim hauteur_entete As Integer
            Dim eleves As Cl_Eleves
            Dim eleve As Cl_Eleve
            Dim hauteur_bandeau_nom, hauteur_bandeau_appreciations, hauteur_photo, largeur_photo As Integer
            Dim largeur_bandeau, largeur_titre, largeur_zone_photo, hauteur_orientation As Integer
            Dim code_hauteur_photo, code_largeur_photo As String
            Dim hauteur_photo_reelle, largeur_photo_reelle As Integer
            Dim chemin_photo_eleve As String
            Dim largeur_case_trimestre_semestre, largeur_colonne_libelles As Integer
            Dim hauteur_ligne_trimestre_semestre As Integer
            Dim hauteur_titre_libelles As Integer
            Dim largeur_titre_libelles As Integer
            Dim Rapport As XMLReport

            code = "<document>"

            code_page_entete = ""
            hauteur_entete = 25 + Cl_Commun.taille_polices_listes
            texte_entete = TrombinoCommun.Cl_Commun.langue.get_texte("listeElevesTri") & " "

            Cl_Commun.liste_ouverte_en_cours = True

            'Lecture des infos de l'établissement.
            sql = "select * from infos_etablissement;"

            lecteur = Cl_Fonctions.ExecuterSQLRetour(TrombinoCommun.Cl_Commun.base_eleve, sql, False)

            If lecteur.Read Then
                'Constitution du tableau de 2 lignes et 1 colonne : libellés établissement et année scolaire
                code_page_entete = "<table width=""100%"" height=""" & hauteur_entete & """ halign=""center"" valign=""bottom"">"
                'Ligne 1 : libellés établissement
                code_page_entete = code_page_entete & "<tr>"
                code_page_entete = code_page_entete & "<td>"
                code_page_entete = code_page_entete & "<font family=""" & Cl_Commun.police_listes & """ size=""" & Cl_Fonctions.get_taille_police(8, Cl_Commun.taille_polices_listes) & """>" & IIf(lecteur("libelle").Equals(DBNull.Value), "", lecteur("libelle").ToString()) & " - " & IIf(lecteur("ville").Equals(DBNull.Value), "", lecteur("ville").ToString()) & "</font>"
                code_page_entete = code_page_entete & "<font family=""" & Cl_Commun.police_listes & """ size=""" & Cl_Fonctions.get_taille_police(8, Cl_Commun.taille_polices_listes) & """>" & TrombinoCommun.Cl_Commun.langue.get_texte("anneeScolaire") & " " & IIf(lecteur("annee_scolaire").Equals(DBNull.Value), "", lecteur("annee_scolaire").ToString()) & "</font>"
                code_page_entete = code_page_entete & "</td></tr></table>"
            End If

            lecteur.Close()

            'Création de la collection d'élèves
            eleves = New Cl_Eleves
            eleve = New Cl_Eleve

            If opt_liste_individuelle_eleve.Checked Or opt_liste_individuelle_choix_eleves.Checked Then
                eleves.ChargerElevesNumeros(numeros_eleves, TrombinoCommun.Cl_Commun.base_eleve, Cl_Eleve.champ.aucun, Cl_Eleve.champ.aucun, Cl_Eleve.champ.aucun, Cl_Eleve.champ.aucun)
            Else
                eleves.ChargerElevesClasses(noms_classes, TrombinoCommun.Cl_Commun.base_eleve, Cl_Eleve.champ.aucun, Cl_Eleve.champ.aucun, Cl_Eleve.champ.aucun, Cl_Eleve.champ.aucun)
            End If

            'Tri de la collection d'élèves
            If opt_liste_individuelle_tri_numero.Checked = True Then
                eleves.Trier(Cl_Eleve.champ.numero, Cl_Eleve.champ.nom, Cl_Eleve.champ.prenom, Cl_Eleve.champ.classe)
            Else
                eleves.Trier(Cl_Eleve.champ.nom, Cl_Eleve.champ.prenom, Cl_Eleve.champ.classe, Cl_Eleve.champ.aucun)
            End If

            hauteur_bandeau_nom = 210
            hauteur_bandeau_appreciations = 800

            largeur_bandeau = 500

            largeur_titre = 100
            largeur_zone_photo = 140

            '--------------------------------------------------------------------------------------------------------------
            'CONSTITUTION DU RAPPORT
            '--------------------------------------------------------------------------------------------------------------
            For Each eleve In eleves
                code = code & "<page>"

                code = code & "<table>"


                '----------------------------------------------------------------------------
                'LIGNE 1 ----> PARTIE GAUCHE = CHAMP "Renseignements sur l'élève" / Partie droite : photo
                '----------------------------------------------------------------------------

                code = code & "<tr" & " height=""" & hauteur_bandeau_nom & """>"

                code = code & "<td" & " width=""" & largeur_bandeau & """>"

                code = code & "<font size=""13"" font-style=""italic"">" & eleve.classe & "</font>"
                code = code & "<font font-color=""white"">.</font>"
                code = code & "<font size=""14"" font-style=""bold"">" & eleve.nom & " " & eleve.prenom & "</font>"
                code = code & "<font font-color=""white"">.</font>"
                code = code & "<font>" & IIf(eleve.sexe_garcon, TrombinoCommun.Cl_Commun.langue.get_texte("sexeGarconLibelleCourt"), TrombinoCommun.Cl_Commun.langue.get_texte("sexeFilleLibelleCourt")) & " - " & eleve.date_naissance & " - " & eleve.lieu_naissance & "</font>"
                code = code & "<font>" & eleve.formation_origine & " - " & eleve.etablissement_origine & "</font>"
                code = code & "<font>" & eleve.nom_responsable_legal & " " & eleve.prenom_responsable_legal & " - " & eleve.csp_responsable_legal & "</font>"
                code = code & "<font>" & eleve.adresse1_responsable_legal & "</font>"
                If eleve.adresse2_responsable_legal <> "" Then
                    code = code & "<font>" & eleve.adresse2_responsable_legal & "</font>"
                End If
                code = code & "<font>" & eleve.code_postal_responsable_legal & " " & eleve.ville_responsable_legal & "</font>"
                code = code & "<font>"
                If eleve.tel_domicile_responsable_legal <> "" Then
                    code = code & TrombinoCommun.Cl_Commun.langue.get_texte("diminutifDomicile") & " " & eleve.tel_domicile_responsable_legal
                End If
                If eleve.tel_travail_responsable_legal <> "" Then
                    If Not code.EndsWith("<font>") Then
                        code = code & " - "
                    End If
                    code = code & TrombinoCommun.Cl_Commun.langue.get_texte("diminutifTravail") & " " & eleve.tel_travail_responsable_legal
                End If
                If eleve.tel_portable_responsable_legal <> "" Then
                    If Not code.EndsWith("<font>") Then
                        code = code & " - "
                    End If
                    code = code & TrombinoCommun.Cl_Commun.langue.get_texte("diminutifPortable") & " " & eleve.tel_portable_responsable_legal
                End If
                code = code & "</font>"
                code = code & "<font font-color=""white"">.</font>"
                code = code & "<font>" & eleve.regime
                If eleve.redouble Then
                    code = code & " - " & TrombinoCommun.Cl_Commun.langue.get_texte("redoubleLibelle")
                End If
                code = code & "</font>"
                code = code & "<font>" & eleve.langue1
                If eleve.langue2 <> "" Then
                    code = code & " - " & eleve.langue2
                End If
                code = code & "</font>"


                code = code & "</td>"

                code = code & "<td>"
                If est_qualite_normale Then
                    chemin_photo_eleve = eleve.get_chemin_photo(TrombinoCommun.Cl_Commun.TypePhoto.Normal, Cl_Commun.index_photo_en_cours)
                Else
                    chemin_photo_eleve = eleve.get_chemin_photo(TrombinoCommun.Cl_Commun.TypePhoto.Reduit, Cl_Commun.index_photo_en_cours)
                End If
                If IO.File.Exists(chemin_photo_eleve) Then
                    'Traitement des photos
                    Dim photo As Bitmap = New Bitmap(New IO.MemoryStream(IO.File.ReadAllBytes(chemin_photo_eleve)))
                    code_hauteur_photo = ""
                    code_largeur_photo = ""

                    hauteur_photo_reelle = photo.Height
                    largeur_photo_reelle = photo.Width

                    largeur_photo = largeur_zone_photo
                    hauteur_photo = hauteur_bandeau_nom

                    'Si la largeur ou la hauteur de la photo dépasse
                    If (largeur_photo_reelle > largeur_zone_photo) Or (hauteur_photo_reelle > hauteur_bandeau_nom) Then
                        If hauteur_bandeau_nom < hauteur_photo_reelle * (largeur_zone_photo / largeur_photo_reelle) Then
                            hauteur_photo = hauteur_bandeau_nom
                            largeur_photo = CInt((largeur_photo_reelle * hauteur_photo) / hauteur_photo_reelle)
                        ElseIf (largeur_zone_photo < largeur_photo_reelle * (hauteur_bandeau_nom / hauteur_photo_reelle)) Then
                            largeur_photo = largeur_zone_photo
                            hauteur_photo = CInt((hauteur_photo_reelle * largeur_photo) / largeur_photo_reelle)
                        Else
                            If (largeur_zone_photo / largeur_photo_reelle) > (hauteur_bandeau_nom / hauteur_photo_reelle) Then
                                hauteur_photo = hauteur_bandeau_nom
                                largeur_photo = CInt((largeur_photo_reelle * hauteur_photo) / hauteur_photo_reelle)
                            Else
                                largeur_photo = largeur_zone_photo
                                hauteur_photo = CInt((hauteur_photo_reelle * largeur_photo) / largeur_photo_reelle)
                            End If
                        End If
                        code_hauteur_photo = "height=""" & hauteur_photo & """"
                        code_largeur_photo = "width=""" & largeur_photo & """"
                    End If

                    code = code & "<img " & code_hauteur_photo & " " & code_largeur_photo & " src=""" & chemin_photo_eleve & """/>"
                End If
                code = code & "</td></tr>"

                '----------------------------------------------------------------------------
                'LIGNE 2
                '----------------------------------------------------------------------------

                '2 méthodes différentes ---> liste semestrielle ou liste trimestrielle
                code = code & "<tr height=""" & hauteur_bandeau_appreciations & """><td>"

                largeur_titre_libelles = largeur_bandeau + largeur_titre + largeur_zone_photo

                largeur_colonne_libelles = 32
                hauteur_titre_libelles = 29
                hauteur_orientation = 90

                'Calcul des tailles de cellule
                largeur_case_trimestre_semestre = CInt((largeur_titre_libelles - largeur_colonne_libelles) / 3)
                largeur_colonne_libelles = largeur_titre_libelles - (largeur_case_trimestre_semestre * 3)

                If opt_liste_individuelle_semestrielle.Checked Then

                    hauteur_ligne_trimestre_semestre = CInt((hauteur_bandeau_appreciations - (hauteur_titre_libelles + hauteur_orientation)) / 2)

                    '------------------------------------
                    'ENTETE DU TABLEAU
                    '------------------------------------
                    code = code & "<tr height=""" & hauteur_titre_libelles & """>"

                    'Colonne libellés
                    code = code & "<td halign=""center"" width=""" & largeur_colonne_libelles & """></td>"
                    code = code & "<td halign=""center"" width=""" & largeur_case_trimestre_semestre & """ border-width=""1"">"
                    code = code & "<font font-style=""bold"">" & TrombinoCommun.Cl_Commun.langue.get_texte("renseignementsEleve") & "</font>"
                    code = code & "<font size=""6"">" & TrombinoCommun.Cl_Commun.langue.get_texte("absencesSanctionsDispenseSituation") & "</font>"
                    code = code & "</td>"
                    code = code & "<td valign=""middle"" halign=""center"" width=""" & largeur_case_trimestre_semestre & """ border-width=""1"">"
                    code = code & "<font font-style=""bold"">" & TrombinoCommun.Cl_Commun.langue.get_texte("appreciationConseilClasse") & "</font>"
                    code = code & "</td>"
                    code = code & "<td valign=""middle"" halign=""center"" width=""" & largeur_case_trimestre_semestre & """ border-width=""1"">"
                    code = code & "<font font-style=""bold"">" & TrombinoCommun.Cl_Commun.langue.get_texte("suivi") & "</font>"
                    code = code & "</td></tr>"

                    '------------------------------------
                    '1er SEMESTRE
                    '------------------------------------
                    code = code & "<tr height=""" & hauteur_ligne_trimestre_semestre - 20 & """>"

                    'Colonne libellés
                    code = code & "<td halign=""center"" valign=""middle"" width=""" & largeur_colonne_libelles & """ border-width=""1"">"
                    'Insertion de la photo du 1er sem.
                    If IO.File.Exists(Application.StartupPath & TrombinoCommun.Cl_Commun.repertoire_images & "premier_semestre" & TrombinoCommun.Cl_Commun.extension_images) Then
                        code = code & "<img src=""" & Application.StartupPath & TrombinoCommun.Cl_Commun.repertoire_images & "premier_semestre" & TrombinoCommun.Cl_Commun.extension_images & """/>"
                    End If
                    code = code & "</td>"

                    code = code & "<td width=""" & largeur_case_trimestre_semestre & """ border-width=""1"" valign=""middle""></td>"
                    code = code & "<td width=""" & largeur_case_trimestre_semestre & """ border-width=""1""></td>"
                    code = code & "<td width=""" & largeur_case_trimestre_semestre & """ border-width=""1""></td>"
                    code = code & "</tr>"

                    '------------------------------------
                    '2ND SEMESTRE
                    '------------------------------------
                    code = code & "<tr height=""" & hauteur_ligne_trimestre_semestre - 20 & """>"

                    'Colonne libellés
                    code = code & "<td halign=""center"" valign=""middle"" width=""" & largeur_colonne_libelles & """ border-width=""1"">"
                    'Insertion de la photo du 2e sem.
                    If IO.File.Exists(Application.StartupPath & TrombinoCommun.Cl_Commun.repertoire_images & "deuxieme_semestre" & TrombinoCommun.Cl_Commun.extension_images) Then
                        code = code & "<img src=""" & Application.StartupPath & TrombinoCommun.Cl_Commun.repertoire_images & "deuxieme_semestre" & TrombinoCommun.Cl_Commun.extension_images & """/>"
                    End If
                    code = code & "</td>"

                    code = code & "<td width=""" & largeur_case_trimestre_semestre & """ border-width=""1"" valign=""middle""></td>"
                    code = code & "<td width=""" & largeur_case_trimestre_semestre & """ border-width=""1""></td>"
                    code = code & "<td width=""" & largeur_case_trimestre_semestre & """ border-width=""1""></td>"
                    code = code & "</tr>"
                Else

                    hauteur_ligne_trimestre_semestre = CInt((hauteur_bandeau_appreciations - (hauteur_titre_libelles + hauteur_orientation)) / 3)

                    '------------------------------------
                    'ENTETE DU TABLEAU
                    '------------------------------------
                    code = code & "<tr height=""" & hauteur_titre_libelles & """>"

                    'Colonne libellés
                    code = code & "<td halign=""center"" width=""" & largeur_colonne_libelles & """></td>"
                    code = code & "<td halign=""center"" width=""" & largeur_case_trimestre_semestre & """ border-width=""1"">"
                    code = code & "<font font-style=""bold"">" & TrombinoCommun.Cl_Commun.langue.get_texte("renseignementsEleve") & "</font>"
                    code = code & "<font size=""6"">" & TrombinoCommun.Cl_Commun.langue.get_texte("absencesSanctionsDispenseSituation") & "</font>"
                    code = code & "</td>"
                    code = code & "<td valign=""middle"" halign=""center"" width=""" & largeur_case_trimestre_semestre & """ border-width=""1"">"
                    code = code & "<font font-style=""bold"">" & TrombinoCommun.Cl_Commun.langue.get_texte("appreciationConseilClasse") & "</font>"
                    code = code & "</td>"
                    code = code & "<td valign=""middle"" halign=""center"" width=""" & largeur_case_trimestre_semestre & """ border-width=""1"">"
                    code = code & "<font font-style=""bold"">" & TrombinoCommun.Cl_Commun.langue.get_texte("suivi") & "</font>"
                    code = code & "</td></tr>"

                    '------------------------------------
                    '1er TRIMESTRE
                    '------------------------------------
                    code = code & "<tr height=""" & hauteur_ligne_trimestre_semestre - 20 & """>"

                    'Colonne libellés
                    code = code & "<td halign=""center"" valign=""middle"" width=""" & largeur_colonne_libelles & """ border-width=""1"">"
                    'Insertion de la photo du 1er trim.
                    If IO.File.Exists(Application.StartupPath & TrombinoCommun.Cl_Commun.repertoire_images & "premier_trimestre" & TrombinoCommun.Cl_Commun.extension_images) Then
                        code = code & "<img src=""" & Application.StartupPath & TrombinoCommun.Cl_Commun.repertoire_images & "premier_trimestre" & TrombinoCommun.Cl_Commun.extension_images & """/>"
                    End If
                    code = code & "</td>"

                    code = code & "<td width=""" & largeur_case_trimestre_semestre & """ border-width=""1"" valign=""middle""></td>"
                    code = code & "<td width=""" & largeur_case_trimestre_semestre & """ border-width=""1""></td>"
                    code = code & "<td width=""" & largeur_case_trimestre_semestre & """ border-width=""1""></td>"
                    code = code & "</tr>"

                    '------------------------------------
                    '2EME TRIMESTRE
                    '------------------------------------
                    code = code & "<tr height=""" & hauteur_ligne_trimestre_semestre - 20 & """>"

                    'Colonne libellés
                    code = code & "<td halign=""center"" valign=""middle"" width=""" & largeur_colonne_libelles & """ border-width=""1"">"
                    'Insertion de la photo du 2e trim.
                    If IO.File.Exists(Application.StartupPath & TrombinoCommun.Cl_Commun.repertoire_images & "deuxieme_trimestre" & TrombinoCommun.Cl_Commun.extension_images) Then
                        code = code & "<img src=""" & Application.StartupPath & TrombinoCommun.Cl_Commun.repertoire_images & "deuxieme_trimestre" & TrombinoCommun.Cl_Commun.extension_images & """/>"
                    End If
                    code = code & "</td>"

                    code = code & "<td width=""" & largeur_case_trimestre_semestre & """ border-width=""1"" valign=""middle""></td>"
                    code = code & "<td width=""" & largeur_case_trimestre_semestre & """ border-width=""1""></td>"
                    code = code & "<td width=""" & largeur_case_trimestre_semestre & """ border-width=""1""></td>"
                    code = code & "</tr>"

                    '------------------------------------
                    '3EME TRIMESTRE
                    '------------------------------------
                    code = code & "<tr height=""" & hauteur_ligne_trimestre_semestre - 20 & """>"

                    'Colonne libellés
                    code = code & "<td halign=""center"" valign=""middle"" width=""" & largeur_colonne_libelles & """ border-width=""1"">"
                    'Insertion de la photo du 3e trim.
                    If IO.File.Exists(Application.StartupPath & TrombinoCommun.Cl_Commun.repertoire_images & "troisieme_trimestre" & TrombinoCommun.Cl_Commun.extension_images) Then
                        code = code & "<img src=""" & Application.StartupPath & TrombinoCommun.Cl_Commun.repertoire_images & "troisieme_trimestre" & TrombinoCommun.Cl_Commun.extension_images & """/>"
                    End If
                    code = code & "</td>"

                    code = code & "<td width=""" & largeur_case_trimestre_semestre & """ border-width=""1"" border-bottom-width=""1"" valign=""middle""></td>"
                    code = code & "<td width=""" & largeur_case_trimestre_semestre & """ border-width=""1"" border-bottom-width=""1""></td>"
                    code = code & "<td width=""" & largeur_case_trimestre_semestre & """ border-width=""1"" border-bottom-width=""1""></td>"
                    code = code & "</tr>"

                End If

                '----------------------------------------------------------------------------
                '    fin de ligne 2
                '----------------------------------------------------------------------------

                '----------------------------------------------------------------------------
                'LIGNE 3 : PROJET D ORIENTATION
                '----------------------------------------------------------------------------

                code = code & "<tr height=""" & hauteur_orientation & """ border-width=""1"">"

                code = code & "<td width=""" & largeur_titre_libelles & """>"
                code = code & "<font font-style=""bold""> " & TrombinoCommun.Cl_Commun.langue.get_texte("projetOrientation") & " :</font>"
                code = code & "</td></tr>"

                '----------------------------------------------------------------------------
                ' fin de ligne 3
                '----------------------------------------------------------------------------

                'Fermer le tableau
                code = code & "</td></tr></table>"

                code = code & code_page_entete

                If TrombinoCommun.Cl_Commun.infos_application.est_demo Then
                    If Not IO.File.Exists(Cl_Commun.nom_image_pour_listes) Then
                        Cl_Fonctions.affiche_erreur(TrombinoCommun.Cl_Commun.langue.get_texte("impossibleAfficherListe") & " " & Cl_Commun.nom_image_pour_listes & " " & TrombinoCommun.Cl_Commun.langue.get_texte("estNecessaire") & " " & TrombinoCommun.Cl_Commun.infos_application.titre_application & ".", "", "afficher_liste_individuelle_thread", Me.Name, True)
                        Exit Sub
                    Else
                        code = code & "<img height=""1100"" width=""650"" src=""" & Cl_Commun.nom_image_pour_listes & """/>"
                    End If
                End If

                code = code & "</page>"
            Next

            code = code & "</document>"

            Rapport = New XMLReport(code, False, 0, 0)


        Catch ex As Exception
            'Afficher l'erreur
            Cl_Fonctions.affiche_erreur(TrombinoCommun.Cl_Commun.langue.get_texte("erreurAffichageListeIndividuelle"), ex.Message, "afficher_liste_individuelle_semestre_trimestre_thread", Me.Name, True)
        End Try
    End Sub

#End Region

End Class
