' Lays out a table cell. At construction it stacks its children vertically, summing their heights
' and keeping the widest width. At print time it takes the whole area given by its row, asks each
' child to remeasure against that area, and prints the children one below another inside it. The
' cell's own halign and valign are written into the area it received, so its children are
' positioned by them.
Imports System.Drawing
Imports System.Xml

Public Class Td
    Inherits TagElement

#Region "Constructeur"
    Public Sub New(ByVal node As XmlNode)
        MyBase.New(node)

        ' A cell with no accepted children keeps the sizes from its own attributes.
        If Not elements Is Nothing Then
            For Each element As TagElement In elements
                Dim largeur_theElement As Integer = element.Width
                Dim hauteur_theElement As Integer = element.Height

                Height += hauteur_theElement
                If largeur_theElement > Width Then
                    Width = largeur_theElement
                End If
            Next
        End If
    End Sub
#End Region


#Region "Méthodes"
    Public Overrides Sub imprime(ByRef e As System.Drawing.Printing.PrintPageEventArgs, ByVal parentContext As TagContext)
        ' The row's area becomes the starting size. Child heights are then added on top and child
        ' widths can only widen it; for example, an area 100 high with a child 20 high gives
        ' Height 120.
        Width = parentContext.Width()
        Height = parentContext.Height()
        ' La plupart du temps, un seul element est présent

        If Not elements Is Nothing Then
            For Each element As TagElement In elements
                ' Repositionnement du contexte
                element.recomputeDimensions(e.Graphics, Width, Height)
                Dim largeur_theElement As Integer = element.Width
                Dim hauteur_theElement As Integer = element.Height
                Height += hauteur_theElement
                If largeur_theElement > Width Then
                    Width = largeur_theElement
                End If
            Next
        End If

        ' updateContext changes parentContext in place, so the clone keeps GraphicalContext
        ' separate from the object the row passed in.
        Me.GraphicalContext = CType(updateContext(parentContext).Clone(), TagContext)

        ' La plupart du temps, un seul element est présent
        If Not elements Is Nothing Then
            Dim Y_ad As Single = 0
            For Each element As TagElement In elements
                Dim new_context As TagContext = CType(GraphicalContext.Clone(), TagContext)
                new_context.XMin = MyCommonLib.alignElementAndComputeX(element.Width, new_context)
                new_context.XMax = new_context.XMin + element.Width

                new_context.YMin = MyCommonLib.alignElementAndComputeY(element.Height, new_context)
                new_context.YMax = new_context.YMin + element.Height

                ' Each child is first aligned on its own, then pushed down by the heights of the
                ' children already printed; with children 15 and 20 high, the second starts 15
                ' below its aligned top.
                new_context.YMin += Y_ad
                new_context.YMax = new_context.YMin + element.Height
                element.imprime(e, new_context)
                Y_ad += new_context.Height
            Next
        End If
        Me.drawMe(e)
    End Sub
#End Region


#Region "Méthodes privées"
    Protected Overrides Function updateContext(ByVal availableDrawingContext As TagContext) As TagContext
        availableDrawingContext.VAlign = Me.VAlign
        availableDrawingContext.HAlign = Me.HAlign
        Return availableDrawingContext
    End Function
#End Region


End Class
