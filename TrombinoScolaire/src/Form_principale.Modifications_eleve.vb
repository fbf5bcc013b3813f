' Extends the shared main form with three behaviours: showing or hiding the opening label,
' checking whether the selected student's on-screen fields differ from the stored record before
' leaving it, and sending debug information either automatically or by opening the log. The check
' loads the stored student by the list's selected id and rebuilds the current student from the
' form controls. It then compares the two field by field and asks the user to continue or stop at
' the first difference. The debug routine falls back to the manual path when automatic sending
' fails.
Imports OleDb
Imports TrombinoCommun
Partial Public Class Form_principale
    Inherits TrombinoCommun.Form_principale

    Private Delegate Sub delegate_type()
    Private Delegate Sub delegate_type2_boolean(actualiser_eleve As Boolean, actualiser_classe As Boolean)

    'Usage : afficher ou cacher le label de l'ouverture
    Public Overrides Sub afficher_lbl_ouverture(etat As Boolean)
        ' Overrides the base form's hook, so code working through the base class can toggle this
        ' form's opening label.
        lbl_ouverture.Visible = etat
    End Sub

    ''' <summary>
    ''' Usage : chercher dans la base si l'élève sélectionné a été modifié
    ''' </summary>
    ''' <returns></returns>
    Public Shared Function chercher_modifications_eleve() As Boolean
        ' Any failure, such as a selected value that Long.Parse rejects, is reported and returns
        ' False, so the caller handles it as if the user chose Stop.
        Try
            Dim lecteur As OleDbDataReader
            Dim req As String
            Dim valeurs_base As List(Of String) = New List(Of String)
            Dim i_valeur As Integer

            'Lecture de l'élève dans la base
            Dim eleve_base_donnees As Cl_Eleve = New Cl_Eleve
            ' The stored copy is loaded from the selected id and is also the source for fields the
            ' form cannot edit.
            eleve_base_donnees.Charger(Long.Parse(CStr(Form_principale.lst_eleves.SelectedValue)), Cl_Commun.base_eleve)

            ' The id goes through Long.Parse before concatenation, so only a number reaches the
            ' SQL text.
            req = "SELECT * FROM eleves WHERE num_auto = " & Long.Parse(CStr(Form_principale.lst_eleves.SelectedValue)) & " "
            ' The reader stays open until one of the return paths closes it.
            lecteur = Cl_Fonctions.ExecuterSQLRetour(Cl_Commun.base_eleve, req, False)

            'Lecture des infos de l'élève en cours
            ' particule and est_frere_soeur are not on the form, so they keep the base's values.
            Cl_Commun.eleve_en_cours = New Cl_Eleve(CLng(Form_principale.lst_eleves.SelectedValue), Form_principale.txt_numero.Text(), Form_principale.txt_numero_ine.Text(), Form_principale.txt_numero_photo.Text(), Form_principale.txt_nom.Text(), eleve_base_donnees.particule, Form_principale.txt_prenom.Text(), Form_principale.lst_classes.Text(), eleve_base_donnees.est_frere_soeur, Form_principale.opt_garcon.Checked, Form_principale.txt_date_naissance.Text(), Form_principale.txt_lieu_naissance.Text(), Form_principale.lst_langues_vivantes1.Text(), Form_principale.lst_langues_vivantes2.Text(), Form_principale.lst_options1.Text(), Form_principale.lst_options2.Text, Form_principale.txt_etablissement_origine.Text(), Form_principale.txt_ville_origine.Text(), Form_principale.txt_formation_origine.Text(), Form_principale.txt_nom_representant_legal.Text(), Form_principale.txt_prenom_representant_legal.Text(), Form_principale.lst_csp.Text(), Form_principale.txt_adresse1.Text(), Form_principale.txt_adresse2.Text(), Form_principale.txt_code_postal.Text(), Form_principale.txt_ville.Text(), Form_principale.txt_tel_domicile.Text(), Form_principale.txt_tel_travail.Text(), Form_principale.txt_tel_mobile.Text(), Form_principale.lst_regimes.Text(), Form_principale.coch_redouble.Checked)

            ' Every value of the champ enumeration is compared through GetPropriete; for example,
            ' editing only the first name makes that one field differ and opens the dialog.
            For Each champ_eleve As Cl_Eleve.champ In [Enum].GetValues(GetType(Cl_Eleve.champ))
                If eleve_base_donnees.GetPropriete(champ_eleve) <> Cl_Commun.eleve_en_cours.GetPropriete(champ_eleve) Then
                    ' The first difference asks the user. Continue returns True so the caller may
                    ' go on and drop the changes; Stop, or closing the box, returns False.
                    lecteur.Close()
                    Dim repdial As Form_MsgBox = New Form_MsgBox(Cl_Commun.langue.get_texte("attentionModificationsNonEnregistrer"), Cl_Commun.langue.get_texte("attention"), Cl_Commun.langue.get_texte("continuer"), Cl_Commun.langue.get_texte("arreter"), "")
                    ' bouton1 is the first button passed, Continue.
                    Return repdial.boutonClick = Form_MsgBox.bouton1
                End If
            Next

            ' The values listed in valeurs_base are compared with the row column by column by
            ' index, and the first difference asks the user.
            Do While lecteur.Read()
                For i_valeur = 0 To valeurs_base.Count - 1 Step +1
                    If lecteur(i_valeur).ToString() <> valeurs_base(i_valeur) Then
                        Dim repdial As Form_MsgBox = New Form_MsgBox(Cl_Commun.langue.get_texte("attentionModificationsNonEnregistrer"), Cl_Commun.langue.get_texte("attention"), Cl_Commun.langue.get_texte("continuer"), Cl_Commun.langue.get_texte("arreter"), "")
                        ' Here a click on neither button does not return, and the comparison goes
                        ' on with the next value.
                        If repdial.boutonClick = Form_MsgBox.bouton1 Then
                            Return True
                        ElseIf repdial.boutonClick = Form_MsgBox.bouton2 Then
                            Return False
                        End If
                    End If
                Next
            Loop
            ' Reaching this point means no difference was found, so True lets the caller move on
            ' without asking.
            lecteur.Close()
            Return True
        Catch ex As Exception
            Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurRechercheSiEleveModifie"), ex.Message, "chercher_modifications_eleve", "Cl_Fonctions", True)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Gérer l'envoi du debug vers le logger
    ''' </summary>
    Private Sub gerer_envoi_infos_debug()
        Try
            Dim envoi_manuel As Boolean = False

            ' The first button chooses automatic sending and the second chooses manual sending.
            Dim repdial As Form_MsgBox = New Form_MsgBox(Cl_Commun.langue.get_texte("typeEnvoiSupportTexte"), Cl_Commun.langue.get_texte("typeEnvoiSupportTitre"), Cl_Commun.langue.get_texte("typeEnvoiSupportAuto"), Cl_Commun.langue.get_texte("typeEnvoiSupportManuel"), "")
            If repdial.boutonClick = Form_MsgBox.bouton1 Then
                Try
                    ' A False result from envoyerDebug and an exception both switch to the manual
                    ' path, so a failed automatic send still leaves the user the log to send.
                    If Not Logger.envoyerDebug(Cl_Commun.chemin_fichier_configuration) Then
                        envoi_manuel = True
                    Else
                    End If
                Catch ex As Exception
                    Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurEnvoiDebugAuto"), ex.Message, "quitter", Name, True)
                    envoi_manuel = True
                End Try
            Else
                envoi_manuel = True
            End If
            ' The manual path writes an empty entry and then the support address into the log, and
            ' opens the log in Notepad so the user can send it.
            If envoi_manuel Then
                'bouton2, on envoie manuellement
                Logger.info("", "", "", Logger.TypeLog.Info)
                Logger.info("", "", Cl_Commun.langue.get_texte("envoiMailSupport") & " " & Cl_Commun.email_support, Logger.TypeLog.Info)
                Dim cheminLog As String = Logger.getCheminLog()
                System.Diagnostics.Process.Start("notepad.exe", cheminLog)
            End If
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Delegate signature taking class names, an option name and two flags.
    ''' </summary>
    Private Delegate Sub delegate_type_liste_classe(noms_classes As List(Of String), nom_option As String, est_option_niveau As Boolean, est_qualite_normale As Boolean)

    Private Delegate Sub delegate_type_liste_individuelle(numeros_eleves As List(Of String), noms_classes As List(Of String), est_qualite_normale As Boolean)

End Class
