' Builds a button from three images (left, centre, right) and a label laid over the centre, all
' hosted in a Panel. Every MouseDown, MouseUp, MouseEnter and MouseLeave on the left image, right
' image or label redraws all three images at once through Cl_Fonctions.init_image_bouton. The
' state suffixes passed are Cl_Commun.etat_off, etat_on or etat_click. A Click on any of these
' three parts raises evenement_click, but only when the shared click_gauche flag is set.
' initialiser sizes the parts from the panel's current Width, so it must run after the width is
' final.
Imports System.Windows.Forms
Imports System.Drawing

<CLSCompliant(True)>
Partial Public Class Cl_Bouton
    Inherits Panel
    ''' <summary>
    ''' Shared by all three parts; the MouseDown handlers set it from the pressed button. In
    ''' WinForms, Click fires before MouseUp, so the Click handlers still read the MouseDown value.
    ''' A right-button click therefore raises no evenement_click.
    ''' </summary>
    Private click_gauche As Boolean
    ''' <summary>
    ''' The sender passed on is the inner image or label that was clicked, not this panel.
    ''' </summary>
    Public Event evenement_click As EventHandler
    ''' <summary>
    ''' Fixed size of the side images in pixels; initialiser subtracts twice this width from the
    ''' panel width to size the centre.
    ''' </summary>
    Private largeur_images_gauche_droite As Integer = 6
    Private hauteur_images_gauche_droite As Integer = 22

    ''' <summary>
    ''' Forwards to the label, which covers the centre image.
    ''' </summary>
    Public Property Texte As String
        Get
            Return label.Text
        End Get
        Set(ByVal value As String)
            label.Text = value
        End Set
    End Property

    Public Property Police As Font
        Get
            Return label.Font
        End Get
        Set(ByVal value As Font)
            label.Font = value
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes the centre image's background directly; the mouse handlers also pass
    ''' img_centre to init_image_bouton.
    ''' </summary>
    Public Property ImageFond As Bitmap
        Get
            Return img_centre.BackgroundImage
        End Get
        Set(ByVal value As Bitmap)
            img_centre.BackgroundImage = value
        End Set
    End Property

    Public Sub New()
        ' Cet appel est requis par le concepteur.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Only a left press switches all three images to the pressed look; any other button just
    ''' clears the flag.
    ''' </summary>
    Private Sub img_gauche_MouseDown(sender As Object, e As MouseEventArgs) Handles img_gauche.MouseDown
        If e.Button <> MouseButtons.Left Then
            click_gauche = False
        Else
            click_gauche = True
            Cl_Fonctions.init_image_bouton(img_gauche, Cl_Commun.etat_click)
            Cl_Fonctions.init_image_bouton(img_centre, Cl_Commun.etat_click)
            Cl_Fonctions.init_image_bouton(img_droite, Cl_Commun.etat_click)
        End If
    End Sub

    Private Sub image_MouseDown(sender As Object, e As MouseEventArgs) Handles label.MouseDown
        If e.Button <> MouseButtons.Left Then
            click_gauche = False
        Else
            click_gauche = True
            Cl_Fonctions.init_image_bouton(img_gauche, Cl_Commun.etat_click)
            Cl_Fonctions.init_image_bouton(img_centre, Cl_Commun.etat_click)
            Cl_Fonctions.init_image_bouton(img_droite, Cl_Commun.etat_click)
        End If
    End Sub

    Private Sub img_droite_MouseDown(sender As Object, e As MouseEventArgs) Handles img_droite.MouseDown
        If e.Button <> MouseButtons.Left Then
            click_gauche = False
        Else
            click_gauche = True
            Cl_Fonctions.init_image_bouton(img_gauche, Cl_Commun.etat_click)
            Cl_Fonctions.init_image_bouton(img_centre, Cl_Commun.etat_click)
            Cl_Fonctions.init_image_bouton(img_droite, Cl_Commun.etat_click)
        End If
    End Sub

    ''' <summary>
    ''' Sets the flag back to True for any button, after Click has already been handled, and
    ''' restores the hover look on all three parts.
    ''' </summary>
    Private Sub img_gauche_MouseUp(sender As Object, e As MouseEventArgs) Handles img_gauche.MouseUp
        click_gauche = True
        Cl_Fonctions.init_image_bouton(img_gauche, Cl_Commun.etat_on)
        Cl_Fonctions.init_image_bouton(img_centre, Cl_Commun.etat_on)
        Cl_Fonctions.init_image_bouton(img_droite, Cl_Commun.etat_on)
    End Sub

    Private Sub image_MouseUp(sender As Object, e As MouseEventArgs) Handles label.MouseUp
        click_gauche = True
        Cl_Fonctions.init_image_bouton(img_gauche, Cl_Commun.etat_on)
        Cl_Fonctions.init_image_bouton(img_centre, Cl_Commun.etat_on)
        Cl_Fonctions.init_image_bouton(img_droite, Cl_Commun.etat_on)
    End Sub

    Private Sub img_droite_MouseUp(sender As Object, e As MouseEventArgs) Handles img_droite.MouseUp
        click_gauche = True
        Cl_Fonctions.init_image_bouton(img_gauche, Cl_Commun.etat_on)
        Cl_Fonctions.init_image_bouton(img_centre, Cl_Commun.etat_on)
        Cl_Fonctions.init_image_bouton(img_droite, Cl_Commun.etat_on)
    End Sub

    ''' <summary>
    ''' Entering any part lights the whole button, so moving between its parts keeps one consistent
    ''' look.
    ''' </summary>
    Private Sub img_gauche_MouseEnter(sender As Object, e As EventArgs) Handles img_gauche.MouseEnter
        Cl_Fonctions.init_image_bouton(img_gauche, Cl_Commun.etat_on)
        Cl_Fonctions.init_image_bouton(img_centre, Cl_Commun.etat_on)
        Cl_Fonctions.init_image_bouton(img_droite, Cl_Commun.etat_on)
    End Sub

    Private Sub image_MouseEnter(sender As Object, e As EventArgs) Handles label.MouseEnter
        Cl_Fonctions.init_image_bouton(img_gauche, Cl_Commun.etat_on)
        Cl_Fonctions.init_image_bouton(img_centre, Cl_Commun.etat_on)
        Cl_Fonctions.init_image_bouton(img_droite, Cl_Commun.etat_on)
    End Sub

    Private Sub img_droite_MouseEnter(sender As Object, e As EventArgs) Handles img_droite.MouseEnter
        Cl_Fonctions.init_image_bouton(img_gauche, Cl_Commun.etat_on)
        Cl_Fonctions.init_image_bouton(img_centre, Cl_Commun.etat_on)
        Cl_Fonctions.init_image_bouton(img_droite, Cl_Commun.etat_on)
    End Sub

    ''' <summary>
    ''' Leaving a part resets all three to the idle look. Entering the neighbouring part then
    ''' immediately sets them back to the hover look.
    ''' </summary>
    Private Sub img_gauche_MouseLeave(sender As Object, e As EventArgs) Handles img_gauche.MouseLeave
        Cl_Fonctions.init_image_bouton(img_gauche, Cl_Commun.etat_off)
        Cl_Fonctions.init_image_bouton(img_centre, Cl_Commun.etat_off)
        Cl_Fonctions.init_image_bouton(img_droite, Cl_Commun.etat_off)
    End Sub

    Private Sub image_MouseLeave(sender As Object, e As EventArgs) Handles label.MouseLeave
        Cl_Fonctions.init_image_bouton(img_gauche, Cl_Commun.etat_off)
        Cl_Fonctions.init_image_bouton(img_centre, Cl_Commun.etat_off)
        Cl_Fonctions.init_image_bouton(img_droite, Cl_Commun.etat_off)
    End Sub

    Private Sub img_droite_MouseLeave(sender As Object, e As EventArgs) Handles img_droite.MouseLeave
        Cl_Fonctions.init_image_bouton(img_gauche, Cl_Commun.etat_off)
        Cl_Fonctions.init_image_bouton(img_centre, Cl_Commun.etat_off)
        Cl_Fonctions.init_image_bouton(img_droite, Cl_Commun.etat_off)
    End Sub

    ''' <summary>
    ''' Same gate in all three Click handlers: a left press arms the flag and a non-left press
    ''' disarms it.
    ''' </summary>
    Private Sub img_gauche_Click(sender As Object, e As EventArgs) Handles img_gauche.Click
        If click_gauche Then RaiseEvent evenement_click(sender, e)
    End Sub

    Private Sub image_Click(sender As Object, e As EventArgs) Handles label.Click
        If click_gauche Then RaiseEvent evenement_click(sender, e)
    End Sub

    Private Sub img_droite_Click(sender As Object, e As EventArgs) Handles img_droite.Click
        If click_gauche Then RaiseEvent evenement_click(sender, e)
    End Sub

    ''' <summary>
    ''' Call once the panel Width is set. For example, Width 100 gives a centre and label of 88 by
    ''' 22 and puts the right image at x = 94. Any exception is caught and ignored, so the layout
    ''' can be left partly applied.
    ''' </summary>
    Public Sub initialiser()
        Try
            Cl_Fonctions.init_image_bouton(img_gauche, Cl_Commun.etat_off)
            Cl_Fonctions.init_image_bouton(img_centre, Cl_Commun.etat_off)
            Cl_Fonctions.init_image_bouton(img_droite, Cl_Commun.etat_off)
            img_centre.Size = New Size(Me.Width - largeur_images_gauche_droite * 2, hauteur_images_gauche_droite)
            label.Size = img_centre.Size
            img_droite.Location = New Point(Me.Width - largeur_images_gauche_droite, 0)
        Catch ex As Exception
        End Try

    End Sub

End Class
