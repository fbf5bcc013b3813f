''' <summary>
''' Fenêtre d'aperçu avant impression des listes.
''' </summary>
Public Class Cl_PrintPreviewDialog
    Inherits PrintPreviewDialog

    ''' <summary>
    ''' Le bouton Imprimer (premier bouton de la barre) de l'aperçu de Mono n'imprime rien : son clic
    ''' imprime ici les pages telles que l'aperçu les dessine, en images, car libgdiplus place les
    ''' textes d'une page d'imprimante à environ 100/72 de leurs coordonnées.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        For Each barre As ToolBar In Controls.OfType(Of ToolBar)()
            AddHandler barre.ButtonClick, Sub(sender, clic) If clic.Button Is barre.Buttons(0) Then imprimer()
        Next
    End Sub

    Private Sub imprimer()
        Dim controleur_apercu As Printing.PrintController = Document.PrintController
        Dim apercu As New Printing.PreviewPrintController
        Document.PrintController = apercu
        Document.Print()
        Document.PrintController = controleur_apercu
        ' Des copies : dessiner l'image même de l'aperçu arrête Mono.
        Dim pages As New Queue(Of Image)(apercu.GetPreviewPageInfo().Select(Function(page) New Bitmap(page.Image)))
        Dim feuilles As New Printing.PrintDocument With {.DocumentName = Document.DocumentName, .PrinterSettings = Document.PrinterSettings, .DefaultPageSettings = Document.DefaultPageSettings}
        AddHandler feuilles.PrintPage, Sub(sender, e)
                                           e.Graphics.DrawImage(pages.Dequeue(), e.PageBounds)
                                           e.HasMorePages = pages.Count > 0
                                       End Sub
        feuilles.Print()
    End Sub
End Class
