Imports System.Threading

''' <summary>
''' Building an instance starts the update check at once.
''' </summary>
Public Class Cl_MiseAJour

    Dim frm_principale As Form_principale
    Dim name As String = "Cl_MiseAJour"

    ''' <summary>
    ''' Constructeur
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByRef frm_principale_param As Form_principale)
        Try
            frm_principale = frm_principale_param

            lancer_verification()
        Catch ex As Exception
            affiche_erreur(langue.get_texte("erreurInitialisationMiseAJour"), ex.Message, "New", name, True)
        End Try
    End Sub

    ''' <summary>
    ''' Gère la vérification des mises à jour.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub lancer_verification()
        Try
            ' IsBackground keeps its default of False, so the process does not exit while this
            ' thread runs.
            Dim thread_maj As New Thread(AddressOf lancer_verification_thread)

            thread_maj.Start()

        Catch ex As Exception
            ' Catches only failures to create or start the thread; exceptions raised inside the
            ' thread do not reach here.
            affiche_erreur(langue.get_texte("erreurLancementThreadMiseAJour"), ex.Message, "lancer_verification", name, True)
        End Try


    End Sub

    Private Sub lancer_verification_thread()
    End Sub

    ''' <summary>
    ''' Affiche à l'utilisateur qu'une mise à jour lui est disponible.
    ''' Appeler par le thread de vérification.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub afficher_mise_a_jour_disponible()
        Try
            ' No Invoke is done here; marshalling to the UI thread is left to
            ' afficher_mise_a_jour.
            frm_principale.afficher_mise_a_jour(True)
        Catch ex As Exception
            affiche_erreur(langue.get_texte("erreurAffichageMiseAJour"), ex.Message, "afficher_mise_a_jour_disponible", name, True)
        End Try

    End Sub

End Class
