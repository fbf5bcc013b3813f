' Shows one database file as a folder icon with a caption below it, placed in a grid according to
' its position number. The constructor stores the parent form and the database path, then calls
' initialisation. initialisation loads the icon, works out the panel's row and column, reads the
' caption from the database and sets a tooltip with a photo count. Clicks select the panel, and
' double-clicks also ask the parent form to open the folder. selectionner keeps one highlighted
' panel among siblings by clearing the first selected one it finds.
Imports System.Windows.Forms
Imports System.IO
Imports OleDb

<CLSCompliant(True)>
Public Class Cl_BaseEleve : Inherits System.Windows.Forms.Panel

    ''' <summary>
    ''' Written by the MouseDown and MouseUp handlers and checked by the Click and DoubleClick
    ''' handlers before they select.
    ''' </summary>
    Dim click_gauche As Boolean
    Dim frm_parent As Form_ouvrir
    ''' <summary>
    ''' The path must be assigned before initialisation runs, because initialisation opens that file
    ''' for the caption and counts photos in its directory.
    ''' </summary>
    Public Sub New(ByVal p_frm_parent As Form_ouvrir, ByVal p_compteur_position As Integer, ByVal p_chemin_base_de_donnees As String, ByVal p_largeur_panel As Integer)
        frm_parent = p_frm_parent
        chemin_base_de_donnees = p_chemin_base_de_donnees
        Me.initialisation(p_compteur_position, p_largeur_panel)
    End Sub

    ''' <summary>
    ''' The initializer runs before the constructor body, so the constructor's assignment is the
    ''' value initialisation sees.
    ''' </summary>
    Public Property chemin_base_de_donnees As String = String.Empty
    Public Property est_selection As Boolean = False

    Private Sub image_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles image.MouseDown
        If Not e.Button = Windows.Forms.MouseButtons.Left Then
            click_gauche = False
        Else
            click_gauche = True
        End If
    End Sub

    Private Sub label_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles label.MouseDown
        If Not e.Button = Windows.Forms.MouseButtons.Left Then
            click_gauche = False
        Else
            click_gauche = True
        End If
    End Sub

    Private Sub image_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles image.MouseUp
        click_gauche = True
    End Sub

    Private Sub label_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles label.MouseUp
        click_gauche = True
    End Sub

    Private Sub image_Click(sender As Object, e As System.EventArgs) Handles image.Click
        If click_gauche Then
            Me.selectionner(True)
        End If
    End Sub

    Private Sub label_Click(sender As Object, e As System.EventArgs) Handles label.Click
        If click_gauche Then
            Me.selectionner(True)
        End If
    End Sub

    ''' <summary>
    ''' Selection is applied before ouvrir_dossier is called, so this panel is already highlighted
    ''' when the parent form acts.
    ''' </summary>
    Private Sub image_DoubleClick(sender As Object, e As System.EventArgs) Handles image.DoubleClick
        If click_gauche Then
            Me.selectionner(True)
            frm_parent.ouvrir_dossier()
        End If
    End Sub

    Private Sub label_DoubleClick(sender As Object, e As System.EventArgs) Handles label.DoubleClick
        If click_gauche Then
            Me.selectionner(True)
            frm_parent.ouvrir_dossier()
        End If
    End Sub

    Private Sub initialisation(ByVal compteur_position As Integer, ByVal largeur_panel As Integer)

        Dim largeur_icone As Integer
        Dim marge_panel As Integer
        Dim marge_image As Integer
        Dim marge_texte As Integer
        Dim espacement As Integer
        Dim position_x_panel As Integer
        Dim position_y_panel As Integer
        Dim compteur_position_px As Integer
        Dim compteur_position_py As Integer
        Dim largeur_panel_effective As Integer
        Dim total_hauteur_panel As Integer
        Dim largeur_image As Integer
        Dim total_largeur_panel As Integer
        Dim hauteur_panel_effective As Integer
        Dim toolTip_image As New ToolTip

        largeur_icone = 52
        marge_panel = 1
        marge_image = 1
        marge_texte = 6
        espacement = 8
        position_x_panel = 8
        position_y_panel = 8


        'largeur image + 10 pixels
        Dim ms As New MemoryStream(File.ReadAllBytes(Application.StartupPath & Cl_Commun.repertoire_images & Cl_Commun.nom_fichier_icone_dossier))

        ' The icon is decoded from an in-memory copy of its bytes, so the file on disk stays
        ' unlocked. GDI+ needs the stream while the image lives, so it is not disposed here.
        Me.image.Image = System.Drawing.Image.FromStream(ms, True, False)
        largeur_image = Me.image.Image.Width
        ' The picture box is 10 px wider than the image and as tall as it is wide. The label below
        ' reuses this size.
        Me.image.Size = New System.Drawing.Size(largeur_image + 10, largeur_image)

        Me.image.SizeMode = PictureBoxSizeMode.CenterImage
        Me.image.Location = New Point(0, 0)

        ' The horizontal step adds the marge_texte gap to the panel's real width. With a 48 px
        ' icon the step is 56 and the panel itself is 50 px wide.
        total_largeur_panel = (largeur_image + 2 * marge_panel) + marge_texte
        largeur_panel_effective = (largeur_image + 2 * marge_panel)

        ' The row step counts the image, 52 px for the caption, margins and spacing. With a 48 px
        ' icon the panel is 102 px tall and rows are 110 px apart.
        total_hauteur_panel = (largeur_image + largeur_icone + 2 * marge_image + espacement)
        hauteur_panel_effective = (largeur_image + largeur_icone + 2 * marge_image)

        ' Example with a 48 px icon: total width 48+2+6=56, row step 48+52+2+8=110. In a 300
        ' px panel, Int(300/56)=5 icons fit, so position 6 gives x=288, wraps to x=8, y=118.
        compteur_position_px = position_x_panel + (compteur_position - 1) * total_largeur_panel
        ' Every panel starts on the first row, and the loop below moves it down.
        compteur_position_py = position_y_panel
        ' Requires largeur_panel to be at least total_largeur_panel. Otherwise this is 0 and
        ' the loop below cannot move x back.
        Dim nb_icones_par_ligne As Integer = Int(largeur_panel / total_largeur_panel)


        ' Each pass moves x back by one full row and y down by one row step, so positions several
        ' rows down take several passes. With a 48 px icon in 300 px, position 12 starts at x=624.
        ' It becomes 344 and then 64, with y=228.
        While compteur_position_px + total_largeur_panel > largeur_panel
            'ligne suivante
            compteur_position_px -= total_largeur_panel * nb_icones_par_ligne
            compteur_position_py += total_hauteur_panel
        End While

        Me.BorderStyle = BorderStyle.None
        ' The panel takes only its effective size. The gaps between panels come from the position
        ' step, not from the panel's size.
        Me.Size = New System.Drawing.Size(largeur_panel_effective, hauteur_panel_effective)
        Me.Location = New Point(compteur_position_px, compteur_position_py)

        Dim fich As New FileInfo(chemin_base_de_donnees)

        ' The caption falls back to the file name when the database can't be read.
        label.Text = recuperer_nom_annee_scolaire(fich.FullName, fich.Name)
        label.TextAlign = ContentAlignment.TopCenter
        label.Size = image.Size
        label.Location = New Point(0, largeur_image)

        label.Padding = New Padding(2, 5, 2, 5)
        Me.Controls.Add(Me.image)
        Me.Controls.Add(Me.label)

        ' Photos are looked for in a subfolder of the database file's own directory.
        Dim arrayFichiers As ArrayList = Cl_Fonctions.get_fichiers_images_dans_repertoire(fich.Directory.FullName & Cl_Commun.repertoire_photos, False)

        Dim nbImages As Integer = 0

        If Not arrayFichiers Is Nothing Then
            ' Assigning the Double from / to an Integer rounds half to even, so 5 entries give 2.
            ' If no list comes back, the count stays 0.
            nbImages = arrayFichiers.Count / 2
        End If

        toolTip_image.AutoPopDelay = 5000
        toolTip_image.InitialDelay = 500
        toolTip_image.ReshowDelay = 50
        toolTip_image.ShowAlways = True

        ' The tooltip is attached only to the image, not to the caption.
        toolTip_image.SetToolTip(Me.image, nbImages.ToString & " " & Cl_Commun.langue.get_texte("photos"))
    End Sub


    ''' <summary>
    ''' When selecting, the loop stops at the first sibling already marked, since this method leaves
    ''' at most one marked. Deselecting passes False, so the call does not loop again. Every control
    ''' in the parent must be a Cl_BaseEleve. Otherwise the For Each cast throws, and the message
    ''' box shows the error.
    ''' </summary>
    Public Sub selectionner(ByVal etat As Boolean)
        Dim panel_parent As Panel
        Try

            If etat = True Then
                panel_parent = Me.Parent
                'recursif
                For Each ctrl As Cl_BaseEleve In panel_parent.Controls
                    If ctrl.est_selection = True Then
                        ctrl.selectionner(False)
                        Exit For
                    End If
                Next
            End If

            ' If this panel was the selected one, it is cleared by the loop and set again here, so
            ' it ends up highlighted.
            Me.est_selection = etat
            Me.image.BackColor = IIf(Me.est_selection, Color.LightBlue, Color.Transparent)
            Me.label.BackColor = IIf(Me.est_selection, Color.LightBlue, Color.Transparent)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The return value starts as the file name and is replaced only once a row is read.
    ''' </summary>
    Private Function recuperer_nom_annee_scolaire(ByVal chemin_mdb As String, ByVal nom_fichier As String) As String
        recuperer_nom_annee_scolaire = nom_fichier
        Dim cn As OleDbConnection = Nothing
        Try

            ' Setting Normal removes the read-only flag before the connection opens, and it also
            ' clears any other attributes.
            If (System.IO.File.GetAttributes(chemin_mdb) And System.IO.FileAttributes.ReadOnly) = System.IO.FileAttributes.ReadOnly Then
                System.IO.File.SetAttributes(chemin_mdb, System.IO.FileAttributes.Normal)
            End If


            cn = Cl_Fonctions.ouvrir_connexion_access(chemin_mdb)

            Dim data_reader As OleDbDataReader
            Dim requete As String

            requete = "SELECT * FROM infos_etablissement;"

            data_reader = Cl_Fonctions.ExecuterSQLRetour(cn, requete, False)

            ' Only the first row is used. With libelle "L", annee_scolaire "A" and code "C", the
            ' caption becomes "C - L (A)".
            If data_reader.Read Then
                recuperer_nom_annee_scolaire = data_reader("libelle").ToString
                If Not String.IsNullOrEmpty(data_reader("annee_scolaire").ToString) Then
                    recuperer_nom_annee_scolaire &= " (" & data_reader("annee_scolaire").ToString & ")"
                End If
                ' The code column is read only when the row has at least five fields, because
                ' indexing a missing column would throw.
                If data_reader.FieldCount >= 5 Then
                    If Not String.IsNullOrEmpty(data_reader("code").ToString) Then
                        recuperer_nom_annee_scolaire = data_reader("code").ToString & " - " & recuperer_nom_annee_scolaire
                    End If
                End If
            End If
            ' The reader is closed before its connection.
            data_reader.Close()
            cn.Close()
        Catch ex As Exception
            ' Closing the connection also closes its reader and frees the file.
            If cn IsNot Nothing Then cn.Close()
            ' On failure the caption keeps the value it had reached, which is the file name if the
            ' failure came before the row was read.
            Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurRecuperationNomEtablissement") & chemin_mdb, ex.Message, "recuperer_nom_etablissement", Me.Name, True)
        End Try

    End Function


End Class
