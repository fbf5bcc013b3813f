''' <summary>
''' Fills the rectangle of its Form_zoom parent with one photo, taken from the in-memory Image or
''' from the file path, whichever the constructor set, and scales it to keep its aspect ratio. On
''' Load, afficher_image sizes the form and the picture box to the parent and then shrinks one side
''' of the box. After that, positionner_image centres the form on the parent. Clicking the form or
''' the picture, or pressing Escape, closes it, and FormClosed runs fermer, which disposes the shown
''' image and closes the parent too.
''' </summary>
Public Class Form_zoom_photo
    Private chemin_image As String
    Private image As Image
    Private frm_parent As Form_zoom
    Private click_gauche As Boolean = False

    Public Sub New(ByVal chemin_photo As String, ByVal form_parent As Form_zoom)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.chemin_image = chemin_photo
        Me.image = Nothing
        Me.frm_parent = form_parent

    End Sub

    Public Sub New(ByVal photo As Image, ByVal form_parent As Form_zoom)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.chemin_image = String.Empty
        Me.image = photo
        Me.frm_parent = form_parent

    End Sub

#Region "Evènements"
    Private Sub Form_zoom_photo_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.fermer()
    End Sub

    Private Sub Form_zoom_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.charger_formulaire()
    End Sub

    Private Sub Form_zoom_photo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
        Me.Close()
    End Sub

    Private Sub img_photo_zoom_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles img_photo_zoom.Click
        Me.Close()
    End Sub

    Private Sub img_photo_zoom_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles img_photo_zoom.MouseMove
        ' Cursor.Current only lasts until the next mouse message, so it is set again on every move
        ' over the picture.
        Cursor.Current = System.Windows.Forms.Cursors.Hand
    End Sub

    Private Sub img_photo_zoom_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles img_photo_zoom.MouseLeave
        Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub Form_zoom_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Me.touches_raccourci(e)
    End Sub
#End Region

#Region "Méthodes privées"
    Private Sub charger_formulaire()
        Try
            Me.afficher_image()
            Me.positionner_image()
        Catch ex As Exception
            Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurChargementFenetre"), ex.Message, "charger_formulaire", Me.Name, True)
        End Try
    End Sub

    ''' <summary>
    ''' Runs from FormClosed, so it covers every way this form is closed. With the Image
    ''' constructor, the caller's Image is the one shown, so it is disposed here as well.
    ''' </summary>
    Public Sub fermer()
        Try
            If (Me.img_photo_zoom.Image Is Nothing = False) Then
                Me.img_photo_zoom.Image.Dispose()
                Me.img_photo_zoom.Image = Nothing
            End If
            ' Closing the parent ends the pair; Form_zoom.fermer calls back here only through this
            ' form's Close.
            Me.frm_parent.Close()
        Catch ex As Exception
            Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurChargementFenetre"), ex.Message, "fermer", Me.Name, True)
        End Try
    End Sub

    Private Sub touches_raccourci(ByVal touche As System.Windows.Forms.KeyEventArgs)
        Try
            Select Case touche.KeyValue

                Case Keys.Escape
                    Me.Close()

            End Select
        Catch ex As Exception
            Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurAccesToucheRaccourci"), ex.Message, "touches_raccourci", Me.Name, True)
        End Try
    End Sub

    Private Sub afficher_image()
        Dim bln_charger_photo As Boolean = False
        Try
            ' When Cl_Commun.base_eleve is Nothing, nothing is sized or loaded, and the form keeps
            ' its designer size.
            If (Cl_Commun.base_eleve Is Nothing = False) Then
                Me.img_photo_zoom.Top = 0
                Me.img_photo_zoom.Left = 0

                ' The form and the box first take the parent's full size; the aspect-ratio step
                ' below then only reduces one side of the box.
                Me.Height = Me.frm_parent.Height
                Me.Width = Me.frm_parent.Width

                Me.img_photo_zoom.Height = Me.frm_parent.Height
                Me.img_photo_zoom.Width = Me.frm_parent.Width

                If (String.IsNullOrEmpty(Me.chemin_image) = True) Then
                    Me.img_photo_zoom.Image = Me.image
                    bln_charger_photo = True
                Else
                    If (IO.File.Exists(Me.chemin_image) = True) Then
                        ' Reading all the bytes into a MemoryStream means the image is not built
                        ' on an open file handle, so the file stays free after loading.
                        Dim myMemoryStream As New System.IO.MemoryStream(System.IO.File.ReadAllBytes(Me.chemin_image))
                        ' A missing file leaves bln_charger_photo False, so the box stays empty at
                        ' full parent size.
                        Me.img_photo_zoom.Image = Image.FromStream(myMemoryStream, True, False)
                        bln_charger_photo = True
                    End If
                End If

                If (bln_charger_photo = True) Then
                    ' For example, with an 800×600 parent and a 1600×900 image, the height becomes
                    ' 900/1600×800 = 450 and the top becomes (600−450)/2 = 75, giving a horizontal
                    ' band centred vertically.
                    If (Me.img_photo_zoom.Image.Width > Me.img_photo_zoom.Image.Height) Then    ' Paysage.
                        Me.img_photo_zoom.Height = (Me.img_photo_zoom.Image.Height / Me.img_photo_zoom.Image.Width) * Me.img_photo_zoom.Width
                        Me.img_photo_zoom.Top = (Me.Height - Me.img_photo_zoom.Height) / 2
                    Else
                        ' For example, with an 800×600 parent and a 600×900 image, the width
                        ' becomes 600/900×600 = 400 and the left becomes (800−400)/2 = 200. A
                        ' square image matches neither case and keeps the full parent-sized box.
                        If (Me.img_photo_zoom.Image.Height > Me.img_photo_zoom.Image.Width) Then    ' Portrait.
                            Me.img_photo_zoom.Width = (Me.img_photo_zoom.Image.Width / Me.img_photo_zoom.Image.Height) * Me.img_photo_zoom.Height
                            Me.img_photo_zoom.Left = (Me.Width - Me.img_photo_zoom.Width) / 2
                        End If
                    End If
                End If

            End If
        Catch ex As Exception
            Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurZoomPhoto") & ".", ex.Message, "afficher_image", Me.Name, True)
        End Try
    End Sub

    Private Sub positionner_image()
        Try
            ' "/" gives a Double that is rounded back to Integer. For example, a parent at
            ' (100,50) of 800×600 and this form also 800×600 give (100+400−400, 50+300−300) =
            ' (100,50), which is exactly over the parent.
            Me.Location = New Point((Me.frm_parent.Left + (Me.frm_parent.Width / 2)) - (Me.Width / 2), (Me.frm_parent.Top + (Me.frm_parent.Height / 2)) - (Me.Height / 2))
        Catch ex As Exception
            Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurZoomPhoto") & ".", ex.Message, "positionner_image", Me.Name, True)
        End Try
    End Sub
#End Region

End Class
