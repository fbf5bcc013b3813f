Imports System
Imports System.IO
Imports System.Drawing
Imports OleDb
Imports System.Net.Mail
Imports System.Net
Imports System.Windows.Forms
Imports System.Collections.Generic
Imports System.Web
Imports Ionic.Zip
Imports ClosedXML.Excel
Imports System.Xml
Imports TrombinoCommun.Cl_Commun


Public Class Cl_Fonctions

    Public Shared Sub affiche_erreur(ByVal message_utilisateur As String, ByVal message_détail As String, ByVal nom_methode As String, ByVal nom_classe As String, ByVal log_erreur As Boolean)
        ' Shows a single box: the user message, then the detail followed by the method name in
        ' parentheses.
        montrer_message(message_utilisateur & vbNewLine & message_détail & " (" & nom_methode & ")")
        If log_erreur = True Then
        End If
    End Sub

    Public Shared Sub affiche_information(ByVal message As String, ByVal nom_methode As String, ByVal nom_classe As String)
        montrer_message(message)
    End Sub

    ' The import threads report through here. Under Mono a box shown by a thread that has no
    ' window draws at the same time as the windows (libgdiplus, Xlib) and corrupts memory, so the
    ' box is shown by the thread of the last opened window; the caller waits for it as before.
    Private Shared Sub montrer_message(ByVal message As String)
        Dim fenetres As List(Of Form) = Application.OpenForms.Cast(Of Form)().ToList()
        If fenetres.Count > 0 AndAlso fenetres.All(Function(f) f.InvokeRequired) Then
            fenetres.Last().Invoke(New Action(Of String)(AddressOf montrer_message), message)
        Else
            MsgBox(message)
        End If
    End Sub

    'Initialise les images d'un bouton, si elles existent
    'Remarque : ne précise pas de PictureBox() car c'est tantôt une PictureBox, tantôt un ImageBouton() et utiliser Object implique d'utiliser LateBinding
    Public Shared Sub init_image_bouton(ByVal objet_image As Object, ByVal etat As String)
        'Image spécifique à la langue
        If IO.File.Exists(Application.StartupPath & repertoire_images & objet_image.Name & etat & "-" & langue.diminutif_code & extension_images) Then
            ' Lookup order: first the language-specific file (control name, state, "-", language
            ' code), then the generic file, then the blank-button file for the same state. If none
            ' exists, the current image is left unchanged. objet_image is late-bound, so the
            ' object passed must expose Name and a settable Image, otherwise this fails at run
            ' time.
            Dim flux_image As New MemoryStream(IO.File.ReadAllBytes(Application.StartupPath & repertoire_images & objet_image.Name & etat & "-" & langue.diminutif_code & extension_images))
            ' The image is built from a MemoryStream over the bytes read, so the file on disk is
            ' not held open. The stream is not disposed because GDI+ needs it for the lifetime of
            ' the image.
            objet_image.Image = Image.FromStream(flux_image, True, False)
        Else
            'Image générique
            If IO.File.Exists(Application.StartupPath & repertoire_images & objet_image.Name & etat & extension_images) Then
                Dim flux_image As New MemoryStream(IO.File.ReadAllBytes(Application.StartupPath & repertoire_images & objet_image.Name & etat & extension_images))
                objet_image.Image = Image.FromStream(flux_image, True, False)
            Else
                If IO.File.Exists(Application.StartupPath & repertoire_images & nom_fichier_bouton_vide_debut & etat & extension_images) Then
                    Dim flux_image As New MemoryStream(IO.File.ReadAllBytes(Application.StartupPath & repertoire_images & nom_fichier_bouton_vide_debut & etat & extension_images))
                    objet_image.Image = Image.FromStream(flux_image, True, False)
                End If
            End If
        End If
    End Sub

    'Initialise les images d'un bouton, si elles existent
    Public Shared Sub init_image_bouton(ByVal objet_image As PictureBox, ByVal nom_image As String, ByVal etat As String)
        'Image spécifique à la langue
        If IO.File.Exists(Application.StartupPath & repertoire_images & nom_image & etat & "-" & langue.diminutif_code & extension_images) Then
            ' Same lookup as the Object overload, but the file name comes from nom_image instead
            ' of the control's Name, and the call is bound at compile time.
            Dim flux_image As New MemoryStream(IO.File.ReadAllBytes(Application.StartupPath & repertoire_images & nom_image & etat & "-" & langue.diminutif_code & extension_images))
            objet_image.Image = Image.FromStream(flux_image, True, False)
        Else
            'Image générique
            If IO.File.Exists(Application.StartupPath & repertoire_images & nom_image & etat & extension_images) Then
                Dim flux_image As New MemoryStream(IO.File.ReadAllBytes(Application.StartupPath & repertoire_images & nom_image & etat & extension_images))
                objet_image.Image = Image.FromStream(flux_image, True, False)
            Else
                If IO.File.Exists(Application.StartupPath & repertoire_images & nom_fichier_bouton_vide_debut & etat & extension_images) Then
                    Dim flux_image As New MemoryStream(IO.File.ReadAllBytes(Application.StartupPath & repertoire_images & nom_fichier_bouton_vide_debut & etat & extension_images))
                    objet_image.Image = Image.FromStream(flux_image, True, False)
                End If
            End If
        End If
    End Sub


    'Renvoi le texte de la version pour affichage
    Public Shared Function get_version() As String
        Return langue.get_texte("version") & " " & infos_application.version
    End Function

    'Enleve les caractères spéciaux incompatibles avec Windows dans une chaine de caractère
    'Attention : ne peut pas enlever les caractères de fin de chemin (\ et /) puisque on peut prendre un chemin en paramètre
    Public Shared Function enlever_caracteres_speciaux(ByVal chaine As String) As String
        Dim chaine_renvoyee As String
        ' Path separators are replaced as well, so pass a single name rather than a full path. "*"
        ' and "?" become ".", a double quote becomes an apostrophe, and every other listed
        ' character becomes "-". Nothing throws, since there is no Try block.
        chaine_renvoyee = chaine.Replace("\", "-")
        chaine_renvoyee = chaine_renvoyee.Replace("/", "-")
        chaine_renvoyee = chaine_renvoyee.Replace(":", "-")
        chaine_renvoyee = chaine_renvoyee.Replace("*", ".")
        chaine_renvoyee = chaine_renvoyee.Replace("?", ".")
        chaine_renvoyee = chaine_renvoyee.Replace("""", "'")
        chaine_renvoyee = chaine_renvoyee.Replace("<", "-")
        chaine_renvoyee = chaine_renvoyee.Replace(">", "-")
        chaine_renvoyee = chaine_renvoyee.Replace("|", "-")
        chaine_renvoyee = chaine_renvoyee.Replace("&", "-")
        chaine_renvoyee = chaine_renvoyee.Replace("~", "-")
        chaine_renvoyee = chaine_renvoyee.Replace("{", "-")
        chaine_renvoyee = chaine_renvoyee.Replace("[", "-")
        chaine_renvoyee = chaine_renvoyee.Replace("`", "-")
        chaine_renvoyee = chaine_renvoyee.Replace("^", "-")
        chaine_renvoyee = chaine_renvoyee.Replace("@", "-")
        chaine_renvoyee = chaine_renvoyee.Replace("]", "-")
        chaine_renvoyee = chaine_renvoyee.Replace("=", "-")
        chaine_renvoyee = chaine_renvoyee.Replace("}", "-")
        chaine_renvoyee = chaine_renvoyee.Replace("€", "-")
        chaine_renvoyee = chaine_renvoyee.Replace(";", "-")
        chaine_renvoyee = chaine_renvoyee.Replace("!", "-")
        chaine_renvoyee = chaine_renvoyee.Replace("§", "-")
        chaine_renvoyee = chaine_renvoyee.Replace("%", "-")
        chaine_renvoyee = chaine_renvoyee.Replace("µ", "-")
        chaine_renvoyee = chaine_renvoyee.Replace("$", "-")
        chaine_renvoyee = chaine_renvoyee.Replace("¤", "-")
        chaine_renvoyee = chaine_renvoyee.Replace("£", "-")
        chaine_renvoyee = chaine_renvoyee.Replace("^", "-")
        chaine_renvoyee = chaine_renvoyee.Replace("¨", "-")
        chaine_renvoyee = chaine_renvoyee.Replace("°", "-")
        ' Trim runs last so that spaces at either end are removed.
        chaine_renvoyee = chaine_renvoyee.Trim()

        Return chaine_renvoyee
    End Function

    ''' <summary>
    ''' Remplacer des caractères spéciaux par des caractères "simple" POUR LA GENERATION DES PAGES HTML UNIQUEMENT (chemins, textes, ...)
    ''' </summary>
    ''' <param name="iString">Chaine de caractères qu'on envoie à la fonction</param>
    ''' <param name="Lookup">Chaine de caractères à chercher</param>
    ''' <param name="ReplaceBy">Chaine de caractères de remplacement</param>
    ''' <returns>Chaine de caractères modifiée</returns>
    Public Shared Function remplacer_vers_html(ByVal iString As String, Optional ByVal Lookup As String = "àâäéèêëïùç", Optional ByVal ReplaceBy As String = "aaaeeeeiuc") As String
        Dim i As Long
        ' Characters map by position: the i-th character of Lookup becomes the i-th of ReplaceBy.
        ' If ReplaceBy is shorter, it is emptied and every Lookup character is deleted instead.
        If Len(ReplaceBy) < Len(Lookup) Then ReplaceBy = ""

        For i = 1 To Len(Lookup)
            ' vbTextCompare makes the match case-insensitive, so "É" also becomes lowercase "e".
            iString = Replace(iString, Mid(Lookup, i, 1), IIf(ReplaceBy = "", "", Mid(ReplaceBy, i, 1)), 1, , vbTextCompare)
        Next i

        ' "&" and "#" are percent-encoded after the letter mapping. Neither replacement contains
        ' these characters, so the order of these two lines does not matter.
        iString = iString.Replace("&", "%26")
        iString = iString.Replace("#", "%23")

        Return iString
    End Function

    Public Shared Function remplacer_vers_url(ByVal chaine As String) As String
        Try
            ' UrlEncode turns spaces into "+" and other reserved characters into %XX. On any
            ' exception the input is returned unchanged.
            Return System.Web.HttpUtility.UrlEncode(chaine)
        Catch ex As Exception
            Return chaine
        End Try
    End Function


    Public Shared Sub creer_repertoire(ByVal nom_repertoire As String)
        Try
            ' Errors are shown but not returned, so the caller cannot tell whether the folder
            ' exists afterwards.
            If Not Directory.Exists(nom_repertoire) Then
                MkDir(nom_repertoire)
            End If
        Catch ex As Exception
            affiche_erreur(langue.get_texte("erreurCreationRepertoire") & " " & nom_repertoire & ". " & langue.get_texte("veuillezRecommencer"), ex.Message, "nom_repertoire", "Cl_Fonctions", True)
        End Try
    End Sub

    'Transforme un booléen en 0 ou 1
    Public Shared Function transforme_booleen(ByVal valeur As Boolean) As Integer
        If valeur Then
            Return 1
        Else
            Return 0
        End If
    End Function

    'Transforme une chaine de caractères en booléen
    Public Shared Function transforme_booleen_inverse(ByVal valeur As String) As Boolean
        ' Only the exact text "1" is True; "True", " 1" and Nothing give False.
        If valeur = "1" Then
            Return True
        Else
            Return False
        End If
    End Function

    'Transforme un nombre d'octets en un nombre de Méga Octect
    Public Shared Function transforme_octets_megaoctets(ByVal nb_octets As ULong) As ULong
        Try
            ' "/" is floating-point division, and assigning to ULong rounds halves to the even
            ' value: 1572864 bytes (1.5 MB) gives 2, and 2621440 bytes (2.5 MB) also gives 2.
            transforme_octets_megaoctets = nb_octets / (1024 * 1024)
        Catch ex As Exception
            transforme_octets_megaoctets = nb_octets
        End Try
    End Function

    'Renvoi le chemin du répertoire photo dans le répertoire ou l'application est lancée
    Public Shared Function get_repertoire_photo() As String
        ' Photos sit under the current working folder, while button images (get_repertoire_images)
        ' sit under the executable's folder.
        Return Cl_InfosApplication.repertoire_en_cours & Cl_Commun.repertoire_photos
    End Function

    'Renvoi le chemin du répertoire images dans le répertoire où l'application est lancée
    Public Shared Function get_repertoire_images() As String
        Return Application.StartupPath & Cl_Commun.repertoire_images
    End Function

    'Génère un numéro d'élève
    Public Shared Function generer_numero_eleve(Optional ByVal connexion_access As OleDbConnection = Nothing) As String
        Dim connexion As OleDbConnection
        Dim sql As String
        Dim donnees As OleDbDataReader
        Dim donnees_max As OleDbDataReader
        Dim numero As String
        ' Starts empty so that any failure in the Try block returns "" after the error box. This
        ' includes a Nothing reader from ExecuterSQLRetour, whose Read then throws.
        Generer_numero_eleve = ""
        Try
            'Connection à la bdd
            If connexion_access Is Nothing Then
                connexion = Cl_Commun.base_eleve
            Else
                connexion = connexion_access
            End If

            'Initialisation
            numero = ""

            'Vérifie si un numéro d'élève est déjà saisie dans la base
            sql = "SELECT 1 from eleves;"
            donnees = ExecuterSQLRetour(connexion, sql)

            ' An empty table gives "1" as the first number.
            If Not donnees.Read Then
                'C'est la première fois qu'on entre un numéro d'élève
                Generer_numero_eleve = "1"
            Else
                'On récupère le numéro d'élève le plus haut
                sql = "SELECT max(cstr(numero)) as max_num FROM eleves WHERE numero IS NOT NULL AND len(cstr(numero)) = (SELECT max(len(numero)) FROM eleves WHERE numero IS NOT NULL);"
                ' The query keeps only numbers of the greatest length before taking the string
                ' maximum, so "10" wins over "9"; a plain string maximum would rank "9" first.
                ' Numbers of equal length are compared as text, character by character.
                donnees_max = ExecuterSQLRetour(connexion, sql)
                If Not donnees_max.Read Then
                    'C'est la première fois qu'on entre un numéro d'élève
                    Generer_numero_eleve = "1"
                Else
                    Dim max_num As String = donnees_max("max_num").ToString()
                    'Récupère le dernier numéro qui contient un chiffre (on descend du num le + grand jusqu'au premier numéro qui contient un chiffre)
                    Dim i, iNombreFin, iNombreDebut As Integer
                    Dim caractere_teste As String
                    iNombreDebut = 0
                    iNombreFin = 0
                    Dim lNumero As Long
                    Dim lNumero_incrémente As Long
                    Dim sNuméro As String
                    ' Worked example for max_num "A0099B": scanning back from the end, "B" is
                    ' skipped and the last digit is at position 5. The loop below then stops at
                    ' "A", so the digit block is positions 2 to 5, "0099". It becomes 100, is
                    ' padded back to "0100", and the prefix "A" and suffix "B" are put back,
                    ' giving "A0100B".
                    For i = max_num.Length To 1 Step -1
                        caractere_teste = max_num.Substring(i - 1, 1)
                        If IsNumeric(caractere_teste) Then
                            iNombreFin = i
                            Exit For
                        End If
                    Next
                    'Récupère le premier numéro qui contient un chiffre (on repart à partir de iNombre - 1, et on incrémente iNombre tant que c'est dans la logique des numéros)
                    If iNombreFin > 1 Then
                        For i = iNombreFin - 1 To 1 Step -1
                            caractere_teste = max_num.Substring(i - 1, 1)
                            If Not IsNumeric(caractere_teste) Then
                                iNombreDebut = i + 1
                                Exit For
                            End If
                        Next
                    End If
                    ' Both markers stay 0 only when max_num holds no digit at all, so an empty
                    ' max_num yields "1" and "ABC" yields "ABC1".
                    If iNombreFin = 0 And iNombreDebut = 0 Then
                        'Aucun chiffre contenu dans num_auto -> on rajoute 1
                        Generer_numero_eleve = max_num & "1"
                    Else
                        If iNombreFin = 0 Then
                            iNombreFin = 1
                        End If
                        ' iNombreDebut stays 0 when every character before the last digit is also
                        ' a digit. For "123" the block then starts at position 1 and the result is
                        ' "124".
                        If iNombreDebut = 0 Then
                            iNombreDebut = 1
                        End If
                        ' A digit block too long for a Long makes Long.Parse throw, and the
                        ' function returns "" after the error box.
                        lNumero = Long.Parse(max_num.Substring(iNombreDebut - 1, iNombreFin - iNombreDebut + 1))
                        lNumero_incrémente = lNumero + 1
                        sNuméro = lNumero_incrémente.ToString()
                        'Complète avec des "0" au besoin
                        While sNuméro.Length < (iNombreFin - iNombreDebut + 1)
                            sNuméro = "0" & sNuméro
                        End While
                        If iNombreDebut > 1 Then
                            Generer_numero_eleve = max_num.Substring(0, iNombreDebut - 1)
                        End If
                        Generer_numero_eleve = Generer_numero_eleve & sNuméro
                        If (iNombreFin + 1) <= max_num.Length Then
                            Generer_numero_eleve = Generer_numero_eleve & max_num.Substring(iNombreFin)
                        End If
                    End If
                End If
                donnees_max.Close()
            End If
            donnees.Close()

        Catch ex As Exception
            affiche_erreur(langue.get_texte("erreurGenerationNumeroEleve"), ex.Message, "generer_numero_eleve", "Cl_Fonctions", True)
        End Try
    End Function

    ''' <summary>
    ''' Renvoi True si il existe des photos normales de la classe nom_classe ou d'un élève de la classe (limite à un élève si num_auto_eleve est précisé)
    ''' </summary> 
    Public Shared Function existe_photos_normales(ByVal nom_classe As String, ByVal num_auto_eleve As String, Optional ByVal connexion_access As OleDbConnection = Nothing, Optional ByVal repertoire_bdd As String = "") As Boolean
        Dim connexion As OleDbConnection
        Dim eleves As Cl_Eleves
        Dim eleve As Cl_Eleve
        Dim chemin_photo As String
        Dim tableau_classes As List(Of String)
        Dim classe As String
        Dim existe_photo_classe As Boolean = False
        existe_photo_classe = False
        Try
            eleves = New Cl_Eleves
            eleve = New Cl_Eleve
            If connexion_access Is Nothing Then
                connexion = Cl_Commun.base_eleve
            Else
                connexion = connexion_access
            End If
            ' Three modes, checked in this order: a class name loads that class's pupils;
            ' otherwise a num_auto loads one pupil; otherwise every class is checked through a
            ' recursive call. A non-numeric num_auto_eleve makes Long.Parse throw, and the result
            ' is False.
            If nom_classe <> "" Then
                'Rechercher la photo pour la classe
                eleves.ChargerElevesClasse(nom_classe, connexion, Cl_Eleve.champ.num_auto, Cl_Eleve.champ.num_auto, Cl_Eleve.champ.num_auto, Cl_Eleve.champ.num_auto)
            ElseIf num_auto_eleve <> "" Then
                'Rechercher la photo pour un élève
                eleve.Charger(Long.Parse(num_auto_eleve), connexion)
                eleves.Add(eleve)
            Else
                'Parcours toutes les classes
                tableau_classes = eleves.GetClasses(connexion, Nothing)
                For Each classe In tableau_classes
                    If existe_photos_normales(classe, "", connexion, repertoire_bdd) Then
                        existe_photo_classe = True
                        Exit For
                    End If
                Next
            End If
            ' Skipped when the recursion has already found a photo. In all-classes mode eleves
            ' stays empty, so this loop does nothing then.
            If Not (existe_photo_classe) Then
                For Each eleve In eleves
                    chemin_photo = eleve.get_chemin_photo(TypePhoto.Normal, 1)
                    ' repertoire_bdd is concatenated as text, with no separator added.
                    If repertoire_bdd <> "" Then
                        chemin_photo = repertoire_bdd & chemin_photo
                    End If
                    If System.IO.File.Exists(chemin_photo) Then
                        existe_photo_classe = True
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            affiche_erreur(langue.get_texte("erreurRecherchePhotosNormales"), ex.Message, "existe_photos_normales", "Cl_Fonctions", True)
        End Try
        Return (existe_photo_classe)
    End Function

    ''' <summary>
    ''' Renvoi True si il existe des photos réduites pour la classe nom_classe ou pour un élève de la classe nom_classe (limité à un élève si num_auto_eleve est précisé)
    ''' </summary>
    Public Shared Function existe_photos_reduites(ByVal nom_classe As String, ByVal num_auto_eleve As String, Optional ByVal connexion_access As OleDbConnection = Nothing, Optional ByVal repertoire_bdd As String = "") As Boolean
        Dim connexion As OleDbConnection
        Dim existe_photo_classe As Boolean = False
        Dim chemin_photo As String
        Dim eleves As Cl_Eleves
        Dim eleve As Cl_Eleve
        Dim tableau_classes As List(Of String)
        Dim classe As String

        Try
            eleves = New Cl_Eleves
            eleve = New Cl_Eleve
            'Connection à la bdd
            If connexion_access Is Nothing Then
                connexion = Cl_Commun.base_eleve
            Else
                connexion = connexion_access
            End If
            ' Same three modes as existe_photos_normales, checking reduced photos instead.
            If nom_classe <> "" Then
                eleves.ChargerElevesClasse(nom_classe, connexion, Cl_Eleve.champ.num_auto, Cl_Eleve.champ.num_auto, Cl_Eleve.champ.num_auto, Cl_Eleve.champ.num_auto)
            ElseIf num_auto_eleve <> "" Then
                'Rechercher la photo pour un élève
                eleve.Charger(Long.Parse(num_auto_eleve), connexion)
                eleves.Add(eleve)
            Else
                tableau_classes = eleves.GetClasses(connexion, Nothing)
                For Each classe In tableau_classes
                    If existe_photos_reduites(classe, "", connexion, repertoire_bdd) Then
                        existe_photo_classe = True
                        Exit For
                    End If
                Next
            End If
            If Not (existe_photo_classe) Then
                For Each eleve In eleves
                    chemin_photo = eleve.get_chemin_photo(TypePhoto.Reduit, 1)
                    If repertoire_bdd <> "" Then
                        chemin_photo = repertoire_bdd & chemin_photo
                    End If
                    If System.IO.File.Exists(chemin_photo) Then
                        existe_photo_classe = True
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            affiche_erreur(langue.get_texte("erreurRecherchePhotosReduites"), ex.Message, "existe_photos_reduites", "Cl_Fonctions", True)
        End Try
        Return (existe_photo_classe)
    End Function

    ''' <summary>
    ''' Renvoi l'index d'une photo
    ''' </summary>
    Public Shared Function get_index_photo(ByVal nom_photo As String) As Integer
        Dim iIndexMin As Integer
        Dim iIndexMax As Integer
        Dim iIndex As Integer = -1
        Dim sIndex As String
        Try
            ' Example: for "0012-3_n.jpg", the text after the last "-" is "3_n.jpg" and the text
            ' before its last "_" is "3", giving 3. Without a "-" the whole name is used. Without
            ' a "_" after it, or with a non-numeric index, -1 is returned after the error box.
            iIndexMin = nom_photo.LastIndexOf("-")
            sIndex = nom_photo.Substring(iIndexMin + 1)
            iIndexMax = sIndex.LastIndexOf("_")
            sIndex = sIndex.Substring(0, iIndexMax)
            iIndex = Integer.Parse(sIndex)
        Catch ex As Exception
            affiche_erreur(langue.get_texte("erreurExtractionIndexPhoto") & " " & nom_photo, ex.Message, "get_index_photo", "Cl_Fonctions", True)
        End Try
        Return iIndex
    End Function

    ''' <summary>
    ''' Recherche et renvoi le chemin de la base élève présente dans le répertoire en cours
    ''' </summary>
    Public Shared Function get_chemin_base_eleve_en_cours() As String
        Dim chemin As String = ""
        Try
            Dim dri As New System.IO.DirectoryInfo(Cl_InfosApplication.repertoire_en_cours)
            ' GetFiles does not guarantee an order, so with several .mdb files any one of them may
            ' be picked. "" is returned when none exists or on error.
            Dim fis As System.IO.FileInfo() = dri.GetFiles("*.mdb")
            If fis.Length >= 1 Then
                chemin = fis(0).FullName
            End If
        Catch ex As Exception
            affiche_erreur(langue.get_texte("erreurRechercheBdd"), ex.Message, "get_chemin_base_eleve_en_cours", "Cl_Fonctions", True)
            chemin = ""
        End Try
        Return (chemin)
    End Function

    ''' <summary>
    ''' Renvoi la taille de police maximale
    ''' </summary>
    Public Shared Function get_taille_police(ByVal taille_normale As Integer, ByVal coefficient As Integer) As Integer
        Dim taille As Integer
        taille = taille_normale
        Try
            ' Coefficient 5 keeps the normal size; each step below removes one point and each step
            ' above adds one. For example, 12 with coefficient 3 gives 10. The result never drops
            ' below 1.
            taille = taille_normale - (5 - coefficient)
            If taille < 1 Then
                taille = 1
            End If
        Catch ex As Exception
        End Try
        Return taille
    End Function

    ''' <summary>
    ''' Recherche les sous-répertoires un chemin donné
    ''' </summary>
    Public Shared Function get_sous_repertoires_dans_repertoire(ByVal chemin As String, ByVal inclure_sous_sous_repertoires As Boolean) As ArrayList
        ' Returns full paths, each folder followed by all of its descendants when recursion is on.
        ' A missing folder returns Nothing, unlike the file search, which returns an empty list.
        Dim sous_sous_ensemble_sous_repertoires As ArrayList = Nothing
        Dim sous_ensemble_sous_repertoires As ArrayList = Nothing
        Try
            If Directory.Exists(chemin) Then
                Dim dri As New System.IO.DirectoryInfo(chemin)
                Dim sous_repertoires As DirectoryInfo() = dri.GetDirectories()
                sous_ensemble_sous_repertoires = New ArrayList

                For Each sous_repertoire In sous_repertoires
                    sous_ensemble_sous_repertoires.Add(sous_repertoire.FullName)
                    If inclure_sous_sous_repertoires Then
                        sous_sous_ensemble_sous_repertoires = get_sous_repertoires_dans_repertoire(sous_repertoire.FullName, inclure_sous_sous_repertoires)
                        sous_ensemble_sous_repertoires.AddRange(sous_sous_ensemble_sous_repertoires)
                    End If
                Next
            End If
        Catch ex As Exception
            affiche_erreur(langue.get_texte("erreurRecuparationImages") & " " & chemin, ex.Message, "get_sous_repertoires_dans_repertoire", "Cl_Fonctions", True)
        End Try
        Return (sous_ensemble_sous_repertoires)
    End Function

    ''' <summary>
    ''' Cette function renvoi un ArrayList de fichiers de type images avec pour objet System.IO.FileInfo dans un chemin donné
    ''' </summary>
    ''' <param name="chemin">Chemin dans lequel on veut chercher les fichiers</param>
    ''' <param name="inclure_sous_repertoire">Doit rechercher aussi dans les sous-répertoires ou non</param>
    Public Shared Function get_fichiers_images_dans_repertoire(ByVal chemin As String, ByVal inclure_sous_repertoire As Boolean) As ArrayList
        Return get_fichiers_images_dans_repertoire_filtre(chemin, "*", inclure_sous_repertoire)
    End Function

    ''' <summary>
    ''' Cette function renvoi un ArrayList de fichiers de type images avec pour objet System.IO.FileInfo dans un chemin donnée et correspondant au numéro d'élève recherché
    ''' </summary>
    Public Shared Function get_fichiers_images_dans_repertoire(ByVal chemin As String, ByVal numero_eleve As String, ByVal inclure_sous_repertoire As Boolean, Optional ByVal format_image As Cl_Commun.TypePhoto = TypePhoto.Normal) As ArrayList
        ' The pattern is the student number, "-", any text, then the type suffix, with each
        ' extension added by the filter function. An unknown type gives an empty suffix, so any
        ' suffix matches.
        Return get_fichiers_images_dans_repertoire_filtre(chemin, numero_eleve & "-*" & Cl_Fonctions.get_nom_type_photo(format_image), inclure_sous_repertoire)
    End Function

    ''' <summary>
    ''' Cette function renvoi un ArrayList de fichiers avec pour objet System.IO.FileInfo
    ''' </summary>
    ''' <param name="chemin">Chemin dans lequel on veut chercher les fichiers</param>
    ''' <param name="filtre">Filtre de recherche</param>
    ''' <param name="inclure_sous_repertoire">Doit rechercher aussi dans les sous-répertoires ou non</param>
    Public Shared Function get_fichiers_images_dans_repertoire_filtre(ByVal chemin As String, ByVal filtre As String, ByVal inclure_sous_repertoire As Boolean) As ArrayList
        ' Starts as Nothing so the first concatenation below creates the list.
        Dim liste_fichiers As ArrayList = Nothing
        Dim liste_fichiers_sous_repertoire As ArrayList = Nothing

        Try
            If Directory.Exists(chemin) Then
                Dim dri As New System.IO.DirectoryInfo(chemin)

                'Ajouter les fichiers image 
                Dim fichiers As FileInfo() = dri.GetFiles(filtre & ".*")
                liste_fichiers = concatener_tableaux_FileInfo(liste_fichiers, fichiers.Where(Function(f) f.Extension.ToLower = ".jpg").ToArray)
                liste_fichiers = concatener_tableaux_FileInfo(liste_fichiers, fichiers.Where(Function(f) f.Extension.ToLower = ".jpeg").ToArray)
                liste_fichiers = concatener_tableaux_FileInfo(liste_fichiers, fichiers.Where(Function(f) f.Extension.ToLower = ".bmp").ToArray)

                'Ajouter les fichiers des sous répertoires
                If inclure_sous_repertoire Then
                    Dim sous_repertoires As DirectoryInfo() = dri.GetDirectories()
                    For Each sous_repertoire In sous_repertoires
                        If sous_repertoire.Name <> "." Then
                            liste_fichiers_sous_repertoire = get_fichiers_images_dans_repertoire_filtre(sous_repertoire.FullName, filtre, inclure_sous_repertoire)
                            liste_fichiers.AddRange(liste_fichiers_sous_repertoire)
                        End If
                    Next
                End If
            Else
                ' A missing folder gives an empty list rather than Nothing.
                liste_fichiers = New ArrayList
            End If
        Catch ex As Exception
            affiche_erreur(langue.get_texte("erreurRecuparationImages") & " " & chemin, ex.Message, "get_fichiers_images_dans_repertoire_filtre", "Cl_Fonctions", True)
        End Try
        Return (liste_fichiers)
    End Function

    ''' <summary>
    ''' Tri les fichiers contenus dans le tableau fichiers reçu
    ''' </summary>
    Public Shared Function trier_fichiers(ByVal tableau_fichiers As ArrayList, ByVal critere As Cl_Commun.CritereTri) As ArrayList
        ' Sorts in place with a bubble sort and returns the same ArrayList instance. Each outer
        ' pass moves the largest remaining item to the end, ascending by name or by last write
        ' time. Every item must be a FileInfo, otherwise the cast throws, the error is shown and
        ' the list comes back partly sorted. Any other criterion leaves the order unchanged.
        Try
            Dim iIncrement1 As Integer
            Dim iIncrement2 As Integer
            Dim iNbFichiers As Integer
            'Création du tableau trié
            iNbFichiers = tableau_fichiers.Count
            'Parcours toutes les cases
            For iIncrement1 = 0 To iNbFichiers - 1
                'A chaque case, on compare cette case avec toutes les autres
                For iIncrement2 = 0 To iNbFichiers - 2 - iIncrement1
                    'Créée deux fichiersInfo pour récupérer les critères des deux fichiers à comparer
                    Dim fichierInfo1 As System.IO.FileInfo = CType(tableau_fichiers(iIncrement2), FileInfo)
                    Dim fichierInfo2 As System.IO.FileInfo = CType(tableau_fichiers(iIncrement2 + 1), FileInfo)
                    Dim fichierInfoTmp As System.IO.FileInfo
                    If critere = Cl_Commun.CritereTri.NomFichier And fichierInfo1.Name > fichierInfo2.Name Then
                        fichierInfoTmp = tableau_fichiers(iIncrement2)
                        tableau_fichiers.Item(iIncrement2) = tableau_fichiers.Item(iIncrement2 + 1)
                        tableau_fichiers.Item(iIncrement2 + 1) = fichierInfoTmp
                    ElseIf critere = Cl_Commun.CritereTri.DateFichier And fichierInfo1.LastWriteTime > fichierInfo2.LastWriteTime Then
                        fichierInfoTmp = tableau_fichiers(iIncrement2)
                        tableau_fichiers.Item(iIncrement2) = tableau_fichiers.Item(iIncrement2 + 1)
                        tableau_fichiers.Item(iIncrement2 + 1) = fichierInfoTmp
                    End If
                Next
            Next
        Catch ex As Exception
            affiche_erreur(langue.get_texte("erreurTriFichiers"), ex.Message, "trier_fichiers", "Cl_Fonctions", True)
        End Try
        Return (tableau_fichiers)
    End Function

    ''' <summary>
    ''' Renvoi le suffixe à ajouter à un fichier selon le type de l'image
    ''' </summary>
    Public Shared Function get_nom_type_photo(ByVal type As Cl_Commun.TypePhoto) As String
        Select Case type
            Case TypePhoto.Miniature
                Return Cl_Commun.suffixe_photo_miniature
            Case TypePhoto.Normal
                Return Cl_Commun.suffixe_photo_normale
            Case TypePhoto.Reduit
                Return Cl_Commun.suffixe_photo_reduite
            ' An unknown type gives "", which in file filters matches any suffix.
            Case Else
                Return ""
        End Select
    End Function

    'Rassemble deux tableaux
    Public Shared Function concatener_tableaux_FileInfo(ByVal tableau1 As ArrayList, ByVal tableau2 As System.IO.FileInfo()) As ArrayList
        Dim iTailleTableau2 As Integer
        Dim iIncrement As Integer
        Dim Tableau_Concatene As New ArrayList
        Try
            ' When tableau1 is given, items are appended to that same list and it is returned; a
            ' new list is created only when tableau1 is Nothing. A Nothing tableau2 throws, shows
            ' the error and returns tableau1 unchanged.
            If tableau1 IsNot Nothing Then
                Tableau_Concatene = tableau1
            End If
            iTailleTableau2 = tableau2.Length
            For iIncrement = 0 To iTailleTableau2 - 1
                Tableau_Concatene.Add(tableau2(iIncrement))
            Next
        Catch ex As Exception
            affiche_erreur(langue.get_texte("erreurConcatenationTableauxImages"), ex.Message, "concatener_tableaux_FileInfo", "Cl_Fonctions", True)
        End Try
        Concatener_tableaux_FileInfo = Tableau_Concatene
    End Function

    ''' <summary>
    ''' Renvoi la taille en pixels d'une dimension en mm
    ''' </summary>
    Public Shared Function get_nombre_pixels(ByVal taille As Integer) As Integer
        ' Math.Floor truncates, so converting to pixels and back with get_taille_mm can return
        ' less than the starting value.
        Return Math.Floor(taille * Cl_Commun.ratio_mm_pixel)
    End Function

    ''' <summary>
    ''' Renvoi la taille en mm d'une dimension en pixels
    ''' </summary>
    Public Shared Function get_taille_mm(ByVal nb_pixels As Integer) As Integer
        Return Math.Floor(nb_pixels / Cl_Commun.ratio_mm_pixel)
    End Function

    ''' <summary>
    ''' Compte le nombre d'occurence d'une sous-chaine dans une chaine
    ''' </summary>
    Public Shared Function nb_occurence(ByVal chaine_initiale As String, ByVal chaine_recherchee As String) As Integer
        Try
            ' For a one-character search string, the length difference is the count: "a-b-c" with
            ' "-" gives 2. An empty search string or Nothing makes Replace or Length throw, and 0
            ' is returned.
            Return chaine_initiale.Length - chaine_initiale.Replace(chaine_recherchee, "").Length
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Fonction qui envoie un e-mail
    ''' </summary>
    ''' <param name="adresse_smtp">smtp.orange.fr, smtp.free.fr, smtp.gmail.com</param>
    ''' <param name="port_smtp">25 dans la plupart des cas</param>
    ''' <param name="utiliser_ssl">toujours False</param>
    ''' <param name="login_email">login@gmail.com</param>
    ''' <param name="sujet">Sujet de l'e-mail</param>
    ''' <param name="corps_html">Corps du message</param>
    ''' <param name="pjs">Tableau des pièces jointes (chemin complet)</param>
    Public Shared Function envoyer_mail(ByVal adresse_smtp As String, ByVal port_smtp As Integer, ByVal utiliser_ssl As Boolean, ByVal login_email As String, ByVal mot_de_passe_email As String, ByVal adresse_destinataire As String, ByVal sujet As String, ByVal corps_html As String, ByVal pjs As ArrayList) As Boolean
        Dim SmtpMail As New SmtpClient
        Dim Courriel As New MailMessage
        Dim Attachement As Attachment
        Dim CheminCompletPJ As String
        Try
            'Identifiants
            SmtpMail.Credentials = New NetworkCredential(login_email, mot_de_passe_email)

            ' The login is also used as the sender address below, so it must be a valid e-mail
            ' address; otherwise MailAddress throws and False is returned.
            SmtpMail.Port = port_smtp
            SmtpMail.Host = adresse_smtp
            SmtpMail.EnableSsl = utiliser_ssl
            ' 100 s, as SmtpClient's own default.
            SmtpMail.Timeout = 100000

            'Expéditeur
            Courriel.From = New MailAddress(login_email, infos_application.titre_application & " debug")

            'Destinataire
            Courriel.To.Add(adresse_destinataire)

            'Pièces jointes
            If pjs IsNot Nothing Then
                For Each CheminCompletPJ In pjs
                    ' Paths that do not exist are skipped silently, so the mail can go out with
                    ' fewer attachments than listed.
                    If System.IO.File.Exists(CheminCompletPJ) Then
                        Attachement = New Attachment(CheminCompletPJ)
                        Courriel.Attachments.Add(Attachement)
                    End If
                Next
            End If

            'Sujet
            Courriel.Subject = sujet

            'Mail au format HTML
            Courriel.IsBodyHtml = True

            'Contenu
            'La propriété IsBodyHtml étant à True, on peut inclure des balises HTML
            Courriel.Body = corps_html

            'Envoi
            SmtpMail.Send(Courriel)
            Return True
        Catch ex As Exception
            ' Any failure, from address parsing to sending, shows a message box (including the
            ' inner exception when present) and returns False; nothing is rethrown.
            If ex.InnerException IsNot Nothing Then
                MsgBox(ex.Message & ". " & ex.InnerException.ToString)
            Else
                MsgBox(ex.Message & ". ")
            End If
            Return False
        Finally
            ' Disposing the message also closes the attached files, sent or not.
            Courriel.Dispose()
        End Try

    End Function

    'Renvoi une chaine de caractères avec une majuscule pour la première lettre de la chaine (les autres en minuscules)
    Public Shared Function premiere_lettre_majuscule(chaine As String) As String
        Try
            ' "dUPONT" gives "Dupont". An empty string or Nothing makes Substring throw, and the
            ' input is returned unchanged.
            premiere_lettre_majuscule = chaine.Substring(0, 1).ToUpper & chaine.Substring(1).ToLower
        Catch ex As Exception
            premiere_lettre_majuscule = chaine
        End Try
    End Function

    ''' <summary>
    ''' Ouvre une connexion sur un fichier Access (.mdb)
    ''' </summary>
    Public Shared Function ouvrir_connexion_access(ByVal nom_fichier_access As String) As OleDbConnection
        Try
            Dim connexion As OleDbConnection
            Dim chaine_connexion As String
            connexion = Nothing
            'verifier si le fichier existe
            If (Not File.Exists(nom_fichier_access)) Then
                affiche_erreur(langue.get_texte("leFichierSpecifie") & " (" & nom_fichier_access & ") " & langue.get_texte("nExistePasRecommencer"), "", "ouvre_connexion_access", "Cl_Fonctions", False)
            Else
                'Pour les fichiers de type Access (.mdb)
                chaine_connexion = "Provider=Microsoft.Jet.OLEDB.4.0;Data source=" & nom_fichier_access
                connexion = New OleDbConnection(chaine_connexion)
                connexion.Open()
            End If
            Return connexion
        Catch ex As Exception
            affiche_erreur(langue.get_texte("impossibleEtablirConnexionFichierAccess") & " (" & nom_fichier_access & "). " & langue.get_texte("verifiezBaseDeDonneesGeneree"), ex.Message, "ouvre_connexion_access", "Cl_Fonctions", False)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Ouvre une connection depuis un répertoire dBase
    ''' </summary>
    ''' <param name="nom_repertoire">Nom du répertoire</param>
    Public Shared Function ouvrir_connexion_dbase(ByVal nom_repertoire As String) As OleDbConnection
        Try
            Dim connexion As OleDbConnection
            Dim chaine_connexion As String
            connexion = Nothing
            'Pour le format référence Élèves
            chaine_connexion = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & nom_repertoire & ";Extended Properties=dBASE IV;User ID=Admin;Password="

            ' With the dBASE IV driver the data source is a folder, and each .dbf file in it is
            ' read as a table.
            connexion = New OleDbConnection(chaine_connexion)
            connexion.Open()

            Return connexion
        Catch ex As Exception
            affiche_erreur(langue.get_texte("erreurConnexionDBase"), ex.Message, "ouvrir_connection_dbase", "Cl_Fonctions", True)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Ouvre une connexion sur un fichier Excel (.xls)
    ''' </summary>
    ''' <param name="nom_fichier">Nom du fichier Excel</param>
    Public Shared Function ouvrir_connexion_excel(ByVal nom_fichier As String) As OleDbConnection
        Try
            Dim connexion As OleDbConnection
            Dim chaine_connexion As String
            connexion = Nothing
            ' HDR=NO treats the first row as data and names the columns F1, F2 and so on. IMEX=1
            ' reads columns with mixed types as text.
            chaine_connexion = "Provider=Microsoft.Jet.OLEDB.4.0;Data source=" & nom_fichier & ";Extended Properties=""Excel 8.0;HDR=NO;IMEX=1;"""
            connexion = New OleDbConnection(chaine_connexion)
            connexion.Open()
            Return connexion
        Catch ex As Exception
            affiche_erreur(langue.get_texte("erreurConnexionExcel") & " " & nom_fichier & ". " & langue.get_texte("veuillezRecommencer"), ex.Message, "ouvrir_connexion_excel", "Cl_Fonctions", True)
            Return Nothing
        End Try
    End Function

  
    'Extrait le nom de la première feuille (XLS "classique")
    Public Shared Function extraire_nom_feuille_excel(nom_fichier As String, Optional ajout_colonnes As Boolean = True) As String
        Dim connexionXls As OleDbConnection
        Dim chaine_connexion As String
        Dim dtSchema As DataTable
        Dim nomFeuille As String
        Dim database As DAO.Database
        Dim engine As New DAO.DBEngine

        Try
            connexionXls = New OleDbConnection
            ' DAO is tried first, opened read-only and non-exclusive. Any failure here is silent
            ' and falls back to the OLE DB schema below.
            database = engine.OpenDatabase(nom_fichier, False, True, "Excel 8.0;")
            nomFeuille = database.TableDefs(0).Name
            database.Close()
        Catch ex As Exception
            nomFeuille = ""
        End Try

        If nomFeuille = "" Then
            Try
                connexionXls = New OleDbConnection
                chaine_connexion = "provider=microsoft.jet.oledb.4.0;data source=" & nom_fichier & ";extended properties=""excel 8.0;hdr=no;imex=1"""
                connexionXls = New OleDbConnection(chaine_connexion)
                connexionXls.Open()
                ' Same provider settings as ouvrir_connexion_excel; the first schema row's
                ' table_name is taken.
                dtSchema = connexionXls.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "table"})
                nomFeuille = dtSchema.Rows(0)("table_name").ToString
                connexionXls.Close()
            Catch ex As Exception
                connexionXls.Close()
                affiche_erreur(langue.get_texte("impossibleExtraireNomFeuilleExcel") & " " & nom_fichier, ex.Message, "extraire_nom_feuille_excel", "Cl_Fonctions", True)
                Return ""
            End Try
        End If
        If nomFeuille <> "" And ajout_colonnes Then
            ' "Feuil1$" becomes "Feuil1$A1:AA", and a quoted "'Ma feuille$'" becomes "Ma
            ' feuille$A1:AA". Every "$" in the name is replaced, and a name without "$" is left as
            ' is.
            nomFeuille = nomFeuille.Replace("'", "").Replace("$", "$A1:AA") 'par sécurité on prend des colonnes supplémentaires dans le cas où tous les élèves auraïent beaucoup d'informations en option (notamment si générés par avenir, pronote, ...)
        End If
        Return nomFeuille
    End Function

    ''' <summary>
    ''' Same as extraire_nom_feuille_excel but returns every sheet name, or an empty list when both
    ''' DAO and OLE DB fail.
    ''' </summary>
    Public Shared Function extraire_noms_feuilles_excel(nom_fichier As String, Optional ajout_colonnes As Boolean = True) As List(Of String)
        Dim connexionXls As OleDbConnection
        Dim chaine_connexion As String
        Dim dtSchema As DataTable
        Dim nomFeuilles As New List(Of String)
        Dim database As DAO.Database
        Dim engine As New DAO.DBEngine

        Try
            connexionXls = New OleDbConnection
            database = engine.OpenDatabase(nom_fichier, False, True, "Excel 8.0;")
            For Each tableDef As DAO.TableDef In database.TableDefs
                nomFeuilles.Add(tableDef.Name)
            Next
            database.Close()
        Catch ex As Exception
            nomFeuilles = New List(Of String)
        End Try

        If nomFeuilles.Count = 0 Then
            Try
                connexionXls = New OleDbConnection
                chaine_connexion = "provider=microsoft.jet.oledb.4.0;data source=" & nom_fichier & ";extended properties=""excel 8.0;hdr=no;imex=1"""
                connexionXls = New OleDbConnection(chaine_connexion)
                connexionXls.Open()
                dtSchema = connexionXls.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "table"})
                For Each ligneSchema As DataRow In dtSchema.Rows
                    nomFeuilles.Add(ligneSchema("table_name"))
                Next
                connexionXls.Close()
            Catch ex As Exception
                connexionXls.Close()
                affiche_erreur(langue.get_texte("impossibleExtraireNomFeuilleExcel") & " " & nom_fichier, ex.Message, "extraire_nom_feuille_excel", "Cl_Fonctions", True)
                nomFeuilles = New List(Of String)
            End Try
        End If
        If nomFeuilles.Count > 0 And ajout_colonnes Then
            For i As Integer = 0 To nomFeuilles.Count - 1
                nomFeuilles(i) = nomFeuilles(i).Replace("'", "").Replace("$", "$A1:AA") 'par sécurité on prend des colonnes supplémentaires dans le cas où tous les élèves auraïent beaucoup d'informations en option (notamment si générés par avenir, pronote, ...)
            Next
        End If
        Return nomFeuilles
    End Function


    ''' <summary>
    ''' Extrait le nom de la première feuille Excel (XLSX)
    ''' </summary>
    ''' <param name="nom_fichier">Chemin et nom du fichier</param>
    Public Shared Function extraire_nom_feuille_excelx(nom_fichier As String) As String
        Dim nomfeuille As String
        nomfeuille = String.Empty
        Try
            Dim workbook As New XLWorkbook(nom_fichier)
            ' Takes the first worksheet in workbook order. "" is returned after an error box when
            ' the file cannot be read.
            Dim worksheet As IXLWorksheet = workbook.Worksheets.First
            nomfeuille = worksheet.Name
        Catch ex As Exception
            affiche_erreur(langue.get_texte("impossibleExtraireNomFeuilleExcelX") & " " & nom_fichier, ex.Message, "extraire_nom_feuille_excelx", "Cl_Fonctions", True)
        End Try
        Return nomfeuille
    End Function

    ''' <summary>
    ''' Exécute une requête SQL, et renvoi true si la requête a bien été exécutée
    ''' </summary>
    Public Shared Function ExecuterSQL(ByVal connexion As OleDbConnection, ByVal sql As String) As Boolean
        Dim commande As OleDbCommand
        Try
            commande = New OleDbCommand
            commande.Connection = connexion
            commande.CommandText = sql
            ' The connection must already be open. Any failure shows the SQL text in the error box
            ' and returns False.
            commande.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            affiche_erreur(langue.get_texte("erreurExecutionRequeteSQL") & " " & sql, ex.Message, "ExecuterSQL", "Cl_Fonctions", True)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Exécute une requête SQL avec retour, et renvoi les données de la requête
    ''' </summary>
    Public Shared Function ExecuterSQLRetour(ByVal connexion As OleDb.OleDbConnection, ByVal sql As String, Optional ByVal ignorer_erreur As Boolean = False) As OleDbDataReader
        Dim commande As OleDbCommand
        Try
            commande = New OleDb.OleDbCommand()
            commande.Connection = connexion
            commande.CommandText = sql
            ' The caller owns the reader and must close it. On failure Nothing is returned, with
            ' the error box unless ignorer_erreur is True, so calling Read on the result then
            ' throws.
            Return commande.ExecuteReader
        Catch ex As Exception
            If Not ignorer_erreur Then
                affiche_erreur(langue.get_texte("erreurExecutionRequeteSQL") & " " & sql, ex.Message, "ExecuterSQL", "Cl_Fonctions", True)
            End If
            Return Nothing
        End Try
    End Function


    Public Shared Sub PrepareOds(ByVal cheminFichierOds As String)

        Try

            ' A folder left by an earlier file that failed is emptied first: its zip would make the
            ' copy below throw, and its content.xml would be read in place of this file's.
            If Directory.Exists(infos_application.ods_repertoire_extraction) Then Directory.Delete(infos_application.ods_repertoire_extraction, True)
            Directory.CreateDirectory(infos_application.ods_repertoire_extraction)

            File.Copy(cheminFichierOds, infos_application.ods_chemin_zip)

            Dim repertoire_base As String = Path.GetFullPath(infos_application.ods_repertoire_extraction)
            ' The trailing separator is needed for the prefix test below. Without it, a sibling
            ' folder whose name starts with the same text ("extract2" beside "extract") would pass
            ' the StartsWith check.
            If Not repertoire_base.EndsWith(Path.DirectorySeparatorChar.ToString()) Then
                repertoire_base &= Path.DirectorySeparatorChar
            End If

            Using zip As ZipFile = ZipFile.Read(infos_application.ods_chemin_zip)
                Dim e As ZipEntry
                For Each e In zip
                    ' Resolves each entry name against the extraction folder; names containing
                    ' ".." or an absolute path can resolve outside it.
                    Dim chemin_cible As String = Path.GetFullPath(Path.Combine(repertoire_base, e.FileName))
                    ' Such entries are skipped rather than extracted. The comparison ignores case
                    ' because Windows paths do.
                    If Not chemin_cible.StartsWith(repertoire_base, StringComparison.OrdinalIgnoreCase) Then
                        Continue For
                    End If
                    ' Existing files are overwritten entry by entry.
                    e.Extract(infos_application.ods_repertoire_extraction, _
                        ExtractExistingFileAction.OverwriteSilently)
                Next
            End Using

        Catch ex As Exception
            affiche_erreur(langue.get_texte("erreurExecutionPrepareOds"), ex.Message, "PrepareOds", "Cl_Fonctions", True)
        End Try
    End Sub
    Public Shared Function OdsCompterColonnes() As Integer
        Try
            Dim CheminContent As String = infos_application.ods_chemin_xml
            Dim XmlDoc As New XmlDocument
            Dim nsmgr As New XmlNamespaceManager(New System.Xml.NameTable())

            Using srReader As New StreamReader(CheminContent, System.Text.Encoding.UTF8)
                XmlDoc.Load(srReader)
            End Using

            nsmgr.AddNamespace("office", "urn:oasis:names:tc:opendocument:xmlns:office:1.0")
            nsmgr.AddNamespace("table", "urn:oasis:names:tc:opendocument:xmlns:table:1.0")
            nsmgr.AddNamespace("text", "urn:oasis:names:tc:opendocument:xmlns:text:1.0")

            ' Only the first row of the first sheet is examined.
            Dim elem = DirectCast(
                XmlDoc.SelectSingleNode("/office:document-content/office:body/office:spreadsheet/table:table/table:table-row", nsmgr), _
                System.Xml.XmlElement)

            ' GetElementsByTagName matches descendant cells by qualified name, and a cell with a
            ' repeat count counts once. The result is one less than the cell count: a row of 5
            ' cell elements gives 4. If there is no row, elem is Nothing and the Catch returns 0.
            OdsCompterColonnes = elem.GetElementsByTagName("table:table-cell").Count - 1

        Catch ex As Exception
            affiche_erreur(langue.get_texte("erreurExecutionCountColOds"), ex.Message, "CountColOds", "Cl_Fonctions", True)
            OdsCompterColonnes = 0
        End Try

    End Function

    ''' <summary>
    ''' Lists, in document order, the names of sheets holding at least one row with non-empty text.
    ''' Needs PrepareOds first and returns Nothing on error.
    ''' </summary>
    Public Shared Function OdsGetOnglets() As List(Of String)
        Try

            Dim CheminContent As String = infos_application.ods_chemin_xml
            Dim XmlDoc As New XmlDocument

            Using srReader As New StreamReader(CheminContent, System.Text.Encoding.UTF8)
                XmlDoc.Load(srReader)
            End Using

            Dim nodes As XmlNodeList = _
                XmlDoc.DocumentElement.GetElementsByTagName("table:table-row")

            Dim myDoubleString As New List(Of List(Of String))
            Dim myString As New List(Of String)

            Dim areaDoubleString As New List(Of List(Of String))

            Dim nodeChild As XmlNode
            Dim myNodes As XmlNodeList
            Dim areaFound As Boolean

            Dim listOnglets As New List(Of String)
            Dim myOngletCh As String = String.Empty

            For Each node As XmlNode In nodes

                Dim parent = node.ParentNode
                Dim val = parent.Attributes("table:name")

                ' Skips rows that are not directly under a table:table element.
                If val Is Nothing Then Continue For

                ' Once a sheet has been added, its later rows are skipped. A sheet's rows are
                ' contiguous in the XML, so each name is added once.
                If val.Value = myOngletCh Then Continue For

                myString = New List(Of String)
                myNodes = node.ChildNodes
                areaFound = False

                For Each nodeChild In myNodes

                    Dim repeatNum = nodeChild.Attributes("table:number-columns-repeated")

                    If nodeChild.InnerText <> "" Then
                        myString.Add(nodeChild.InnerText)
                        areaFound = True
                    End If

                Next

                If Not areaFound Then Continue For

                myOngletCh = val.Value
                listOnglets.Add(myOngletCh)

            Next

            Return listOnglets

        Catch ex As Exception
            affiche_erreur(langue.get_texte("erreurExecutionGetValOds"), ex.Message, "OdsGetOnglets", "Cl_Fonctions", True)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Reads rows from the extracted XML at ods_chemin_xml, so PrepareOds must have run first. Each
    ''' inner list is one row holding at least one non-empty cell. Returns Nothing after an error
    ''' box on failure.
    ''' </summary>
    Public Shared Function OdsGetValeurs(ByVal prendreTousOnglets As Boolean) As List(Of List(Of String))
        Try

            Dim CheminContent As String = infos_application.ods_chemin_xml
            Dim XmlDoc As New XmlDocument

            Using srReader As New StreamReader(CheminContent, System.Text.Encoding.UTF8)
                XmlDoc.Load(srReader)
            End Using

            Dim nodes As XmlNodeList = _
                XmlDoc.DocumentElement.GetElementsByTagName("table:table-row")

            Dim myDoubleString As New List(Of List(Of String))
            Dim myString As New List(Of String)

            Dim areaDoubleString As New List(Of List(Of String))

            Dim nodeChild As XmlNode
            Dim myNodes As XmlNodeList
            Dim lin As Integer
            Dim areaFound As Boolean

            Dim myOngletCh As String = String.Empty

            For Each node As XmlNode In nodes

                Dim parent = node.ParentNode
                Dim val = parent.Attributes("table:name")

                ' A row whose direct parent has no table:name, such as a row inside a row group,
                ' keeps the current sheet name and is still read.
                If val IsNot Nothing Then
                    ' With prendreTousOnglets False, reading stops at the first row of a second
                    ' sheet, so only the first sheet's rows are returned.
                    If Not String.IsNullOrEmpty(myOngletCh) And Not prendreTousOnglets Then
                        If val.Value <> myOngletCh Then Exit For
                    End If
                    myOngletCh = val.Value
                End If

                myString = New List(Of String)
                myNodes = node.ChildNodes
                areaFound = False

                For Each nodeChild In myNodes

                    Dim repeatNum = nodeChild.Attributes("table:number-columns-repeated")

                    ' A non-empty cell is added as many times as its repeat count: adjacent
                    ' identical cells are stored as one with a count.
                    If nodeChild.InnerText <> "" Then
                        For lin = 0 To If(repeatNum Is Nothing, 1, CInt(repeatNum.Value)) - 1
                            myString.Add(nodeChild.InnerText)
                        Next
                        areaFound = True
                    Else
                        If repeatNum IsNot Nothing Then
                            ' Runs of fewer than 20 empty cells are expanded so later columns keep
                            ' their positions. Runs of 20 or more add nothing. For example, cells
                            ' "A", an empty cell repeated 3 times, then "B" give "A", "", "", "",
                            ' "B".
                            If repeatNum.Value < 20 Then ' Ajoute les colonnes vides répétées (moins de 20) stockées sous forme d'attribut de colonnes simples
                                For lin = 0 To repeatNum.Value - 1
                                    myString.Add(String.Empty)
                                Next
                            End If
                        Else
                            myString.Add(String.Empty) ' Ajoute une colonne vide
                        End If
                    End If

                Next

                ' Rows with only empty cells are not returned, so indices in the result do not
                ' follow sheet row numbers.
                If areaFound Then
                    myDoubleString.Add(myString)
                End If

            Next

            Return myDoubleString

        Catch ex As Exception
            affiche_erreur(langue.get_texte("erreurExecutionGetValOds"), ex.Message, "GetValOds", "Cl_Fonctions", True)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Corrige le bug Ms-Office ou LibreOffice SQL modifie les dates dans les requêtes car ils raisonnent en format américain et MM/DD/YYYY
    ''' </summary>
    Public Shared Function reformate_date(ByVal chaine As String) As String
        Try
            Dim separateur As String = "00:00:00"
            Dim nouveau_separateur As String = ""
            ' Everything from "00:00:00" onward is cut, so "dd/mm/yyyy 00:00:00" becomes
            ' "dd/mm/yyyy " with its trailing space. Any other time is left in place.
            If chaine.Contains(separateur) Then
                chaine = chaine.Substring(0, chaine.IndexOf(separateur))
            End If
            Return chaine
        Catch ex As Exception
            affiche_erreur(langue.get_texte("erreurReformateDate"), ex.Message, "reformate_date", "Cl_Fonctions", True)
            Return chaine
        End Try
    End Function

End Class
