' Extends the form inherited from TrombinoCommun with this project's own controls and menu items,
' held as fields so that event handlers in the partial class can bind to them through Handles
' clauses. Only declarations appear here. Each field starts as Nothing until something assigns it,
' and each WithEvents field rewires its handlers automatically whenever it is reassigned.
Partial Public Class Form_principale
    Inherits TrombinoCommun.Form_principale

    ''' <summary>
    ''' Private string with no initializer, so it starts as Nothing, and any code that reads it must
    ''' cope with that before a value is stored.
    ''' </summary>
    Private menu_en_cours As String


    ''' <summary>
    ''' Friend WithEvents makes each control reachable from anywhere in the assembly and lets
    ''' Handles clauses subscribe to its events. Assigning a new control to the field detaches
    ''' handlers from the old one and attaches them to the new one.
    ''' </summary>
    Friend WithEvents lbl_police As System.Windows.Forms.Label
    Friend WithEvents lst_polices As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_tailles_polices As System.Windows.Forms.Label
    ''' <summary>
    ''' This is a NumericUpDown rather than a list, so its value is a Decimal clamped between the
    ''' control's Minimum and Maximum.
    ''' </summary>
    Friend WithEvents lst_tailles_polices As System.Windows.Forms.NumericUpDown
    Friend WithEvents lbl_luminosite As System.Windows.Forms.Label
    ''' <summary>
    ''' TrackBar values are integers limited to the control's Minimum and Maximum range.
    ''' </summary>
    Friend WithEvents bar_luminosite As System.Windows.Forms.TrackBar
    Friend WithEvents lbl_luminosite_clair As System.Windows.Forms.Label
    Friend WithEvents lbl_luminosite_normal As System.Windows.Forms.Label
    Friend WithEvents lbl_luminosite_fonce As System.Windows.Forms.Label
    Friend WithEvents coch_imprime_paysage As System.Windows.Forms.CheckBox
    Friend WithEvents img_loupe As System.Windows.Forms.PictureBox
    Friend WithEvents mnu_transmettre_bdd As System.Windows.Forms.MenuItem
    Friend WithEvents lst_eleves As System.Windows.Forms.ComboBox
    Friend WithEvents lst_classes As System.Windows.Forms.ComboBox
    Friend WithEvents chk_liste_simplifiee_sans_noms As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' CheckedComboBox and Cl_Bouton come from TrombinoCommun, so their events and behaviour are
    ''' defined there, not in this class.
    ''' </summary>
    Friend WithEvents lst_liste_classe_choix_classes As TrombinoCommun.CheckedComboBox
    Friend WithEvents lst_liste_classe_classes As System.Windows.Forms.ComboBox
    Friend WithEvents lst_liste_individuelle_choix_classes As TrombinoCommun.CheckedComboBox
    Friend WithEvents pnl_photo_classe As System.Windows.Forms.Panel
    Friend WithEvents lbl_titre_photo_classe As System.Windows.Forms.Label
    Friend WithEvents img_photo_classe As System.Windows.Forms.PictureBox
    Friend WithEvents btn_import_photos As TrombinoCommun.Cl_Bouton
    Friend WithEvents opt_liste_individuelle_choix_eleves As System.Windows.Forms.RadioButton
    Friend WithEvents lst_liste_individuelle_choix_eleves As TrombinoCommun.CheckedComboBox
    Friend WithEvents btn_eleve_suivant As TrombinoCommun.Cl_Bouton
    Friend WithEvents btn_eleve_precedent As TrombinoCommun.Cl_Bouton
    Friend WithEvents btn_eleve_premier As TrombinoCommun.Cl_Bouton
    Friend WithEvents btn_eleve_dernier As TrombinoCommun.Cl_Bouton
    Friend WithEvents btn_parcourir_photo As TrombinoCommun.Cl_Bouton
    Friend WithEvents btn_parcourir_repertoire_travail As TrombinoCommun.Cl_Bouton
    Friend WithEvents btn_liste_individuelle_afficher As TrombinoCommun.Cl_Bouton
    Friend WithEvents btn_liste_classe_afficher As TrombinoCommun.Cl_Bouton
    Friend WithEvents btn_liste_complete_afficher As TrombinoCommun.Cl_Bouton
    Friend WithEvents btn_annuler As TrombinoCommun.Cl_Bouton
    Friend WithEvents btn_enregistrer As TrombinoCommun.Cl_Bouton

    Private click_gauche As Boolean ' Vrai si l'utilisateur a cliqué à gauche

    ''' <summary>
    ''' Declared Private, so only this partial class can add components to this container or dispose
    ''' of it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' MainMenu and MenuItem are the older Windows Forms menu classes, and a MainMenu is shown only
    ''' once it is assigned to the form's Menu property.
    ''' </summary>
    Friend WithEvents mnu_principal As System.Windows.Forms.MainMenu
    Friend WithEvents mnu_fichier As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_eleve As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_photos As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_aide As System.Windows.Forms.MenuItem

    ''' <summary>
    ''' Click handlers declared with Handles on these fields stay attached only to the MenuItem
    ''' instance currently stored in each field.
    ''' </summary>
    Friend WithEvents mnu_fichier_ouvrir As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_fichier_importer As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_fichier_quitter As System.Windows.Forms.MenuItem

    Friend WithEvents mnu_eleve_ajouter As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_eleve_supprimer As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_eleve_rechercher As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_photos_exporter As System.Windows.Forms.MenuItem

    Friend WithEvents mnu_aide_aide As System.Windows.Forms.MenuItem
    Friend WithEvents mnu_aide_a_propos_de As System.Windows.Forms.MenuItem

    Friend WithEvents pnl_menu_boutons As System.Windows.Forms.Panel
    Friend WithEvents img_eleves As System.Windows.Forms.PictureBox
    Friend WithEvents img_photos As System.Windows.Forms.PictureBox

End Class
