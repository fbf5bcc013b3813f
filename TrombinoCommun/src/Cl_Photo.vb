Imports System.IO

''' <summary>
''' A Panel holding the photo above its label, placed on a grid from a 1-based position counter.
''' </summary>
<CLSCompliant(True)> Public Class Cl_Photo
    Inherits Panel
#Region "déclarations des variables"

    'Constantes déterminant les tailles et emplacement d'une photo dans l'onglet "visualisation des photos" du trombino.
    Private Const HAUTEUR_LABEL As Integer = 16

    Private Const LARGEUR_ENCADREMENT_CONTENEUR As Integer = 1
    Private Const HAUTEUR_ENCADREMENT_CONTENEUR As Integer = 1

    Private Const LARGEUR_ENCADREMENT_PHOTO As Integer = 6
    Private Const HAUTEUR_ENCADREMENT_PHOTO As Integer = 6

    Private Const DEBUT_X As Integer = 8
    Private Const DEBUT_Y As Integer = 8

    Public WithEvents image As New PictureBox
    Friend WithEvents label As New Label

    Private tooltip As ToolTip

    Private texte_label As String
    Private autoriser_drag_drop As Boolean

#End Region

#Region "---------------------------------------------- PROPRIETES ---------------------------------------------"

#Region "DECLENCHEUR D'EVENEMENT"
    ''' <summary>
    ''' Raised with this Cl_Photo as sender, not the menu item, so handlers know which photo was
    ''' clicked.
    ''' </summary>
    Public Event evt_click_droit_absent As EventHandler
    Public Event evt_click_droit_ignorer As EventHandler
    Public Event evt_click_droit_pas_de_photo As EventHandler
#End Region

    Private p_chemin_fichier As String
    ''' <summary>
    ''' Définition du chemin_fichier de la photo et retailler cette photo
    ''' </summary>
    ''' <remarks></remarks>
    Public Property chemin_fichier() As String
        Get
            Return p_chemin_fichier
        End Get
        Set(ByVal value As String)

            ' The path is stored before loading, so it is kept even when the file does not exist
            ' and the picture stays empty.
            p_chemin_fichier = value

            'si une image avait été chargée précédemment, la "lacher"
            If Me.image.Image Is Nothing = False Then
                Me.image.Image.Dispose()
                Me.image.Image = Nothing
            End If

            'ici la particuliarité des traitements sur image : avant de les modifier il faut libérer l'image et pas simplement mettre un 'Nothing'.
            'en effet, l'image reste toujours 'lockée' tant qu'il y a un emplacement mémoire non libéré, via un dispose.
            'attention c'est croustillant dans un trombino car une image lockée ne peu plus être modifiée et donc dnas le trombino cela reviendrait
            'à ce qu'aucune photo ne puisse être modifiée, renommée.
            'Au fil du temps,les photos passent de premier plan à arrière plan. Probablement que c'est une source de pb d'insatbilté.

            'reinitialise quelques propriétés
            Me.image.Size = New Size(COTE_CADRE_IMAGE, COTE_CADRE_IMAGE)
            Me.image.SizeMode = PictureBoxSizeMode.StretchImage
            ' Each branch below changes only Top or only Left, so size and position are reset here
            ' first; otherwise the previous photo's offsets would remain.
            Me.image.Location = New Point(0, 0)

            If String.IsNullOrEmpty(p_chemin_fichier) = False Then
                If System.IO.File.Exists(p_chemin_fichier) Then
                    ' The Bitmap is built from a memory copy of the bytes rather than from the
                    ' file, so GDI+ does not keep the photo file locked and it can still be
                    ' renamed.
                    Using bm As New Bitmap(New MemoryStream(File.ReadAllBytes(p_chemin_fichier)))

                        If bm Is Nothing = False Then

                            'calculer la dimension de la photo
                            Dim largeur_calculee As Integer
                            Dim hauteur_calculee As Integer
                            ' With a rotation, width and height are swapped before fitting; with
                            ' no rotation they are used as-is.
                            If Me.rotation_photo <> 0 Then
                                largeur_calculee = bm.Height
                                hauteur_calculee = bm.Width
                            Else
                                largeur_calculee = bm.Width
                                hauteur_calculee = bm.Height
                            End If

                            ' Example with a 100 frame, no rotation and a 300x400 photo: the
                            ' calculated width is 300 and the height 400, so Width becomes 75 and
                            ' Left becomes CInt(12.5), which is 12 with banker's rounding.
                            If largeur_calculee > hauteur_calculee Then
                                Me.image.Height = CInt(hauteur_calculee / largeur_calculee * COTE_CADRE_IMAGE)
                                Me.image.Top = CInt((COTE_CADRE_IMAGE - hauteur_calculee / largeur_calculee * COTE_CADRE_IMAGE) / 2)
                            ElseIf hauteur_calculee > largeur_calculee Then
                                Me.image.Width = CInt(largeur_calculee / hauteur_calculee * COTE_CADRE_IMAGE)
                                Me.image.Left = CInt((COTE_CADRE_IMAGE - largeur_calculee / hauteur_calculee * COTE_CADRE_IMAGE) / 2)
                            ElseIf largeur_calculee = hauteur_calculee Then
                                Me.image.Top = 0
                                Me.image.Left = 0
                                Me.image.Width = COTE_CADRE_IMAGE
                                Me.image.Height = COTE_CADRE_IMAGE
                            End If

                            'si la photo existe déjà la détruire avant de lui en appliquer une nouvelle
                            If image.Image Is Nothing = False Then
                                Me.image.Image.Dispose()
                            End If

                            'retailler l'image et l'affecter au Picturebox.
                            Dim bm_retaillee As New Bitmap(bm, Me.image.Width, Me.image.Height)

                            'faire sa rotation
                            If Me.rotation_photo <> 0 Then
                                ' 90 turns a quarter turn counter-clockwise; any other non-zero
                                ' value turns a quarter turn clockwise.
                                If Me.rotation_photo = 90 Then
                                    bm_retaillee.RotateFlip(RotateFlipType.Rotate270FlipNone)
                                Else
                                    bm_retaillee.RotateFlip(RotateFlipType.Rotate90FlipNone)
                                End If
                            End If

                            ' Copied again so the displayed image does not depend on bm, which is
                            ' disposed when the Using ends.
                            Me.image.Image = New Bitmap(bm_retaillee)
                            bm_retaillee.Dispose()

                        End If
                    End Using
                End If
            End If

        End Set
    End Property

    Private p_texte_tooltip As String
    ''' <summary>
    ''' Change le ToolTip, c'est à dire la bulle d'aide quand on passe la souris sur la photo.
    ''' </summary>
    ''' <remarks></remarks>
    Public Property texte_tooltip() As String
        Get
            Return p_texte_tooltip
        End Get
        Set(ByVal value As String)

            p_texte_tooltip = value

            ' Created once and reused; the delays are in ms: shown after 500, hidden after 5000,
            ' and 50 between neighbouring controls.
            If Me.tooltip Is Nothing Then
                tooltip = New ToolTip
                tooltip.AutoPopDelay = 5000
                tooltip.InitialDelay = 500
                tooltip.ReshowDelay = 50
                ' Shows even when the form is not the active window.
                tooltip.ShowAlways = True
            End If

            'remplacer le tooltip du conteneur et dy l'affecter à la photo
            Me.tooltip.SetToolTip(Me.image, p_texte_tooltip)

        End Set
    End Property

    ''' <summary>
    ''' Per instance despite its constant-style name; the layout and the photo setter both read it.
    ''' </summary>
    Private COTE_CADRE_IMAGE As Integer

    Private rotation_photo As Integer

