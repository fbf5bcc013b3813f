' Stands in for System.Data.OleDb.OleDbConnection with Provider=Microsoft.Jet.OLEDB.4.0:
' an Access base (Data Source = .mdb file, here a SQLite file under that name), an Excel 8.0
' workbook (Extended Properties="Excel 8.0;...", read whole at Open) or a dBASE IV folder
' (Extended Properties=dBASE IV, Data Source = folder whose .dbf files are the tables).
Imports Mono.Data.Sqlite

Namespace Global.OleDb

    Public Class OleDbConnection

        Friend Base As SqliteConnection
        Friend Classeur As ClasseurExcel
        Friend DossierDBase As String

        Public Property ConnectionString As String = ""

        Public Sub New()
        End Sub

        Public Sub New(connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        Public Sub Open()
            If Base IsNot Nothing OrElse Classeur IsNot Nothing OrElse DossierDBase IsNot Nothing Then
                Throw New InvalidOperationException("The connection is already open.")
            End If
            Dim proprietes = LireChaine(ConnectionString)
            Dim source As String = Nothing, etendues As String = Nothing
            proprietes.TryGetValue("data source", source)
            proprietes.TryGetValue("extended properties", etendues)
            If String.IsNullOrEmpty(source) Then Throw New InvalidOperationException("No Data Source in the connection string.")
            source = CheminLocal(source)
            etendues = If(etendues, "").Trim().ToLowerInvariant()
            If etendues.StartsWith("excel") Then
                Classeur = New ClasseurExcel(source)
            ElseIf etendues.StartsWith("dbase") Then
                If Not Directory.Exists(source) Then Throw New DirectoryNotFoundException("'" & source & "' is not a valid path.")
                DossierDBase = source
            Else
                Base = AccessSql.Ouvrir(source)
            End If
        End Sub

        ''' <summary>Closing a closed connection does nothing.</summary>
        Public Sub Close()
            If Base IsNot Nothing Then Base.Dispose()
            Base = Nothing
            Classeur = Nothing
            DossierDBase = Nothing
        End Sub

        ''' <summary>Only the Excel sheet list: one TABLE row per sheet, TABLE_NAME like Feuil1$.</summary>
        Public Function GetOleDbSchemaTable(schema As Guid, restrictions As Object()) As DataTable
            ' The real OleDbConnection also returns other schemas and the table list of Access
            ' bases; this stub throws NotSupportedException for any schema but Tables and for any
            ' connection that is not an Excel workbook.
            If Classeur Is Nothing OrElse schema <> OleDbSchemaGuid.Tables Then
                Throw New NotSupportedException("Only the table list of an open Excel connection is available.")
            End If
            Dim table As New DataTable("Tables")
            For Each colonne In {"TABLE_CATALOG", "TABLE_SCHEMA", "TABLE_NAME", "TABLE_TYPE"}
                table.Columns.Add(colonne, GetType(String))
            Next
            ' Only the fourth restriction, TABLE_TYPE, filters rows here; the real method also
            ' filters on the catalog, schema and table name given in the first three.
            Dim typeVoulu As Object = If(restrictions IsNot Nothing AndAlso restrictions.Length > 3, restrictions(3), Nothing)
            If typeVoulu Is Nothing OrElse String.Equals(typeVoulu.ToString(), "TABLE", StringComparison.OrdinalIgnoreCase) Then
                For Each nom In Classeur.NomsTables()
                    table.Rows.Add(DBNull.Value, DBNull.Value, nom, "TABLE")
                Next
            End If
            Return table
        End Function

        ''' <summary>Key=value pairs split on ";", values possibly in double or single quotes.</summary>
        Private Shared Function LireChaine(chaine As String) As Dictionary(Of String, String)
            Dim resultat As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            Dim i = 0
            While i < chaine.Length
                Dim egal = chaine.IndexOf("="c, i)
                If egal < 0 Then Exit While
                Dim cle = chaine.Substring(i, egal - i).Trim().Trim(";"c).Trim()
                i = egal + 1
                While i < chaine.Length AndAlso chaine(i) = " "c
                    i += 1
                End While
                Dim valeur As New System.Text.StringBuilder()
                If i < chaine.Length AndAlso (chaine(i) = """"c OrElse chaine(i) = "'"c) Then
                    Dim guillemet = chaine(i)
                    i += 1
                    While i < chaine.Length
                        If chaine(i) = guillemet Then
                            If i + 1 < chaine.Length AndAlso chaine(i + 1) = guillemet Then
                                valeur.Append(guillemet)
                                i += 2
                                Continue While
                            End If
                            i += 1
                            Exit While
                        End If
                        valeur.Append(chaine(i))
                        i += 1
                    End While
                    Dim pointVirgule = chaine.IndexOf(";"c, i)
                    i = If(pointVirgule < 0, chaine.Length, pointVirgule + 1)
                Else
                    Dim pointVirgule = chaine.IndexOf(";"c, i)
                    Dim fin = If(pointVirgule < 0, chaine.Length, pointVirgule)
                    valeur.Append(chaine.Substring(i, fin - i).Trim())
                    i = fin + 1
                End If
                resultat(cle) = valeur.ToString()
            End While
            Return resultat
        End Function

        ''' <summary>Backslashes become slashes off Windows (SQLite does not see MONO_IOMAP).</summary>
        Friend Shared Function CheminLocal(chemin As String) As String
            If Path.DirectorySeparatorChar = "/"c Then Return chemin.Replace("\"c, "/"c)
            Return chemin
        End Function

    End Class

    ''' <summary>Stands in for System.Data.OleDb.OleDbSchemaGuid (the Tables schema only).</summary>
    Public NotInheritable Class OleDbSchemaGuid
        Public Shared ReadOnly Tables As New Guid("c8b52229-5cf3-11ce-ade5-00aa0044773d")
    End Class

End Namespace
