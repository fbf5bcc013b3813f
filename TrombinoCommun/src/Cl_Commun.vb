' Holds the application's shared settings as Shared members of a MustInherit class. These are
' registry key and value names, web and support addresses, and the working and image directories.
' They also cover file-name suffixes for photos and button states, and print layout measures. Most
' members are ReadOnly constants; a few are plain Shared fields that other code can change at run
' time. Those are infos_application, langue, aide_trombino, base_eleve, repertoire_travail,
' mise_a_jour_auto, separateur_csv, export_formats_personnalises and mode_debug.
Imports System.Windows.Forms
Imports TrombinoCommun.Cl_Commun

''' <summary>
''' Variables initialisées dès le départ du logiciel : la disponibilité en lecture des répertoires a été vérifiée.
''' </summary>
<CLSCompliant(True)> _
Public MustInherit Class Cl_Commun
    Inherits Cl_InfosApplication
    <CLSCompliant(True)>
    Public Enum TypePhoto
        Normal
        Reduit
        Miniature
    End Enum
    <CLSCompliant(True)>
    Public Enum CritereTri
        NomFichier
        DateFichier
    End Enum

    Public Shared infos_application As Cl_InfosApplication
    Public Shared langue As Cl_Langue

    ''' <summary>
    ''' A relative registry key path ending in a separator, so a subkey name can be appended
    ''' directly.
    ''' </summary>
    Public Shared ReadOnly repertoire_bdr As String = "SOFTWARE\Ralbetro\"
    Public Shared ReadOnly extension_langues As String = ".lng"
    Public Shared aide_trombino As String = ""

    ''' <summary>
    ''' Starts as Nothing; no connection exists until other code assigns one.
    ''' </summary>
    Public Shared base_eleve As OleDb.OleDbConnection = Nothing
    ''' <summary>
    ''' Computed once at type initialization. StartupPath has no trailing separator, hence the
    ''' leading backslash in the appended name.
    ''' </summary>
    Public Shared ReadOnly nom_base_access_modele As String = Application.StartupPath + "\modele.mdb"
    Public Shared ReadOnly date_reference_licence As Date = New Date(2005, 11, 22)

    Public Shared ReadOnly site_trombino As String = "https://www.photo-suite.example"
    Public Shared ReadOnly site_ralbetro As String = "https://www.editor.example"
    Public Shared ReadOnly site_contact_licence As String = "https://www.photo-suite.example/contact.php"
    Public Shared ReadOnly site_envoi_debug As String = "https://www.photo-suite.example/envoi-debug.php"
    Public Shared ReadOnly email_support As String = "support@photo-suite.example"

    ' Cles de base de registre

    Public Shared ReadOnly bdr_nom_licence As String = "nom_licence"
    Public Shared ReadOnly bdr_chaine_unique As String = "chaine_unique"
    Public Shared ReadOnly bdr_cle_activation As String = "cle_activation"
    ''' <summary>
    ''' The stored value names differ from the field names. Changing these strings would leave
    ''' values already written in the registry unread.
    ''' </summary>
    Public Shared ReadOnly bdr_version_logiciel_encodee As String = "code_demarrage"
    Public Shared ReadOnly bdr_nb_lancement_demo_restant As String = "encodage_photos"

    ''' <summary>
    ''' Default working folder, ending in a separator; it is a plain field and may be replaced at
    ''' run time.
    ''' </summary>
    Public Shared repertoire_travail As String = "C:\Trombino\"
    Public Shared mise_a_jour_auto As Boolean = False

    Public Shared separateur_csv As String = ";"
    ''' <summary>
    ''' A single list instance shared across the whole application, created when the type
    ''' initializes.
    ''' </summary>
    Public Shared export_formats_personnalises As New List(Of String)

    ''' <summary>
    ''' Starts and ends with a separator, so it fits between a base path without a trailing
    ''' backslash and a file name.
    ''' </summary>
    Public Shared ReadOnly repertoire_images As String = "\images\"
    Public Shared ReadOnly extension_images As String = ".gif"

    ''' <summary>
    ''' Cl_Bouton passes these three suffixes to Cl_Fonctions.init_image_bouton to select the idle,
    ''' hover and pressed images.
    ''' </summary>
    Public Shared ReadOnly etat_off As String = "_off"
    Public Shared ReadOnly etat_on As String = "_on"
    Public Shared ReadOnly etat_click As String = "_click"

    Public Shared ReadOnly nom_fichier_photo_eleve_absent As String = "silhouette.jpg"
    Public Shared ReadOnly nom_fichier_icone_dossier As String = "dossier.png"
    Public Shared ReadOnly nom_fichier_bouton_vide_debut As String = "img"
    Public Shared ReadOnly nom_img_loupe As String = "loupe.gif"
    Public Shared ReadOnly nom_img_rotation_gauche As String = "rotation_gauche.gif"
    Public Shared ReadOnly nom_img_rotation_droite As String = "rotation_droite.gif"
    Public Shared ReadOnly nom_img_supprimer As String = "btn_supprimer.gif"
    Public Shared ReadOnly nom_img_choix_photo As String = "btn_choix_photo.gif"
    Public Shared ReadOnly nom_img_histogramme As String = "btn_histogramme.gif"
    Public Shared ReadOnly nom_img_nouvelle_fenetre As String = "img_nouvelle_fenetre.png"

    Public Shared ReadOnly repertoire_photos As String = "\photos\"
    Public Shared ReadOnly sous_repertoire_photos_classes As String = "classes\"
    Public Shared ReadOnly extension_photos As String = ".jpg"
    ''' <summary>
    ''' The three size suffixes sit beside the TypePhoto members Miniature, Normal and Reduit.
    ''' </summary>
    Public Shared ReadOnly suffixe_photo_miniature As String = "_mini"
    Public Shared ReadOnly suffixe_photo_normale As String = "_normal"
    Public Shared ReadOnly suffixe_photo_reduite As String = "_reduit"

    Public Shared ReadOnly marge_haut_bas_impression As Integer = 30
    Public Shared ReadOnly marge_gauche_droite_impression As Integer = 30
    Public Shared ReadOnly largeur_page_A4_mm As Integer = 210
    Public Shared ReadOnly hauteur_page_A4_mm As Integer = 297
    ''' <summary>
    ''' Multiplying the A4 sizes by this ratio gives 210 × 3.4 = 714 by 297 × 3.4 ≈ 1010.
    ''' </summary>
    Public Shared ReadOnly ratio_mm_pixel As Double = 3.4
    Public Shared ReadOnly hauteur_titre_page As Integer = 40
    Public Shared ReadOnly hauteur_pied_de_page As Integer = 30
    Public Shared ReadOnly hauteur_nom As Integer = 25
    ''' <summary>
    ''' With the name read as height over width, a cell 100 wide would be 64 high.
    ''' </summary>
    Public Shared ReadOnly ratio_hauteur_largeur_cellule As Double = 0.64
    Public Shared ReadOnly marge_horizontale_entre_cellules As Integer = 0
    Public Shared ReadOnly marge_verticale_entre_cellules As Integer = 0

    Public Shared mode_debug As Boolean = False

End Class
