Imports System.Reflection

''' <summary>
''' Jobs J3, J4, J5 and J27: the import wizard (Form_importer) driven as the user drives it, and
''' the main window's Fichier menu items that start it.
''' </summary>
Public Class ImportTests

    Private Shared ReadOnly donnees As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../data"))
    Private Const prive As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance

    ''' <summary>
    ''' Answers the wizard the way the user does: the establishment name on screen 1, one field
    ''' per column (Nothing = not used) on screen 2, the given boxes on the success screen, then
    ''' Terminer. A second visit of screen 2 means a check refused the mapping: Annuler. Any other
    ''' window (a message) is closed.
    ''' </summary>
    Private Shared Function Reponses(ByVal champs As String(), Optional ByVal ignorer As Boolean = True, Optional ByVal tous_onglets As Boolean = False, Optional ByVal coches As String() = Nothing) As Action(Of Form)
        Dim visites As Integer = 0
        Return Sub(fenetre)
                   If Not TypeOf fenetre Is Form_importer Then
                       fenetre.Close()
                   ElseIf Controle(fenetre, "pnl_ecran1").Visible Then
                       Controle(fenetre, "txt_nom_etablissement").Text = "Collège Jules Ferry"
                       Controle(fenetre, "txt_ville").Text = "Lyon"
                       Cliquer(fenetre, "btn_suivant1")
                   ElseIf Controle(fenetre, "pnl_ecran2").Visible Then
                       visites += 1
                       If visites > 1 Then Cliquer(fenetre, "btn_annuler2") : Return
                       CType(Controle(fenetre, "coch_ignore_premiere_ligne"), CheckBox).Checked = ignorer
                       CType(Controle(fenetre, "coch_import_tous_onglets"), CheckBox).Checked = tous_onglets
                       Dim listes = fenetre.Controls.Find("liste_deroulante_champ", True)
                       For i As Integer = 0 To Math.Min(champs.Length, listes.Length) - 1
                           If champs(i) IsNot Nothing Then CType(listes(i), ComboBox).SelectedValue = champs(i)
                       Next
                       Cliquer(fenetre, "btn_suivant2")
                   ElseIf Controle(fenetre, "pnl_ecran3_ok").Visible Then
                       For Each coche As String In If(coches, {})
                           CType(Controle(fenetre, coche), CheckBox).Checked = True
                       Next
                       Cliquer(fenetre, "btn_terminer3_ok")
                   ElseIf Controle(fenetre, "pnl_ecran3_erreur").Visible Then
                       Cliquer(fenetre, "btn_terminer3_erreur")
                   End If
               End Sub
    End Function

    Private Shared Function Controle(ByVal fenetre As Control, ByVal nom As String) As Control
        Return fenetre.Controls.Find(nom, True)(0)
    End Function

    ''' <summary>The wizard's buttons are Cl_Bouton: their click handler is called as a click does.</summary>
    Private Shared Sub Cliquer(ByVal fenetre As Form, ByVal bouton As String)
        fenetre.GetType().GetMethod(bouton & "_Click", prive).Invoke(fenetre, {Nothing, EventArgs.Empty})
    End Sub

    ''' <summary>Runs the wizard on a file of the test data; rend the form once it has closed.</summary>
    Private Shared Function Importer(ByVal fichier As String, ByVal reponse As Action(Of Form), Optional ByRef vues As List(Of String) = Nothing) As Form_importer
        Programme.Preparer()
        Dim chemin As String = If(fichier = "", "", Path.Combine(donnees, fichier))
        Dim dossier As String = Path.Combine(Programme.dossier_tests, "Collège Jules Ferry")
        If Directory.Exists(dossier) Then Directory.Delete(dossier, True)
        Dim assistant_ferme As Form_importer = Nothing
        vues = Programme.Repondre(Sub() assistant_ferme = New Form_importer(chemin), reponse)
        Return assistant_ferme
    End Function

    ''' <summary>The rows of a query on a base, each as its values joined by "|".</summary>
    Private Shared Function Lignes(ByVal base As String, ByVal sql As String) As List(Of String)
        Dim connexion = Cl_Fonctions.ouvrir_connexion_access(base)
        Dim lecteur = Cl_Fonctions.ExecuterSQLRetour(connexion, sql)
        Dim resultat As New List(Of String)
        While lecteur.Read
            resultat.Add(String.Join("|", Enumerable.Range(0, lecteur.FieldCount).Select(Function(i) lecteur.Item(i).ToString)))
        End While
        connexion.Close()
        Return resultat
    End Function

    Private Shared ReadOnly colonnes As String() = {"numero", "nom", "prenom", "classe", "date_naissance", "sexe_garcon", "redouble"}
    Private Const eleves As String = "SELECT numero, nom, prenom, classe FROM eleves ORDER BY num_auto"
    Private Shared ReadOnly quatre As String() = {"1001|Martin|Élodie|6A", "1002|Dupont|Lucas|6A", "1003|Lefèvre|Chloé|6B", "1004|N'Diaye|Noé|6B"}

    <Fact>
    Public Sub Un_fichier_csv_donne_une_nouvelle_base_avec_son_etablissement()
        Dim assistant = Importer("eleves.csv", Reponses(colonnes))
        Assert.True(assistant.est_importation_ok())
        Dim base As String = assistant.get_nom_nouvelle_base()
        Assert.Equal(Path.Combine(Programme.dossier_tests, "Collège Jules Ferry", "Collège Jules Ferry.mdb"), Path.GetFullPath(base.Replace("\", "/")))
        Assert.True(Directory.Exists(Path.Combine(Programme.dossier_tests, "Collège Jules Ferry", "photos")))
        Assert.Equal(quatre, Lignes(base, eleves))
        Assert.Equal({"15/03/2013|False|False", "07/02/2013|True|True"}, Lignes(base, "SELECT date_naissance, sexe_garcon, redouble FROM eleves WHERE classe = '6A' ORDER BY num_auto"))
        Assert.Single(Lignes(base, "SELECT libelle FROM infos_etablissement WHERE libelle = 'Collège Jules Ferry' AND ville = 'Lyon'"))
        Assert.Single(Lignes(base, "SELECT numero_version FROM versions"))
    End Sub

    <Fact>
    Public Sub Un_fichier_txt_numerote_les_eleves_sans_numero_et_les_doublons()
        Dim base As String = Importer("eleves.txt", Reponses(colonnes)).get_nom_nouvelle_base()
        Assert.Equal({"1001|Martin|Élodie|6A", "1005|Dupont|Lucas|6A", "1006|Lefèvre|Chloé|6B", "1004|N'Diaye|Noé|6B"}, Lignes(base, eleves))
    End Sub

    <Fact>
    Public Sub Un_fichier_xls_donne_sa_premiere_feuille_et_les_classes_choisies()
        Dim assistant = Importer("eleves.xls", Reponses(colonnes, coches:={"coch_creer_classe_personnnel", "coch_creer_classe_enseignants", "coch_creer_classe_fratries"}))
        Assert.True(assistant.est_importation_ok())
        Dim base As String = assistant.get_nom_nouvelle_base()
        Assert.Equal(quatre, Lignes(base, eleves).Take(4))
        Assert.Equal({"1005|Personnel|01|Personnels", "1006|Enseignant|01|Enseignants", "1007|Fratrie|01|Fratries"}, Lignes(base, eleves).Skip(4))
    End Sub

    <Fact>
    Public Sub Un_fichier_xlsx_donne_une_nouvelle_base()
        Assert.Equal(quatre, Lignes(Importer("eleves.xlsx", Reponses(colonnes)).get_nom_nouvelle_base(), eleves))
    End Sub

    <Fact>
    Public Sub Un_fichier_dbf_donne_tous_ses_eleves()
        ' No title line in a dBase table: its columns are nom, prénom, classe, date, sexe, numéro.
        Dim champs As String() = {"nom", "prenom", "classe", Nothing, "sexe_garcon", "numero"}
        Assert.Equal(quatre, Lignes(Importer("eleves.dbf", Reponses(champs, ignorer:=False)).get_nom_nouvelle_base(), eleves))
    End Sub

    <Fact>
    Public Sub Un_fichier_ods_donne_une_nouvelle_base()
        Assert.Equal(quatre, Lignes(Importer("eleves.ods", Reponses(colonnes)).get_nom_nouvelle_base(), eleves))
    End Sub

End Class
