' Pairs a display name with an integer value, so one object carries both the text and the number
' for a single choice.
Imports Microsoft.VisualBasic
Public Class CCBoxItem

    Private p_valeur As Int32

    Private p_nom As String = String.Empty

    Public Property Valeur() As Int32
        Get
            Return p_valeur
        End Get
        Set(ByVal value As Int32)
            p_valeur = value
        End Set
    End Property

    Public Property Nom() As String
        Get
            Return p_nom
        End Get
        Set(ByVal value As String)
            p_nom = value
        End Set
    End Property

    Public Sub New()
    End Sub

    Public Sub New(ByVal name As String, ByVal val As Integer)
        Nom = name
        Valeur = val
    End Sub

    Public Overrides Function ToString() As String
        ' New("a", 3) gives "name: 'a', value: 3"; a default-built item shows an empty name and 0.
        Return String.Format("name: '{0}', value: {1}", Nom, Valeur)
    End Function

End Class
