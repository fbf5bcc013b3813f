''' <summary>
''' Licence de l'application. Sans licence, l'application reste en démonstration (est_demo) et
''' chaque lancement décompte le nombre de lancements de démonstration restants.
''' </summary>
Public Class Form_licence
    Inherits Form

    Public Sub New(ByVal infos_application As Cl_InfosApplication)
        If infos_application.est_demo Then
            Cl_BaseDeRegistre.WriteValue(Cl_BaseDeRegistre.HKeyCurrentUser, Cl_BaseDeRegistre.cle_application(), Cl_Commun.bdr_nb_lancement_demo_restant, CStr(lire_bdr_nb_lancement_demo_restant() - 1))
        End If
    End Sub

    ''' <summary>
    ''' Nombre de lancements de démonstration restants ; nb_lancement_demo_max au premier lancement.
    ''' </summary>
    Public Shared Function lire_bdr_nb_lancement_demo_restant() As Integer
        Dim valeur As String = ""
        If Cl_BaseDeRegistre.ReadValueStr(Cl_BaseDeRegistre.HKeyCurrentUser, Cl_BaseDeRegistre.cle_application(), Cl_Commun.bdr_nb_lancement_demo_restant, valeur) AndAlso IsNumeric(valeur) Then
            Return CInt(valeur)
        End If
        Return Cl_Commun.infos_application.nb_lancement_demo_max
    End Function

    Public Shared Function convertir_hexa_vers_decimal(ByVal hexa As String) As Integer
        Return Convert.ToInt32(hexa, 16)
    End Function

End Class
