' Specializes the shared TrombinoCommun.Cl_Commun base for this application by overriding its
' title, version and demo flags, and holds shared fields that the rest of the program reads and
' writes as global state. Cl_Configuration fills several of these fields from the configuration
' file and writes them back to it, including the configuration path, list font and size, landscape
' printing and auto-open settings.
Imports TrombinoCommun

Public Class Cl_Commun
    Inherits TrombinoCommun.Cl_Commun

    'titre de la fenetre et fichier installeur
    Public Overrides ReadOnly Property titre_application() As String
        Get
            Return "Trombino Scolaire"
        End Get
    End Property
    Public Overrides ReadOnly Property est_trombino_scolaire() As Boolean
        Get
            Return True
        End Get
    End Property

    'niveau de version
    Public Overrides ReadOnly Property version() As String
        Get
            Return "4.0"
        End Get
    End Property

    'titre supplementaire pour version demo
    Public Shared titre_version_demo As String = ""
    Public Overrides ReadOnly Property compile_version_demo() As Boolean
        Get
            Return False
        End Get
    End Property

    'variables 
    Public Shared ReadOnly titre_separateur As String = " - " 'separateur dans le titre des fenetres

    Public Shared ReadOnly nom_fichier_configuration As String = "trombinoscolaire.ini"
    ''' <summary>
    ''' Stays empty until the Cl_Configuration constructor builds it under the user's application
    ''' data folder; a path assigned before that is kept as is.
    ''' </summary>
    Public Shared chemin_fichier_configuration As String = ""

    Public Shared ReadOnly nb_photos_repertoire_max As Integer = 5

    Public Shared ReadOnly nom_image_pour_listes As String = Application.StartupPath & "\Tpictures.dll"

    Public Shared impression_paysage As Boolean

    Public Shared modification_nom_eleve As Boolean = True

    Public Shared eleve_en_cours As Cl_Eleve
    Public Shared index_photo_en_cours As Integer
    Public Shared liste_ouverte_en_cours As Boolean

    Public Shared repertoire_photo_ouvert As String = ""

    Public Shared ouvrir_fichier_auto As Boolean = False
    Public Shared fichier_a_ouvrir_auto As String = ""

    Public Shared police_listes As String = "Arial"
    ''' <summary>
    ''' This default of 5 is replaced only by a configured value from 1 to 20.
    ''' </summary>
    Public Shared taille_polices_listes As Integer = 5

    Public Shared ReadOnly format_export_permanent As String = "[Nom] [Prenom]"
    Public Shared ReadOnly frm_export_permanent As Form_exporter_photos
    Public Shared creer_sous_repertoire_export_permanent As Boolean = True


End Class
