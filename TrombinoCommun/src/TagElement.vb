' Base of the printable layout tree built from XML: each node's attributes set size, alignment,
' border and font fields, and each child node that ElementFactory turns into an element is kept,
' in order, in elements. Printing walks the tree top-down. A subclass's imprime receives its
' parent's area as a TagContext, derives its own area through updateContext and stores it in
' GraphicalContext. It then prints its children in sub-areas and calls drawMe to stroke borders
' around that area. recomputeDimensions lets a parent ask a child to remeasure itself against an
' available size before layout.
Imports System
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Xml
Public MustInherit Class TagElement
    ''' <summary>
    ''' Width and height hold either an absolute size or, when the matching percentage flag is set,
    ''' the raw percentage number; for example, "80%" is stored as 80.
    ''' </summary>
    Private m_width As Integer = 0
    Private m_height As Integer = 0
    Private m_halign, m_valign As String
    Private m_borderWidth As Integer = 0
    Protected m_inLineMode As Boolean = True
    ''' <summary>
    ''' Font defaults for subclasses that draw text, used when the node has no size or family
    ''' attribute.
    ''' </summary>
    Protected m_fontSize As Integer = 8
    Protected m_fontFamily As String = "Arial"
    Private m_borderColor As String = "Black"
    Private m_borderLeftWidth As Integer = 0
    Private m_borderRightWidth As Integer = 0
    Private m_borderTopWidth As Integer = 0
    Private m_borderBottomWidth As Integer = 0
    ''' <summary>
    ''' Set by SetElementAttributes from a trailing % on the width attribute, telling layout code to
    ''' read Width as a percentage of the parent area.
    ''' </summary>
    Private m_width_percentage As Boolean
    Public Property IsWidthInPercentage() As Boolean
        Get
            Return m_width_percentage
        End Get
        Set(ByVal value As Boolean)
            m_width_percentage = value
        End Set
    End Property
    Private m_height_percentage As Boolean
    Public Property IsHeightInPercentage() As Boolean
        Get
            Return m_height_percentage
        End Get
        Set(ByVal value As Boolean)
            m_height_percentage = value
        End Set
    End Property
    ''' <summary>
    ''' Starts as an empty area, so drawMe has something to read before imprime assigns the
    ''' element's real area.
    ''' </summary>
    Private graphicContext As TagContext = New TagContext
    ''' <summary>
    ''' Stays Nothing when no child node yields an element, so subclasses check for Nothing before
    ''' walking it.
    ''' </summary>
    Protected elements() As TagElement
#Region "Constructeur"
    Public Sub New()
    End Sub

    Public Sub New(ByVal node As XmlNode)
        ' Attributes are read before children are built, so subclass constructors running after
        ' MyBase.New see both the node's own sizes and its children.
        SetElementAttributes(node)

        elements = Nothing
        ' One-based count of the next slot; the array grows by one for each accepted child, so
        ' three accepted children fill indexes 0 to 2.
        Dim currentElement As Integer = 1
        For Each childNode As XmlNode In node.ChildNodes
            ' Reconnaissance alpha-numérique du tag nommé par element_name

            Dim oneElement As TagElement = ElementFactory.NewElement(childNode)
            ' Nodes for which the factory returns Nothing are skipped, so the array holds no empty
            ' slots.
            If oneElement Is Nothing Then
                Continue For
            End If
            ReDim Preserve elements(currentElement - 1)
            elements(currentElement - 1) = oneElement
            currentElement += 1

        Next
    End Sub
#End Region


#Region "Méthodes"
    ''' <summary>
    ''' Does nothing at this level; each printable subclass overrides it to lay out and draw itself
    ''' within parentContext.
    ''' </summary>
    Public Overridable Sub imprime(ByRef ev As PrintPageEventArgs, ByVal parentContext As TagContext)
    End Sub
#End Region


