' Stands in for System.Data.OleDb.OleDbDataReader: a forward-only walk over a result held in
' memory. Item gives DBNull for NULL and throws IndexOutOfRangeException for an unknown column
' name, as the real reader does.

Namespace Global.OleDb

    Public Class OleDbDataReader

        Private ReadOnly noms As String()
        Private ReadOnly lignes As List(Of Object())
        Private position As Integer = -1
        Private ferme As Boolean

        Friend Sub New(noms As String(), lignes As List(Of Object()))
            Me.noms = noms
            Me.lignes = lignes
        End Sub

        Public Function Read() As Boolean
            If ferme Then Throw New InvalidOperationException("Invalid attempt to call Read when reader is closed.")
            If position < lignes.Count Then position += 1
            Return position < lignes.Count
        End Function

        Public ReadOnly Property FieldCount As Integer
            Get
                Return noms.Length
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As Object
            Get
                Return LigneCourante()(index)
            End Get
        End Property

        Default Public ReadOnly Property Item(name As String) As Object
            Get
                Dim index = Array.IndexOf(noms, name)
                If index < 0 Then index = Array.FindIndex(noms, Function(n) String.Equals(n, name, StringComparison.OrdinalIgnoreCase))
                If index < 0 Then Throw New IndexOutOfRangeException(name)
                Return LigneCourante()(index)
            End Get
        End Property

        Public Sub Close()
            ferme = True
        End Sub

        Private Function LigneCourante() As Object()
            If ferme Then Throw New InvalidOperationException("Invalid attempt to read when reader is closed.")
            If position < 0 OrElse position >= lignes.Count Then Throw New InvalidOperationException("No data exists for the row/column.")
            Return lignes(position)
        End Function

    End Class

End Namespace
