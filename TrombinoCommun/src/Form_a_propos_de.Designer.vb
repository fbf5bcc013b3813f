<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_a_propos_de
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

    Private components As System.ComponentModel.IContainer

    Friend WithEvents lbl_titre As System.Windows.Forms.Label
    Friend WithEvents btn_fermer As TrombinoCommun.Cl_Bouton
    Friend WithEvents lbl_ralbetro As System.Windows.Forms.Label
    Friend WithEvents lien_ralbetro As System.Windows.Forms.LinkLabel
    Friend WithEvents lien_trombino As System.Windows.Forms.LinkLabel
    Friend WithEvents lbl_annee As System.Windows.Forms.Label
    Friend WithEvents grp_licence As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_nom As System.Windows.Forms.Label
    Friend WithEvents lbl_nom_licence As System.Windows.Forms.Label
    Friend WithEvents lbl_date_max_utilisation As System.Windows.Forms.Label
    Friend WithEvents lbl_utilisation_max As System.Windows.Forms.Label
    Friend WithEvents lbl_date_max_update As System.Windows.Forms.Label
    Friend WithEvents lbl_max_update As System.Windows.Forms.Label
    Friend WithEvents lbl_version As System.Windows.Forms.Label

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
		Me.lbl_titre = New System.Windows.Forms.Label
		Me.btn_fermer = New TrombinoCommun.Cl_Bouton
		Me.lbl_ralbetro = New System.Windows.Forms.Label
		Me.lien_ralbetro = New System.Windows.Forms.LinkLabel
		Me.lien_trombino = New System.Windows.Forms.LinkLabel
		Me.lbl_annee = New System.Windows.Forms.Label
		Me.grp_licence = New System.Windows.Forms.GroupBox
		Me.lbl_date_max_update = New System.Windows.Forms.Label
		Me.lbl_max_update = New System.Windows.Forms.Label
		Me.lbl_date_max_utilisation = New System.Windows.Forms.Label
		Me.lbl_utilisation_max = New System.Windows.Forms.Label
		Me.lbl_nom_licence = New System.Windows.Forms.Label
		Me.lbl_nom = New System.Windows.Forms.Label
		Me.lbl_version = New System.Windows.Forms.Label
		Me.grp_licence.SuspendLayout()
		Me.SuspendLayout()
		'
		'lbl_titre
		'
		Me.lbl_titre.BackColor = System.Drawing.Color.Transparent
		Me.lbl_titre.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbl_titre.Location = New System.Drawing.Point(80, 16)
		Me.lbl_titre.Name = "lbl_titre"
		Me.lbl_titre.Size = New System.Drawing.Size(208, 32)
		Me.lbl_titre.TabIndex = 12
		Me.lbl_titre.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'btn_fermer
		'
		Me.btn_fermer.BackColor = System.Drawing.Color.Transparent
		Me.btn_fermer.Location = New System.Drawing.Point(128, 296)
		Me.btn_fermer.Name = "btn_fermer"
		Me.btn_fermer.Size = New System.Drawing.Size(104, 24)
		Me.btn_fermer.TabIndex = 13
		'
		'lbl_ralbetro
		'
		Me.lbl_ralbetro.BackColor = System.Drawing.Color.Transparent
		Me.lbl_ralbetro.Location = New System.Drawing.Point(32, 80)
		Me.lbl_ralbetro.Name = "lbl_ralbetro"
		Me.lbl_ralbetro.Size = New System.Drawing.Size(112, 16)
		Me.lbl_ralbetro.TabIndex = 15
		'
		'lien_ralbetro
		'
		Me.lien_ralbetro.BackColor = System.Drawing.Color.Transparent
		Me.lien_ralbetro.Location = New System.Drawing.Point(168, 112)
		Me.lien_ralbetro.Name = "lien_ralbetro"
		Me.lien_ralbetro.Size = New System.Drawing.Size(192, 16)
		Me.lien_ralbetro.TabIndex = 16
		Me.lien_ralbetro.TabStop = True
		Me.lien_ralbetro.Text = "https://www."
		'
		'lien_trombino
		'
		Me.lien_trombino.BackColor = System.Drawing.Color.Transparent
		Me.lien_trombino.Location = New System.Drawing.Point(168, 80)
		Me.lien_trombino.Name = "lien_trombino"
		Me.lien_trombino.Size = New System.Drawing.Size(192, 16)
		Me.lien_trombino.TabIndex = 17
		Me.lien_trombino.TabStop = True
		Me.lien_trombino.Text = "https://www."
		'
		'lbl_annee
		'
		Me.lbl_annee.BackColor = System.Drawing.Color.Transparent
		Me.lbl_annee.Location = New System.Drawing.Point(80, 48)
		Me.lbl_annee.Name = "lbl_annee"
		Me.lbl_annee.Size = New System.Drawing.Size(64, 16)
		Me.lbl_annee.TabIndex = 18
		Me.lbl_annee.Text = "2005-" & System.DateTime.Now.Year.ToString
		'
		'grp_licence
		'
		Me.grp_licence.BackColor = System.Drawing.Color.Transparent
		Me.grp_licence.Controls.Add(Me.lbl_date_max_update)
		Me.grp_licence.Controls.Add(Me.lbl_max_update)
		Me.grp_licence.Controls.Add(Me.lbl_date_max_utilisation)
		Me.grp_licence.Controls.Add(Me.lbl_utilisation_max)
		Me.grp_licence.Controls.Add(Me.lbl_nom_licence)
		Me.grp_licence.Controls.Add(Me.lbl_nom)
		Me.grp_licence.Location = New System.Drawing.Point(16, 144)
		Me.grp_licence.Name = "grp_licence"
		Me.grp_licence.Size = New System.Drawing.Size(344, 136)
		Me.grp_licence.TabIndex = 19
		Me.grp_licence.TabStop = False
		'
		'lbl_date_max_update
		'
		Me.lbl_date_max_update.Location = New System.Drawing.Point(200, 104)
		Me.lbl_date_max_update.Name = "lbl_date_max_update"
		Me.lbl_date_max_update.Size = New System.Drawing.Size(136, 16)
		Me.lbl_date_max_update.TabIndex = 5
		'
		'lbl_max_update
		'
		Me.lbl_max_update.Location = New System.Drawing.Point(16, 104)
		Me.lbl_max_update.Name = "lbl_max_update"
		Me.lbl_max_update.Size = New System.Drawing.Size(168, 16)
		Me.lbl_max_update.TabIndex = 4
		'
		'lbl_date_max_utilisation
		'
		Me.lbl_date_max_utilisation.Location = New System.Drawing.Point(200, 72)
		Me.lbl_date_max_utilisation.Name = "lbl_date_max_utilisation"
		Me.lbl_date_max_utilisation.Size = New System.Drawing.Size(136, 16)
		Me.lbl_date_max_utilisation.TabIndex = 3
		'
		'lbl_utilisation_max
		'
		Me.lbl_utilisation_max.Location = New System.Drawing.Point(16, 72)
		Me.lbl_utilisation_max.Name = "lbl_utilisation_max"
		Me.lbl_utilisation_max.Size = New System.Drawing.Size(96, 16)
		Me.lbl_utilisation_max.TabIndex = 2
		'
		'lbl_nom_licence
		'
		Me.lbl_nom_licence.Location = New System.Drawing.Point(200, 24)
		Me.lbl_nom_licence.Name = "lbl_nom_licence"
		Me.lbl_nom_licence.Size = New System.Drawing.Size(136, 32)
		Me.lbl_nom_licence.TabIndex = 1
		'
		'lbl_nom
		'
		Me.lbl_nom.Location = New System.Drawing.Point(16, 24)
		Me.lbl_nom.Name = "lbl_nom"
		Me.lbl_nom.Size = New System.Drawing.Size(64, 16)
		Me.lbl_nom.TabIndex = 0
		'
		'lbl_version
		'
		Me.lbl_version.BackColor = System.Drawing.Color.Transparent
		Me.lbl_version.Location = New System.Drawing.Point(216, 48)
		Me.lbl_version.Name = "lbl_version"
		Me.lbl_version.Size = New System.Drawing.Size(72, 16)
		Me.lbl_version.TabIndex = 20
		'
		'Form_a_propos_de
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.ClientSize = New System.Drawing.Size(370, 336)
		Me.Controls.Add(Me.lbl_version)
		Me.Controls.Add(Me.grp_licence)
		Me.Controls.Add(Me.lbl_annee)
		Me.Controls.Add(Me.lien_trombino)
		Me.Controls.Add(Me.lien_ralbetro)
		Me.Controls.Add(Me.lbl_ralbetro)
		Me.Controls.Add(Me.btn_fermer)
		Me.Controls.Add(Me.lbl_titre)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
		Me.Name = "Form_a_propos_de"
		Me.grp_licence.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub

End Class
