''' <summary>
''' Shows a backing window at a caller-given position and size, then opens one Form_zoom_photo over
''' it. The photo form gets either a file path or an in-memory Image, depending on which constructor
''' was used; the other source is left empty or Nothing so the photo form can tell which one to
''' load. The photo form reads this window's size when it loads, so it is created on the first
''' Paint, once the size and location set here are in place. A click closes both windows, and Escape
''' closes this one.
''' </summary>
Public Class Form_zoom

    Private chemin_image As String
    Private image As Image
    Private frm_zoom_photo As Form_zoom_photo
    Private click_gauche As Boolean = False

    Public Sub New(ByVal chemin_photo As String, ByVal position_x As Integer, ByVal position_y As Integer, ByVal largeur_fond As Integer, ByVal hauteur_fond As Integer)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.chemin_image = chemin_photo
        Me.image = Nothing
        Me.Width = largeur_fond
        Me.Height = hauteur_fond
        Me.Location = New Point(position_x, position_y)

    End Sub

    Public Sub New(ByVal image As Image, ByVal position_x As Integer, ByVal position_y As Integer, ByVal largeur_fond As Integer, ByVal hauteur_fond As Integer)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.chemin_image = String.Empty
        Me.image = image
        Me.Width = largeur_fond
        Me.Height = hauteur_fond
        Me.Location = New Point(position_x, position_y)

    End Sub

#Region "Evènements"
    Private Sub Form_zoom_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Paint fires on every repaint, so charger_formulaire runs many times, and only its null
        ' check keeps it to a single photo form.
        Me.charger_formulaire()
    End Sub

    Private Sub Form_zoom_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
        Me.fermer()
    End Sub

    Private Sub Form_zoom_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Me.touches_raccourci(e)
    End Sub
#End Region

#Region "Méthodes privées"
    Private Sub charger_formulaire()
        Try
            ' Set once and never cleared here, so later Paint events skip creation and show no
            ' second photo form.
            If (Me.frm_zoom_photo Is Nothing) Then
                If (String.IsNullOrEmpty(Me.chemin_image) = True) Then
                    ' An empty path means the Image constructor was used, so the in-memory image
                    ' is passed on.
                    Me.frm_zoom_photo = New Form_zoom_photo(Me.image, Me)
                Else
                    Me.frm_zoom_photo = New Form_zoom_photo(Me.chemin_image, Me)
                End If
                Me.frm_zoom_photo.Show()
            End If
        Catch ex As Exception
            Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurChargementFenetre"), ex.Message, "charger_formulaire", Me.Name, True)
        End Try
    End Sub

    Private Sub fermer()
        Try
            ' The photo form is closed first; its own FormClosed handler also closes this window,
            ' so the Me.Close that follows may find the window already closing.
            Me.frm_zoom_photo.Close()
            Me.Close()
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
#End Region

End Class