#End Region

#Region "----------------------------------------------- METHODES -----------------------------------------------"

#Region "CREATION DE L'OBJETE"
    ''' <summary>
    ''' Fields are set before initialisation, which reads them, and chemin_fichier is set last
    ''' because its setter sizes the image from COTE_CADRE_IMAGE and rotation_photo.
    ''' </summary>
    Public Sub New(ByVal compteur_position As Integer, ByVal le_chemin_fichier As String, ByVal texte_dans_label As String, ByVal texte_dans_tooltip As String, ByVal autoriser_le_drag_and_drop As Boolean, ByVal largeur_panel As Integer, ByVal cote_cadre_image As Integer, ByVal rotation_photo_a_appliquer As Integer)
        texte_label = texte_dans_label
        autoriser_drag_drop = autoriser_le_drag_and_drop
        Me.COTE_CADRE_IMAGE = cote_cadre_image
        rotation_photo = rotation_photo_a_appliquer

        initialisation(compteur_position, largeur_panel)

        chemin_fichier = le_chemin_fichier
        texte_tooltip = texte_dans_tooltip

    End Sub
    Private Sub initialisation(ByVal compteur_position As Integer, ByVal largeur_panel As Integer)

        Dim enc_conteneur_x As Integer = LARGEUR_ENCADREMENT_CONTENEUR
        Dim enc_conteneur_y As Integer = HAUTEUR_ENCADREMENT_CONTENEUR
        Dim label_h As Integer = HAUTEUR_LABEL

        Dim enc_photo_x As Integer = LARGEUR_ENCADREMENT_PHOTO
        Dim enc_photo_y As Integer = HAUTEUR_ENCADREMENT_PHOTO

        Dim decal_x As Integer = DEBUT_X
        Dim decal_y As Integer = DEBUT_Y

        Dim pos_x As Integer
        Dim pos_y As Integer

        ' Example with a 100 frame: a cell is 100+2+6 = 108 wide and 100+16+2+6 = 124 high; the
        ' panel itself is 102x118.
        Dim cote_total_x_aire As Integer = COTE_CADRE_IMAGE + 2 * enc_conteneur_x + enc_photo_x

        Dim cote_total_y_aire As Integer
        Dim cote_total_x_photo As Integer = COTE_CADRE_IMAGE + 2 * enc_conteneur_x
        Dim cote_total_y_photo As Integer
        cote_total_y_aire = COTE_CADRE_IMAGE + label_h + 2 * enc_conteneur_y + enc_photo_y
        cote_total_y_photo = COTE_CADRE_IMAGE + label_h + 2 * enc_conteneur_y
        'on commence à 8, 8
        pos_x = decal_x + (compteur_position - 1) * cote_total_x_aire
        pos_y = decal_y

        'qté d'image par ligne, après le décalage de départ
        Dim qte_image_par_ligne As Integer = (largeur_panel - decal_x) \ cote_total_x_aire

        'le while set placer à la ligne suivante. Principe des cycles.
        'la valeur de top_conteneur change, celle de left_conteneur est toujours différente de 0
        While pos_x + cote_total_x_aire > largeur_panel AndAlso qte_image_par_ligne > 0
            'quand on a passe à la ligne suivante, left_conteneur commence de nouveau à 0.
            pos_x = pos_x - cote_total_x_aire * qte_image_par_ligne
            'incrémenter  la position haut du panel d'une ligne
            pos_y = pos_y + cote_total_y_aire
        End While



        'propriétés du panel conteneur de l'image
        Me.BorderStyle = BorderStyle.FixedSingle
        Me.Size = New System.Drawing.Size(cote_total_x_photo, cote_total_y_photo)
        'le top et left du panel et légèrement décalée car le bordure est pas visible (avant, le contour de la feuille A4 était collé sur la photo et on ne le voyait pas bien)
        Me.Location = New System.Drawing.Point(pos_x, pos_y)

        label.Text = texte_label
        label.TextAlign = System.Drawing.ContentAlignment.TopCenter
        label.Size = New System.Drawing.Size(cote_total_x_photo, HAUTEUR_LABEL)
        ' Placed one pixel below the image frame, so the two never overlap.
        label.Location = New System.Drawing.Point(0, COTE_CADRE_IMAGE + 1)

        'prdre d'affectation importatnt car gère la superposition des élémnts
        Me.Controls.Add(image)
        Me.Controls.Add(label)


        ' The context menu and drag-and-drop are exclusive: a draggable photo gets no menu.
        If autoriser_drag_drop = False Then
            'proposer des actions à l'utilisateur
            image.ContextMenu = New System.Windows.Forms.ContextMenu()

            Dim sous_menu_absent As New MenuItem(langue.get_texte("menuClicPhotoEleveAbsent"), AddressOf sous_menu_absent_clic)
            image.ContextMenu.MenuItems.Add(sous_menu_absent)

            Dim sous_menu_ignorer As New MenuItem(langue.get_texte("menuClicIgnorerImportPhotos"), AddressOf sous_menu_ignorer_clic)
            image.ContextMenu.MenuItems.Add(sous_menu_ignorer)

            Dim sous_menu_pas_de_photo As New MenuItem(langue.get_texte("menuClicPasPhotoImportPhotos"), AddressOf sous_menu_pas_de_photo_clic)
            image.ContextMenu.MenuItems.Add(sous_menu_pas_de_photo)
        End If

    End Sub

