' Prints a picture file named by the src attribute of an XML element. The drawn size is the
' element's Width and Height, with any zero filled from the file's pixel size, and the position
' comes from the parent context's alignment.
Imports System.Drawing.Printing
Imports System.Xml
Imports System.Drawing.Imaging

Public Class Img
    Inherits TagElement

    Private imageSource As String

    Public Sub New(ByVal node As XmlNode)
        MyBase.New(node)

        For Each attrib As XmlAttribute In node.Attributes

            Select Case attrib.Name
                Case "src"
                    Me.imageSource = attrib.Value
                Case Else
                    ' do nothing
            End Select
        Next

        If (System.IO.File.Exists(Me.imageSource) = True) Then

            ' Only a zero side is filled, and the other side is never rescaled. For example, Width
            ' 120 and Height 0 on a 300×400 file give 120×400.
            If Me.Width = 0 Or Me.Height = 0 Then
                Using image As Bitmap = New Bitmap(New IO.MemoryStream(IO.File.ReadAllBytes(Me.imageSource)))

                    If Me.Width = 0 Then
                        Me.Width = image.Width
                    End If

                    If Me.Height = 0 Then
                        Me.Height = image.Height
                    End If

                End Using
            End If
        End If
    End Sub

    Public Overrides Sub imprime(ByRef e As PrintPageEventArgs, ByVal parentContext As TagContext)

        ' Working on a clone keeps the parent's context unchanged for the sibling elements that
        ' are printed after this one.
        Me.GraphicalContext = Me.updateContext(CType(parentContext.Clone, TagContext))

        If (System.IO.File.Exists(imageSource) = True) Then
            Dim attribut As New ImageAttributes

            ' The last matrix row is GDI+'s translation row, so the brightness value is added to
            ' red, green and blue on a 0–1 scale; 0.2 raises each channel by about 51 of 255. A
            ' value of 0 leaves the attributes as the identity.
            If Cl_Commun.infos_application.luminosite_photos <> 0 Then
                Dim colorMatrix As New ColorMatrix(New Single()() _
                       {New Single() {1, 0, 0, 0, 0}, New Single() {0, _
                       1, 0, 0, 0}, New Single() {0, 0, 1, 0, 0}, New _
                       Single() {0, 0, 0, 1, 0}, New Single() _
                       {Cl_Commun.infos_application.luminosite_photos, _
                        Cl_Commun.infos_application.luminosite_photos, _
                       Cl_Commun.infos_application.luminosite_photos, 0, 1}} _
                       )

                attribut.SetColorMatrix(colorMatrix, _
                   Imaging.ColorMatrixFlag.Default, _
                   Imaging.ColorAdjustType.Default)
            End If

            Using myMemoryStream As New IO.MemoryStream(IO.File.ReadAllBytes(imageSource))

                Using image As Bitmap = CType(System.Drawing.Image.FromStream(myMemoryStream, False, False), Bitmap)
                    ' The whole source bitmap is stretched into the Width×Height rectangle, so the
                    ' file's own aspect ratio is not kept.
                    e.Graphics.DrawImage(image, New Rectangle(
                                         GraphicalContext.XMin,
                                      GraphicalContext.YMin, Width, Height),
                                       0, 0, image.Width, image.Height, GraphicsUnit.Pixel, attribut)
                End Using
            End Using
            attribut.Dispose()

        End If
    End Sub

    Protected Overrides Function updateContext(availableDrawingContext As TagContext) As TagContext
        ' For example, with XMin 0, XMax 200, HAlign "center" and Width 100,
        ' alignElementAndComputeX gives 100−50 = 50, so XMin becomes 50 and XMax becomes 150.
        availableDrawingContext.XMin = alignElementAndComputeX(Me.Width, availableDrawingContext)
        availableDrawingContext.XMax = availableDrawingContext.XMin + Me.Width
        availableDrawingContext.YMin = alignElementAndComputeY(Me.Height, availableDrawingContext)
        availableDrawingContext.YMax = availableDrawingContext.YMin + Me.Height
        Return availableDrawingContext
    End Function

End Class
