Option Strict Off
Option Explicit On 

Imports OleDb

Imports TrombinoCommun

''' <summary>Classe correspondant à la fenêtre de modification de classe d'un élève, présentant un formulaire permettant de modifier la classe d'un élève désigné par son numéro automatique.</summary>
Public Class Form_modifier_classe

    ' ##########################################################################################
    ' ##########################################################################################
    ' ###################################   ATTRIBUTS   ########################################
    ' ##########################################################################################
    ' ##########################################################################################
    Private num_eleve_modif As Integer
    Private frm_principale As Form_principale

    ' ##########################################################################################
    ' ##########################################################################################
    ' ###################################   METHODES   #########################################
    ' ##########################################################################################
    ' ##########################################################################################

    ''' <summary>Constructeur</summary>
    Public Sub New(ByVal num_eleve_param As Integer, ByRef frm_principale_param As Form_principale)
        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        num_eleve_modif = num_eleve_param
        ' The main window is kept so that its lists and displayed student can be refreshed after
        ' the update.
        frm_principale = frm_principale_param
    End Sub


    ''' <summary>Action effectuée à l'initialisation de la fenêtre : on charge le formulaire grâce à la procédure charger_formulaire()</summary>
    Private Sub Form_modifier_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        charger_formulaire()
    End Sub

    ''' <summary>Action effectuée au clic sur le bouton btn_annuler : fermeture de la fenêtre (pas d'enregistrement effectué) grâce à la procédure annuler()</summary>
    Private Sub btn_annuler_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_annuler.evenement_click
        annuler()
    End Sub

    ''' <summary>Action effectuée au clic sur le bouton btn_modifier : mise à jour de la classe de l'élève correspondant dans la base de données grâce à la procédure modifier_classe_eleve()</summary>
    Private Sub btn_modifier_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_modifier.evenement_click
        modifier_classe_eleve()
    End Sub

    ''' <summary>Charge le formulaire </summary>
    Private Sub charger_formulaire()
        Try
            ' Initialisation des boutons
            btn_annuler.initialiser()
            btn_modifier.initialiser()

            ' Libellés des composants de la fenêtre
            charger_libelles()

            ' On remplit la liste des classes
            remplir_liste_classes()

            ' Remplissage des champs en fonction de l'élève que l'on souhaite modifier
            charger_eleve()

        Catch ex As Exception
            Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurChargementFenetre"), ex.Message, "charger_formulaire", Me.Name, True)
        End Try
    End Sub

    ''' <summary>Procédure qui ferme la fenêtre</summary>
    Private Sub annuler()
        Try
            Me.Close()
        Catch ex As Exception
            Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurFermetureFenetre"), ex.Message, "annuler", Me.Name, True)
        End Try
    End Sub

    ''' <summary>Procédure permettant de modifier la classe de l'élève correspondant dans la base de données</summary>
    Private Sub modifier_classe_eleve()
        Try
            ' Si aucune classe saisie
            If lst_classes.Text = "" Then
                Cl_Fonctions.affiche_information(Cl_Commun.langue.get_texte("saisirClasse"), "modifier_classe_eleve", Me.Name)

            ElseIf lst_classes.Text = Cl_Eleve.pas_de_classe Then
                Cl_Fonctions.affiche_information(Cl_Commun.langue.get_texte("saisirClasse"), "modifier_classe_eleve", Me.Name)
            Else
                ' Mise à jour de la classe de l'élève
                Dim sSQL As String = "UPDATE eleves SET classe = '" + lst_classes.Text.Replace("'", "''") + "' WHERE num_auto = " + CStr(num_eleve_modif) + ";"
                ' Single quotes in the typed class are doubled to keep the SQL literal intact.
                ' num_eleve_modif is an Integer, so CStr yields only digits. The typed text may be
                ' a class not yet in the list, which creates that class for this student.
                Cl_Fonctions.ExecuterSQL(Cl_Commun.base_eleve, sSQL)

                ' Mise à jour de la fenêtre principale
                frm_principale.memoriser_donnees_eleves()
                frm_principale.remplir_liste_classes()
                ' The class text is set only after the class list is refilled, and the student is
                ' selected after the class, so the main window shows the moved student in the new
                ' class.
                frm_principale.lst_classes.Text = lst_classes.Text
                frm_principale.lst_eleves.SelectedValue = num_eleve_modif
                frm_principale.charger_donnees_eleves_memorisees(False)
                ' Saving in the main window is enabled again after the change.
                frm_principale.mnu_eleve_enregistrer.Enabled = True
                ' The dialog closes only on success. Validation messages and errors leave it open
                ' for another try.
                Me.Close()
            End If

        Catch ex As Exception
            Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurAffecterClasse"), ex.Message, "modifier_classe_eleve", Me.Name, True)
        End Try
    End Sub

    ''' <summary>Procédure permettant de remplir la liste des classes (combobox)</summary>
    Private Sub remplir_liste_classes()
        Try
            ' Dans le cas où aucune BDD n'est ouverte
            If Cl_Commun.base_eleve Is Nothing Then
                Cl_Fonctions.affiche_information(Cl_Commun.langue.get_texte("aucuneBDDOuverte"), "remplir_liste_classes", Me.Name)
            Else
                Dim sql_classes, sClasse As String
                Dim lecteur_classes As OleDbDataReader
                Dim dt_classes As New DataTable

                ' On vide la liste
                lst_classes.DataSource = Nothing
                lst_classes.Text = ""

                ' On créé une colonne "nom" qui contiendra le nom de classes :
                dt_classes.Columns.Add(New DataColumn("Nom", GetType(String)))

                ' Construction de la requête SQL
                sql_classes = "SELECT DISTINCT classe FROM eleves WHERE classe IS NOT NULL " + _
                                "UNION SELECT DISTINCT """" FROM eleves WHERE classe IS NULL ORDER BY classe;"

                ' Lecture des données transférées de la base de données
                lecteur_classes = Cl_Fonctions.ExecuterSQLRetour(Cl_Commun.base_eleve, sql_classes, False)

                While lecteur_classes.Read()
                    dt_classes.Rows.Add(dt_classes.NewRow())

                    ' A NULL class and an empty-string class both appear as
                    ' Cl_Eleve.pas_de_classe. The UNION branch of the query returns "" for
                    ' students with a NULL class, so the empty-string case is what makes that
                    ' entry appear.
                    If Not lecteur_classes.Item("classe").Equals(System.DBNull.Value) Then
                        If lecteur_classes.Item("classe").ToString <> "" Then
                            sClasse = lecteur_classes.Item("classe").ToString
                        Else
                            sClasse = Cl_Eleve.pas_de_classe
                        End If
                    Else
                        sClasse = Cl_Eleve.pas_de_classe
                    End If

                    ' NewRow() is added first and filled here through the last index, so each
                    ' reader row becomes exactly one list row.
                    dt_classes.Rows(dt_classes.Rows.Count - 1).Item(0) = sClasse
                End While

                ' Fermeture du lecteur
                lecteur_classes.Close()

                ' Affectation de la source de liste et des valeurs à afficher et à mettre
                ' dans les objets
                lst_classes.DisplayMember = "Nom"
                lst_classes.ValueMember = "Nom"
                ' DataSource is assigned after DisplayMember and ValueMember, so the list binds
                ' directly to the "Nom" column. Both members use "Nom", so SelectedValue is the
                ' class name itself.
                lst_classes.DataSource = dt_classes
            End If
        Catch ex As Exception
            Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurExtractClasses"), ex.Message, "remplir_liste_classes", Me.Name, True)
        End Try
    End Sub

    ''' <summary>Procédure qui permet de charger l'élève que l'on souhaite modifier, et ses données associées dans la base de données</summary>
    Private Sub charger_eleve()
        Try
            Dim lecteur_eleve As OleDbDataReader
            Dim sql_selection_eleve As String

            ' On sélectionne l'élève à modifier
            sql_selection_eleve = "SELECT classe FROM eleves WHERE num_auto = " + CStr(num_eleve_modif) + ";"
            lecteur_eleve = Cl_Fonctions.ExecuterSQLRetour(Cl_Commun.base_eleve, sql_selection_eleve, False)

            ' When no student has this num_auto, an error is shown, lbl_ancienne_classe2 stays
            ' empty, and the reader is still closed below.
            If lecteur_eleve.Read Then
                Dim sClasse As String

                ' Si la classe n'est pas vide
                If Not lecteur_eleve.Item("classe").Equals(System.DBNull.Value) Then
                    If lecteur_eleve.Item("classe").ToString <> "" Then
                        sClasse = lecteur_eleve.Item("classe").ToString
                    Else
                        sClasse = Cl_Eleve.pas_de_classe
                    End If
                Else
                    sClasse = Cl_Eleve.pas_de_classe
                End If

                lbl_ancienne_classe2.Text = sClasse
                ' This works only because charger_formulaire fills the list before calling
                ' charger_eleve. The value is matched against "Nom", and students with no class
                ' select the pas_de_classe entry.
                lst_classes.SelectedValue = sClasse
            Else
                Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("eleveIntrouvable"), "", "charger_eleve", Me.Name, True)
            End If

            lecteur_eleve.Close()

        Catch ex As Exception
            Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("lectureEleveImpossible"), ex.Message, "charger_eleve", Me.Name, True)
        End Try
    End Sub

    ''' <summary>Procédure permettant de charger les libellés de l'application dans la langue choisie par l'utilisateur.</summary>
    Private Sub charger_libelles()
        Me.lbl_titre.Text = TrombinoCommun.Cl_Commun.langue.get_texte("titreModifierClasse")
        Me.lbl_ancienne_classe.Text = TrombinoCommun.Cl_Commun.langue.get_texte("ancienneClasse")
        Me.lbl_nouvelle_classe.Text = TrombinoCommun.Cl_Commun.langue.get_texte("nouvelleClasse")
        Me.Text = TrombinoCommun.Cl_Commun.langue.get_texte("titreModifierClasse")

        Me.btn_annuler.Texte = TrombinoCommun.Cl_Commun.langue.get_texte("annuler")
        Me.btn_modifier.Texte = TrombinoCommun.Cl_Commun.langue.get_texte("btnModifier")
    End Sub

    ''' <summary>Empêche l'action d'appui sur une lettre pour remplir la zone de texte de permuter vers le premier élément commençant par cette lettre</summary>
    Private Sub lst_classes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles lst_classes.KeyPress
        ' The list is closed on every key press while the auto-completion from the designer stays
        ' active.
        Me.lst_classes.DroppedDown = False
    End Sub


End Class
