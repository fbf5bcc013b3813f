''' <summary>
''' Decides whether the licence prefix stored in the registry belongs to a given group. The enum
''' value is turned into a group name through ht_groupes, using its integer value. Each known
''' licence prefix is then checked against both the registry prefix and that group name. Any error
''' is reported and counts as not belonging.
''' </summary>
Public Class Cl_Specifique

    ''' <summary>
    ''' The order must match the ht_groupes keys 0 and 1, because the lookup uses CInt of the value.
    ''' </summary>
    Enum groupes
        draratro
        obnonex
    End Enum

    Public Shared Function licence_appartient_groupe(ByVal nom_groupe As groupes) As Boolean
        Try
            Dim nom_licence As String = Cl_BaseDeRegistre.GetNomLicence(Cl_BaseDeRegistre.EnumPartieChaine.prefixe)

            Dim ht_licences As New Hashtable
            Dim ht_groupes As New Hashtable

            Dim d As DictionaryEntry
            Dim appartient_groupe As Boolean = False

            ht_groupes.Add(0, "draratro")
            ht_groupes.Add(1, "obnonex")
            ' The keys end with a space, so a registry prefix matches only if it has the same
            ' trailing space.
            ht_licences.Add("photo draratro fils ", "draratro")
            ht_licences.Add("studio renlalin ", "obnonex")
            ht_licences.Add("obnonex ", "obnonex")

            Dim ht As IDictionaryEnumerator = ht_licences.GetEnumerator()
            While ht.MoveNext
                d = ht.Current
                ' For groupes.obnonex, CInt gives 1, which maps to "obnonex". The prefix "studio
                ' renlalin " matches and returns True, while "photo draratro fils " fails on the
                ' group.
                If d.Key = nom_licence And d.Value = ht_groupes(CInt(nom_groupe)).ToString Then
                    Return True
                End If
            End While
            Return False
        Catch ex As Exception
            Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurAppartenanceGroupe") & " " & Cl_Commun.infos_application.chemin_fichier_configuration, ex.Message, "appartenance_groupe", "Cl_Specifique", True)
            Return False
        End Try

    End Function


    ''' <summary>
    ''' These are shared and read-only, so callers read them without an instance and can't reassign
    ''' them.
    ''' </summary>
    Public Shared ReadOnly debutCodeEtablissement As String = "DM "
    Public Shared ReadOnly nbChiffresCodeEtablissement As Integer = 4

End Class
