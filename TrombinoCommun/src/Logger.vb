''' <summary>
''' Writes debug lines to a debug.log file under the user's ApplicationData folder in a subfolder
''' named after the application title, and only while Cl_Commun.mode_debug is on. envoyerDebug sends
''' system information, that log and a configuration file to Cl_Commun.site_envoi_debug in a single
''' GET request. genererFichierArborescence lists the working directory tree into a zip next to the
''' log. Every path here is built from getCheminLog or the same folder, and file errors are caught
''' and turned into silence, False or an empty string, not thrown.
''' </summary>
Public Class Logger
    Public Enum TypeLog
        Info
        Debug
        Erreur
    End Enum

    Public Shared Sub info(ByVal classe As String, ByVal methode As String, ByVal message As String, ByVal typeLog As TypeLog)
        ' Outside debug mode, the call does nothing, not even open the file.
        If (Cl_Commun.mode_debug) Then
            Try
                Dim chemin_fichier As String
                Dim fichier_txt As IO.StreamWriter

                chemin_fichier = getCheminLog()

                ' Append mode, so lines collect across runs until InitialiserFichier deletes the
                ' file.
                fichier_txt = New IO.StreamWriter(chemin_fichier, True)

                ' For example, class "Form_x", method "m" and message "ok" give "date time :
                ' Form_x (m) : ok"; an empty class or method drops its part.
                fichier_txt.Write(Now.ToShortDateString & " " & Now.ToLongTimeString &
                                      IIf(classe <> "", " : " & classe, "") &
                                      IIf(methode <> "", " (" & methode & ")", "") &
                                      " : " & message & vbNewLine)
                fichier_txt.Close()
            Catch ex As Exception

            End Try
        End If
    End Sub

    Public Shared Sub InitialiserFichier()
        Dim chemin_fichier As String
        ' Starts at Yes, so with no existing log the Delete still runs, and File.Delete on a
        ' missing file does not throw.
        Dim choix As Integer = MsgBoxResult.Yes

        chemin_fichier = getCheminLog()

        If (IO.File.Exists(chemin_fichier)) Then
            choix = MsgBox("le fichier de log existe déjà. Voulez-vous le vider ?", MsgBoxStyle.YesNo, "Log")
        End If

        If (choix = MsgBoxResult.Yes) Then
            IO.File.Delete(chemin_fichier)
        End If

    End Sub

    Public Shared Function getCheminLog() As String
        ' The folder is not created here; a missing folder makes the StreamWriter throw, and info
        ' swallows that.
        Return System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\" & Cl_Commun.infos_application.titre_application & "\debug.log"
    End Function

    ''' <summary>
    ''' Récupéation des informations communes pour le debug
    ''' </summary>
    ''' <returns>string</returns>
    ''' <remarks></remarks>
    Public Shared Function getInformationsSysteme() As String
        Try
            Dim informations As String = ""

            ' The memory values are shown in megabytes via
            ' Cl_Fonctions.transforme_octets_megaoctets.
            informations += "Mémoire physique totale : " & Cl_Fonctions.transforme_octets_megaoctets(My.Computer.Info.TotalPhysicalMemory).ToString("### ### ### ###") & " Mo" & vbCrLf
            informations += "Mémoire physique disponible : " & Cl_Fonctions.transforme_octets_megaoctets(My.Computer.Info.AvailablePhysicalMemory).ToString("### ### ### ###") & " Mo" & vbCrLf
            informations += "Résolution horizontale : " & System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width.ToString & vbCrLf
            informations += "Résolution verticale : " & System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height.ToString & vbCrLf
            informations += "ComputerName\UserName : " & Environment.UserDomainName & "\" & Environment.UserName & vbCrLf
            informations += "Système exploitation : " & My.Computer.Info.OSFullName & vbCrLf
            informations += "Version systeme exploitation : " & My.Computer.Info.OSVersion & vbCrLf
            informations += "Système plateforme : " & My.Computer.Info.OSPlatform & vbCrLf

            Return informations
        Catch ex As Exception
            ' Any failure while gathering the data yields an empty block, not a partial one.
            Return String.Empty
        End Try
    End Function
    ''' <summary>
    ''' Envoi du log.
    ''' </summary>
    ''' <returns>true si tout c'est bien passé, false sinon</returns>
    ''' <remarks></remarks>
    Public Shared Function envoyerDebug(ByVal chemin_fichier_configuration As String) As Boolean
        Try
            Dim streamReader As IO.StreamReader

            Dim requete As System.Net.WebRequest
            ' type_logiciel is "1" for trombino scolaire and "2" otherwise. Everything travels in
            ' the query string of one GET request, texts URL-encoded so that "&", "#", "+" and
            ' accents reach the server unchanged.
            Dim requete_message As String = "?cle=" & Cl_BaseDeRegistre.GetCleActivation() & "&type_logiciel=" & IIf(Cl_Commun.infos_application.est_trombino_scolaire = True, "1", "2") & "&infos_systeme=" & Cl_Fonctions.remplacer_vers_url(getInformationsSysteme().Replace(vbCrLf, "<br />"))

            ' The log is sent only if it exists. Its line breaks become "<br />" before encoding,
            ' so the server receives HTML line breaks.
            If (System.IO.File.Exists(getCheminLog)) Then
                streamReader = IO.File.OpenText(getCheminLog)
                requete_message &= "&contenu_debug=" & Cl_Fonctions.remplacer_vers_url(streamReader.ReadToEnd().Replace(vbCrLf, "<br />"))
                streamReader.Close()
            End If

            If (System.IO.File.Exists(chemin_fichier_configuration)) Then
                streamReader = IO.File.OpenText(chemin_fichier_configuration)
                requete_message &= "&configuration=" & Cl_Fonctions.remplacer_vers_url(streamReader.ReadToEnd().Replace(vbCrLf, "<br />"))
                streamReader.Close()
            End If

            ' ServicePointManager settings are process-wide, so every later WebRequest in the
            ' application also uses TLS 1.2 only.
            System.Net.ServicePointManager.Expect100Continue = True
            System.Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls12
            requete = System.Net.WebRequest.Create(Cl_Commun.site_envoi_debug & requete_message)
            ' The body is not read. A network error or HTTP error status throws and yields False;
            ' otherwise the result is always True.
            requete.GetResponse()

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Shared Function genererFichierArborescence() As String
        Dim fichier_arborescence As IO.StreamWriter = Nothing
        Try
            ' Written in the same folder as debug.log; a leftover copy is deleted so the listing
            ' starts empty.
            Dim nom_fichier_temporaire As String = "arborescense.log"
            Dim fichier_temporaire As String
            Dim repertoires As ArrayList = New ArrayList
            Dim repertoire_courant As String
            Dim explorateur_repertoire As System.IO.DirectoryInfo
            Dim fichiers_existants As System.IO.FileInfo()
            Dim fichier_courant As System.IO.FileInfo

            fichier_temporaire = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\" & Cl_Commun.infos_application.titre_application & "\" & nom_fichier_temporaire
            If (IO.File.Exists(fichier_temporaire)) Then
                IO.File.Delete(fichier_temporaire)
            End If

            ' Initialisation du fichier.
            fichier_arborescence = IO.File.CreateText(fichier_temporaire)

            ' The root comes first, followed by the directories returned for it, and each one is
            ' listed with its files directly below it.
            repertoires.Add(Cl_Commun.repertoire_travail)
            repertoires.AddRange(Cl_Fonctions.get_sous_repertoires_dans_repertoire(Cl_Commun.repertoire_travail, True))

            Dim indentation As String
            Dim nbTabs As Integer
            ' Counted on the root with its trailing backslash, as the loop below writes it.
            Dim nbOccurenceRepertoireRacine As Integer = Cl_Fonctions.nb_occurence(Cl_Commun.repertoire_travail.TrimEnd("\"c) & "\", "\")

            For Each repertoire_courant In repertoires

                If Not repertoire_courant.EndsWith("\") Then
                    repertoire_courant &= "\"
                End If

                ' For example, with the root "C:\w" counted as "C:\w\", which has 2 backslashes,
                ' the folder "C:\w\a\b\" has 4, so it gets 2 tabs and its files get 3.
                nbTabs = Cl_Fonctions.nb_occurence(repertoire_courant, "\")
                indentation = String.Empty.PadLeft(nbTabs - nbOccurenceRepertoireRacine, Chr(9))
                fichier_arborescence.WriteLine(indentation & repertoire_courant)

                explorateur_repertoire = New System.IO.DirectoryInfo(repertoire_courant)
                fichiers_existants = explorateur_repertoire.GetFiles()
                ' Files sit one tab deeper than the folder line that heads them.
                indentation &= vbTab
                For Each fichier_courant In fichiers_existants
                    fichier_arborescence.WriteLine(indentation & fichier_courant.Name)
                Next
            Next

            ' The end marker shows that the listing was written to the end.
            fichier_arborescence.WriteLine("-FIN-")
            fichier_arborescence.Close()


            If (IO.File.Exists(fichier_temporaire & ".zip")) Then
                IO.File.Delete(fichier_temporaire & ".zip")
            End If

            ' Compression.
            Dim zip As New Ionic.Zip.ZipFile(fichier_temporaire & ".zip")
            ' An empty archive path puts the listing at the root of the zip, without its folder
            ' path.
            zip.AddFile(fichier_temporaire, "")
            zip.Save()
            zip.Dispose()

            ' Only the zip is kept; its path is returned, and an empty string means failure.
            If (IO.File.Exists(fichier_temporaire)) Then
                IO.File.Delete(fichier_temporaire)
            End If
            Return fichier_temporaire & ".zip"
        Catch ex As Exception
            ' The listing file is released, so the next call can delete it.
            If fichier_arborescence IsNot Nothing Then fichier_arborescence.Close()
            Return String.Empty
        End Try
    End Function
End Class
