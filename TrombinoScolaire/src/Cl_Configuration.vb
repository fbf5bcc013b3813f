' Loads and saves the application's settings as a text file of KEY=value lines, copying each value
' into shared fields of Cl_Commun and TrombinoCommun.Cl_Commun. Creating a Cl_Configuration does
' the whole job: it resolves the file path, then either writes a new file from the current
' defaults or reads the existing one. generer_fichier_configuration is shared, so other code can
' save the current settings at any time, and it writes each of the ten keys that
' charger_configuration recognizes. The language is cleared first so the constructor can tell
' whether the file supplied a usable one.
Imports System.IO
Imports TrombinoCommun

Public Class Cl_Configuration
    '---------------------------------------------------------------------------------------------------------------------------------
    '---------------------------------------------------------------------------------------------------------------------------------
    '---------------------------------------------------------------------------------------------------------------------------------
    Private name As String = "Cl_Configuration"
    Public Sub New()
        'cree la configuration du logiciel

        TrombinoCommun.Cl_Commun.langue = Nothing

        'determine le repertoire de configuration
        If Cl_Commun.chemin_fichier_configuration = "" Then
            Dim rep_win As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
            Dim rep_trombino As String = rep_win & "\" & TrombinoCommun.Cl_Commun.infos_application.titre_application

            If Not Directory.Exists(rep_trombino) Then
                Directory.CreateDirectory(rep_trombino)
            End If

            ' The separator is added only when missing, so the file name is joined with exactly
            ' one backslash.
            If Not rep_trombino.EndsWith("\") Then
                rep_trombino &= "\"
            End If
            Cl_Commun.chemin_fichier_configuration = rep_trombino & Cl_Commun.nom_fichier_configuration
        End If

        ' On first run the working folder is created, French is chosen and the file is written at
        ' once from the shared defaults, so the next start takes the reading branch.
        If Not File.Exists(Cl_Commun.chemin_fichier_configuration) Then
            '-------------------------
            'creation du fichier
            '-------------------------

            'repertoire par defaut
            Cl_Fonctions.creer_repertoire(TrombinoCommun.Cl_Commun.repertoire_travail)

            'francais par defaut
            TrombinoCommun.Cl_Commun.langue = New Cl_Langue("francais", TrombinoCommun.Cl_Commun.infos_application.titre_application)

            Cl_Configuration.generer_fichier_configuration()

        Else
            '-------------------------
            'lecture du fichier
            '-------------------------
            Me.charger_configuration()

            ' LANGUE may be absent, may name a missing language file or may fail to load; in each
            ' case langue is still Nothing here, and French is used.
            If TrombinoCommun.Cl_Commun.langue Is Nothing Then TrombinoCommun.Cl_Commun.langue = New Cl_Langue("francais", TrombinoCommun.Cl_Commun.infos_application.titre_application)
        End If


    End Sub
    '---------------------------------------------------------------------------------------------------------------------------------
    Private Sub charger_configuration()
        'charge le fichier de configuration

        Dim reader As StreamReader = Nothing
        Try
            reader = File.OpenText(Cl_Commun.chemin_fichier_configuration)
            Dim ligne As String = reader.ReadLine
            While ligne Is Nothing = False
                Dim pos_egal As Integer = ligne.IndexOf("=")
                ' Only lines whose "=" is at index 2 or later are parsed; a line with no "=" gives
                ' -1 and a one-letter key gives 1, and both are skipped. The value is everything
                ' after the first "=". Unknown keys are ignored, and a key repeated later
                ' overrides the earlier one.
                If pos_egal > 1 Then
                    Dim gauche As String = ligne.Substring(0, pos_egal)
                    Dim droite As String = ligne.Substring(pos_egal + 1)

                    Select Case gauche
                        Case "REPERTOIRE_TRAVAIL"
                            Try
                                ' The stored folder is used only when it exists. Otherwise, and on
                                ' any exception, the current repertoire_travail is kept and
                                ' creer_repertoire is called on it.
                                If Directory.Exists(droite) Then
                                    Dim dir As New DirectoryInfo(droite)
                                    If dir.GetFileSystemInfos.IsReadOnly = False Then
                                        TrombinoCommun.Cl_Commun.repertoire_travail = droite
                                    Else
                                        'droit insuffisants
                                        Cl_Fonctions.creer_repertoire(TrombinoCommun.Cl_Commun.repertoire_travail)
                                    End If
                                Else
                                    'repertoire inexistant
                                    Cl_Fonctions.creer_repertoire(TrombinoCommun.Cl_Commun.repertoire_travail)
                                End If

                                If Not TrombinoCommun.Cl_Commun.repertoire_travail.EndsWith("\") Then TrombinoCommun.Cl_Commun.repertoire_travail &= "\"
                            Catch ex As Exception
                                Cl_Fonctions.creer_repertoire(TrombinoCommun.Cl_Commun.repertoire_travail)
                            End Try

                        Case "LANGUE"
                            Try
                                ' The value "defaut" is read as French. The language is loaded
                                ' only if a file with that name plus extension_langues exists
                                ' beside the executable, and load errors are swallowed so the
                                ' constructor's fallback applies.
                                If droite = "defaut" Then droite = "francais"
                                If System.IO.File.Exists(Application.StartupPath & "\" & droite & TrombinoCommun.Cl_Commun.extension_langues) Then
                                    TrombinoCommun.Cl_Commun.langue = New Cl_Langue(droite, TrombinoCommun.Cl_Commun.infos_application.titre_application)
                                End If
                            Catch ex As Exception

                            End Try

                        Case "MISE_A_JOUR_AUTO"
                            TrombinoCommun.Cl_Commun.mise_a_jour_auto = Cl_Fonctions.transforme_booleen_inverse(droite)
                        Case "OUVERTURE_AUTO"
                            ' Any non-empty value turns auto-open on, but the path is kept only if
                            ' the file still exists; for a deleted file, ouvrir_fichier_auto is
                            ' True while fichier_a_ouvrir_auto stays empty.
                            If droite <> "" Then
                                Cl_Commun.ouvrir_fichier_auto = True
                                If File.Exists(droite) Then Cl_Commun.fichier_a_ouvrir_auto = droite
                            End If
                        Case "POLICE" : If droite <> "" Then Cl_Commun.police_listes = droite
                        ' For example, "12" is kept, while "25" or "0" leaves the current size
                        ' unchanged.
                        Case "TAILLE_CARACTERES" : If IsNumeric(droite) Then If CInt(droite) >= 1 And CInt(droite) <= 20 Then Cl_Commun.taille_polices_listes = CInt(droite)
                        ' CInt rounds before the range check while CSng keeps the fraction, so
                        ' "0.4" stores 0.4, "1.4" stores 1.4, and "1.6" rounds to 2 and is
                        ' rejected.
                        Case "LUMINOSITE" : If IsNumeric(droite) Then If CInt(droite) >= -1 And CInt(droite) <= 1 Then TrombinoCommun.Cl_Commun.infos_application.luminosite_photos = CSng(droite)
                        ' CBool accepts the True/False text that generer_fichier_configuration
                        ' writes; any other value throws, which leaves the loop through the outer
                        ' Catch and skips every later line.
                        Case "IMPRESSION_PAYSAGE" : Cl_Commun.impression_paysage = Cl_Fonctions.transforme_booleen(CBool(droite)) <> 0
                        Case "SEPARATEUR_CSV" : If droite.Length = 1 Then TrombinoCommun.Cl_Commun.separateur_csv = droite
                        Case "EXPORT_FORMATS_PERSONNALISES"
                            ' The list is rebuilt from the "|"-separated value; an empty value
                            ' yields a list holding one empty string.
                            TrombinoCommun.Cl_Commun.export_formats_personnalises = New List(Of String)
                            TrombinoCommun.Cl_Commun.export_formats_personnalises.AddRange(droite.Split("|"c))
                    End Select
                End If

                ligne = reader.ReadLine
            End While

            reader.Close()

        Catch ex As Exception
            ' The file is released, so that the next save can write it.
            If reader IsNot Nothing Then reader.Close()
            ' When no language is loaded or it has no erreurChargementParametrage text, a built-in
            ' French message is shown; both messages name the file so the user can delete it.
            If TrombinoCommun.Cl_Commun.langue Is Nothing OrElse TrombinoCommun.Cl_Commun.langue.get_texte("erreurChargementParametrage") = "" Then
                Cl_Fonctions.affiche_erreur("Erreur du chargement du parametrage. Veuillez fermer et ré-ouvrir le logiciel. Si le problème persiste, supprimez le fichier " & Cl_Commun.chemin_fichier_configuration, ex.Message, "charger_configuration", name, True)
            Else
                Cl_Fonctions.affiche_erreur(TrombinoCommun.Cl_Commun.langue.get_texte("erreurChargementParametrage") & " " & Cl_Commun.chemin_fichier_configuration, ex.Message, "charger_configuration", name, True)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' sauvegarde le parametrage lie au compte dans un fichier
    ''' </summary>
    Public Shared Sub generer_fichier_configuration()
        Try
            ' CreateText replaces any existing file, so each save writes the whole set of keys;
            ' charger_configuration does not depend on their order.
            Dim writer As StreamWriter = File.CreateText(Cl_Commun.chemin_fichier_configuration)

            writer.WriteLine("REPERTOIRE_TRAVAIL=" & TrombinoCommun.Cl_Commun.repertoire_travail)
            writer.WriteLine("MISE_A_JOUR_AUTO=" & CStr(Cl_Fonctions.transforme_booleen(TrombinoCommun.Cl_Commun.mise_a_jour_auto)))

            ' An empty OUVERTURE_AUTO value is what keeps auto-open off on the next load.
            If Cl_Commun.ouvrir_fichier_auto Then writer.WriteLine("OUVERTURE_AUTO=" & Cl_Commun.fichier_a_ouvrir_auto) Else writer.WriteLine("OUVERTURE_AUTO=")

            writer.WriteLine("POLICE=" & Cl_Commun.police_listes)
            writer.WriteLine("TAILLE_CARACTERES=" & CStr(Cl_Commun.taille_polices_listes))
            writer.WriteLine("LUMINOSITE=" & CStr(TrombinoCommun.Cl_Commun.infos_application.luminosite_photos))
            ' charger_configuration turns this code back into a language file name beside the
            ' executable.
            writer.WriteLine("LANGUE=" & Cl_Langue.code)
            writer.WriteLine("IMPRESSION_PAYSAGE=" & CStr(Cl_Commun.impression_paysage))
            writer.WriteLine("SEPARATEUR_CSV=" & TrombinoCommun.Cl_Commun.separateur_csv)

            ' The formats are joined with "|", the same character Split uses when they are read
            ' back.
            Dim formats As String = String.Join("|", TrombinoCommun.Cl_Commun.export_formats_personnalises.ToArray)

            writer.WriteLine("EXPORT_FORMATS_PERSONNALISES=" & formats)

            writer.Close()
        Catch ex As Exception
            Cl_Fonctions.affiche_erreur(TrombinoCommun.Cl_Commun.langue.get_texte("erreurChargementParametrage") & " " & Cl_Commun.chemin_fichier_configuration, ex.Message, "generer_fichier_configuration", "Cl_commun", True)
        End Try
    End Sub
End Class
