Imports TrombinoCommun

Partial Public Class Form_principale
    Inherits TrombinoCommun.Form_principale

    Friend WithEvents lbl_parcourir_photo As System.Windows.Forms.Label
    Friend WithEvents pnl_liste_complete As System.Windows.Forms.Panel
    Friend WithEvents opt_liste_complete_tri_nom As System.Windows.Forms.RadioButton
    Friend WithEvents opt_liste_complete_tri_numero As System.Windows.Forms.RadioButton
    Friend WithEvents lbl_liste_complete_tri As System.Windows.Forms.Label
    Friend WithEvents lbl_liste_complete As System.Windows.Forms.Label
    Friend WithEvents pnl_liste_individuelle As System.Windows.Forms.Panel
    Friend WithEvents pnl_liste_classe As System.Windows.Forms.Panel
    Friend WithEvents lbl_liste_individuelle As System.Windows.Forms.Label
    Friend WithEvents grp_liste_individuelle_critere1 As System.Windows.Forms.GroupBox
    Friend WithEvents grp_liste_individuelle_critere2 As System.Windows.Forms.GroupBox
    Friend WithEvents grp_liste_individuelle_tri As System.Windows.Forms.GroupBox
    Friend WithEvents opt_liste_individuelle_semestrielle As System.Windows.Forms.RadioButton
    Friend WithEvents opt_liste_individuelle_trimestriel As System.Windows.Forms.RadioButton
    Friend WithEvents opt_liste_individuelle_eleve As System.Windows.Forms.RadioButton
    Friend WithEvents opt_liste_individuelle_classe As System.Windows.Forms.RadioButton
    Friend WithEvents opt_liste_individuelle_choix_classes As System.Windows.Forms.RadioButton
    Friend WithEvents lst_liste_individuelle_eleves As System.Windows.Forms.ComboBox
    Friend WithEvents lst_liste_individuelle_classes As System.Windows.Forms.ComboBox
    Friend WithEvents opt_liste_individuelle_tri_numero As System.Windows.Forms.RadioButton
    Friend WithEvents lbl_liste_individuelle_tri As System.Windows.Forms.Label
    Friend WithEvents grp_liste_classe_tri As System.Windows.Forms.GroupBox
    Friend WithEvents opt_liste_classe_tri_nom As System.Windows.Forms.RadioButton
    Friend WithEvents opt_liste_classe_tri_numero As System.Windows.Forms.RadioButton
    Friend WithEvents lbl_liste_classe_tri As System.Windows.Forms.Label
    Friend WithEvents grp_liste_classe_critere1 As System.Windows.Forms.GroupBox
    Friend WithEvents grp_liste_classe_critere2 As System.Windows.Forms.GroupBox
    Friend WithEvents opt_liste_classe_choix As System.Windows.Forms.RadioButton
    Friend WithEvents opt_liste_classe_classe As System.Windows.Forms.RadioButton
    Friend WithEvents opt_liste_classe_simplifie As System.Windows.Forms.RadioButton
    Friend WithEvents opt_liste_classe_complet As System.Windows.Forms.RadioButton
    Friend WithEvents opt_liste_classe_pochettes As System.Windows.Forms.RadioButton
    Friend WithEvents opt_liste_individuelle_tri_nom As System.Windows.Forms.RadioButton
    Friend WithEvents pnl_liste_photos As System.Windows.Forms.Panel
    Friend WithEvents dlg_ouvrir As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lst_regimes As System.Windows.Forms.ComboBox
    Friend WithEvents lst_langues_vivantes2 As System.Windows.Forms.ComboBox
    Friend WithEvents lst_langues_vivantes1 As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_ouverture As System.Windows.Forms.Label
    Friend WithEvents dlg_parcourir_travail As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents dlg_parcourir_photo As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents txt_repertoire_photo As System.Windows.Forms.TextBox
    Friend WithEvents mnu_eleve_modifier_classe As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_eleve_enregistrer As System.Windows.Forms.MenuItem
    Friend WithEvents dlg_importer As System.Windows.Forms.OpenFileDialog
    Friend WithEvents mnu_photos_supprimer As System.Windows.Forms.MenuItem
    Friend WithEvents lbl_mise_a_jour_disponible1 As System.Windows.Forms.Label
    Friend WithEvents lbl_mise_a_jour_disponible2 As System.Windows.Forms.Label
    Friend WithEvents lbl_mise_a_jour_disponible3 As System.Windows.Forms.Label
    Friend WithEvents lbl_numero_ine As System.Windows.Forms.Label
    Friend WithEvents txt_numero_ine As System.Windows.Forms.TextBox
    Friend WithEvents mnu_eleve_etablissement As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_eleve_exporter As System.Windows.Forms.MenuItem
    Friend WithEvents lbl_ouverture_liste As System.Windows.Forms.Label
    Friend WithEvents lbl_liste_classe As System.Windows.Forms.Label
    Friend WithEvents lbl_ouverture_liste2 As System.Windows.Forms.Label
    Friend WithEvents pnl_ouverture_liste As System.Windows.Forms.Panel
    Friend WithEvents hlp_aide As System.Windows.Forms.HelpProvider
    Friend WithEvents coch_ouvrir_auto As System.Windows.Forms.CheckBox
    Friend WithEvents mnu_eleve_barre As System.Windows.Forms.MenuItem
End Class
