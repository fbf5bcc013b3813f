Partial Class Form_zoom_photo
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents img_photo_zoom As System.Windows.Forms.PictureBox

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.img_photo_zoom = New System.Windows.Forms.PictureBox
        CType(Me.img_photo_zoom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'img_photo_zoom
        '
        Me.img_photo_zoom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.img_photo_zoom.Location = New System.Drawing.Point(0, 0)
        Me.img_photo_zoom.Name = "img_photo_zoom"
        Me.img_photo_zoom.Size = New System.Drawing.Size(388, 388)
        Me.img_photo_zoom.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.img_photo_zoom.TabIndex = 0
        Me.img_photo_zoom.TabStop = False
        '
        'Form_zoom_photo
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 15)
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(400, 400)
        Me.Controls.Add(Me.img_photo_zoom)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "Form_zoom_photo"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Zoom"
        Me.TransparencyKey = System.Drawing.Color.White
        CType(Me.img_photo_zoom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
