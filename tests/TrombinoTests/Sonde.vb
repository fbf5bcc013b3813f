Imports System.Reflection
Public Class SondeTests
    Shared Sub Arbre(c As Control, n As Integer)
        Console.WriteLine(New String(" "c, n) & c.GetType().FullName & " name=" & c.Name & " text=" & c.Text & " vis=" & c.Visible)
        For Each e As Control In c.Controls
            Arbre(e, n + 2)
        Next
    End Sub
    <Fact>
    Public Sub Sonde()
        Programme.Preparer()
        Dim d As New FolderBrowserDialog
        d.SelectedPath = "/tmp"
        Dim r As DialogResult
        Directory.CreateDirectory("/tmp/home106/a b/c")
        d.SelectedPath = "/tmp/home106/a b/c"
        Dim vues = Programme.Repondre(Sub() r = d.ShowDialog(), Sub(fenetre)
                                                                    fenetre.Controls.OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick()
                                                                End Sub)
        Console.WriteLine("FB: " & r.ToString & " " & d.SelectedPath)
        Dim s As String = "x"
        vues = Programme.Repondre(Sub() s = InputBox("question", "titre", "defaut"), Sub(fenetre)
                                                                    Arbre(fenetre, 0)
                                                                    fenetre.Close()
                                                                End Sub)
        Console.WriteLine("IB: [" & s & "]")
    End Sub
End Class
