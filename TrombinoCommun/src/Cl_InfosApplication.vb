''' <summary>
''' Classe contenant les informations de l'exécutable.
''' Contient des informations "à chaud" (variables dont la valeur évolue pendant l'exécution) ainsi que les informations de la license.
''' L'instanciation de cette classe doit se faire une seule fois, au démarrage de l'application.
''' </summary>
''' <remarks>
''' A cause du format des fichiers generés par l'application, les extensions visibles par Windows dans l'explorateur et la cmdletBoite ne peuveny PAS faire plus de 3 lettres !
''' </remarks>
<CLSCompliant(True)> Public MustInherit Class Cl_InfosApplication

#Region "Variables de classe 'hard codées'. Ces données dépendent de la version de l'application"

    ''' <summary>
    ''' Nom de l'application
    ''' </summary>
    Public MustOverride ReadOnly Property titre_application() As String

    ''' <summary>
    ''' Vrai si l'application est un trombino collège, lycée ou fac. Le trombino tennis n'est pas scolaire.
    ''' Faux si l'application est un trombino tennis (où il n'y a pas de notion de classe).
    ''' </summary>
    Public MustOverride ReadOnly Property est_trombino_scolaire() As Boolean

    ''' <summary>
    ''' Version de l'application
    ''' </summary>
    Public MustOverride ReadOnly Property version() As String

#End Region

#Region "Variables de classe 'hard codées' mais basées sur des valeurs principales 'hard codées'"

    ''' <summary>
    ''' Si vrai, compile la version démo. Si faux, compile la version complète.
    ''' </summary>
    Public MustOverride ReadOnly Property compile_version_demo() As Boolean

    ''' <summary>
    ''' Nombre maximum de lancement de l'application dans le cas d'une version de démonstration
    ''' </summary>
    Public ReadOnly Property nb_lancement_demo_max() As Integer
        Get
            ' Fixed value, not overridable, so every derived application gets the same limit.
            Return 10000000
        End Get
    End Property

#End Region


#Region "Variables de classe modifiables par le code"

    ''' <summary>
    ''' Starts True, so an instance counts as demo until a caller sets it to False.
    ''' </summary>
    Private p_est_demo As Boolean = True
    ''' <summary>
    ''' Si vrai, alors la fonctionnalité 'aide trombino' a été achetée
    ''' </summary>
    Public Overridable Property est_demo() As Boolean
        Get
            Return p_est_demo
        End Get
        Set(ByVal value As Boolean)
            p_est_demo = value
        End Set
    End Property

    ''' <summary>
    ''' Empty rather than Nothing, so it can be concatenated into error messages before a path is
    ''' set.
    ''' </summary>
    Private p_chemin_fichier_configuration As String = ""
    ''' <summary>
    ''' Chemin complet du fichier de configuration (fichier trombi.ini)
    ''' </summary>
    Public Overridable Property chemin_fichier_configuration() As String
        Get
            Return p_chemin_fichier_configuration
        End Get
        Set(ByVal value As String)
            p_chemin_fichier_configuration = value
        End Set
    End Property


    ''' <summary>
    ''' Shared: one value for the whole process, kept across instances and subclasses, and not reset
    ''' when a new instance is created.
    ''' </summary>
    Private Shared p_repertoire_en_cours As String = ""
    ''' <summary>
    ''' Conserve le répertoire de travail de l'utilisateur dans l'onglet "photo".
    ''' Utile pour optimiser les transitions vers d'autres répertoires.
    ''' </summary>
    Public Shared Property repertoire_en_cours As String
        Get
            Return p_repertoire_en_cours
        End Get
        Set(ByVal value As String)
            p_repertoire_en_cours = value
        End Set
    End Property

    ''' <summary>
    ''' Starts at zero until a caller sets it.
    ''' </summary>
    Private p_luminosite As Single = 0.0#
    ''' <summary>
    ''' Valeur de la luminosité des photos.
    ''' Utilisée dans l'outil de modification du tags XMP des photos. 
    ''' </summary>
    Public Overridable Property luminosite_photos() As Single
        Get
            Return p_luminosite
        End Get
        Set(ByVal value As Single)
            p_luminosite = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Sous-répertoire dans lequel sont exportées les photos renommées.
    ''' </summary>
    Public Shared ReadOnly Property repertoire_photos_export_permanent() As String
        Get
            ' Carries a separator on both sides so it can sit between a base folder with no
            ' trailing separator and a file name, e.g. "C:\trombi" & this & "a.jpg".
            Return "\photos renommées\"
        End Get
    End Property

#Region "Variables spécifiques à ODS car leur fonctionnement est un peu étrange"

    ''' <summary>
    ''' Chemin complet sur le disque du répertoire de travail. 
    ''' Spécial ODS car ce format a quelques limitations.
    ''' </summary>
    Public Overridable ReadOnly Property ods_repertoire_extraction() As String
        Get
            ' repertoire_travail must end with a separator, because "temp_ods\" is appended
            ' directly; the XML and zip paths below derive from this one.
            Return repertoire_travail & "temp_ods\"
        End Get
    End Property

    ''' <summary>
    ''' 'chemin du fichier content.xml dans lequel les données sont stockées avant un envoi sur ods
    ''' </summary>
    Public Overridable ReadOnly Property ods_chemin_xml() As String
        Get
            Return ods_repertoire_extraction & "content.xml"
        End Get
    End Property

    ''' <summary>
    ''' chemin du fichier Zip généré par l'application avant sa conversion en fichier Ods. 
    ''' Ce fichier est dans le repertoire racine de l'application
    ''' </summary>
    Public Overridable ReadOnly Property ods_chemin_zip() As String
        Get
            ' Built from ods_repertoire_extraction, so overriding that property moves both the zip
            ' and content.xml together.
            Return ods_repertoire_extraction & "ficOds.zip"
        End Get
    End Property

#End Region

End Class
