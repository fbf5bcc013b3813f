Imports Microsoft.Win32

''' <summary>
''' Lecture et écriture de valeurs dans la base de registre.
''' </summary>
Public Class Cl_BaseDeRegistre

    Public Enum EnumPartieChaine
        prefixe
    End Enum

    ''' <summary>
    ''' Shared handles to the hives, which callers pass as racine.
    ''' </summary>
    Public Shared ReadOnly HKeyCurrentUser As RegistryKey = Registry.CurrentUser
    Public Shared ReadOnly HKeyLocalMachine As RegistryKey = Registry.LocalMachine

    ''' <summary>
    ''' Lit une valeur sous forme de texte. Faux si la clé ou la valeur n'existe pas.
    ''' </summary>
    Public Shared Function ReadValueStr(ByVal racine As RegistryKey, ByVal cle As String, ByVal nom As String, ByRef valeur As String) As Boolean
        ' Any exception, such as a refused access, yields False; valeur is only assigned on
        ' success, so the caller's initial value acts as the default.
        Try
            Using sous_cle As RegistryKey = racine.OpenSubKey(cle)
                If sous_cle Is Nothing Then Return False
                Dim lue As Object = sous_cle.GetValue(nom)
                If lue Is Nothing Then Return False
                ' Any stored type is turned into text, so a DWord written by WriteDoubleValue
                ' reads back as its decimal digits.
                valeur = lue.ToString
                Return True
            End Using
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Shared Sub WriteValue(ByVal racine As RegistryKey, ByVal cle As String, ByVal nom As String, ByVal valeur As String)
        ' CreateSubKey opens the key for writing, or creates it and its missing parents; unlike
        ' the read, failures here are not caught.
        Using sous_cle As RegistryKey = racine.CreateSubKey(cle)
            sous_cle.SetValue(nom, valeur, RegistryValueKind.String)
        End Using
    End Sub

    Public Shared Sub WriteDoubleValue(ByVal racine As RegistryKey, ByVal cle As String, ByVal nom As String, ByVal valeur As Integer)
        Using sous_cle As RegistryKey = racine.CreateSubKey(cle)
            sous_cle.SetValue(nom, valeur, RegistryValueKind.DWord)
        End Using
    End Sub

    Public Shared Sub DeleteValue(ByVal racine As RegistryKey, ByVal cle As String, ByVal nom As String)
        ' Opened for writing; a missing key is skipped, and the False flag makes a missing value
        ' no error either.
        Using sous_cle As RegistryKey = racine.OpenSubKey(cle, True)
            If sous_cle IsNot Nothing Then sous_cle.DeleteValue(nom, False)
        End Using
    End Sub

    Public Shared Sub DeleteSubKey(ByVal racine As RegistryKey, ByVal cle As String)
        ' Removes the key with all its subkeys; False means an absent key raises no error.
        racine.DeleteSubKeyTree(cle, False)
    End Sub

    Friend Shared Function cle_application() As String
        ' Spaces are removed from the title and the result is appended to repertoire_bdr, so "Mon
        ' Logiciel" gives "SOFTWARE\Ralbetro\MonLogiciel".
        Return Cl_Commun.repertoire_bdr & Cl_Commun.infos_application.titre_application.Replace(" ", "")
    End Function

    ''' <summary>
    ''' Nom de la licence enregistré pour l'utilisateur ; le préfixe va jusqu'au dernier espace
    ''' compris. "" sans licence.
    ''' </summary>
    Public Shared Function GetNomLicence(ByVal partie As EnumPartieChaine) As String
        Dim nom_licence As String = ""
        If Not ReadValueStr(HKeyCurrentUser, cle_application(), Cl_Commun.bdr_nom_licence, nom_licence) Then Return ""
        ' Example: "Lycee du Parc" has its last space at index 8, giving "Lycee du " with the
        ' trailing space; a name without a space gives LastIndexOf -1, so Substring(0, 0) returns
        ' "".
        Return nom_licence.Substring(0, nom_licence.LastIndexOf(" ") + 1)
    End Function

    Public Shared Function GetCleActivation() As String
        Dim cle_activation As String = ""
        ' The result of the read is ignored: when the read fails, cle_activation keeps its initial
        ' "".
        ReadValueStr(HKeyCurrentUser, cle_application(), Cl_Commun.bdr_cle_activation, cle_activation)
        Return cle_activation
    End Function

End Class