#End Region

#Region "EVENEMENTS DE LA PHOTO"
    Private Sub image_MouseMove(sender As Object, e As MouseEventArgs) Handles image.MouseMove
        Cursor.Current = Cursors.Hand
    End Sub
    Private Sub image_MouseLeave(sender As Object, e As EventArgs) Handles image.MouseLeave
        Cursor.Current = Cursors.Default
    End Sub
    Private Sub image_MouseDown(sender As Object, e As MouseEventArgs) Handles image.MouseDown
        If autoriser_drag_drop = True Then
            ' Any mouse button starts the drag; the file path is passed as text, with Copy as the
            ' only effect.
            image.DoDragDrop(chemin_fichier, DragDropEffects.Copy)
        End If
    End Sub

#Region "PROPOSITION DE SOLUTION D4EXPOSITION DE PHOTO"
    Private Sub sous_menu_absent_clic(sender As Object, e As EventArgs)
        RaiseEvent evt_click_droit_absent(Me, e)
    End Sub
    Private Sub sous_menu_ignorer_clic(sender As Object, e As EventArgs)
        RaiseEvent evt_click_droit_ignorer(Me, e)
    End Sub
    Private Sub sous_menu_pas_de_photo_clic(sender As Object, e As EventArgs)
        RaiseEvent evt_click_droit_pas_de_photo(Me, e)
    End Sub

#End Region
#End Region

#End Region

End Class
