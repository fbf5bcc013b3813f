' Stands in for DAO (DBEngine.OpenDatabase, Database.TableDefs and Close, TableDef.Name) as the
' program uses it: opening an .xls workbook with the "Excel 8.0;" connect string to list its
' sheets, named like Jet does (Feuil1$, 'Ma feuille$'), in workbook order.
Imports System.Collections.ObjectModel

Namespace Global.DAO

    Public Class DBEngine
        Public Function OpenDatabase(Name As String, Optional Options As Object = Nothing, Optional [ReadOnly] As Object = Nothing, Optional Connect As Object = Nothing) As Database
            If Not Convert.ToString(Connect).Trim().StartsWith("excel", StringComparison.OrdinalIgnoreCase) Then
                Throw New NotSupportedException("Only Excel workbooks are opened through DAO.")
            End If
            Dim classeur As New Global.OleDb.ClasseurExcel(Global.OleDb.OleDbConnection.CheminLocal(Name))
            Return New Database(classeur.NomsTables().Select(Function(n) New TableDef(n)).ToList())
        End Function
    End Class

    Public Class Database
        Public ReadOnly Property TableDefs As TableDefs
        Friend Sub New(tables As IList(Of TableDef))
            TableDefs = New TableDefs(tables)
        End Sub
        ' The workbook is read whole when opened: nothing stays open to release.
        Public Sub Close()
        End Sub
    End Class

    Public Class TableDefs
        Inherits ReadOnlyCollection(Of TableDef)
        Friend Sub New(tables As IList(Of TableDef))
            MyBase.New(tables)
        End Sub
    End Class

    Public Class TableDef
        Public ReadOnly Property Name As String
        Friend Sub New(name As String)
            Me.Name = name
        End Sub
    End Class

End Namespace
