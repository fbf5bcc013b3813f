<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_modifier_classe
    Inherits System.Windows.Forms.Form

    Friend WithEvents btn_annuler As TrombinoCommun.Cl_Bouton
    Friend WithEvents btn_modifier As TrombinoCommun.Cl_Bouton

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lst_classes As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_titre As System.Windows.Forms.Label
    Friend WithEvents lbl_nouvelle_classe As System.Windows.Forms.Label
    Friend WithEvents lbl_ancienne_classe As System.Windows.Forms.Label
    Friend WithEvents lbl_ancienne_classe2 As System.Windows.Forms.Label

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btn_modifier = New TrombinoCommun.Cl_Bouton()
        Me.btn_annuler = New TrombinoCommun.Cl_Bouton()
        Me.lst_classes = New System.Windows.Forms.ComboBox()
        Me.lbl_nouvelle_classe = New System.Windows.Forms.Label()
        Me.lbl_titre = New System.Windows.Forms.Label()
        Me.lbl_ancienne_classe = New System.Windows.Forms.Label()
        Me.lbl_ancienne_classe2 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'btn_modifier
        '
        Me.btn_modifier.BackColor = System.Drawing.Color.Transparent
        Me.btn_modifier.Location = New System.Drawing.Point(232, 168)
        Me.btn_modifier.Name = "btn_modifier"
        Me.btn_modifier.Size = New System.Drawing.Size(104, 24)
        Me.btn_modifier.TabIndex = 21
        '
        'btn_annuler
        '
        Me.btn_annuler.BackColor = System.Drawing.Color.Transparent
        Me.btn_annuler.Location = New System.Drawing.Point(80, 168)
        Me.btn_annuler.Name = "btn_annuler"
        Me.btn_annuler.Size = New System.Drawing.Size(104, 24)
        Me.btn_annuler.TabIndex = 20
        '
        'lst_classes
        '
        Me.lst_classes.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.lst_classes.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.lst_classes.Location = New System.Drawing.Point(128, 124)
        Me.lst_classes.Name = "lst_classes"
        Me.lst_classes.Size = New System.Drawing.Size(248, 21)
        Me.lst_classes.TabIndex = 19
        '
        'lbl_nouvelle_classe
        '
        Me.lbl_nouvelle_classe.BackColor = System.Drawing.Color.Transparent
        Me.lbl_nouvelle_classe.Location = New System.Drawing.Point(24, 128)
        Me.lbl_nouvelle_classe.Name = "lbl_nouvelle_classe"
        Me.lbl_nouvelle_classe.Size = New System.Drawing.Size(88, 16)
        Me.lbl_nouvelle_classe.TabIndex = 15
        '
        'lbl_titre
        '
        Me.lbl_titre.BackColor = System.Drawing.Color.Transparent
        Me.lbl_titre.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_titre.Location = New System.Drawing.Point(104, 16)
        Me.lbl_titre.Name = "lbl_titre"
        Me.lbl_titre.Size = New System.Drawing.Size(192, 48)
        Me.lbl_titre.TabIndex = 11
        Me.lbl_titre.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lbl_ancienne_classe
        '
        Me.lbl_ancienne_classe.BackColor = System.Drawing.Color.Transparent
        Me.lbl_ancienne_classe.Location = New System.Drawing.Point(24, 88)
        Me.lbl_ancienne_classe.Name = "lbl_ancienne_classe"
        Me.lbl_ancienne_classe.Size = New System.Drawing.Size(88, 16)
        Me.lbl_ancienne_classe.TabIndex = 23
        '
        'lbl_ancienne_classe2
        '
        Me.lbl_ancienne_classe2.BackColor = System.Drawing.Color.Transparent
        Me.lbl_ancienne_classe2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl_ancienne_classe2.Location = New System.Drawing.Point(128, 88)
        Me.lbl_ancienne_classe2.Name = "lbl_ancienne_classe2"
        Me.lbl_ancienne_classe2.Size = New System.Drawing.Size(232, 16)
        Me.lbl_ancienne_classe2.TabIndex = 24
        '
        'Form_modifier_classe
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(402, 224)
        Me.Controls.Add(Me.lbl_ancienne_classe2)
        Me.Controls.Add(Me.lbl_ancienne_classe)
        Me.Controls.Add(Me.btn_modifier)
        Me.Controls.Add(Me.btn_annuler)
        Me.Controls.Add(Me.lst_classes)
        Me.Controls.Add(Me.lbl_nouvelle_classe)
        Me.Controls.Add(Me.lbl_titre)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "Form_modifier_classe"
        Me.ResumeLayout(False)

    End Sub

End Class
