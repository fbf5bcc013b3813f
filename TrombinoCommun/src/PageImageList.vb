''' <summary>
''' A plain List of Image with no added members.
''' </summary>
Class PageImageList
    Inherits System.Collections.Generic.List(Of Image)

End Class
