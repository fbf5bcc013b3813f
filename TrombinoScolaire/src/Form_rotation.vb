Imports TrombinoCommun

Public Class Form_rotation

    ''' <summary>
    ''' Shared by every instance, so the choice lasts for the following photos. 0 means nothing
    ''' remembered, 1 left, 2 no rotation, 3 right. 2 must stay distinct from 0 so that "keep as is"
    ''' is also applied automatically.
    ''' </summary>
    Public Shared rotation_memorisee As Integer = 0
    Private click_gauche As Boolean
    Private chemin_image As String
    Private chemin_image_gauche, chemin_image_droite As String
    ''' <summary>
    ''' Stays True unless valider_rotation runs or a remembered rotation is applied at load.
    ''' </summary>
    Public operation_annulee As Boolean = True
    ' **************************************************************************************************
    ' ****************************  Début des procédures évènementielles  ******************************
    ' **************************************************************************************************

    Public Sub New(ByVal chemin_fichier As String)

        InitializeComponent()
        Me.chemin_image = chemin_fichier
        ' Everything is prepared in the constructor, before the form is shown, so a remembered
        ' choice is already applied when the caller receives the form.
        charger_formulaire()

    End Sub

    ' Afficher le formulaire permet de charger les contrôles
    Private Sub Form_rotation_Load(ByVal sender As System.Object, ByVal e As EventArgs) Handles MyBase.Load


    End Sub

    ' L'utilisateur clique sur le bouton Annuler
    Private Sub btn_annuler_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles btn_annuler.evenement_click

        ' on ferme le formulaire sans valider les données
        annuler()
    End Sub

    ' L'utilisateur clique sur le bouton Enregistrer
    Private Sub btn_enregistrer_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles btn_enregistrer.evenement_click

        ' on valide la rotation choisie
        valider_rotation()
    End Sub

    ' Clic sur la photo tournée à gauche
    Private Sub img_gauche_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles img_gauche.Click

        ' Clicking a preview selects the matching orientation.
        selectionner_gauche()
    End Sub

    ' Clic sur la photo normale
    Private Sub img_normal_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles img_normal.Click

        selectionner_normal()

    End Sub

    ' Clic sur la photo tournée à droite
    Private Sub img_droite_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles img_droite.Click

        selectionner_droite()

    End Sub

    ' **************************************************************************************************
    ' ****************************  Fin des procédures évènementielles *********************************
    ' **************************************************************************************************

    ' charger_formulaire initialise les contrôles, puis affiche la photo dans ses trois orientations
    Private Sub charger_formulaire()

        Try

            ' on initialise les boutons et libellés
            btn_annuler.initialiser()
            btn_enregistrer.initialiser()
            charger_libelles()

            ' on affiche les trois images
            chemin_image_gauche = Cl_Commun.repertoire_travail & Cl_Commun.langue.get_texte("gauche") & Cl_Commun.extension_photos
            tourner_photo(chemin_image, chemin_image_gauche, True)
            ' The frame is aligned horizontally on its option button. afficher_photo then
            ' recentres it according to the image's proportions.
            afficher_photo(chemin_image_gauche, img_gauche, opt_gauche.Left)

            chemin_image_droite = Cl_Commun.repertoire_travail & Cl_Commun.langue.get_texte("droite") & Cl_Commun.extension_photos
            tourner_photo(chemin_image, chemin_image_droite, False)
            afficher_photo(chemin_image_droite, img_droite, opt_droite.Left)

            afficher_photo(chemin_image, img_normal, opt_normal.Left)

            ' si une rotation a déjà été mémorisée antérieurement
            If rotation_memorisee <> 0 Then

                ' A remembered choice counts as validated without the user acting. The previews
                ' are released at once, and the matching option is checked so faire_rotation can
                ' apply it.
                operation_annulee = False

                ' on se débarrasse des doublons images en mémoire pour le clic droit et gauche
                img_gauche.Image.Dispose()
                img_normal.Image.Dispose()
                img_droite.Image.Dispose()

                ' si l'utilisateur avait choisi de mémoriser une rotation gauche
                If rotation_memorisee = 1 Then

                    selectionner_gauche()

                    ' sinon, s'il avait choisi la rotation droite
                ElseIf rotation_memorisee = 3 Then

                    selectionner_droite()

                Else

                    selectionner_normal()

                End If

            End If

        Catch ex As Exception

            Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurChargementFenetre"), ex.Message, "charger_formulaire", Me.Name, True)

        End Try

    End Sub

    ' annuler libére l'espace occupé par les images, supprime les fichiers temporaires, puis ferme le formulaire
    Private Sub annuler()

        Try

            ' on libére les ressources prises par la photo
            img_gauche.Image.Dispose()
            img_gauche.Dispose()
            img_normal.Image.Dispose()
            img_droite.Image.Dispose()

            ' si le fichier image_gauche temporaire existe, on le supprime
            If IO.File.Exists(chemin_image_gauche) Then
                IO.File.Delete(chemin_image_gauche)
            End If
            ' si le fichier image_droite temporaire existe, on le supprime
            If IO.File.Exists(chemin_image_droite) Then
                IO.File.Delete(chemin_image_droite)
            End If

            ' on ferme le formulaire
            Me.Close()

        Catch ex As Exception

            Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurChargementFenetre"), ex.Message, "annuler", Me.Name, True)

        End Try

    End Sub

    ' valider_rotation libére l'espace occupé par les images, puis ferme le formulaire ; faire_rotation appliquera ensuite l'orientation retenue à la photo de l'élève
    Private Sub valider_rotation()

        Try
            ' on libére les ressources prises par les images
            img_gauche.Image.Dispose()
            img_normal.Image.Dispose()
            img_droite.Image.Dispose()
            operation_annulee = False
            ' on ferme le formulaire
            Me.Close()

            ' si l'utilisateur demande la mémorisation du choix de rotation, on l'enregistre dans la variable globale
            If chk_memoriser.Checked Then

                ' s'il demande une rotation gauche
                If opt_gauche.Checked Then

                    ' Written only when the box is checked. Otherwise any earlier remembered value
                    ' stays.
                    rotation_memorisee = 1

                    ' sinon, s'il demande une rotation droite
                ElseIf opt_droite.Checked Then

                    rotation_memorisee = 3

                Else

                    rotation_memorisee = 2

                End If

            End If


        Catch ex As Exception

            Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurChargementFenetre"), ex.Message, "valider_rotation", Me.Name, True)

        End Try

    End Sub

    ' Coche l'option gauche
    Private Sub selectionner_gauche()

        opt_gauche.Checked = True

    End Sub

    ' Coche l'option normale
    Private Sub selectionner_normal()

        opt_normal.Checked = True

    End Sub

    ' Coche l'option droite
    Private Sub selectionner_droite()

        opt_droite.Checked = True

    End Sub

    ' afficher_photo place la photo envoyée en paramètre dans la picturebox envoyée en paramètre. Si la photo est rectangulaire, ses proportions sont conservées
    Private Sub afficher_photo(ByVal chemin_photo As String, ByVal cadre_photo As PictureBox, ByVal POSITION_X As Integer)

        Try

            ' si une image s'affiche déjà dans la picturebox, on libére les ressources prises par cette dernière
            If Not cadre_photo.Image Is Nothing Then
                ' Releases the previous image before a reload, because the frame may be filled
                ' more than once.
                cadre_photo.Image.Dispose()
                cadre_photo.Image = Nothing
            End If

            ' Same square size and top position as the designer layout, so each call starts from
            ' the full 96x96 frame.
            Dim largeur As Integer = 96
            Dim POSITION_Y As Integer = 56

            cadre_photo.Height = largeur
            cadre_photo.Width = largeur
            cadre_photo.Top = POSITION_Y
            cadre_photo.Left = POSITION_X


            ' si la photo existe
            If IO.File.Exists(chemin_photo) Then

                ' on la charge dans la picturebox
                Dim memoiretemp As New IO.MemoryStream(IO.File.ReadAllBytes(chemin_photo))
                cadre_photo.Image = Image.FromStream(memoiretemp, True, False)

                ' si la largeur de l'image est supérieure à sa hauteur, proportionnellement parlant
                If cadre_photo.Image.Width > cadre_photo.Image.Height Then

                    ' Wide image, example 640x480: the frame height becomes 480/640*96 = 72. Top
                    ' becomes 56 + (96-72)/2 = 68, so the photo stays centred in the 96-pixel
                    ' square. A square image keeps the 96x96 frame.
                    cadre_photo.Height = cadre_photo.Image.Height / cadre_photo.Image.Width * largeur
                    cadre_photo.Top = POSITION_Y + ((largeur - (cadre_photo.Image.Height / cadre_photo.Image.Width * largeur)) / 2)

                    ' sinon, si l'image est plus haute que sa largeur
                ElseIf cadre_photo.Image.Height > cadre_photo.Image.Width Then

                    ' Tall image, example 480x640: the frame width becomes 72, and Left moves
                    ' right by 12 from the option's position.
                    cadre_photo.Width = cadre_photo.Image.Width / cadre_photo.Image.Height * largeur
                    cadre_photo.Left = POSITION_X + ((largeur - (cadre_photo.Image.Width / cadre_photo.Image.Height * largeur)) / 2)

                End If

            End If


        Catch ex As Exception

            Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurRemplissageNouveauNumeroEleve"), ex.Message, "afficher_photo", Me.Name, True)

        End Try

    End Sub


    ' tourner_photo génére une photo à partir de celle passée en paramètre, tournée à gauche ou à droite. Le fichier sera dans le répertoire de travail 
    Private Sub tourner_photo(ByVal chemin_image_initial As String, ByVal chemin_image_tourne As String, ByVal tourne_a_gauche As Boolean)

        Try

            ' si la photo précédemment pivotée existe dans le répertoire de travail, on la supprime
            If IO.File.Exists(chemin_image_tourne) Then

                IO.File.Delete(chemin_image_tourne)

            End If

            ' On charge la photo source dans un objet bitmap 
            Dim bmp As New Bitmap(chemin_image_initial)

            ' On la tourne à gauche ou à droite
            If tourne_a_gauche Then

                ' 270 degrees clockwise is a quarter turn to the left.
                bmp.RotateFlip(RotateFlipType.Rotate270FlipNone)

            Else

                bmp.RotateFlip(RotateFlipType.Rotate90FlipNone)

            End If

            ' Une fois tournée, on sauvegarde l'image
            Dim stream As New IO.FileStream(chemin_image_tourne, IO.FileMode.Create, IO.FileAccess.Write)
            ' Always written as JPEG, whatever the extension of the target path.
            bmp.Save(stream, Imaging.ImageFormat.Jpeg)
            stream.Close()
            bmp.Dispose()

        Catch ex As Exception

            Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurRemplissageNouveauNumeroEleve"), ex.Message, "tourner_photo", Me.Name, True)

        End Try

    End Sub


    ''' <summary>
    ''' Must run after the choice is made. With no rotation chosen, the photo file is left
    ''' untouched. The temporary files are deleted in every case.
    ''' </summary>
    Public Sub faire_rotation(ByVal nouveau_chemin_image As String)

        Try
            ' si l'utilisateur a choisi la rotation gauche
            If opt_gauche.Checked Then


                ' File.Copy without overwrite fails on an existing destination, so the old file is
                ' removed first.
                If IO.File.Exists(nouveau_chemin_image) Then
                    IO.File.Delete(nouveau_chemin_image)
                End If

                IO.File.Copy(chemin_image_gauche, nouveau_chemin_image)

            ElseIf opt_droite.Checked Then


                If IO.File.Exists(nouveau_chemin_image) Then
                    IO.File.Delete(nouveau_chemin_image)
                End If

                IO.File.Copy(chemin_image_droite, nouveau_chemin_image)

            End If

            ' si le fichier image_gauche temporaire existe, on le supprime
            If IO.File.Exists(chemin_image_gauche) Then
                IO.File.Delete(chemin_image_gauche)
            End If
            ' si le fichier image_droite temporaire existe, on le supprime
            If IO.File.Exists(chemin_image_droite) Then
                IO.File.Delete(chemin_image_droite)
            End If

        Catch ex As Exception

            Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurChargementFenetre"), ex.Message, "faire_rotation", Me.Name, True)

        End Try

    End Sub

    ' reformate_image reduit la taille et la qualité d'un pourcentage indiqué en paramètre (0 à 100)
    Public Sub reformate_image(ByVal chemin_photo As String, ByVal qualite As Integer)

        Try

            If IO.File.Exists(chemin_photo) Then

                Dim image_source As New Bitmap(New IO.MemoryStream(IO.File.ReadAllBytes(chemin_photo)))
                Dim image_finale As Bitmap

                ' qualite scales both the dimensions and the JPEG quality. Example: 640x480 at 50
                ' gives 320x240 saved at quality 50. With 0, the size is 0 and the Bitmap
                ' constructor throws, which is reported by the handler below.
                Dim hauteur As Integer = (image_source.Height() * qualite) / 100
                Dim largeur As Integer = (image_source.Width() * qualite) / 100

                image_finale = New Bitmap(largeur, hauteur)

                Dim monGraphique As Graphics
                monGraphique = Graphics.FromImage(image_finale)

                monGraphique.DrawImage(image_source, 0, 0, largeur - 1, hauteur - 1)
                monGraphique.Dispose()

                image_source.Dispose()

                Dim stream As New IO.FileStream(chemin_photo, IO.FileMode.Create, IO.FileAccess.Write)

                ' Falls back to the "image/jpeg" MIME type. If neither is found, Nothing is passed
                ' to Save, which throws.
                Dim mImageCodeInfo As System.Drawing.Imaging.ImageCodecInfo = getImageCodec("image/jpg")
                If mImageCodeInfo Is Nothing Then
                    mImageCodeInfo = getImageCodec("image/jpeg")
                End If
                Dim mImageEncoderParameters As System.Drawing.Imaging.EncoderParameters
                mImageEncoderParameters = New System.Drawing.Imaging.EncoderParameters(1)
                ' The Quality encoder parameter takes a 64-bit value, hence CLng.
                mImageEncoderParameters.Param(0) = New System.Drawing.Imaging.EncoderParameter(System.Drawing.Imaging.Encoder.Quality, CLng(qualite))

                image_finale.Save(stream, mImageCodeInfo, mImageEncoderParameters)

                stream.Close()

                image_finale.Dispose()

            End If

        Catch ex As Exception

            Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurModificationPhoto"), ex.Message, "modifier_photo", Me.Name, True)

        End Try

    End Sub

    Private Function getImageCodec(ByVal mimetype As String) As System.Drawing.Imaging.ImageCodecInfo

        Dim mImageCodecInfo As System.Drawing.Imaging.ImageCodecInfo
        Dim mImageEncoders As System.Drawing.Imaging.ImageCodecInfo()
        mImageEncoders = System.Drawing.Imaging.ImageCodecInfo.GetImageEncoders()
        Dim j As Integer

        For j = 0 To mImageEncoders.Length - 1
            mImageCodecInfo = mImageEncoders(j)
            If mImageCodecInfo.MimeType = mimetype Then
                Return mImageCodecInfo
            End If
        Next j
        Return Nothing

    End Function


    ' charger les libellés de la langue de l'utilisateur
    Private Sub charger_libelles()

        Me.Label1.Text = Cl_Commun.langue.get_texte("souhaitPivoterPhoto")
        Me.opt_normal.Text = Cl_Commun.langue.get_texte("aucuneRotation")
        Me.opt_gauche.Text = Cl_Commun.langue.get_texte("rotationGauche")
        Me.opt_droite.Text = Cl_Commun.langue.get_texte("rotationDroite")
        Me.chk_memoriser.Text = Cl_Commun.langue.get_texte("memoriserChoix")
        Me.Text = Cl_Commun.langue.get_texte("rotatPhotoEleve")

        Me.btn_annuler.Texte = Cl_Commun.langue.get_texte("annuler")
        Me.btn_enregistrer.Texte = Cl_Commun.langue.get_texte("btnEnregistrer")

    End Sub
End Class
