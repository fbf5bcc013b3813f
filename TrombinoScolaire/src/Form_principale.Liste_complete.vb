Imports System.IO
Imports TrombinoCommun
Imports TrombinoCommun.Cl_Commun

Partial Public Class Form_principale
    Inherits TrombinoCommun.Form_principale

#Region "Declarations"

#End Region

#Region "Affichage de la liste complète"

    ''' <summary>
    ''' Affiche la liste completes des élèves (toutes les classes) de l'établissement
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub afficher_liste_complete_thread()
        Try
            'Déclarations
            Dim lecteur As OleDb.OleDbDataReader
            Dim sql, code_xml, entete_etablissement, bordure_bas As String

            'Initialisations
            code_xml = "<document>"
            entete_etablissement = ""
            Dim hauteur_titre As Integer = 40 + (Cl_Commun.taille_polices_listes * IIf(Cl_Commun.taille_polices_listes > 10, 2, 1))
            Dim hauteur_pied_page As Integer = 25 + Cl_Commun.taille_polices_listes
            Dim largeur_presentation As Integer = 600
            Dim largeur_numero As Integer = 100
            Dim largeur_nom As Integer = 140
            Dim largeur_prenom As Integer = 140
            Dim largeur_classe As Integer = 120
            Cl_Commun.liste_ouverte_en_cours = True

            'Partie 1 : afficher l'entete de la liste : nom(s) et classe de l'école
            sql = "SELECT * FROM infos_etablissement;"
            lecteur = Cl_Fonctions.ExecuterSQLRetour(base_eleve, sql, False)
            If (lecteur.Read) Then
                entete_etablissement = "<table width=""100%"" height=""" & CStr(hauteur_pied_page) & """ halign=""center"" valign=""bottom"">"
                entete_etablissement &= "<tr>"
                entete_etablissement &= "<td>"
                'Ligne 1
                entete_etablissement &= "<font family=""" & Cl_Commun.police_listes & """ size=""" & Cl_Fonctions.get_taille_police(8, Cl_Commun.taille_polices_listes) & """>" &
                    IIf(lecteur.Item("libelle").Equals(System.DBNull.Value), "", lecteur.Item("libelle").ToString) & " - " &
                    IIf(lecteur.Item("ville").Equals(System.DBNull.Value), "", lecteur.Item("ville").ToString) & "</font>"
                'Ligne 2
                entete_etablissement &= "<font family=""" & Cl_Commun.police_listes & """ size=""" & Cl_Fonctions.get_taille_police(8, Cl_Commun.taille_polices_listes) & """>" &
                    langue.get_texte("anneeScolaire") & " " & IIf(lecteur.Item("annee_scolaire").Equals(System.DBNull.Value), "", lecteur.Item("annee_scolaire").ToString) & "</font>"
                entete_etablissement &= "</td></tr></table>"
            End If
            lecteur.Close()

            'Définition du nombre de lignes par page et de la hauteur des lignes
            Dim compteur_eleves As Integer = 0
            Dim lignes_par_page As Integer = 63
            Dim hauteur_ligne As Integer = 15
            Dim num_page As Integer = 1
            Dim compteur_eleves_total As Integer = 0

            'Compter le nombre d'élèves dans l'établissement
            sql = "SELECT count(*) as nb_eleves FROM eleves;"
            lecteur = Cl_Fonctions.ExecuterSQLRetour(base_eleve, sql, False)
            If (lecteur.Read) Then
                compteur_eleves_total += Integer.Parse(lecteur.Item("nb_eleves").ToString)
            End If
            lecteur.Close()

            sql = "SELECT numero, numero_photo, nom, prenom, classe FROM eleves "
            Dim nom_liste As String
            If (opt_liste_complete_tri_numero.Checked) Then
                sql &= " ORDER BY trim(numero), nom, prenom, classe;"
                nom_liste = langue.get_texte("listeElevesTriParNumero")
            Else
                sql &= " ORDER BY nom, prenom, classe;"
                nom_liste = langue.get_texte("listeElevesTriAlpha")
            End If
            lecteur = Cl_Fonctions.ExecuterSQLRetour(base_eleve, sql, False)
            Do While (lecteur.Read)
                If (compteur_eleves Mod lignes_par_page = 0) Then
                    'Début et entete
                    code_xml &= "<page>"
                    code_xml &= "<table width=""" & largeur_presentation & """ halign=""center"" valign=""top"">"
                    'Entete
                    code_xml &= "<tr height=""" & hauteur_titre & """><td valign=""top"" halign=""center""><font font-style=""italic"" family=""" & Cl_Commun.police_listes & """ size=""" & Cl_Fonctions.get_taille_police(14, Cl_Commun.taille_polices_listes) & """>" & nom_liste & "</font>"

                    code_xml &= "<font family=""" & Cl_Commun.police_listes & """ size=""" & Cl_Fonctions.get_taille_police(8, Cl_Commun.taille_polices_listes) & """>page " & num_page & "/" & Math.Ceiling((compteur_eleves_total / lignes_par_page)) & "</font></td></tr>"
                    'Créer la ligne
                    code_xml &= "<tr>"
                    'Bordures gauche haut avec numero
                    code_xml &= "<td valign=""middle"" width=""" & largeur_numero & """ height=""20"" border-width=""1""><font font-style=""bold""> Numero</font></td>"
                    'Bordures gauche haut avec numero Photo
                    code_xml &= "<td valign=""middle"" width=""" & largeur_numero & """ height=""20"" border-width=""1""><font font-style=""bold""> Numero Photo</font></td>"
                    'Bordures du haut sans numero
                    code_xml &= "<td valign=""middle"" width=""" & largeur_nom & """ border-width=""1""><font font-style=""bold""> Nom</font></td>"
                    code_xml &= "<td valign=""middle"" width=""" & largeur_prenom & """ border-width=""1""><font font-style=""bold""> Prenom</font></td>"
                    code_xml &= "<td valign=""middle"" width=""" & largeur_classe & """ border-width=""1""><font font-style=""bold""> Classe</font></td>"
                    code_xml &= "</tr>"
                    num_page += 1
                End If

                'Partie 3 : afficher la liste des données
                code_xml &= "<tr>"

                If ((compteur_eleves = compteur_eleves_total - 1) Or ((compteur_eleves + 1) Mod lignes_par_page = 0)) Then
                    bordure_bas = "border-bottom-width=""1"""
                Else
                    bordure_bas = "border-bottom-width=""0"""
                End If
                'Columns
                'Numero
                code_xml &= "<td width=""" & largeur_numero & """ " & bordure_bas & " border-left-width=""1"" valign=""middle"" border-width=""0"" height=""" & hauteur_ligne & """>" &
                "<font family=""" & Cl_Commun.police_listes & """ size=""" & Cl_Fonctions.get_taille_police(8, Cl_Commun.taille_polices_listes) & """> " &
                IIf(lecteur.Item("numero").Equals(System.DBNull.Value), "", lecteur.Item("numero").ToString) & "</font></td>"
                'Numero photo
                code_xml &= "<td width=""" & largeur_numero & """ " & bordure_bas & " border-left-width=""1"" valign=""middle"" border-width=""0"">" &
                "<font family=""" & Cl_Commun.police_listes & """ size=""" & Cl_Fonctions.get_taille_police(8, Cl_Commun.taille_polices_listes) & """> " &
                IIf(lecteur.Item("numero_photo").Equals(System.DBNull.Value), "", lecteur.Item("numero_photo").ToString) & "</font></td>"
                'Nom
                code_xml &= "<td width=""" & largeur_nom & """ " & bordure_bas & " border-left-width=""1"" valign=""middle"" border-width=""0"">" &
                "<font family=""" & Cl_Commun.police_listes & """ size=""" & Cl_Fonctions.get_taille_police(8, Cl_Commun.taille_polices_listes) & """> " &
                lecteur.Item("nom").ToString & "</font></td>"
                'prenom
                code_xml &= "<td width=""" & largeur_prenom & """ " & bordure_bas & " border-left-width=""1"" valign=""middle"" border-width=""0"">" &
                "<font family=""" & Cl_Commun.police_listes & """ size=""" & Cl_Fonctions.get_taille_police(8, Cl_Commun.taille_polices_listes) & """> " &
                IIf(lecteur.Item("prenom").Equals(System.DBNull.Value), "", lecteur.Item("prenom").ToString) & "</font></td>"
                'Classe
                code_xml &= "<td width=""" & largeur_classe & """ " & bordure_bas & " border-left-width=""1"" border-right-width=""1"" valign=""middle"" border-width=""0"">" &
                "<font family=""" & Cl_Commun.police_listes & """ size=""" & Cl_Fonctions.get_taille_police(8, Cl_Commun.taille_polices_listes) & """> " &
                IIf(lecteur.Item("classe").Equals(System.DBNull.Value), "", lecteur.Item("classe").ToString) & "</font></td>"

                'Fin de la ligne
                code_xml &= "</tr>"

                If ((compteur_eleves + 1) Mod lignes_par_page = 0) Then
                    code_xml &= "</table>"
                    code_xml &= entete_etablissement
                    If (infos_application.est_demo) Then
                        If (Not File.Exists(Cl_Commun.nom_image_pour_listes)) Then
                            Cl_Fonctions.affiche_erreur(langue.get_texte("impossibleAfficherListe") & " " & Cl_Commun.nom_image_pour_listes & " " & langue.get_texte("estNecessaire") & " " & infos_application.titre_application & ".", "", "afficher_liste_complete_thread", Name, True)
                            Exit Try
                        Else
                            code_xml &= "<img height=""1100"" width=""650"" src=""" & Cl_Commun.nom_image_pour_listes & """/>"
                        End If
                    End If
                    code_xml &= "</page>"
                End If
                compteur_eleves += 1
            Loop
            lecteur.Close()

            If (Not code_xml.EndsWith("</page>")) Then
                code_xml &= "</table>"
                code_xml &= entete_etablissement
                If (infos_application.est_demo) Then
                    If (Not File.Exists(Cl_Commun.nom_image_pour_listes)) Then
                        Cl_Fonctions.affiche_erreur(langue.get_texte("impossibleAfficherListe") & " " & Cl_Commun.nom_image_pour_listes & " " & langue.get_texte("estNecessaire") & " " & infos_application.titre_application & ".", "", "afficher_liste_complete_thread", Name, True)
                        Exit Try
                    Else
                        code_xml &= "<img height=""1100"" width=""650"" src=""" & Cl_Commun.nom_image_pour_listes & """/>"
                    End If
                End If
                code_xml &= "</page>"
            End If
            'Fermer le code XML
            code_xml &= "</document>"

            'Afficher le report de l'école
            Dim report As New XMLReport(code_xml, False, 0, 0)

        Catch ex As Exception
            Cl_Fonctions.affiche_erreur(langue.get_texte("erreurAffichageListeComplete"), ex.Message, "afficher_liste_complete_thread", Name, True)
        End Try

        'Cacher le label en cours de chargement
        Me.Invoke(New delegate_type(AddressOf cacher_lbl_ouverture_liste))

        Cl_Commun.liste_ouverte_en_cours = False
    End Sub

#End Region

#Region "Affiche la liste individuelle"

    ''' <summary>
    ''' Genère la liste individuelle pour les élèves sélectionnés
    ''' </summary>
    ''' <param name="numeros_eleves"></param>
    ''' <remarks></remarks>
    Private Sub afficher_liste_individuelle_thread(numeros_eleves As List(Of String), noms_classes As List(Of String), est_qualite_normale As Boolean)
        Try
            If (opt_liste_individuelle_informations.Checked) Then
                afficher_liste_individuelle_informations_thread(numeros_eleves, noms_classes, est_qualite_normale)
            Else
                afficher_liste_individuelle_semestre_trimestre_thread(numeros_eleves, noms_classes, est_qualite_normale)
            End If
        Catch ex As Exception
            Cl_Fonctions.affiche_erreur(langue.get_texte("erreurChoixListeIndividuelle"), ex.Message, "afficher_liste_individuelle_thread", Name, True)
        End Try

        'Cacher le label en cours de chargement
        Me.Invoke(New delegate_type(AddressOf cacher_lbl_ouverture_liste))

        Cl_Commun.liste_ouverte_en_cours = False
    End Sub

#End Region

End Class
