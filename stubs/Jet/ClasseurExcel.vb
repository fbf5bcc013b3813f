' Stands in for Jet's Excel 8.0 ISAM (HDR=NO, IMEX=1): reads a whole .xls workbook with
' ExcelDataReader. Tables are the sheets, named like Jet does (Feuil1$, 'Ma feuille$'); a query
' on [Feuil1$] or [Feuil1$A1:AA] gives columns F1, F2... over the used cells of that range, and a
' column holding values of several types gives them all as text (IMEX=1, TypeGuessRows=0).
Imports System.Text.RegularExpressions
Imports ExcelDataReader

Namespace Global.OleDb

    Friend Class ClasseurExcel

        Private ReadOnly feuilles As New List(Of KeyValuePair(Of String, List(Of Object())))

        Friend Sub New(fichier As String)
            Using flux As New FileStream(fichier, FileMode.Open, FileAccess.Read, FileShare.ReadWrite),
                  lecteur = ExcelReaderFactory.CreateBinaryReader(flux)
                Do
                    Dim lignes As New List(Of Object())
                    While lecteur.Read()
                        Dim ligne(lecteur.FieldCount - 1) As Object
                        For i = 0 To ligne.Length - 1
                            ligne(i) = lecteur.GetValue(i)
                        Next
                        lignes.Add(ligne)
                    End While
                    feuilles.Add(New KeyValuePair(Of String, List(Of Object()))(lecteur.Name, lignes))
                Loop While lecteur.NextResult()
            End Using
        End Sub

        ''' <summary>Sheet names in workbook order, with "$", quoted when not a plain word.</summary>
        Friend Function NomsTables() As List(Of String)
            Return feuilles.Select(Function(f) If(Regex.IsMatch(f.Key, "^\w+$"), f.Key & "$", "'" & f.Key.Replace("'", "''") & "$'")).ToList()
        End Function

        Friend Function Lire(table As String) As OleDbDataReader
            ' "'Ma feuille$'A1:AA", "Ma feuille$A1:AA" or "Feuil1$": sheet before the last "$", range after.
            Dim dollar = table.LastIndexOf("$"c)
            If dollar < 0 Then Throw New InvalidOperationException("The Microsoft Jet database engine could not find the object '" & table & "'.")
            Dim nom = table.Substring(0, dollar).Trim()
            If nom.StartsWith("'") Then nom = nom.Substring(1).Replace("''", "'")
            Dim plage = table.Substring(dollar + 1).Trim().Trim("'"c)
            Dim index = feuilles.FindIndex(Function(f) String.Equals(f.Key, nom, StringComparison.OrdinalIgnoreCase))
            If index < 0 Then Throw New InvalidOperationException("The Microsoft Jet database engine could not find the object '" & table & "'.")
            Dim lignes = feuilles(index).Value

            ' Used cells.
            Dim premiereLigne = Integer.MaxValue, derniereLigne = -1, premiereColonne = Integer.MaxValue, derniereColonne = -1
            For l = 0 To lignes.Count - 1
                For c = 0 To lignes(l).Length - 1
                    If Not EstVide(lignes(l)(c)) Then
                        premiereLigne = Math.Min(premiereLigne, l)
                        derniereLigne = l
                        premiereColonne = Math.Min(premiereColonne, c)
                        derniereColonne = Math.Max(derniereColonne, c)
                    End If
                Next
            Next
            If derniereLigne < 0 Then premiereLigne = 0 : premiereColonne = 0
            If plage <> "" Then
                Dim m = Regex.Match(plage, "^([A-Za-z]+)(\d*)(?::([A-Za-z]+)(\d*))?$")
                If Not m.Success Then Throw New InvalidOperationException("The Microsoft Jet database engine could not find the object '" & table & "'.")
                premiereColonne = NumeroColonne(m.Groups(1).Value)
                premiereLigne = If(m.Groups(2).Value = "", 0, CInt(m.Groups(2).Value) - 1)
                If m.Groups(3).Success Then derniereColonne = Math.Min(derniereColonne, NumeroColonne(m.Groups(3).Value))
                If m.Groups(4).Value <> "" Then derniereLigne = Math.Min(derniereLigne, CInt(m.Groups(4).Value) - 1)
            End If

            Dim largeur = Math.Max(derniereColonne - premiereColonne + 1, 1)
            Dim noms = Enumerable.Range(1, largeur).Select(Function(n) "F" & n).ToArray()
            Dim resultat As New List(Of Object())
            For l = premiereLigne To derniereLigne
                Dim ligne(largeur - 1) As Object
                For c = 0 To largeur - 1
                    Dim colonne = premiereColonne + c
                    Dim valeur = If(colonne < lignes(l).Length, lignes(l)(colonne), Nothing)
                    ligne(c) = If(EstVide(valeur), DBNull.Value, valeur)
                Next
                resultat.Add(ligne)
            Next
            ' IMEX=1: a column of mixed types is read as text.
            For c = 0 To largeur - 1
                Dim colonne = c
                ' Every row of the range is checked for mixed types here, while Jet with
                ' TypeGuessRows=0 samples only the first 16384 rows.
                If resultat.Select(Function(r) r(colonne)).Where(Function(v) Not TypeOf v Is DBNull).Select(Function(v) v.GetType()).Distinct().Count() > 1 Then
                    For Each ligne In resultat
                        If Not TypeOf ligne(c) Is DBNull Then ligne(c) = Convert.ToString(ligne(c))
                    Next
                End If
            Next
            Return New OleDbDataReader(noms, resultat)
        End Function

        Private Shared Function EstVide(valeur As Object) As Boolean
            Return valeur Is Nothing OrElse TypeOf valeur Is DBNull OrElse (TypeOf valeur Is String AndAlso CStr(valeur) = "")
        End Function

        ''' <summary>A = 0, Z = 25, AA = 26.</summary>
        Private Shared Function NumeroColonne(lettres As String) As Integer
            Dim n = 0
            For Each lettre In lettres.ToUpperInvariant()
                n = n * 26 + (AscW(lettre) - AscW("A"c) + 1)
            Next
            Return n - 1
        End Function

    End Class

End Namespace