#Region "Méthodes privées"

    ''' <summary>
    ''' The default passes the parent area through unchanged; subclasses override it to apply their
    ''' own alignment or size.
    ''' </summary>
    Protected Overridable Function updateContext(ByVal ctx As TagContext) As TagContext
        Return ctx
    End Function

    Protected Overridable Sub drawMe(ByRef e As PrintPageEventArgs)
        ' Only a width of exactly 1 draws a border; any other value, including 0, leaves that
        ' border undrawn. The same rule holds for each side below.
        If Me.BorderWidth = 1 Then
            e.Graphics.DrawRectangle(MyCommonLib.getPen(BorderColor, BorderWidth), GraphicalContext.XMin, GraphicalContext.YMin, GraphicalContext.Width(), GraphicalContext.Height())
        End If

        ' Corners are computed from the stored area, so each side line meets the others at the
        ' same points.
        Dim topLeft As PointF = New PointF(GraphicalContext.XMin, GraphicalContext.YMin)
        Dim topRight As PointF = New PointF(GraphicalContext.XMin + GraphicalContext.Width(), GraphicalContext.YMin)
        Dim bottomLeft As PointF = New PointF(GraphicalContext.XMin, GraphicalContext.YMin + GraphicalContext.Height())
        Dim bottomRight As PointF = New PointF(GraphicalContext.XMin + GraphicalContext.Width(), GraphicalContext.YMin + GraphicalContext.Height())

        If Me.BorderLeftWidth = 1 Then
            e.Graphics.DrawLine(MyCommonLib.getPen(BorderColor, BorderLeftWidth), topLeft, bottomLeft)
        End If

        If Me.BorderRightWidth = 1 Then
            e.Graphics.DrawLine(MyCommonLib.getPen(BorderColor, BorderRightWidth), topRight, bottomRight)
        End If

        If Me.BorderTopWidth = 1 Then
            e.Graphics.DrawLine(MyCommonLib.getPen(BorderColor, BorderTopWidth), topLeft, topRight)
        End If

        If Me.BorderBottomWidth = 1 Then
            e.Graphics.DrawLine(MyCommonLib.getPen(BorderColor, BorderBottomWidth), bottomLeft, bottomRight)
        End If

    End Sub

    Private Sub SetElementAttributes(ByVal node As XmlNode)
        For Each attr As XmlAttribute In node.Attributes
            ' Unknown attribute names are ignored, and CInt throws on a value that is not numeric,
            ' which stops construction of the whole tree.
            Select Case attr.Name
                Case "width"
                    Dim largeur As String = attr.Value
                    ' A trailing % is cut off before conversion, so "50%" sets the flag and stores
                    ' 50; any other value clears the flag for this node.
                    If largeur.EndsWith("%") Then
                        IsWidthInPercentage = True
                        largeur = Mid(largeur, 1, Len(largeur) - 1)
                    Else
                        IsWidthInPercentage = False
                    End If
                    m_width = CInt(largeur)
                Case "height"
                    Dim hauteur As String = attr.Value
                    If hauteur.EndsWith("%") Then
                        IsHeightInPercentage = True
                        hauteur = Mid(hauteur, 1, Len(hauteur) - 1)
                    Else
                        IsHeightInPercentage = False
                    End If
                    m_height = CInt(hauteur)
                Case "halign"
                    m_halign = attr.Value
                Case "valign"
                    m_valign = attr.Value
                Case "border-width"
                    m_borderWidth = CInt(attr.Value)
                Case "border-left-width"
                    m_borderLeftWidth = CInt(attr.Value)
                Case "border-right-width"
                    m_borderRightWidth = CInt(attr.Value)
                Case "border-top-width"
                    m_borderTopWidth = CInt(attr.Value)
                Case "border-bottom-width"
                    m_borderBottomWidth = CInt(attr.Value)
                Case "border-color"
                    m_borderColor = attr.Value
                ' size and family feed the font fields used by text elements rather than the
                ' element's box.
                Case "size"
                    m_fontSize = CInt(attr.Value)
                Case "family"
                    m_fontFamily = attr.Value
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Reports width and height with labels taken from the shared language texts, for display.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Cl_Commun.langue.get_texte("largeElemtTag") & ":" & Width & " " & Cl_Commun.langue.get_texte("hauteur") & ":" & Height
    End Function


    ''' <summary>
    ''' Empty by default; elements whose size depends on measurement, such as text, override it.
    ''' </summary>
    Public Overridable Sub recomputeDimensions(ByVal graph As System.Drawing.Graphics, ByVal _width As Single, ByVal _height As Single)

    End Sub

#End Region

#Region "Proriétés"
    Public Property Width() As Integer
        Get
            Return m_width
        End Get
        Set(ByVal value As Integer)
            m_width = value
        End Set
    End Property

    Public Property Height() As Integer
        Get
            Return m_height
        End Get
        Set(ByVal value As Integer)
            m_height = value
        End Set
    End Property

    Public Property HAlign() As String
        Get
            Return m_halign
        End Get
        Set(ByVal value As String)
            m_halign = value
        End Set
    End Property

    Public Property VAlign() As String
        Get
            Return m_valign
        End Get
        Set(ByVal value As String)
            m_valign = value
        End Set
    End Property

    Public Property BorderWidth() As Integer
        Get
            Return m_borderWidth
        End Get
        Set(ByVal value As Integer)
            m_borderWidth = value
        End Set
    End Property

    Public Property BorderLeftWidth() As Integer
        Get
            Return m_borderLeftWidth
        End Get
        Set(ByVal value As Integer)
            m_borderLeftWidth = value
        End Set
    End Property

    Public Property BorderTopWidth() As Integer
        Get
            Return m_borderTopWidth
        End Get
        Set(ByVal value As Integer)
            m_borderTopWidth = value
        End Set
    End Property

    Public Property BorderBottomWidth() As Integer
        Get
            Return m_borderBottomWidth
        End Get
        Set(ByVal value As Integer)
            m_borderBottomWidth = value
        End Set
    End Property

    Public Property BorderRightWidth() As Integer
        Get
            Return m_borderRightWidth
        End Get
        Set(ByVal value As Integer)
            m_borderRightWidth = value
        End Set
    End Property

    Public Property BorderColor() As String
        Get
            Return m_borderColor
        End Get
        Set(ByVal value As String)
            m_borderColor = value
        End Set
    End Property

    Public Property GraphicalContext() As TagContext
        Get
            Return graphicContext
        End Get
        Set(ByVal value As TagContext)
            graphicContext = value
        End Set
    End Property
#End Region
End Class
