' Lays out a page element: it takes the full size of the parent context and prints each child in
' that area before drawing itself.
Imports System.Drawing.Printing
Imports System.Xml

Public Class Page
    Inherits TagElement

    Public Sub New(ByVal node As XmlNode)
        MyBase.New(node)
    End Sub


    Public Overrides Sub imprime(ByRef e As PrintPageEventArgs, ByVal parentContext As TagContext)
        Me.Width = parentContext.Width()
        Me.Height = parentContext.Height()
        Me.GraphicalContext = CType(Me.updateContext(parentContext).Clone, TagContext)
        If Not elements Is Nothing Then
            For Each element As TagElement In elements
                ' Each child gets its own clone, so a context one child changes never reaches its
                ' siblings.
                Dim ctx As TagContext = CType(Me.GraphicalContext.Clone, TagContext)
                element.imprime(e, ctx)
            Next
        End If

        Me.drawMe(e)
    End Sub

    Protected Overrides Function updateContext(ByVal availableDrawingContext As TagContext) As TagContext
        Return availableDrawingContext
    End Function

End Class
