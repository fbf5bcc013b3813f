' Turns an XML node into the layout element object that matches its tag name, or returns Nothing
' when the tag is not recognised.
Imports System.Xml

Public Class ElementFactory

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Callers must check for Nothing, because any tag outside the six handled names falls to Case
    ''' Else.
    ''' </summary>
    Public Shared Function NewElement(ByVal xmlNode As XmlNode) As Object
        Select Case xmlNode.Name
            Case "page"
                Return New Page(xmlNode)
            Case "table"
                Return New Table(xmlNode)
            Case "tr"
                Return New Tr(xmlNode)
            Case "td"
                Return New Td(xmlNode)
            Case "img"
                Return New Img(xmlNode)
            ' A "font" node produces a Text element, not a type named after the tag.
            Case "font"
                Return New Text(xmlNode)
            Case Else
                Return Nothing
        End Select
    End Function

End Class
