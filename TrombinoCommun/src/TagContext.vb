''' <summary>
''' Describes a rectangular drawing area by its four edges, plus horizontal and vertical alignment
''' strings, which layout elements pass down to their children. Width and Height are computed as max
''' minus min on each call, so they follow any edge change; for example, XMin 50 and XMax 250 give
''' Width 200. Clone copies all six values into a new object, so a parent can hand each child its
''' own area to shift or resize without moving the parent's area or a sibling's.
''' </summary>
Public Class TagContext
    Implements ICloneable
    Private m_xmin, m_xmax, m_ymin, m_ymax As Single
    Private m_halign, m_valign As String

    Public Property XMin() As Single
        Get
            Return m_xmin
        End Get
        Set(ByVal value As Single)
            m_xmin = value
        End Set
    End Property

    Public Property XMax() As Single
        Get
            Return m_xmax
        End Get
        Set(ByVal value As Single)
            m_xmax = value
        End Set
    End Property

    Public Property YMin() As Single
        Get
            Return m_ymin
        End Get
        Set(ByVal value As Single)
            m_ymin = value
        End Set
    End Property

    Public Property YMax() As Single
        Get
            Return m_ymax
        End Get
        Set(ByVal value As Single)
            m_ymax = value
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

    Public Function Width() As Single
        Return m_xmax - m_xmin
    End Function

    Public Function Height() As Single
        Return m_ymax - m_ymin
    End Function

    Public Overrides Function ToString() As String
        Return "Ctx(m_xmin=" & m_xmin & "m_xmax=" & m_xmax & _
                    "m_ymin=" & m_ymin & "m_ymax=" & m_ymax & _
                    "m_valign=" & m_valign & "m_halign=" & m_halign & ")"
    End Function

    ''' <summary>
    ''' Callers cast the result back to TagContext; every field is a Single or a String, so the copy
    ''' holds nothing mutable in common with the source.
    ''' </summary>
    Public Function Clone() As Object Implements System.ICloneable.Clone
        Dim new_clone As New TagContext
        new_clone.HAlign = Me.HAlign
        new_clone.VAlign = Me.VAlign
        new_clone.XMin = Me.XMin
        new_clone.XMax = Me.XMax
        new_clone.YMin = Me.YMin
        new_clone.YMax = Me.YMax
        Return new_clone
    End Function
End Class
