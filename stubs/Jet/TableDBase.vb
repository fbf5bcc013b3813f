' Stands in for Jet's dBASE IV ISAM: reads one .dbf file of the connection's folder (header,
' field descriptors, records, deleted flag). C fields give trimmed text, N/F Double, D DateTime,
' L Boolean, blanks DBNull; text is decoded with the code page named in the header (850 if none).
Imports System.Globalization

Namespace Global.OleDb

    Friend Module TableDBase

        Friend Function Lire(dossier As String, table As String) As OleDbDataReader
            Dim fichier = Directory.GetFiles(dossier).FirstOrDefault(Function(f) String.Equals(Path.GetFileName(f), table & ".dbf", StringComparison.OrdinalIgnoreCase))
            If fichier Is Nothing Then Throw New InvalidOperationException("The Microsoft Jet database engine could not find the object '" & table & "'.")
            Dim octets = File.ReadAllBytes(fichier)
            Dim nbEnregistrements = BitConverter.ToInt32(octets, 4)
            Dim tailleEntete As Integer = BitConverter.ToUInt16(octets, 8)
            Dim tailleEnregistrement As Integer = BitConverter.ToUInt16(octets, 10)
            Dim codage = Text.Encoding.GetEncoding(PageDeCode(octets(29)))

            Dim noms As New List(Of String), types As New List(Of Char), longueurs As New List(Of Integer)
            Dim position = 32
            While position + 32 <= tailleEntete AndAlso octets(position) <> &HD
                Dim nom = Text.Encoding.ASCII.GetString(octets, position, 11)
                noms.Add(nom.Substring(0, If(nom.IndexOf(ChrW(0)) < 0, 11, nom.IndexOf(ChrW(0)))).Trim())
                types.Add(Char.ToUpperInvariant(ChrW(octets(position + 11))))
                longueurs.Add(octets(position + 16))
                position += 32
            End While

            Dim lignes As New List(Of Object())
            For n = 0 To nbEnregistrements - 1
                Dim debut = tailleEntete + n * tailleEnregistrement
                If debut + tailleEnregistrement > octets.Length OrElse octets(debut) = &H1A Then Exit For
                If octets(debut) = AscW("*"c) Then Continue For
                Dim ligne(noms.Count - 1) As Object
                Dim decalage = debut + 1
                For c = 0 To noms.Count - 1
                    ligne(c) = Valeur(types(c), codage.GetString(octets, decalage, longueurs(c)).Trim())
                    decalage += longueurs(c)
                Next
                lignes.Add(ligne)
            Next
            Return New OleDbDataReader(noms.ToArray(), lignes)
        End Function

        Private Function Valeur(type As Char, texte As String) As Object
            If texte = "" Then Return DBNull.Value
            Select Case type
                Case "N"c, "F"c
                    Dim nombre As Double
                    If Double.TryParse(texte, NumberStyles.Float, CultureInfo.InvariantCulture, nombre) Then Return nombre
                    Return DBNull.Value
                Case "D"c
                    Dim jour As Date
                    If Date.TryParseExact(texte, "yyyyMMdd", CultureInfo.InvariantCulture, DateTimeStyles.None, jour) Then Return jour
                    Return DBNull.Value
                Case "L"c
                    If "TtYy".Contains(texte(0)) Then Return True
                    If "FfNn".Contains(texte(0)) Then Return False
                    Return DBNull.Value
                ' Memo fields always give DBNull here, whereas Jet reads their text from the
                ' companion .dbt file.
                Case "M"c
                    Return DBNull.Value
            End Select
            Return texte
        End Function

        ''' <summary>Language driver byte of the header to a code page.</summary>
        Private Function PageDeCode(pilote As Byte) As Integer
            Select Case pilote
                Case &H1 : Return 437
                Case &H3, &H57, &H58, &H59 : Return 1252
                Case &H64 : Return 852
                Case &H65 : Return 866
                Case &HC8 : Return 1250
            End Select
            Return 850
        End Function

    End Module

End Namespace
