''' <summary>
''' Edits the establishment details stored in infos_etablissement: name, postal code, city, school
''' year and, when the table has that column, a code. On load the buttons are initialised, captions
''' are read from langue and the fields are filled from the first row of the table. Saving validates
''' the input, builds one UPDATE, runs it and closes the window. Escape and Enter in any text box
''' take the same cancel and save paths as the two buttons. Each step catches its own exceptions and
''' reports them through affiche_erreur with the method and form name.
''' </summary>
Public Class Form_etablissement
    
    Private Sub Form_configuration_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        charger_formulaire()
    End Sub

    Private Sub btn_annuler_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_annuler.evenement_click
        annuler()
    End Sub

    Private Sub btn_enregistrer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_enregistrer.evenement_click
        enregistrer_infos_etablissement()
    End Sub

    ''' <summary>
    ''' Every text box forwards its key presses to touches_raccourci, so Escape and Enter work
    ''' wherever the focus is.
    ''' </summary>
    Private Sub txt_annee_scolaire_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_annee_scolaire.KeyPress
        touches_raccourci(e)
    End Sub

    Private Sub txt_code_postal_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_code_postal.KeyPress
        touches_raccourci(e)
    End Sub

    Private Sub txt_libelle_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_libelle.KeyPress
        touches_raccourci(e)
    End Sub

    Private Sub txt_ville_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_ville.KeyPress
        touches_raccourci(e)
    End Sub

    Private Sub txt_code_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_code.KeyPress
        touches_raccourci(e)
    End Sub

    ''' <summary>
    ''' An exception in any step skips the steps after it, so a failing button initialisation leaves
    ''' both the captions and the fields unset.
    ''' </summary>
    Private Sub charger_formulaire()
        Try
            btn_annuler.initialiser()
            btn_enregistrer.initialiser()

            charger_libelles()

            remplir_champs()

        Catch ex As Exception
            affiche_erreur(langue.get_texte("erreurChargementFenetre"), ex.Message, "charger_formulaire", Me.Name, True)
        End Try
    End Sub

    Private Sub annuler()
        Try
            Me.Close()
        Catch ex As Exception
            affiche_erreur(langue.get_texte("erreurFermetureFenetre"), ex.Message, "annuler", Me.Name, True)
        End Try
    End Sub

    Private Sub enregistrer_infos_etablissement()
        Try
            Dim resultats As OleDb.OleDbDataReader
            Dim requete As String
            Dim verifSQL As String
            Dim bonneValeur As Boolean = True

            ' Name and school year are required; a missing one shows a message and leaves the
            ' window open without touching the database.
            If txt_libelle.Text = "" Then
                affiche_information(langue.get_texte("saisirLibelleEtablissement"), "enregistrer_infos_etablissement", Me.Name)
            ElseIf txt_annee_scolaire.Text = "" Then
                affiche_information(langue.get_texte("SaisirAnneeScolaire"), "enregistrer_infos_etablissement", Me.Name)
            Else
                ' The code is checked only for licences in groups.obnonex. For other licences any
                ' text, including an empty one, is saved when the column exists.
                If licence_appartient_groupe(groupes.obnonex) Then
                    If String.IsNullOrEmpty(txt_code.Text) Then
                        affiche_erreur(langue.get_texte("codeEtablissementInvalide"), "", "choisir_type_importation", Me.Name, True)
                        bonneValeur = False
                    ElseIf Not txt_code.Text.StartsWith(debutCodeEtablissement) Then
                        affiche_erreur(langue.get_texte("codeEtablissementInvalide"), "", "choisir_type_importation", Me.Name, True)
                        bonneValeur = False
                    ElseIf Not txt_code.Text.Length = debutCodeEtablissement.Length + nbChiffresCodeEtablissement Then
                        affiche_erreur(langue.get_texte("codeEtablissementInvalide"), "", "choisir_type_importation", Me.Name, True)
                        bonneValeur = False
                    ElseIf Not IsNumeric(txt_code.Text.Substring(debutCodeEtablissement.Length)) Then
                        affiche_erreur(langue.get_texte("codeEtablissementInvalide"), "", "choisir_type_importation", Me.Name, True)
                        bonneValeur = False
                    End If
                End If

                ' bonneValeur is still True unless the code check above ran and rejected the
                ' value.
                If bonneValeur Then

                    'Modification des infos établissement
                    requete = "UPDATE infos_etablissement SET libelle = '" + txt_libelle.Text.Replace("'", "''") + "', code_postal = '" + txt_code_postal.Text.Replace("'", "''") + "', ville = '" + txt_ville.Text.Replace("'", "''") + "', annee_scolaire = '" + txt_annee_scolaire.Text.Replace("'", "''") + "'"

                    'Vérification de l'existence ou non de la colonne code
                    verifSQL = "SELECT * FROM infos_etablissement;"
                    ' The UPDATE built above has no WHERE clause, so it writes the same values to
                    ' every row, and single quotes in each value are doubled so they stay inside
                    ' the SQL string literals.
                    resultats = ExecuterSQLRetour(base_eleve, verifSQL, False)

                    ' Whether the code column exists is judged from the field count of a read row,
                    ' so it is only detected when the table has a row; with an empty table the
                    ' code is left out of the UPDATE.
                    If resultats.Read() Then
                        If resultats.FieldCount >= 5 Then
                            requete &= ", code = '" & txt_code.Text.Replace("'", "''") & "'"
                        End If
                    End If
                    ' The reader is closed whether or not a row was found, before the UPDATE runs
                    ' on the same base.
                    resultats.Close()

                    requete &= ";"

                    ExecuterSQL(base_eleve, requete)

                    ' The window closes only after the UPDATE returns; an exception goes to the
                    ' catch and the window stays open with the user's input.
                    Me.Close()

                End If
            End If
        Catch ex As Exception
            affiche_erreur(langue.get_texte("erreurEnregistrementEtablissement"), ex.Message, "enregistrer_infos_etablissement", Me.Name, True)
        End Try
    End Sub

    ''' <summary>
    ''' Asc gives the character code of the key, which is compared with the Keys values of Escape
    ''' (27) and Enter (13).
    ''' </summary>
    Private Sub touches_raccourci(ByVal touche As System.Windows.Forms.KeyPressEventArgs)
        Try
            If Asc(touche.KeyChar) = Keys.Escape Then 'Touche ECHAP
                ' Marking the key as handled keeps the character from reaching the text box before
                ' the window closes or saves.
                touche.Handled = True
                annuler()
            ElseIf Asc(touche.KeyChar) = Keys.Enter Then 'Touche ENTREE
                touche.Handled = True
                enregistrer_infos_etablissement()
            End If
        Catch ex As Exception
            affiche_erreur(langue.get_texte("erreurAccesToucheRaccourci"), ex.Message, "touches_raccourci", Me.Name, True)
        End Try
    End Sub

    ''' <summary>
    ''' All five fields are cleared first, so an empty table leaves them blank.
    ''' </summary>
    Private Sub remplir_champs()
        Try
            Dim resultats As OleDb.OleDbDataReader
            Dim requete As String

            txt_libelle.Text = ""
            txt_code_postal.Text = ""
            txt_ville.Text = ""
            txt_annee_scolaire.Text = ""
            txt_code.Text = ""

            requete = "SELECT * FROM infos_etablissement;"
            resultats = ExecuterSQLRetour(base_eleve, requete, False)
            If resultats.Read() Then
                ' A DBNull column becomes an empty string, so no text box is given a null value.
                txt_libelle.Text = IIf(resultats("libelle").Equals(DBNull.Value), "", resultats("libelle").ToString())
                txt_code_postal.Text = IIf(resultats("code_postal").Equals(DBNull.Value), "", resultats("code_postal").ToString())
                txt_ville.Text = IIf(resultats("ville").Equals(DBNull.Value), "", resultats("ville").ToString())
                txt_annee_scolaire.Text = IIf(resultats("annee_scolaire").Equals(DBNull.Value), "", resultats("annee_scolaire").ToString())
                ' The same FieldCount >= 5 test as in the save path decides whether the code
                ' column is read; otherwise txt_code stays empty.
                If resultats.FieldCount >= 5 Then
                    txt_code.Text = IIf(resultats("code").Equals(DBNull.Value), "", resultats("code").ToString())
                End If
            End If
            resultats.Close()
        Catch ex As Exception
            affiche_erreur(langue.get_texte("erreurChargementEtablissement"), ex.Message, "remplir_champs", Me.Name, True)
        End Try
    End Sub

    ''' <summary>
    ''' Every caption and both button texts come from langue keys at load time, so the window shows
    ''' the current language.
    ''' </summary>
    Private Sub charger_libelles()
        'Labels spécifiques à cette fenêtre
        lbl_titre.Text = langue.get_texte("informationsEtablissement")
        lbl_libelle.Text = langue.get_texte("libelleEtablissement")
        lbl_code_postal.Text = langue.get_texte("codePostalEtablissement")
        lbl_ville.Text = langue.get_texte("villeEtablissement")
        lbl_annee_scolaire.Text = langue.get_texte("anneeScolaire")
        Me.Text = langue.get_texte("titreEtablissement")
        lbl_code.Text = langue.get_texte("codeEtablissement")

        'Boutons
        btn_enregistrer.Texte = langue.get_texte("btnEnregistrer")
        btn_annuler.Texte = langue.get_texte("annuler")
    End Sub

End Class
