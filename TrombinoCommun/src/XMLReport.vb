''' <summary>
''' Builds a print job from an XML string: the top-level children of the document's first node
''' become TagElement trees, one per printed page, and the constructor opens a print preview once
''' they exist. Each PrintPage event lays out the current element inside the page's margin bounds,
''' centred and middle-aligned. It then either moves to the next element and asks for another page
''' or, after the last, resets to the first and rebuilds every element from the XML. Because
''' printing changes element sizes, the rebuild lets a later pass, such as printing after preview,
''' start from freshly constructed elements.
''' </summary>
Public Class XMLReport

    Private elements() As TagElement
    Private elements_sauvegarde() As TagElement
    Private document As Printing.PrintDocument
    Private xmlDoc As New Xml.XmlDocument
    Private currentElementNumber As Integer = 1
    Dim est_paysage As Boolean
    Dim largeur_page As Integer
    Dim hauteur_page As Integer

    Public Sub New(ByVal xml As String, Optional ByVal paysage As Boolean = False, Optional ByVal largeur As Integer = 0, Optional ByVal hauteur As Integer = 0)
        xmlDoc.XmlResolver = Nothing
        ' Every & is replaced before parsing, so entity references such as &amp; are altered as
        ' well as bare ampersands.
        xmlDoc.LoadXml(xml.Replace("&", "et"))

        transformeXML()

        ' With no accepted elements, nothing is previewed and document stays Nothing.
        If elements Is Nothing Then
            Exit Sub
        End If

        elements_sauvegarde = elements.Clone()

        document = New Printing.PrintDocument()
        est_paysage = paysage
        largeur_page = largeur
        hauteur_page = hauteur
        AddHandler document.PrintPage, AddressOf imprime_page

        imprime()
    End Sub

    Public Sub transformeXML()
        Dim xmlRoot As Xml.XmlNode

        xmlRoot = xmlDoc.FirstChild
        Dim currentElement As Integer = 1
        elements = Nothing
        For Each node As Xml.XmlNode In xmlRoot.ChildNodes
            Dim oneElement As TagElement = ElementFactory.NewElement(node)
            If Not oneElement Is Nothing Then
                ReDim Preserve elements(currentElement - 1)
                elements(currentElement - 1) = oneElement
                currentElement += 1
            End If
        Next

    End Sub


    Public Sub imprime()
        ' pour imprimer A4 et portrait ou paysage selon le type de fichier
        document.DefaultPageSettings.Margins.Top = Cl_Commun.marge_haut_bas_impression
        document.DefaultPageSettings.Margins.Bottom = Cl_Commun.marge_haut_bas_impression
        document.DefaultPageSettings.Margins.Left = Cl_Commun.marge_gauche_droite_impression
        document.DefaultPageSettings.Margins.Right = Cl_Commun.marge_gauche_droite_impression

        ' Mono's preview draws each page on a bitmap of the paper's own width and height, whatever
        ' Landscape says, so a landscape page is given as the paper turned on its side.
        If est_paysage Then document.DefaultPageSettings.PaperSize = New Printing.PaperSize("TT", document.DefaultPageSettings.PaperSize.Height, document.DefaultPageSettings.PaperSize.Width)
        Dim aPaperSize As System.Drawing.Printing.PaperSize

        ' si le format de page n'est pas A4 (exemple pour les étiquettes 3 colonnes, on charge ici la largeur et la hauteur)

        If largeur_page > 0 And hauteur_page > 0 Then
            ' A custom size wider than it is tall is stored as short side by long side with
            ' Landscape set; for example, 300 by 200 becomes paper 200 wide and 300 high, turned.
            If largeur_page > hauteur_page Then
                aPaperSize = New Printing.PaperSize("TT", hauteur_page, largeur_page)
                document.DefaultPageSettings.PaperSize = aPaperSize
                document.DefaultPageSettings.Landscape = True
            Else
                aPaperSize = New Printing.PaperSize("TT", largeur_page, hauteur_page)
                document.DefaultPageSettings.PaperSize = aPaperSize
                document.DefaultPageSettings.Landscape = False
            End If
        End If

        Dim printPreviewDlg As New Cl_PrintPreviewDialog

        printPreviewDlg.Document = document
        printPreviewDlg.ShowInTaskbar = True
        printPreviewDlg.ShowDialog()
    End Sub

    Public Sub imprime_page(ByVal sender As System.Object, _
      ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        Dim parentContext As New TagContext

        ' The page's margin bounds become the root area, in the units the event supplies.
        parentContext.XMin = e.MarginBounds.Left
        parentContext.XMax = e.MarginBounds.Right
        parentContext.YMin = e.MarginBounds.Top
        parentContext.YMax = e.MarginBounds.Bottom
        parentContext.HAlign = "center"
        parentContext.VAlign = "middle"

        ' currentElementNumber is one-based, so page n prints elements(n - 1).
        If Not elements(currentElementNumber - 1) Is Nothing Then
            elements(currentElementNumber - 1).imprime(e, parentContext)
            If elements.Length > currentElementNumber Then
                currentElementNumber += 1
                e.HasMorePages = True
            Else
                currentElementNumber = 1
                transformeXML()
            End If
        End If
    End Sub
End Class
