Public Module MyCommonLib
    ''' <summary>
    ''' Calculer et modifier 
    ''' </summary>
    ''' <param name="elementWidth">Width en pixel</param>
    ''' <returns>The computed value for ctx.xMin that would result in 
    ''' an alignment depending on ctx.HAling</returns>
    Public Function alignElementAndComputeX(ByVal elementWidth As Integer, ByVal ctx As TagContext) As Single

        ' An unknown or empty HAlign falls back to left. Centre example: XMin 100, XMax 300, width
        ' 50 gives 200 - 25 = 175.
        Select Case (ctx.HAlign)
            Case "center"
                Dim contextCenterX As Single = (ctx.XMax + ctx.XMin) / 2
                Dim elementHalfWidth As Single = elementWidth / 2
                Return contextCenterX - elementHalfWidth

            Case "right"
                Return (ctx.XMax - elementWidth)

            Case "left"
                Return (ctx.XMin)

            Case Else
                Return ctx.XMin
        End Select

    End Function
    ''' <summary>
    ''' Calculer et modifier 
    ''' </summary>
    ''' <param name="elementHeight">Height en pixel</param>
    ''' <returns>The computed value for ctx.YMin that would result in 
    ''' an alignment depending on ctx.VAling</returns>
    Public Function alignElementAndComputeY(ByVal elementHeight As Integer, ByVal ctx As TagContext) As Single

        ' An unknown VAlign falls back to top. Bottom example: YMax 500, height 80 gives 420.
        Select Case (ctx.VAlign)
            Case "middle"
                Dim contextCenterY As Single = (ctx.YMax + ctx.YMin) / 2
                Dim elementHalfHeight As Single = elementHeight / 2
                Return contextCenterY - elementHalfHeight

            Case "bottom"
                Return ctx.YMax - elementHeight

            Case "top"
                Return ctx.YMin

            Case Else
                Return ctx.YMin
        End Select

    End Function
    ''' <summary>
    ''' Retourne un objet Pen corrending à la couleur et à la largeur demandée
    ''' </summary>
    ''' <param name="borderColor">String représentant le nom de la couleur du crayon.
    ''' Les couleurs acceptées sont : red, blue, yellow et black (la valeur par défaut)</param>
    ''' <param name="borderWidth">Largeur de la bordure
    ''' </param>
    ''' <returns> Pen </returns>
    Public Function getPen(ByVal borderColor As String, ByVal borderWidth As Integer) As Pen
        Dim myColor As Color

        myColor = Color.Black
        ' Any other name, including Nothing, gives black.
        Select Case borderColor
            Case "blue"
                myColor = Color.Blue
            Case "red"
                myColor = Color.Red
            Case "yellow"
                myColor = Color.Yellow
        End Select
        Return New Pen(myColor, borderWidth)
    End Function

End Module
