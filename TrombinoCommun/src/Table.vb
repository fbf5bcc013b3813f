Imports System.Drawing
Imports System.Xml
''' <summary>
''' Table of Tr rows. Its natural size is the widest row and the sum of the row heights.
''' </summary>
Public Class Table
    Inherits TagElement

#Region "Constructeur"
    Public Sub New(ByVal node As XmlNode)
        MyBase.New(node)
        Dim hauteur_lignes As Integer = 0
        For Each thetr As Tr In elements
            Dim largeur_theTR As Integer = thetr.Width
            Dim hauteur_theTR As Integer = thetr.Height

            ' A percentage width keeps the raw percentage in Width. Only absolute sizes are
            ' replaced by the row sizes, when these are larger.
            If largeur_theTR > Width And Not Me.IsWidthInPercentage Then
                Width = largeur_theTR
            End If
            hauteur_lignes += hauteur_theTR
            If hauteur_lignes > Height And Not Me.IsHeightInPercentage Then
                Height = hauteur_lignes
            End If

        Next
    End Sub
#End Region


#Region "Méthodes"
    Public Overrides Sub imprime(ByRef e As System.Drawing.Printing.PrintPageEventArgs, ByVal parentContext As TagContext)
        Dim hauteur_totale_elements As Single
        '   Si Table = 100%
        If Me.IsWidthInPercentage Then
            Dim largeur_ctx As Single = parentContext.Width
            ' Example: a parent width of 700 with width="50%" gives 350. If the widest row is 400,
            ' the table takes 400.
            Dim largeur_table As Single = largeur_ctx * Width / 100
            Dim largeur_max_elements As Single = 0

            '   On calcule la plus grande largeur des éléments contenus dans la table
            For Each element As Tr In elements
                If largeur_max_elements < element.Width Then
                    largeur_max_elements = element.Width
                End If
            Next

            If largeur_max_elements < largeur_table Then
                Width = largeur_table
            Else
                'Si la largeur des éléments dépasse la largeur de la table, on la garde
                Width = largeur_max_elements
            End If
        End If

        ' Stays 0 for an absolute height, so the rows then get only their own height with no share
        ' of the spare space.
        hauteur_totale_elements = 0
        '   Si Table = 100%
        If Me.IsHeightInPercentage Then
            Dim hauteur_ctx As Single = parentContext.Height
            Dim hauteur_table As Single = hauteur_ctx * Height / 100

            ' On calcule la somme des hauteurs des éléments contenus dans la table
            For Each element As Tr In elements
                hauteur_totale_elements += element.Height
            Next

            If hauteur_totale_elements < hauteur_table Then
                Height = hauteur_table
            Else
                Height = hauteur_totale_elements
            End If
        End If

        Me.GraphicalContext = updateContext(parentContext)
        Dim Y_ad As Single = 0

        ' Spare height is split evenly across the rows. Example: a context of 300 and rows
        ' totalling 240 over 3 rows gives each row 20 extra.
        Dim hauteur_en_plus_par_ligne As Single = (Me.GraphicalContext.Height - hauteur_totale_elements) / elements.Length
        Dim new_context As TagContext
        '   il faut créer un nouveau contexte pour les éléments internes à la table
        For Each element As Tr In elements
            ' Each row gets a fresh clone, pushed below the earlier rows by Y_ad.
            new_context = CType(Me.GraphicalContext.Clone(), TagContext)
            new_context.YMin += Y_ad
            If hauteur_totale_elements <> 0 Then
                new_context.YMax = new_context.YMin + element.Height + hauteur_en_plus_par_ligne
            Else
                new_context.YMax = new_context.YMin + element.Height
            End If
            element.imprime(e, new_context)

            Y_ad += new_context.Height
        Next
        ' The border is drawn after the rows, so it lies on top of them.
        Me.drawMe(e)
    End Sub

#End Region

#Region "Méthodes privées"
    ''' <summary>
    ''' The table's own alignment replaces the inherited one only when it is set. The box is then
    ''' positioned inside the parent using the table's Width and Height.
    ''' </summary>
    Protected Overrides Function updateContext(ByVal availableDrawingContext As TagContext) As TagContext
        Dim new_ctx As TagContext = CType(availableDrawingContext.Clone(), TagContext)

        If Not Me.HAlign Is Nothing Then
            new_ctx.HAlign = Me.HAlign
        End If
        If Not Me.VAlign Is Nothing Then
            new_ctx.VAlign = Me.VAlign
        End If
        new_ctx.XMin = MyCommonLib.alignElementAndComputeX(Me.Width, new_ctx)
        new_ctx.XMax = new_ctx.XMin + Me.Width
        new_ctx.YMin = MyCommonLib.alignElementAndComputeY(Me.Height, new_ctx)
        new_ctx.YMax = new_ctx.YMin + Me.Height
        Return new_ctx
    End Function
#End Region

End Class
