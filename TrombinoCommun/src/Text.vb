' Draws a run of text. The constructor takes the node's inner XML as the string, and turns the
' orientation, font-style and font-color attributes, together with the inherited size and family,
' into a string format, a Font and a Brush. recomputeDimensions measures that text inside a given
' area and stores the result as Width and Height, which a parent cell uses to place it. imprime
' then aligns the text area within the area it receives, draws the string in a measured rectangle
' and adds any borders.
Imports System.Drawing
Imports System.Xml
Public Class Text
    Inherits TagElement

    Private textContent As String = ""
    Private myFont As Font
    Private orientation As String = ""
    Private myFontStyle As String = ""
    Private color As Brush

#Region "Constructeur"

    Public Sub New(ByVal node As XmlNode)
        MyBase.New(node)
        ' InnerXml keeps any markup inside the node as literal characters in the printed text.
        textContent = node.InnerXml
        Dim orientationNode As XmlNode = node.Attributes.GetNamedItem("orientation")
        If Not orientationNode Is Nothing Then
            orientation = orientationNode.Value
        End If
        Dim myFontStyleNode As XmlNode = node.Attributes.GetNamedItem("font-style")
        Dim myFontStyle As Drawing.FontStyle
        If Not myFontStyleNode Is Nothing Then
            ' Only one style is applied; unknown values fall back to regular.
            Select Case myFontStyleNode.Value
                Case "bold"
                    myFontStyle = Drawing.FontStyle.Bold
                Case "italic"
                    myFontStyle = Drawing.FontStyle.Italic
                Case "underline"
                    myFontStyle = Drawing.FontStyle.Underline
                Case Else
                    myFontStyle = Drawing.FontStyle.Regular
            End Select
        Else
            myFontStyle = Drawing.FontStyle.Regular
        End If
        ' A size of 0 is raised to 1, because a Font cannot be created with a zero size.
        If Me.m_fontSize = 0 Then
            Me.m_fontSize = 1
        End If
        myFont = New Font(Me.m_fontFamily, CSng(Me.m_fontSize), myFontStyle)

        Dim myFontColorNode As XmlNode = node.Attributes.GetNamedItem("font-color")
        ' The brush is black unless font-color is exactly "red" or "white"; other names, or other
        ' casing, stay black.
        color = Brushes.Black
        If Not myFontColorNode Is Nothing Then
            Select Case myFontColorNode.Value
                Case "black"
                    color = Brushes.Black
                Case "red"
                    color = Brushes.Red
                Case "white"
                    color = Brushes.White
                Case Else
                    color = Brushes.Black
            End Select
        End If
    End Sub

#End Region


#Region "Méthodes"
    Public Overrides Sub imprime(ByRef e As System.Drawing.Printing.PrintPageEventArgs, ByVal parentContext As TagContext)
        Me.GraphicalContext = updateContext(CType(parentContext.Clone(), TagContext))

        Dim myStringFormat As New StringFormat
        If orientation = "vertical" Then
            myStringFormat.FormatFlags = StringFormatFlags.DirectionVertical
        End If

        Dim sizeArea As New SizeF(parentContext.Width(), parentContext.Height())

        Dim measuredWidth, measuredHeight As Single

        ' The drawing box is widened by 15 plus the font size beyond the measured width; for
        ' example, 8-point text measuring 100 wide is drawn in a box 123 wide.
        measuredWidth = e.Graphics.MeasureString(textContent, myFont, sizeArea, myStringFormat).Width + 15 + Me.m_fontSize
        measuredHeight = e.Graphics.MeasureString(textContent, myFont, sizeArea, myStringFormat).Height

        Dim textRectangle As New RectangleF(Me.GraphicalContext.XMin, Me.GraphicalContext.YMin, measuredWidth, measuredHeight)

        e.Graphics.DrawString(textContent, myFont, Me.color, textRectangle, myStringFormat)

        Me.drawMe(e)
    End Sub
#End Region


#Region "Méthodes privées"
    Protected Overrides Function updateContext(ByVal availableDrawingContext As TagContext) As TagContext
        Dim newctx As TagContext = CType(availableDrawingContext.Clone(), TagContext)
        newctx.XMin = MyCommonLib.alignElementAndComputeX(Width, newctx)
        newctx.XMax = newctx.XMin + Width

        newctx.YMin = MyCommonLib.alignElementAndComputeY(Height, newctx)
        newctx.YMax = newctx.YMin + Height

        Return newctx
    End Function
#End Region

    Public Overrides Sub recomputeDimensions(ByVal graph As System.Drawing.Graphics, ByVal _width As Single, ByVal _height As Single)
        Dim myStringFormat As New StringFormat
        If orientation = "vertical" Then
            myStringFormat.FormatFlags = StringFormatFlags.DirectionVertical
        End If

        Dim sizeArea As New SizeF(_width, _height)
        Dim sizeS As SizeF = graph.MeasureString(textContent, myFont, sizeArea, myStringFormat)
        ' Assigning a Single to the Integer properties rounds the measured size to whole units.
        Width = sizeS.Width
        Height = sizeS.Height
    End Sub

End Class
