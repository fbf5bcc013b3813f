' Stands in for System.Data.OleDb.OleDbCommand: runs CommandText on the connection's Access base
' (translated to SQLite by AccessSql), or answers "SELECT * FROM [table]" from an Excel sheet or
' a dBASE file. A reader holds its whole result, so no lock stays on the base while it is open.
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.OleDb

    Public Class OleDbCommand

        Public Property CommandText As String
        Public Property Connection As OleDbConnection

        Public Function ExecuteNonQuery() As Integer
            Using commande = CommandeAccess()
                Return commande.ExecuteNonQuery()
            End Using
        End Function

        Public Function ExecuteReader() As OleDbDataReader
            Dim connexion = ConnexionOuverte()
            If connexion.Base Is Nothing Then
                Dim table = NomTable(CommandText)
                If connexion.Classeur IsNot Nothing Then Return connexion.Classeur.Lire(table)
                Return TableDBase.Lire(connexion.DossierDBase, table)
            End If
            Using commande = CommandeAccess(), lecteur = commande.ExecuteReader()
                Dim noms(lecteur.FieldCount - 1) As String
                Dim ouiNon(lecteur.FieldCount - 1) As Boolean
                For i = 0 To noms.Length - 1
                    noms(i) = lecteur.GetName(i)
                    ouiNon(i) = AccessSql.EstTypeOuiNon(lecteur.GetDataTypeName(i))
                Next
                Dim lignes As New List(Of Object())
                While lecteur.Read()
                    Dim ligne(noms.Length - 1) As Object
                    For i = 0 To noms.Length - 1
                        ligne(i) = AccessSql.ValeurLue(lecteur.GetValue(i), ouiNon(i))
                    Next
                    lignes.Add(ligne)
                End While
                Return New OleDbDataReader(noms, lignes)
            End Using
        End Function

        Private Function ConnexionOuverte() As OleDbConnection
            If Connection Is Nothing OrElse (Connection.Base Is Nothing AndAlso Connection.Classeur Is Nothing AndAlso Connection.DossierDBase Is Nothing) Then
                Throw New InvalidOperationException("The command needs an open connection.")
            End If
            Return Connection
        End Function

        Private Function CommandeAccess() As SqliteCommand
            Dim connexion = ConnexionOuverte()
            If connexion.Base Is Nothing Then Throw New NotSupportedException("Excel and dBASE sources are read only.")
            Dim commande = connexion.Base.CreateCommand()
            commande.CommandText = AccessSql.Traduire(CommandText)
            Return commande
        End Function

        ''' <summary>The table of the only query sent to Excel and dBASE: SELECT * FROM [table].</summary>
        Private Shared Function NomTable(sql As String) As String
            Dim m = Regex.Match(If(sql, ""), "^\s*SELECT\s+\*\s+FROM\s+\[([^\]]+)\]\s*;?\s*$", RegexOptions.IgnoreCase)
            If Not m.Success Then Throw New NotSupportedException("Only SELECT * FROM [table] is read from Excel and dBASE sources: " & sql)
            Return m.Groups(1).Value
        End Function

    End Class

End Namespace
