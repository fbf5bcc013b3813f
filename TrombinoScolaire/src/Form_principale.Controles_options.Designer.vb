Partial Class Form_principale
    Inherits TrombinoCommun.Form_principale

    Friend WithEvents opt_liste_individuelle_informations As System.Windows.Forms.RadioButton
    Friend WithEvents mnu_fichier_importer_trombino_photo As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_fichier_nouvelle_base As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents dlg_parcourir_importation As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents mnu_fichier_update As System.Windows.Forms.MenuItem
    Friend WithEvents lbl_option2 As System.Windows.Forms.Label
    Friend WithEvents lbl_option1 As System.Windows.Forms.Label
    Friend WithEvents lst_options2 As System.Windows.Forms.ComboBox
    Friend WithEvents lst_options1 As System.Windows.Forms.ComboBox
    Friend WithEvents opt_liste_classe_option As System.Windows.Forms.RadioButton
    Friend WithEvents opt_liste_classe_option_niveau As System.Windows.Forms.RadioButton
    Friend WithEvents lst_liste_classe_options As System.Windows.Forms.ComboBox
    Friend WithEvents opt_fille As System.Windows.Forms.RadioButton
    Friend WithEvents opt_garcon As System.Windows.Forms.RadioButton
    Friend WithEvents lbl_sexe As System.Windows.Forms.Label
    Friend WithEvents txt_numero_photo As System.Windows.Forms.TextBox
    Friend WithEvents lbl_numero_photo As System.Windows.Forms.Label

End Class
