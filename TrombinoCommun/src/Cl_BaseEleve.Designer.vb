Partial Class Cl_BaseEleve
    Inherits System.Windows.Forms.Panel

    Friend WithEvents image As New PictureBox
    Friend WithEvents label As New System.Windows.Forms.Label
End Class
