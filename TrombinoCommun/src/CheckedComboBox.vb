''' <summary>
''' Liste déroulante dont les éléments ont une case à cocher. Le texte affiché est la liste des
''' éléments cochés, séparés par ValueSeparator.
''' </summary>
Public Class CheckedComboBox
    Inherits ComboBox

    ''' <summary>
    ''' The items and their check states live in this CheckedListBox, not in the base ComboBox,
    ''' whose own item list these members never fill.
    ''' </summary>
    Private WithEvents liste As New CheckedListBox
    Private WithEvents fenetre As New ToolStripDropDown
    Public Property ValueSeparator As String = ", "

    Public Sub New()
        liste.BorderStyle = BorderStyle.None
        ' The list is wrapped in a host so the ToolStripDropDown can show it as a popup; with
        ' AutoSize off, OnDropDown sets its size each time.
        Dim hote As New ToolStripControlHost(liste)
        hote.AutoSize = False
        hote.Padding = Padding.Empty
        fenetre.Padding = Padding.Empty
        fenetre.Items.Add(hote)
    End Sub

    Public Property CheckOnClick As Boolean
        Get
            Return liste.CheckOnClick
        End Get
        Set(ByVal value As Boolean)
            liste.CheckOnClick = value
        End Set
    End Property

    ''' <summary>
    ''' Shadows is not an override, so code that sees this control as a plain ComboBox gets the
    ''' base, empty collection instead of these items.
    ''' </summary>
    Public Shadows ReadOnly Property Items As CheckedListBox.ObjectCollection
        Get
            Return liste.Items
        End Get
    End Property

    Public Shadows Property DisplayMember As String
        Get
            Return liste.DisplayMember
        End Get
        Set(ByVal value As String)
            liste.DisplayMember = value
        End Set
    End Property

    Public Shadows Property ValueMember As String
        Get
            Return liste.ValueMember
        End Get
        Set(ByVal value As String)
            liste.ValueMember = value
        End Set
    End Property

    Public ReadOnly Property CheckedIndices As CheckedListBox.CheckedIndexCollection
        Get
            Return liste.CheckedIndices
        End Get
    End Property

    ''' <summary>
    ''' Text is refreshed at once here, while checks made by clicking only reach Text when the popup
    ''' closes.
    ''' </summary>
    Public Sub SetItemChecked(ByVal index As Integer, ByVal valeur As Boolean)
        liste.SetItemChecked(index, valeur)
        afficher_texte()
    End Sub

    Public Function HasItemsChecked() As Boolean
        Return liste.CheckedItems.Count > 0
    End Function

    ''' <summary>
    ''' Textes affichés des éléments cochés, dans l'ordre de la liste.
    ''' </summary>
    Public Function GetItemsChecked() As List(Of String)
        Dim textes As New List(Of String)
        For Each element As Object In liste.CheckedItems
            textes.Add(liste.GetItemText(element))
        Next
        Return textes
    End Function

    ''' <summary>
    ''' Example: with items A, B and C, A and C checked and the default separator, Text becomes "A,
    ''' C"; with nothing checked it becomes "".
    ''' </summary>
    Private Sub afficher_texte()
        Text = String.Join(ValueSeparator, GetItemsChecked())
    End Sub

    Protected Overrides Sub OnDropDown(ByVal e As EventArgs)
        MyBase.OnDropDown(e)
        liste.Width = Width
        ' Shows between one and MaxDropDownItems rows plus 4 pixels: 12 items, MaxDropDownItems 8
        ' and ItemHeight 15 give 8 × 15 + 4 = 124; an empty list still gets one row, 19.
        liste.Height = Math.Max(1, Math.Min(liste.Items.Count, MaxDropDownItems)) * liste.ItemHeight + 4
        ' Item 0 is the host added in New, sized to match the list.
        fenetre.Items(0).Size = liste.Size
        ' The offset (0, Height) opens the popup just below the box.
        fenetre.Show(Me, 0, Height)
    End Sub

    Private Sub fenetre_Closed(ByVal sender As Object, ByVal e As ToolStripDropDownClosedEventArgs) Handles fenetre.Closed
        afficher_texte()
    End Sub

End Class
