' Stands in for the Jet engine behind an Access .mdb: opens the stand-in base (a SQLite file) and
' rewrites the Access SQL the program sends into SQLite, with SQLite functions for the Access
' ones it uses (CStr, Len, Left, CInt, IsNumeric), a case-insensitive LIKE and a culture-aware,
' case-insensitive NOCASE collation for text.
Imports System.Globalization
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.OleDb

    Friend Module AccessSql

        Private fonctionsEnregistrees As Boolean

        Friend Function Ouvrir(fichier As String) As SqliteConnection
            If Not File.Exists(fichier) Then Throw New FileNotFoundException("Could not find file '" & fichier & "'.", fichier)
            Dim entete(15) As Byte
            Using flux As New FileStream(fichier, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                flux.Read(entete, 0, 16)
            End Using
            ' Only a SQLite file passes this header check, so an Access .mdb base is refused here,
            ' unlike Jet, which opens .mdb files.
            If Text.Encoding.ASCII.GetString(entete) <> "SQLite format 3" & ChrW(0) Then
                Throw New InvalidDataException("Unrecognized database format '" & fichier & "' (the stand-in reads SQLite bases only, not Jet files).")
            End If
            SyncLock GetType(AccessSql)
                If Not fonctionsEnregistrees Then
                    For Each t In {GetType(FonctionCStr), GetType(FonctionLen), GetType(FonctionLeft), GetType(FonctionCInt), GetType(FonctionIsNumeric), GetType(FonctionLike), GetType(CollationNoCase)}
                        SqliteFunction.RegisterFunction(t)
                    Next
                    fonctionsEnregistrees = True
                End If
            End SyncLock
            Dim base As New SqliteConnection(New SqliteConnectionStringBuilder With {.DataSource = fichier, .Version = 3, .FailIfMissing = True}.ToString())
            base.Open()
            Return base
        End Function

        Friend Function EstTypeOuiNon(typeDeclare As String) As Boolean
            Select Case If(typeDeclare, "").ToUpperInvariant()
                Case "YESNO", "BIT", "BOOLEAN", "BOOL", "LOGICAL"
                    Return True
            End Select
            Return False
        End Function

        ''' <summary>Yes/no columns as Boolean, whole numbers as Integer when they fit (Access Long).</summary>
        Friend Function ValeurLue(valeur As Object, ouiNon As Boolean) As Object
            If valeur Is Nothing Then Return DBNull.Value
            If ouiNon AndAlso (TypeOf valeur Is Long OrElse TypeOf valeur Is Double) Then Return Convert.ToDouble(valeur) <> 0
            If TypeOf valeur Is Long AndAlso CLng(valeur) >= Integer.MinValue AndAlso CLng(valeur) <= Integer.MaxValue Then Return CInt(valeur)
            Return valeur
        End Function

#Region "Translation"

        ''' <summary>Access SQL to SQLite.</summary>
        Friend Function Traduire(sql As String) As String
            Dim j = Decouper(If(sql, ""))
            For i = 0 To j.Count - 1
                Dim mot = j(i).ToLowerInvariant()
                ' Date literals written between # signs pass through unchanged, so SQLite does not
                ' read them as dates the way Jet does.
                If j(i).StartsWith("""") Then
                    ' "text" is a string in Access, an identifier in SQLite.
                    j(i) = "'" & j(i).Trim(""""c).Replace("""""", """").Replace("'", "''") & "'"
                ElseIf (mot = "true" OrElse mot = "false") AndAlso Precedent(j, i) <> "." Then
                    j(i) = If(mot = "true", "-1", "0")
                ElseIf mot = "left" AndAlso Suivant(j, i) = "(" Then
                    j(i) = "jet_left"
                End If
            Next
            TypesAlterTable(j)
            ' Text functions give text compared without regard to case, like their argument.
            For i = j.Count - 1 To 0 Step -1
                Dim mot = j(i).ToLowerInvariant()
                If (mot = "cstr" OrElse mot = "jet_left" OrElse mot = "trim") AndAlso Suivant(j, i) = "(" Then
                    Dim fin = Fermante(j, IndexSuivant(j, i))
                    j.Insert(fin + 1, " COLLATE NOCASE)")
                    j.Insert(i, "(")
                End If
            Next
            Concatenations(j)
            Return String.Concat(j)
        End Function

        ''' <summary>Tokens: blanks, 'strings', "strings", [names], words, two-character operators, single characters.</summary>
        Private Function Decouper(sql As String) As List(Of String)
            Dim jetons As New List(Of String)
            Dim i = 0
            While i < sql.Length
                Dim c = sql(i)
                Dim debut = i
                If Char.IsWhiteSpace(c) Then
                    While i < sql.Length AndAlso Char.IsWhiteSpace(sql(i))
                        i += 1
                    End While
                ElseIf c = "'"c OrElse c = """"c Then
                    i += 1
                    While i < sql.Length
                        If sql(i) = c Then
                            If i + 1 < sql.Length AndAlso sql(i + 1) = c Then
                                i += 1
                            Else
                                Exit While
                            End If
                        End If
                        i += 1
                    End While
                    i = Math.Min(i + 1, sql.Length)
                ElseIf c = "["c Then
                    Dim fin = sql.IndexOf("]"c, i)
                    i = If(fin < 0, sql.Length, fin + 1)
                ElseIf Char.IsLetterOrDigit(c) OrElse c = "_"c Then
                    While i < sql.Length AndAlso (Char.IsLetterOrDigit(sql(i)) OrElse sql(i) = "_"c)
                        i += 1
                    End While
                ElseIf i + 1 < sql.Length AndAlso {"<>", "<=", ">=", "||"}.Contains(sql.Substring(i, 2)) Then
                    i += 2
                Else
                    i += 1
                End If
                jetons.Add(sql.Substring(debut, i - debut))
            End While
            Return jetons
        End Function

        Private Function EstBlanc(jeton As String) As Boolean
            Return jeton.Length > 0 AndAlso Char.IsWhiteSpace(jeton(0))
        End Function

        Private Function IndexSuivant(j As List(Of String), i As Integer) As Integer
            i += 1
            While i < j.Count AndAlso EstBlanc(j(i))
                i += 1
            End While
            Return i
        End Function

        Private Function IndexPrecedent(j As List(Of String), i As Integer) As Integer
            i -= 1
            While i >= 0 AndAlso EstBlanc(j(i))
                i -= 1
            End While
            Return i
        End Function

        Private Function Suivant(j As List(Of String), i As Integer) As String
            Dim k = IndexSuivant(j, i)
            Return If(k < j.Count, j(k).ToLowerInvariant(), "")
        End Function

        Private Function Precedent(j As List(Of String), i As Integer) As String
            Dim k = IndexPrecedent(j, i)
            Return If(k >= 0, j(k).ToLowerInvariant(), "")
        End Function

        Private Function Fermante(j As List(Of String), ouvrante As Integer) As Integer
            Dim profondeur = 0
            For k = ouvrante To j.Count - 1
                If j(k) = "(" Then profondeur += 1
                If j(k) = ")" Then profondeur -= 1
                If profondeur = 0 Then Return k
            Next
            Throw New InvalidOperationException("Unbalanced parentheses in the SQL statement.")
        End Function

        Private Function Ouvrante(j As List(Of String), fermante As Integer) As Integer
            Dim profondeur = 0
            For k = fermante To 0 Step -1
                If j(k) = ")" Then profondeur += 1
                If j(k) = "(" Then profondeur -= 1
                If profondeur = 0 Then Return k
            Next
            Throw New InvalidOperationException("Unbalanced parentheses in the SQL statement.")
        End Function

        Private Function EstNom(jeton As String) As Boolean
            Return jeton.Length > 0 AndAlso (Char.IsLetterOrDigit(jeton(0)) OrElse jeton(0) = "_"c OrElse jeton(0) = "["c)
        End Function

        ''' <summary>ALTER TABLE t ADD [COLUMN] c MEMO|YESNO...: Access types to the stand-in's.</summary>
        Private Sub TypesAlterTable(j As List(Of String))
            Dim k = IndexSuivant(j, -1)
            If k >= j.Count OrElse j(k).ToLowerInvariant() <> "alter" Then Return
            For i = k To j.Count - 1
                If j(i).ToLowerInvariant() <> "add" Then Continue For
                Dim colonne = IndexSuivant(j, i)
                If colonne < j.Count AndAlso j(colonne).ToLowerInvariant() = "column" Then colonne = IndexSuivant(j, colonne)
                Dim typ = IndexSuivant(j, colonne)
                If typ >= j.Count Then Return
                Select Case j(typ).ToLowerInvariant()
                    Case "memo", "text", "longtext", "varchar", "char", "string"
                        j(typ) = "TEXT COLLATE NOCASE"
                        If Suivant(j, typ) = "(" Then j.RemoveRange(typ + 1, Fermante(j, IndexSuivant(j, typ)) - typ)
                    Case "yesno", "bit", "logical", "boolean"
                        j(typ) = "YESNO NOT NULL ON CONFLICT REPLACE DEFAULT 0"
                End Select
                Return
            Next
        End Sub

        ''' <summary>a &amp; b &amp; c: text concatenation where NULL counts as "".</summary>
        Private Sub Concatenations(j As List(Of String))
            Dim i = 0
            While i < j.Count
                If j(i) <> "&" Then
                    i += 1
                    Continue While
                End If
                Dim debut = DebutOperande(j, IndexPrecedent(j, i))
                Dim remplacement As New List(Of String) From {"("}
                Dim operande = debut
                Dim fin As Integer
                Do
                    fin = FinOperande(j, operande)
                    If remplacement.Count > 1 Then remplacement.Add(" || ")
                    remplacement.Add("ifnull(")
                    remplacement.AddRange(j.GetRange(operande, fin - operande + 1))
                    remplacement.Add(", '')")
                    Dim apres = IndexSuivant(j, fin)
                    If apres >= j.Count OrElse j(apres) <> "&" Then Exit Do
                    operande = IndexSuivant(j, apres)
                Loop
                remplacement.Add(" COLLATE NOCASE)")
                j.RemoveRange(debut, fin - debut + 1)
                j.InsertRange(debut, remplacement)
                i = debut + remplacement.Count
            End While
        End Sub

        ''' <summary>First token of the operand ending at index fin: name, qualified name, literal, call or parenthesis.</summary>
        Private Function DebutOperande(j As List(Of String), fin As Integer) As Integer
            Dim debut = fin
            If j(fin) = ")" Then
                debut = Ouvrante(j, fin)
                Dim avant = IndexPrecedent(j, debut)
                If avant >= 0 AndAlso EstNom(j(avant)) Then debut = avant
            End If
            While IndexPrecedent(j, debut) >= 1 AndAlso j(IndexPrecedent(j, debut)) = "." AndAlso EstNom(j(IndexPrecedent(j, IndexPrecedent(j, debut))))
                debut = IndexPrecedent(j, IndexPrecedent(j, debut))
            End While
            Return debut
        End Function

        ''' <summary>Last token of the operand starting at index debut.</summary>
        Private Function FinOperande(j As List(Of String), debut As Integer) As Integer
            If j(debut) = "(" Then Return Fermante(j, debut)
            Dim fin = debut
            While Suivant(j, fin) = "." AndAlso IndexSuivant(j, IndexSuivant(j, fin)) < j.Count
                fin = IndexSuivant(j, IndexSuivant(j, fin))
            End While
            If EstNom(j(fin)) AndAlso Suivant(j, fin) = "(" Then Return Fermante(j, IndexSuivant(j, fin))
            Return fin
        End Function

#End Region

#Region "SQLite functions"

        Private Function Texte(valeur As Object) As String
            Return Convert.ToString(valeur, CultureInfo.CurrentCulture)
        End Function

        <SqliteFunction(Name:="cstr", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Private Class FonctionCStr
            Inherits SqliteFunction
            Public Overrides Function Invoke(args As Object()) As Object
                If TypeOf args(0) Is DBNull Then Return DBNull.Value
                Return Texte(args(0))
            End Function
        End Class

        <SqliteFunction(Name:="len", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Private Class FonctionLen
            Inherits SqliteFunction
            Public Overrides Function Invoke(args As Object()) As Object
                If TypeOf args(0) Is DBNull Then Return DBNull.Value
                Return CLng(Texte(args(0)).Length)
            End Function
        End Class

        <SqliteFunction(Name:="jet_left", Arguments:=2, FuncType:=FunctionType.Scalar)>
        Private Class FonctionLeft
            Inherits SqliteFunction
            Public Overrides Function Invoke(args As Object()) As Object
                If TypeOf args(0) Is DBNull OrElse TypeOf args(1) Is DBNull Then Return DBNull.Value
                Return Strings.Left(Texte(args(0)), CInt(args(1)))
            End Function
        End Class

        ''' <summary>VB CInt (banker's rounding); NULL when the value is not a number.</summary>
        <SqliteFunction(Name:="cint", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Private Class FonctionCInt
            Inherits SqliteFunction
            Public Overrides Function Invoke(args As Object()) As Object
                Try
                    ' This uses VB.NET CInt, which takes the 32-bit range and gives NULL for a
                    ' value that is not a number; Access CInt overflows past 32767 and raises a
                    ' type mismatch on text that is not numeric.
                    Return CLng(CInt(args(0)))
                Catch ex As Exception
                    Return DBNull.Value
                End Try
            End Function
        End Class

        ''' <summary>-1 (Access True) or 0.</summary>
        <SqliteFunction(Name:="isnumeric", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Private Class FonctionIsNumeric
            Inherits SqliteFunction
            Public Overrides Function Invoke(args As Object()) As Object
                Return If(Information.IsNumeric(args(0)), -1L, 0L)
            End Function
        End Class

        ''' <summary>x LIKE pattern (% and _), case-insensitive beyond ASCII as in Access.</summary>
        <SqliteFunction(Name:="like", Arguments:=2, FuncType:=FunctionType.Scalar)>
        Private Class FonctionLike
            Inherits SqliteFunction
            Public Overrides Function Invoke(args As Object()) As Object
                If TypeOf args(0) Is DBNull OrElse TypeOf args(1) Is DBNull Then Return DBNull.Value
                ' Regex.Escape makes bracketed lists such as [a-c] match literally here, unlike
                ' Jet's LIKE, which reads them as character sets.
                Dim modele = "^" & Regex.Escape(Texte(args(0))).Replace("%", ".*").Replace("_", ".") & "$"
                Return If(Regex.IsMatch(Texte(args(1)), modele, RegexOptions.IgnoreCase Or RegexOptions.Singleline Or RegexOptions.CultureInvariant), 1L, 0L)
            End Function
        End Class

        ''' <summary>NOCASE, case-insensitive for accented letters too (SQLite's own folds ASCII only).</summary>
        <SqliteFunction(Name:="NOCASE", FuncType:=FunctionType.Collation)>
        Private Class CollationNoCase
            Inherits SqliteFunction
            Public Overrides Function Compare(param1 As String, param2 As String) As Integer
                Return String.Compare(param1, param2, CultureInfo.InvariantCulture, CompareOptions.IgnoreCase)
            End Function
        End Class

#End Region

    End Module

End Namespace
