' Lays out a table row: at construction its width is the sum of its cells' widths and its height
' that of the tallest cell. At print time it grows to fill the area it is given and places its
' cells left to right. Any width left over beyond the row's own is shared equally among the cells;
' for example, a row 300 wide in an area 420 wide gives each of three cells 40 extra.
Imports System.Drawing
Imports System.Xml

Public Class Tr
    Inherits TagElement

#Region "Constructeur"
    Public Sub New(ByVal node As XmlNode)
        MyBase.New(node)
        ' Every child is taken as a Td, and the cast fails for any other element type.
        For Each thetd As Td In elements
            Dim largeur_theTd As Integer = thetd.Width
            Dim hauteur_theTd As Integer = thetd.Height

            Width += largeur_theTd
            If hauteur_theTd > Height Then
                Height = hauteur_theTd
            End If
        Next
    End Sub
#End Region


#Region "Méthodes"
    Public Overrides Sub imprime(ByRef e As System.Drawing.Printing.PrintPageEventArgs, ByVal parentContext As TagContext)
        Dim largeur_disponible As Single = 0
        Dim hauteur_disponible As Single = 0

        If parentContext.Width > Width Then
            largeur_disponible = parentContext.Width - Me.Width
            Me.Width = parentContext.Width
        End If
        If parentContext.Height > Height Then
            hauteur_disponible = parentContext.Height - Me.Height
            Me.Height = parentContext.Height
        End If

        Me.GraphicalContext = CType(updateContext(parentContext).Clone(), TagContext)
        If Not elements Is Nothing Then

            Dim X_ad As Single = 0

            For Each element As Td In elements
                Dim new_context As TagContext = CType(GraphicalContext.Clone(), TagContext)

                ' On élargit le TD s'il reste de la place
                Dim largeur_td As Single = largeur_disponible / elements.Length
                new_context.XMin += X_ad
                new_context.XMax = new_context.XMin + element.Width + largeur_td
                element.imprime(e, new_context)
                X_ad += new_context.Width
            Next
        End If
        Me.drawMe(e)
    End Sub
#End Region

#Region "Méthodes privées"
    Protected Overrides Function updateContext(ByVal availableDrawingContext As TagContext) As TagContext
        ' The parent's area object is returned as is; imprime clones it before offsetting
        ' children.
        Return availableDrawingContext
    End Function
#End Region


End Class
