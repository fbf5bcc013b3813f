''' <summary>
''' Fenêtre d'aperçu avant impression des listes.
''' </summary>
Public Class Cl_PrintPreviewDialog
    Inherits PrintPreviewDialog
End Class
