''' <summary>
''' Fenêtre d'aperçu avant impression des listes.
''' </summary>
Public Class Cl_PrintPreviewDialog
    Inherits PrintPreviewDialog

    ''' <summary>
    ''' Le bouton Imprimer (premier bouton de la barre) de l'aperçu de Mono n'imprime rien : son clic
    ''' imprime ici le document, vers l'imprimante et non vers l'aperçu que Mono laisse en contrôleur.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        For Each barre As ToolBar In Controls.OfType(Of ToolBar)()
            AddHandler barre.ButtonClick, Sub(sender, clic) If clic.Button Is barre.Buttons(0) Then imprimer()
        Next
    End Sub

    Private Sub imprimer()
        Dim controleur_apercu As Printing.PrintController = Document.PrintController
        Document.PrintController = New Printing.StandardPrintController
        Document.Print()
        Document.PrintController = controleur_apercu
    End Sub
End Class
