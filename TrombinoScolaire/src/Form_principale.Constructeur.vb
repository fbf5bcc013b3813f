Partial Public Class Form_principale
    Inherits TrombinoCommun.Form_principale

#Region "Propriétés et objets"
#End Region
#Region "Constructeur, initialisations etc..."
    ''' <summary>
    ''' Every control field in this class is Nothing until InitializeComponent runs, so any setup
    ''' that uses them must come after that call.
    ''' </summary>
    Public Sub New()

        'Cet appel est requis par le concepteur.
        InitializeComponent()

        'Ajoutez une initialisation quelconque après l'appel InitializeComponent()

    End Sub

    ''' <summary>
    ''' Managed resources are released only when disposing is True, meaning an explicit Dispose
    ''' call; on the finalizer path other managed objects may already be finalized and must not be
    ''' touched.
    ''' </summary>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            ' components stays Nothing when no designer component needs a container, so this check
            ' avoids a NullReferenceException.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call must run on both paths so the base form can release its own resources and
        ' window handle.
        MyBase.Dispose(disposing)
    End Sub
#End Region
#Region "Menu principal"
    'menu fichier
    'menu eleve
    'menu photos
    'menu aide
#End Region
#Region "Menu boutons"
#End Region


End Class
