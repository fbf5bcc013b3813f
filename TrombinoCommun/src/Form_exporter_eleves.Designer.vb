<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_exporter_eleves
    Inherits System.Windows.Forms.Form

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

    Friend WithEvents lbl_titre As System.Windows.Forms.Label
    Friend WithEvents opt_format_simple As System.Windows.Forms.RadioButton
    Friend WithEvents opt_format_complet As System.Windows.Forms.RadioButton
    Friend WithEvents dlg_repertoire_export As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents pnl_classe As System.Windows.Forms.Panel
    Friend WithEvents opt_pour_classe As System.Windows.Forms.RadioButton
    Friend WithEvents opt_pour_tous As System.Windows.Forms.RadioButton
    Friend WithEvents pnl_format As System.Windows.Forms.Panel
    Friend WithEvents lbl_infos As System.Windows.Forms.Label
    Friend WithEvents btn_exporter As TrombinoCommun.Cl_Bouton
    Friend WithEvents btn_fermer As TrombinoCommun.Cl_Bouton
    Friend WithEvents pnl_repertoire_export As System.Windows.Forms.Panel
    Friend WithEvents lbl_repertoire_export As System.Windows.Forms.Label
    Friend WithEvents btn_parcourir As TrombinoCommun.Cl_Bouton
    Friend WithEvents txt_repertoire As System.Windows.Forms.TextBox
    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lbl_titre = New System.Windows.Forms.Label()
        Me.opt_format_simple = New System.Windows.Forms.RadioButton()
        Me.opt_format_complet = New System.Windows.Forms.RadioButton()
        Me.lbl_infos = New System.Windows.Forms.Label()
        Me.dlg_repertoire_export = New System.Windows.Forms.FolderBrowserDialog()
        Me.opt_pour_classe = New System.Windows.Forms.RadioButton()
        Me.opt_pour_tous = New System.Windows.Forms.RadioButton()
        Me.pnl_classe = New System.Windows.Forms.Panel()
        Me.pnl_format = New System.Windows.Forms.Panel()
        Me.pnl_repertoire_export = New System.Windows.Forms.Panel()
        Me.txt_repertoire = New System.Windows.Forms.TextBox()
        Me.lbl_repertoire_export = New System.Windows.Forms.Label()
        Me.btn_parcourir = New TrombinoCommun.Cl_Bouton()
        Me.btn_fermer = New TrombinoCommun.Cl_Bouton()
        Me.btn_exporter = New TrombinoCommun.Cl_Bouton()
        Me.pnl_classe.SuspendLayout()
        Me.pnl_format.SuspendLayout()
        Me.pnl_repertoire_export.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbl_titre
        '
        Me.lbl_titre.BackColor = System.Drawing.Color.Transparent
        Me.lbl_titre.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_titre.Location = New System.Drawing.Point(78, 16)
        Me.lbl_titre.Name = "lbl_titre"
        Me.lbl_titre.Size = New System.Drawing.Size(285, 33)
        Me.lbl_titre.TabIndex = 12
        Me.lbl_titre.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'opt_format_simple
        '
        Me.opt_format_simple.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.opt_format_simple.Location = New System.Drawing.Point(8, 11)
        Me.opt_format_simple.Name = "opt_format_simple"
        Me.opt_format_simple.Size = New System.Drawing.Size(394, 16)
        Me.opt_format_simple.TabIndex = 13
        '
        'opt_format_complet
        '
        Me.opt_format_complet.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.opt_format_complet.Location = New System.Drawing.Point(8, 41)
        Me.opt_format_complet.Name = "opt_format_complet"
        Me.opt_format_complet.Size = New System.Drawing.Size(394, 16)
        Me.opt_format_complet.TabIndex = 14
        '
        'lbl_infos
        '
        Me.lbl_infos.BackColor = System.Drawing.Color.Transparent
        Me.lbl_infos.Location = New System.Drawing.Point(22, 62)
        Me.lbl_infos.Name = "lbl_infos"
        Me.lbl_infos.Size = New System.Drawing.Size(390, 56)
        Me.lbl_infos.TabIndex = 29
        '
        'opt_pour_classe
        '
        Me.opt_pour_classe.Checked = True
        Me.opt_pour_classe.Location = New System.Drawing.Point(139, 10)
        Me.opt_pour_classe.Name = "opt_pour_classe"
        Me.opt_pour_classe.Size = New System.Drawing.Size(152, 16)
        Me.opt_pour_classe.TabIndex = 31
        Me.opt_pour_classe.TabStop = True
        '
        'opt_pour_tous
        '
        Me.opt_pour_tous.Location = New System.Drawing.Point(139, 38)
        Me.opt_pour_tous.Name = "opt_pour_tous"
        Me.opt_pour_tous.Size = New System.Drawing.Size(152, 16)
        Me.opt_pour_tous.TabIndex = 32
        '
        'pnl_classe
        '
        Me.pnl_classe.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnl_classe.BackColor = System.Drawing.Color.Transparent
        Me.pnl_classe.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_classe.Controls.Add(Me.opt_pour_tous)
        Me.pnl_classe.Controls.Add(Me.opt_pour_classe)
        Me.pnl_classe.Location = New System.Drawing.Point(8, 133)
        Me.pnl_classe.Name = "pnl_classe"
        Me.pnl_classe.Size = New System.Drawing.Size(417, 68)
        Me.pnl_classe.TabIndex = 34
        '
        'pnl_format
        '
        Me.pnl_format.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnl_format.BackColor = System.Drawing.Color.Transparent
        Me.pnl_format.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_format.Controls.Add(Me.opt_format_complet)
        Me.pnl_format.Controls.Add(Me.opt_format_simple)
        Me.pnl_format.Location = New System.Drawing.Point(8, 218)
        Me.pnl_format.Name = "pnl_format"
        Me.pnl_format.Size = New System.Drawing.Size(417, 68)
        Me.pnl_format.TabIndex = 35
        '
        'pnl_repertoire_export
        '
        Me.pnl_repertoire_export.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnl_repertoire_export.BackColor = System.Drawing.Color.Transparent
        Me.pnl_repertoire_export.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_repertoire_export.Controls.Add(Me.btn_parcourir)
        Me.pnl_repertoire_export.Controls.Add(Me.txt_repertoire)
        Me.pnl_repertoire_export.Controls.Add(Me.lbl_repertoire_export)
        Me.pnl_repertoire_export.Location = New System.Drawing.Point(8, 303)
        Me.pnl_repertoire_export.Name = "pnl_repertoire_export"
        Me.pnl_repertoire_export.Size = New System.Drawing.Size(417, 59)
        Me.pnl_repertoire_export.TabIndex = 38
        '
        'txt_repertoire
        '
        Me.txt_repertoire.Location = New System.Drawing.Point(6, 29)
        Me.txt_repertoire.Name = "txt_repertoire"
        Me.txt_repertoire.Size = New System.Drawing.Size(285, 20)
        Me.txt_repertoire.TabIndex = 46
        '
        'lbl_repertoire_export
        '
        Me.lbl_repertoire_export.AutoSize = True
        Me.lbl_repertoire_export.Location = New System.Drawing.Point(10, 9)
        Me.lbl_repertoire_export.MinimumSize = New System.Drawing.Size(100, 13)
        Me.lbl_repertoire_export.Name = "lbl_repertoire_export"
        Me.lbl_repertoire_export.Size = New System.Drawing.Size(100, 13)
        Me.lbl_repertoire_export.TabIndex = 0
        '
        'btn_parcourir
        '
        Me.btn_parcourir.BackColor = System.Drawing.Color.Transparent
        Me.btn_parcourir.ImageFond = Nothing
        Me.btn_parcourir.Location = New System.Drawing.Point(302, 28)
        Me.btn_parcourir.Name = "btn_parcourir"
        Me.btn_parcourir.Size = New System.Drawing.Size(100, 24)
        Me.btn_parcourir.TabIndex = 47
        Me.btn_parcourir.Texte = ""
        '
        'btn_fermer
        '
        Me.btn_fermer.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btn_fermer.BackColor = System.Drawing.Color.Transparent
        Me.btn_fermer.ImageFond = Nothing
        Me.btn_fermer.Location = New System.Drawing.Point(107, 380)
        Me.btn_fermer.Name = "btn_fermer"
        Me.btn_fermer.Size = New System.Drawing.Size(95, 24)
        Me.btn_fermer.TabIndex = 37
        Me.btn_fermer.Texte = ""
        '
        'btn_exporter
        '
        Me.btn_exporter.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btn_exporter.BackColor = System.Drawing.Color.Transparent
        Me.btn_exporter.ImageFond = Nothing
        Me.btn_exporter.Location = New System.Drawing.Point(233, 380)
        Me.btn_exporter.Name = "btn_exporter"
        Me.btn_exporter.Size = New System.Drawing.Size(95, 24)
        Me.btn_exporter.TabIndex = 36
        Me.btn_exporter.Texte = ""
        '
        'Form_exporter_eleves
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(435, 419)
        Me.Controls.Add(Me.pnl_repertoire_export)
        Me.Controls.Add(Me.btn_fermer)
        Me.Controls.Add(Me.btn_exporter)
        Me.Controls.Add(Me.pnl_format)
        Me.Controls.Add(Me.pnl_classe)
        Me.Controls.Add(Me.lbl_infos)
        Me.Controls.Add(Me.lbl_titre)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "Form_exporter_eleves"
        Me.pnl_classe.ResumeLayout(False)
        Me.pnl_format.ResumeLayout(False)
        Me.pnl_repertoire_export.ResumeLayout(False)
        Me.pnl_repertoire_export.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
