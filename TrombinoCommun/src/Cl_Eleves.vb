''' <summary>
''' Fills a list of student objects from the eleves table of an OleDb database, selecting them by
''' class, by number, by option or by shared name. Each loader clears the list and builds one SQL
''' string: a WHERE clause plus an ORDER BY of up to four enum fields. It runs the query through
''' Cl_Fonctions.ExecuterSQLRetour and reloads each returned row by its num_auto with
''' Cl_Eleve.Charger, keeping only students whose numero is non-empty. The list therefore keeps the
''' query's order unless Trier later sorts it in memory. GetClasses lists the distinct class names,
''' and a shared function proposes the next two-digit generic number.
''' </summary>
Public Class Cl_Eleves

    Inherits List(Of Cl_Eleve)

    ''' <summary>
    ''' A null or empty name gives an empty list, which ChargerElevesClasses treats as no filter, so
    ''' every student is then loaded.
    ''' </summary>
    Public Sub ChargerElevesClasse(nomClasse As String, connexionBaseEleve As OleDb.OleDbConnection, nomChampTri1 As Cl_Eleve.champ, nomChampTri2 As Cl_Eleve.champ, nomChampTri3 As Cl_Eleve.champ, nomChampTri4 As Cl_Eleve.champ)

        Dim classes As New List(Of String)
        If Not String.IsNullOrEmpty(nomClasse) Then classes.Add(nomClasse)
        ChargerElevesClasses(classes, connexionBaseEleve, nomChampTri1, nomChampTri2, nomChampTri3, nomChampTri4)

    End Sub

    ''' <summary>
    ''' Selects students whose num_auto is in the list. For example {"12","x","5"} becomes "num_auto
    ''' IN (12,0,5)", because unparsable entries turn into 0. An empty list selects every row.
    ''' </summary>
    Public Sub ChargerElevesNumeros(numerosEleves As List(Of String), connexionBaseEleve As OleDb.OleDbConnection, nomChampTri1 As Cl_Eleve.champ, nomChampTri2 As Cl_Eleve.champ, nomChampTri3 As Cl_Eleve.champ, nomChampTri4 As Cl_Eleve.champ)

        ' The list is cleared first, so each call replaces the previous contents instead of
        ' appending to them.
        Me.Clear()
        Dim leReader As OleDb.OleDbDataReader
        Dim sql As String = "SELECT num_auto FROM eleves WHERE "

        If numerosEleves.Count = 0 Then
            ' "1=1" keeps the WHERE keyword valid when there is nothing to filter on.
            sql &= "1=1"
        Else
            sql &= "num_auto IN ("
            Dim numero As Long
            For i As Integer = 0 To numerosEleves.Count - 1
                ' Only the text of the parsed Long enters the SQL, never the raw string.
                If Not Long.TryParse(numerosEleves(i), numero) Then numero = 0
                ' A comma goes before every item except the first. Both IIf branches are plain
                ' strings, so evaluating both is harmless.
                sql &= IIf(i <> 0, ",", String.Empty) & numero.ToString
            Next
            sql &= ")"
        End If

        ' Sorting stops at the first key equal to aucun, so later keys are ignored even when set. The
        ' enum member name is inserted as a column name, so the names must match columns of
        ' eleves.
        If Not String.IsNullOrEmpty(nomChampTri1.ToString) And nomChampTri1 <> Cl_Eleve.champ.aucun Then
            sql &= " ORDER BY " & nomChampTri1.ToString
            If Not String.IsNullOrEmpty(nomChampTri2.ToString) And nomChampTri2 <> Cl_Eleve.champ.aucun Then
                sql &= ", " & nomChampTri2.ToString
                If Not String.IsNullOrEmpty(nomChampTri3.ToString) And nomChampTri3 <> Cl_Eleve.champ.aucun Then
                    sql &= ", " & nomChampTri3.ToString
                    If Not String.IsNullOrEmpty(nomChampTri4.ToString) And nomChampTri4 <> Cl_Eleve.champ.aucun Then
                        sql &= ", " & nomChampTri4.ToString
                    End If
                End If
            End If
        End If
        sql &= ";"
        leReader = Cl_Fonctions.ExecuterSQLRetour(connexionBaseEleve, sql, False)

        Dim unEleve As Cl_Eleve
        While leReader.Read
            unEleve = New Cl_Eleve
            ' Only the key is taken from the row; Charger receives it together with the same
            ' connection to fill the student.
            unEleve.Charger(Long.Parse(leReader.Item("num_auto").ToString), connexionBaseEleve)
            ' A student whose numero is still empty after Charger is left out of the list.
            If Not String.IsNullOrEmpty(unEleve.numero) Then
                Me.Add(unEleve)
            End If
        End While
        leReader.Close()

    End Sub

    ''' <summary>
    ''' Filters by class names. The sentinels pas_de_classe and toutes_les_classes are recognised
    ''' only when they are the sole entry; inside a longer list they are matched literally as class
    ''' names.
    ''' </summary>
    Public Sub ChargerElevesClasses(nomsClasses As List(Of String), connexionBaseEleve As OleDb.OleDbConnection, nomChampTri1 As Cl_Eleve.champ, nomChampTri2 As Cl_Eleve.champ, nomChampTri3 As Cl_Eleve.champ, nomChampTri4 As Cl_Eleve.champ)

        Me.Clear()
        Dim leReader As OleDb.OleDbDataReader
        ' Although every column is selected, only num_auto is read from each row.
        Dim sql As String = "SELECT * FROM eleves WHERE "

        If nomsClasses.Count = 0 Then
            sql &= "1=1"
        ElseIf nomsClasses.Count = 1 And nomsClasses(0) = Cl_Eleve.pas_de_classe Then
            ' An empty string and NULL both count as having no class, matching the way GetClasses
            ' folds both into pas_de_classe.
            sql &= "classe = '' OR classe IS NULL"
        ElseIf nomsClasses.Count = 1 And nomsClasses(0) = Cl_Eleve.toutes_les_classes Then
            sql &= "1=1"
        Else
            sql &= "classe IN ("
            For i As Integer = 0 To nomsClasses.Count - 1
                ' Doubling single quotes keeps names inside the literal; for example d'art is
                ' written as 'd''art'.
                sql &= IIf(i <> 0, ",", String.Empty) & "'" & nomsClasses(i).Replace("'", "''") & "'"
            Next
            sql &= ")"
        End If

        ' The ORDER BY is built as in ChargerElevesNumeros: it stops at the first aucun key.
        If Not String.IsNullOrEmpty(nomChampTri1.ToString) And nomChampTri1 <> Cl_Eleve.champ.aucun Then
            sql &= " ORDER BY " & nomChampTri1.ToString
            If Not String.IsNullOrEmpty(nomChampTri2.ToString) And nomChampTri2 <> Cl_Eleve.champ.aucun Then
                sql &= ", " & nomChampTri2.ToString
                If Not String.IsNullOrEmpty(nomChampTri3.ToString) And nomChampTri3 <> Cl_Eleve.champ.aucun Then
                    sql &= ", " & nomChampTri3.ToString
                    If Not String.IsNullOrEmpty(nomChampTri4.ToString) And nomChampTri4 <> Cl_Eleve.champ.aucun Then
                        sql &= ", " & nomChampTri4.ToString
                    End If
                End If
            End If
        End If
        sql &= ";"
        leReader = Cl_Fonctions.ExecuterSQLRetour(connexionBaseEleve, sql, False)

        Dim unEleve As Cl_Eleve
        While leReader.Read
            unEleve = New Cl_Eleve
            unEleve.Charger(Long.Parse(leReader.Item("num_auto").ToString), connexionBaseEleve)
            If Not String.IsNullOrEmpty(unEleve.numero) Then
                Me.Add(unEleve)
            End If
        End While
        leReader.Close()

    End Sub

    ''' <summary>
    ''' Returns class names. With no nomClasse it returns every distinct class plus pas_de_classe,
    ''' once, when some student has an empty or null class. With nomClasse it returns that name if
    ''' any student has it, otherwise an empty list. Errors are swallowed and the names gathered so
    ''' far are returned.
    ''' </summary>
    Public Function GetClasses(connexionBaseEleve As OleDb.OleDbConnection, Optional nomClasse As String = Nothing) As List(Of String)

        Dim leReader As OleDb.OleDbDataReader
        Dim sql As String
        Dim liste_classes As New List(Of String)

        Try
            If String.IsNullOrEmpty(nomClasse) Then
                ' The doubled quotes put "" in the SQL, an empty string literal, so any null
                ' classes come back as a single empty row. UNION also removes duplicates between
                ' the two parts.
                sql = "SELECT DISTINCT classe FROM eleves WHERE classe IS NOT NULL UNION SELECT DISTINCT """" FROM eleves WHERE classe IS NULL ORDER BY classe;"
            Else
                sql = "SELECT DISTINCT classe FROM eleves WHERE classe = '" & nomClasse.Replace("'", "''") & "';"
            End If

            leReader = Cl_Fonctions.ExecuterSQLRetour(connexionBaseEleve, sql, False)

            While leReader.Read
                ' A DBNull value and an empty string both map to pas_de_classe, and the Contains
                ' checks add it at most once.
                If leReader.Item("classe").Equals(DBNull.Value) Then
                    If Not liste_classes.Contains(Cl_Eleve.pas_de_classe) Then liste_classes.Add(Cl_Eleve.pas_de_classe)
                Else
                    If leReader.Item("classe").ToString <> "" Then
                        liste_classes.Add(leReader.Item("classe").ToString)
                    Else
                        If Not liste_classes.Contains(Cl_Eleve.pas_de_classe) Then liste_classes.Add(Cl_Eleve.pas_de_classe)
                    End If
                End If
            End While
            leReader.Close()

        Catch ex As System.Exception

        End Try

        ' After an exception this may be a partial or empty list, never Nothing.
        Return liste_classes

    End Function

    ''' <summary>
    ''' Matches nomOption in either option slot. UNION drops duplicate rows, so a student with the
    ''' same option in both slots appears once. The subquery wrapper lets the ORDER BY apply to the
    ''' combined result.
    ''' </summary>
    Public Sub ChargerElevesOption(nomOption As String, connexionBaseEleve As OleDb.OleDbConnection, nomChampTri1 As Cl_Eleve.champ, nomChampTri2 As Cl_Eleve.champ, nomChampTri3 As Cl_Eleve.champ, nomChampTri4 As Cl_Eleve.champ)

        Me.Clear()
        Dim leReader As OleDb.OleDbDataReader
        ' The option name is quote-escaped before being put in each literal.
        Dim sql As String = "SELECT * FROM (SELECT * FROM eleves WHERE option1 = '" & nomOption.Replace("'", "''") & "'"
        sql &= " UNION SELECT * FROM eleves WHERE option2 = '" & nomOption.Replace("'", "''") & "')"

        If Not String.IsNullOrEmpty(nomChampTri1.ToString) And nomChampTri1 <> Cl_Eleve.champ.aucun Then
            sql &= " ORDER BY " & nomChampTri1.ToString
            If Not String.IsNullOrEmpty(nomChampTri2.ToString) And nomChampTri2 <> Cl_Eleve.champ.aucun Then
                sql &= ", " & nomChampTri2.ToString
                If Not String.IsNullOrEmpty(nomChampTri3.ToString) And nomChampTri3 <> Cl_Eleve.champ.aucun Then
                    sql &= ", " & nomChampTri3.ToString
                    If Not String.IsNullOrEmpty(nomChampTri4.ToString) And nomChampTri4 <> Cl_Eleve.champ.aucun Then
                        sql &= ", " & nomChampTri4.ToString
                    End If
                End If
            End If
        End If
        sql &= ";"
        leReader = Cl_Fonctions.ExecuterSQLRetour(connexionBaseEleve, sql, False)

        Dim unEleve As Cl_Eleve
        While leReader.Read
            unEleve = New Cl_Eleve
            unEleve.Charger(Long.Parse(leReader.Item("num_auto").ToString), connexionBaseEleve)
            If Not String.IsNullOrEmpty(unEleve.numero) Then
                Me.Add(unEleve)
            End If
        End While
        leReader.Close()

    End Sub

    ''' <summary>
    ''' Adds a class-prefix filter to the option match. For example debutClasse "3" matches "3A" and
    ''' "3B". A null prefix becomes empty, which matches any non-null class; rows with a null classe
    ''' never satisfy LIKE.
    ''' </summary>
    Public Sub ChargerElevesOption(nomOption As String, debutClasse As String, connexionBaseEleve As OleDb.OleDbConnection, nomChampTri1 As Cl_Eleve.champ, nomChampTri2 As Cl_Eleve.champ, nomChampTri3 As Cl_Eleve.champ, nomChampTri4 As Cl_Eleve.champ)

        Me.Clear()
        Dim leReader As OleDb.OleDbDataReader
        Dim sql As String = "SELECT * FROM (SELECT * FROM eleves WHERE option1 = '" & nomOption.Replace("'", "''") & "' AND classe LIKE '" & If(debutClasse, String.Empty).Replace("'", "''") & "%'"
        sql &= " UNION SELECT * FROM eleves WHERE option2 = '" & nomOption.Replace("'", "''") & "' AND classe LIKE '" & If(debutClasse, String.Empty).Replace("'", "''") & "%')"

        If Not String.IsNullOrEmpty(nomChampTri1.ToString) And nomChampTri1 <> Cl_Eleve.champ.aucun Then
            sql &= " ORDER BY " & nomChampTri1.ToString
            If Not String.IsNullOrEmpty(nomChampTri2.ToString) And nomChampTri2 <> Cl_Eleve.champ.aucun Then
                sql &= ", " & nomChampTri2.ToString
                If Not String.IsNullOrEmpty(nomChampTri3.ToString) And nomChampTri3 <> Cl_Eleve.champ.aucun Then
                    sql &= ", " & nomChampTri3.ToString
                    If Not String.IsNullOrEmpty(nomChampTri4.ToString) And nomChampTri4 <> Cl_Eleve.champ.aucun Then
                        sql &= ", " & nomChampTri4.ToString
                    End If
                End If
            End If
        End If
        sql &= ";"
        leReader = Cl_Fonctions.ExecuterSQLRetour(connexionBaseEleve, sql, False)

        Dim unEleve As Cl_Eleve
        While leReader.Read
            unEleve = New Cl_Eleve
            unEleve.Charger(Long.Parse(leReader.Item("num_auto").ToString), connexionBaseEleve)
            If Not String.IsNullOrEmpty(unEleve.numero) Then
                Me.Add(unEleve)
            End If
        End While
        leReader.Close()

    End Sub

    ''' <summary>
    ''' Joins eleves with the groups of nom and prenom that occur more than once, so every member of
    ''' a group is loaded. Two rows with identical nom and prenom both appear, while a name held by
    ''' one student does not. Rows with a null nom or prenom fail the equality join.
    ''' </summary>
    Public Sub ChargerElevesHomonymes(connexionBaseEleve As OleDb.OleDbConnection, nomChampTri1 As Cl_Eleve.champ, nomChampTri2 As Cl_Eleve.champ, nomChampTri3 As Cl_Eleve.champ, nomChampTri4 As Cl_Eleve.champ)

        Me.Clear()
        Dim leReader As OleDb.OleDbDataReader
        Dim sql As String = "SELECT e.* FROM eleves e, (SELECT nom as nom_h, prenom as prenom_h, COUNT(*) FROM eleves GROUP BY nom, prenom HAVING COUNT(*) > 1 ) as h WHERE e.nom = h.nom_h AND e.prenom = h.prenom_h"

        If Not String.IsNullOrEmpty(nomChampTri1.ToString) And nomChampTri1 <> Cl_Eleve.champ.aucun Then
            sql &= " ORDER BY " & nomChampTri1.ToString
            If Not String.IsNullOrEmpty(nomChampTri2.ToString) And nomChampTri2 <> Cl_Eleve.champ.aucun Then
                sql &= ", " & nomChampTri2.ToString
                If Not String.IsNullOrEmpty(nomChampTri3.ToString) And nomChampTri3 <> Cl_Eleve.champ.aucun Then
                    sql &= ", " & nomChampTri3.ToString
                    If Not String.IsNullOrEmpty(nomChampTri4.ToString) And nomChampTri4 <> Cl_Eleve.champ.aucun Then
                        sql &= ", " & nomChampTri4.ToString
                    End If
                End If
            End If
        End If
        sql &= ";"
        leReader = Cl_Fonctions.ExecuterSQLRetour(connexionBaseEleve, sql, False)

        Dim unEleve As Cl_Eleve
        While leReader.Read
            unEleve = New Cl_Eleve
            unEleve.Charger(Long.Parse(leReader.Item("num_auto").ToString), connexionBaseEleve)
            If Not String.IsNullOrEmpty(unEleve.numero) Then
                Me.Add(unEleve)
            End If
        End While
        leReader.Close()

    End Sub

    ''' <summary>
    ''' Bubble sort in memory on the text of GetPropriete, made case-insensitive with ToUpper. Equal
    ''' neighbours are never swapped, so students tied on all four keys keep their relative order.
    ''' Unlike the SQL loaders, every key is compared here, including any set to aucun.
    ''' </summary>
    Public Sub Trier(nomChamp1 As Cl_Eleve.champ, nomChamp2 As Cl_Eleve.champ, nomChamp3 As Cl_Eleve.champ, nomChamp4 As Cl_Eleve.champ)

        Dim i, j As Long
        Dim eleveTmp As Cl_Eleve
        For i = 0 To Me.Count - 1
            ' After pass i the last i+1 elements are in their final place, so the inner bound
            ' shrinks. With 3 students, j runs over 0..1, then 0..0, then not at all.
            For j = 0 To Me.Count - 2 - i
                If Me(j).GetPropriete(nomChamp1).ToUpper > Me(j + 1).GetPropriete(nomChamp1).ToUpper Then
                    eleveTmp = Me(j)
                    Me(j) = Me(j + 1)
                    Me(j + 1) = eleveTmp
                ElseIf Me(j).GetPropriete(nomChamp1).ToUpper = Me(j + 1).GetPropriete(nomChamp1).ToUpper And Me(j).GetPropriete(nomChamp2).ToUpper > Me(j + 1).GetPropriete(nomChamp2).ToUpper Then
                    eleveTmp = Me(j)
                    Me(j) = Me(j + 1)
                    Me(j + 1) = eleveTmp
                ElseIf Me(j).GetPropriete(nomChamp1).ToUpper = Me(j + 1).GetPropriete(nomChamp1).ToUpper And Me(j).GetPropriete(nomChamp2).ToUpper = Me(j + 1).GetPropriete(nomChamp2).ToUpper And Me(j).GetPropriete(nomChamp3).ToUpper > Me(j + 1).GetPropriete(nomChamp3).ToUpper Then
                    eleveTmp = Me(j)
                    Me(j) = Me(j + 1)
                    Me(j + 1) = eleveTmp
                ElseIf Me(j).GetPropriete(nomChamp1).ToUpper = Me(j + 1).GetPropriete(nomChamp1).ToUpper And Me(j).GetPropriete(nomChamp2).ToUpper = Me(j + 1).GetPropriete(nomChamp2).ToUpper And Me(j).GetPropriete(nomChamp3).ToUpper = Me(j + 1).GetPropriete(nomChamp3).ToUpper And Me(j).GetPropriete(nomChamp4).ToUpper > Me(j + 1).GetPropriete(nomChamp4).ToUpper Then
                    eleveTmp = Me(j)
                    Me(j) = Me(j + 1)
                    Me(j + 1) = eleveTmp
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Uses the shared Cl_Commun.base_eleve connection rather than a parameter. The result has at
    ''' least two digits, zero-padded.
    ''' </summary>
    Public Shared Function get_prochain_numero_eleve_generique(nom_classe As String, nom_eleve As String) As String

        Try
            Dim nombre As Integer = 0
            ' This finds the highest purely numeric prenom among students with this class and nom.
            ' Example: prenoms "01", "02" and "07" give 7, so the result is "08". When no row
            ' matches, MAX yields NULL and nombre stays 0, so the result is "01".
            Dim sql As String = "SELECT MAX(CInt(prenom)) as max_prenom FROM eleves WHERE classe = '" & nom_classe.Replace("'", "''") & "' and nom = '" & nom_eleve.Replace("'", "''") & "' and IsNumeric(prenom) = True;"
            Dim leReader As OleDb.OleDbDataReader = Cl_Fonctions.ExecuterSQLRetour(Cl_Commun.base_eleve, sql, False)
            ' MAX over no rows still returns one row holding NULL, hence the DBNull check rather
            ' than relying on Read alone.
            If leReader.Read AndAlso Not leReader.Item("max_prenom").Equals(DBNull.Value) Then
                nombre = Integer.Parse(leReader.Item("max_prenom").ToString)
            End If
            leReader.Close()
            ' PadLeft only pads and never truncates, so a maximum of 99 gives "100".
            Return (nombre + 1).ToString.PadLeft(2, "0"c)
        Catch ex As Exception
            ' Any failure, whether in the query or in parsing, returns "01".
            Return "01"
        End Try

    End Function

End Class
