' A ComboBox that clears its text selection whenever it paints, gains focus or changes visibility.
Imports System.Windows.Forms

Public Class Cl_combobox
    Inherits ComboBox

    ''' <summary>
    ''' MyBase.OnPaint is not called, so Paint event subscribers are not raised.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Me.SelectionLength = 0
    End Sub

    Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
        MyBase.OnGotFocus(e)
        Me.SelectionLength = 0
    End Sub

    Protected Overrides Sub OnVisibleChanged(ByVal e As EventArgs)
        MyBase.OnVisibleChanged(e)
        Me.SelectionLength = 0

    End Sub

    Protected Overrides Sub SetVisibleCore(ByVal value As Boolean)
        MyBase.SetVisibleCore(value)
        Me.SelectionLength = 0
    End Sub

End Class
