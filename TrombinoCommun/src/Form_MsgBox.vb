''' <summary>
''' Shows a modal message box with two or three captioned buttons and records which one was pressed.
''' The constructor fills the captions and calls ShowDialog, so New returns only after a button
''' handler stores its number in boutonClick and closes the form; the caller then reads that field.
''' </summary>
Public Class Form_MsgBox
    Public Shared ReadOnly bouton1 As Integer = 1
    Public Shared ReadOnly bouton2 As Integer = 2
    Public Shared ReadOnly bouton3 As Integer = 3
    ''' <summary>
    ''' Stays 0 if the dialog closes without a button click, since only the three button handlers
    ''' assign it.
    ''' </summary>
    Public boutonClick As Integer

    Public Sub New(ByVal texte As String, ByVal titre As String, ByVal bouton1 As String, ByVal bouton2 As String, Optional ByVal bouton3 As String = "")
        InitializeComponent()
        charger_formulaire(texte, titre, bouton1, bouton2, bouton3)
    End Sub


    Private Sub Form_MsgBox_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
    End Sub

    Private Sub btn1_Click(sender As Object, e As EventArgs) Handles btn1.Click
        boutonClick = bouton1
        ' Closing the form ends the modal ShowDialog loop (Mono re-enables the other windows
        ' only when a dialog is closed, not merely hidden).
        Me.Close()
    End Sub

    Private Sub btn2_Click(sender As Object, e As EventArgs) Handles btn2.Click
        boutonClick = bouton2
        Me.Close()
    End Sub

    Private Sub btn3_Click(sender As Object, e As EventArgs) Handles btn3.Click
        boutonClick = bouton3
        Me.Close()
    End Sub

    Private Sub charger_formulaire(ByVal texte As String, ByVal titre As String, ByVal bouton1 As String, ByVal bouton2 As String, ByVal bouton3 As String)
        Try
            lbl_texte.Text = texte
            Me.Text = titre
            Me.btn1.Text = bouton1
            Me.btn2.Text = bouton2
            If bouton3 <> "" Then
                Me.btn3.Text = bouton3
            Else
                btn3.Visible = False
                ' With no third button, the other two sit around the centre: for a width of 400
                ' and buttons 80 wide, btn1 goes to 40 and btn2 to 280.
                btn1.Left = CInt(Me.Width / 2 - 2 * btn1.Width)
                btn2.Left = CInt(Me.Width / 2 + btn1.Width)
            End If
            ' Blocks until the form closes.
            Me.ShowDialog()
        Catch ex As Exception
            ' A failure while filling or showing the form is reported, not thrown, so New still
            ' returns.
            Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurChargementMsgbox"), ex.Message, "charger_formulaire", Me.Name, True)
        End Try
    End Sub

    Public Sub afficher(ByVal texte As String, ByVal titre As String, ByVal bouton1 As String, ByVal bouton2 As String, ByVal bouton3 As String)
        Try
        Catch ex As Exception
            Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurChargementMsgbox"), ex.Message, "afficher", Me.Name, True)
        End Try
    End Sub

End Class
