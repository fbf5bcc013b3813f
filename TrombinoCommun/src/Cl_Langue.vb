Imports System.IO

''' <summary>
''' Traite le format d'affichage des données
''' </summary>
''' <remarks></remarks>
<CLSCompliant(True)> Public Class Cl_Langue

    ''' <summary>
    ''' Nom de la classe
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared name As String

    ''' <summary>
    ''' Code de la langue
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared code As String

    ''' <summary>
    ''' Only ever "fr" or "en"; used to pick the help file.
    ''' </summary>
    Public Shared diminutif_code As String

    ''' <summary>
    ''' Tableau contenant les informations.
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared textes As Collection

    ''' <summary>
    ''' Constructeur par défaut
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(code_defaut As String, titre_application As String)
        ' All fields are Shared, so constructing a new instance replaces the code, help path and
        ' texts for every instance.
        name = "Cl_Langue"

        code = code_defaut
        ' Any code other than "english" gives "fr" for the help file, while code keeps the value
        ' given and still names the language file.
        Select Case code_defaut
            Case "francais"
                diminutif_code = "fr"
            Case "english"
                diminutif_code = "en"
            Case Else
                diminutif_code = "fr"
        End Select

        ' Example: titre_application "Trombino" with code "english" gives StartupPath\Trombino
        ' en.chm.
        aide_trombino = Application.StartupPath & "\" & titre_application & " " & diminutif_code & ".chm"

        charger_langue()

    End Sub

    ''' <summary>
    ''' Charge un fichier langue
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub charger_langue()
        ' Replaced before reading, so after a failed load every get_texte returns "" instead of
        ' texts from a previous language.
        textes = New Collection
        Try
            ' The language file is the code plus extension_langues in the startup folder, e.g.
            ' "francais" & extension_langues.
            If IO.File.Exists(Application.StartupPath & "\" & code & extension_langues) = False Then
                affiche_erreur(langue.get_texte("erreurChargeLangue") & " '" & code & "'. " & langue.get_texte("leFichier") & " " & Application.StartupPath & "\" & code & extension_langues & " " & langue.get_texte("notExistSeclectAutreLangue"), "", "charger_langue", name, False)
                ' Leaves textes empty without raising.
                Exit Sub
            End If

            Dim stream_lecture As StreamReader = File.OpenText(Application.StartupPath & "\" & code & extension_langues)

            Dim ligne_lue As String = stream_lecture.ReadLine
            Dim position As Integer
            Dim position_commentaire As Integer

            Dim cle As String
            Dim valeur As String

            'cette boucle recherche dans un ficher de type :
            ' cle=valeur
            'toutes les cle/valeur existantes
            Do While Not ligne_lue Is Nothing
                position = ligne_lue.IndexOf("=")
                position_commentaire = ligne_lue.IndexOf("#")
                ' Only a '#' in the first column marks a comment; a '#' later on the line stays in
                ' the value.
                If position_commentaire <> 0 Then
                    ' Skips lines without '=' (IndexOf gives -1) and keys shorter than two
                    ' characters.
                    If position > 1 Then
                        ' The key is not trimmed, and the value is everything after the first '=',
                        ' so a value may itself contain '='.
                        cle = ligne_lue.Substring(0, position)
                        valeur = ligne_lue.Substring(position + 1)
                        ' First occurrence wins; Collection keys are case-insensitive, so "Titre"
                        ' and "titre" collide.
                        If textes.Contains(cle) = False Then
                            textes.Add(valeur, cle)
                        End If
                    End If
                End If
                ligne_lue = stream_lecture.ReadLine
            Loop

            stream_lecture.Close()

        Catch ex As Exception
            ' The error is shown twice: this box, then affiche_erreur.
            MsgBox(ex.Message)
            affiche_erreur(langue.get_texte("erreurChargeLangue") & " " & code & ". " & langue.get_texte("erreurChargementParametrage") & " " & infos_application.chemin_fichier_configuration, ex.Message, "charger_langue", name, True)
        End Try
    End Sub


    ''' <summary>
    ''' Retourne le texte à partir d'une clé pour une langue donnée
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function get_texte(cle As String) As String

        Try
            ' A missing key makes the Collection throw, which is turned into "".
            Return textes(cle)
        Catch ex As Exception
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' Retourne la clé interne à partir d'une clé dans une langue donnée.
    ''' Exemple : on donne "nom_classe", en français on retourner "NomClasse"
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function get_cle(cle As String) As String

        Try
            ' Same lookup as get_texte: the key is looked up in textes, "" when absent.
            Return textes(cle)
        Catch ex As Exception
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' Traduit le format utilisé par l'utilisateur dans sa langue vers le langage interne (français).
    ''' Cette fonction est présente dans la classe Cl_langue mais agit sur la classe Cl_format
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function traduire_champs(chaine As String) As String

        Dim crochet_1 As String = "["
        Dim crochet_2 As String = "]"

        Dim index_crochet_1 As Integer = 0
        Dim index_crochet_2 As Integer = -1

        'contient ce qui peut content avant le premier "[" (que nous supprimerons)
        Dim ce_qui_pourrait_etre_avant As String = ""

        'contient un test (anormal) de fin de chaine
        Dim ce_qui_pourrait_etre_apres As String = ""

        Dim champs_brut As String

        Dim est_champsLibre As Boolean = False
        Dim texte_libre As String = ""
        Dim champs_modifie As String = ""

        Try
            'cette boucle ne sera utile que si le texte contient des caractères autres que des champs (ex : NomClasse-Prenom),
            'ce qui sera donc une situation minoritaire
            '
            'notre boucle traite les caractères inconnus qui pourraient être placés au début de la chaine
            '(rappel : le trombino ne sait pas gèrer des chaines entre les champs à affciher)
            'nous les placerons en fin de chaine (et non pas au début)
            index_crochet_1 = chaine.IndexOf(crochet_1)
            ' A string with no '[' (including "") gives -1 here: no field, and the whole string is
            ' kept as the text after the last ']' below.
            If index_crochet_1 > 0 Then
                ce_qui_pourrait_etre_avant = chaine.Substring(0, index_crochet_1)
            End If

            'étape 1 : les champs
            Do Until index_crochet_1 < 0

                ' A '[' with no following ']' gives -1, a negative length throws, and the whole
                ' call returns "".
                index_crochet_2 = chaine.IndexOf(crochet_2, index_crochet_1 + 1)
                'le champs ne contient pas '[' donc nous n'avons pas à gërer cette situation.
                champs_brut = chaine.Substring(index_crochet_1 + 1, index_crochet_2 - index_crochet_1 - 1)
                ' Searching from the ']' finds the next field start, or -1 on the last field.
                index_crochet_1 = chaine.IndexOf(crochet_1, index_crochet_2)

                'cette boucle traite les texte 'libre' écrits par l'utilisateur.
                'le trombino trouve les champs avec des crochets et le reste est considéré comme du texte libre.
                If index_crochet_1 + 1 <> index_crochet_2 Then

                    ' On the last field the next '[' is -1, the length is negative, and the text
                    ' between fields falls back to "".
                    Try
                        'on récupère le texte qui n'a pas été récupéré auparavant, qui par exemple peut avoir lieu quand l'utilisateur a séparé avec '-'
                        texte_libre = chaine.Substring(index_crochet_2 + 1, index_crochet_1 - index_crochet_2 - 1)

                    Catch ex As Exception
                        texte_libre = ""
                    End Try
                End If

                ' Case-sensitive match against the localised codes; names that match nothing are
                ' kept as typed.
                Select Case champs_brut
                    Case langue.get_texte("numeroCode")
                        champs_brut = langue.get_texte("numeroCodeFr")
                    Case langue.get_texte("numeroPhotoCode")
                        champs_brut = langue.get_texte("numeroPhotoCodeFr")
                    Case langue.get_texte("nomCode")
                        champs_brut = langue.get_texte("nomCodeFr")
                    Case langue.get_texte("prenomCode")
                        champs_brut = langue.get_texte("prenomCodeFr")
                    Case langue.get_texte("classeCode")
                        champs_brut = langue.get_texte("classeCodeFr")
                    Case langue.get_texte("dateNaissanceCode")
                        champs_brut = langue.get_texte("dateNaissanceCodeFr")
                    Case langue.get_texte("particuleCode")
                        champs_brut = langue.get_texte("particuleCodeFr")
                    Case langue.get_texte("estFrereSoeurCode")
                        champs_brut = langue.get_texte("estFrereSoeurCodeFr")
                    Case langue.get_texte("numeroINECode")
                        champs_brut = langue.get_texte("numeroINECodeFr")

                End Select

                ' Example: "x[A]-[B]y" builds "[A']-[B']" here, then the line below gives
                ' "x[A']-[B']y", where A' and B' are the mapped names.
                champs_modifie = champs_modifie & "[" & champs_brut & "]" & texte_libre

            Loop

            'ajouter au format les la chaine qu'on a taillé avant de commencer à le parcourir
            If index_crochet_2 <> chaine.Length Then
                ' Text after the last ']' is added at the end; when ']' is the last character this
                ' is "".
                ce_qui_pourrait_etre_apres = chaine.Substring(index_crochet_2 + 1, chaine.Length - index_crochet_2 - 1)
            End If

            champs_modifie = ce_qui_pourrait_etre_avant & champs_modifie & ce_qui_pourrait_etre_apres

        Catch ex As Exception
            affiche_erreur(langue.get_texte("erreurTraitementFormat"), ex.Message, "traduire_champs", name, True)
            ' Any failure, including malformed brackets, yields "" after reporting.
            Return ""
        End Try

        Return champs_modifie


    End Function

End Class
