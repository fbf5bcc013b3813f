''' <summary>
''' La base des élèves et les fichiers importés, lus et écrits par les fonctions du programme au
''' travers du fournisseur Jet.
''' </summary>
Public Class JetTests

    Private Shared Function Eleve(ByVal nom As String, ByVal prenom As String, ByVal numero As String, ByVal classe As String) As Cl_Eleve
        Dim un_eleve As New Cl_Eleve
        un_eleve.nom = nom
        un_eleve.prenom = prenom
        un_eleve.numero = numero
        un_eleve.classe = classe
        un_eleve.sexe_garcon = True
        Return un_eleve
    End Function

    <Fact>
    Public Sub Une_base_copiee_du_modele_s_ecrit_et_se_relit()
        Programme.NouvelleBase("jet_base")
        Eleve("Durand", "Léa", "2", "6A").Inserer()
        Eleve("dupont", "Marc", "1", "6A").Inserer()
        Eleve("Martin", "Éric", "3", "6B").Inserer()
        Assert.True(Cl_Fonctions.ExecuterSQL(TrombinoCommun.Cl_Commun.base_eleve, "UPDATE eleves SET lieu_naissance = NULL WHERE numero = '1';"))

        Dim eleves As New Cl_Eleves
        eleves.ChargerElevesClasse("6a", TrombinoCommun.Cl_Commun.base_eleve, Cl_Eleve.champ.nom, Cl_Eleve.champ.prenom, Cl_Eleve.champ.aucun, Cl_Eleve.champ.aucun)
        Assert.Equal({"dupont", "Durand"}, eleves.Select(Function(e) e.nom).ToArray())
        Assert.True(eleves(0).sexe_garcon)

        ' Un lecteur reste ouvert pendant que la connexion écrit.
        Dim lecteur = Cl_Fonctions.ExecuterSQLRetour(TrombinoCommun.Cl_Commun.base_eleve, "SELECT * FROM eleves ORDER BY numero;")
        Assert.True(lecteur.Read())
        Assert.True(Cl_Fonctions.ExecuterSQL(TrombinoCommun.Cl_Commun.base_eleve, "DELETE FROM eleves WHERE numero = '3';"))
        Assert.Equal(DBNull.Value, lecteur("lieu_naissance"))
        Assert.IsType(Of Boolean)(lecteur("sexe_garcon"))
        Assert.ThrowsAny(Of Exception)(Function() lecteur("colonne_absente"))
        lecteur.Close()
    End Sub

    <Fact>
    Public Sub Les_formes_du_SQL_Access_donnent_leurs_resultats()
        Programme.NouvelleBase("jet_sql")
        Eleve("Personnel", "01", "P1", "Personnels").Inserer()
        Eleve("Personnel", "07", "P2", "Personnels").Inserer()
        Eleve("Personnel", "Anne", "P3", "Personnels").Inserer()
        ' MAX(CInt(prenom)) ... IsNumeric(prenom) = True
        Assert.Equal("08", Cl_Eleves.get_prochain_numero_eleve_generique("personnels", "Personnel"))

        Dim lecteur = Cl_Fonctions.ExecuterSQLRetour(TrombinoCommun.Cl_Commun.base_eleve,
            "SELECT nom & "" "" & particule & prenom AS complet, left(classe, 3) AS debut, len(cstr(numero)) AS longueur FROM eleves WHERE numero = ""P3"" AND IsNumeric(nom) = False;")
        Assert.True(lecteur.Read())
        Assert.Equal("Personnel Anne", lecteur("complet"))
        Assert.Equal("Per", lecteur("debut"))
        Assert.Equal(2, CInt(lecteur("longueur")))
        lecteur.Close()

        ' Une colonne absente se découvre par l'erreur de la requête, ce que fait le programme.
        Dim vues = Programme.Repondre(Sub() Assert.False(Cl_Fonctions.ExecuterSQL(TrombinoCommun.Cl_Commun.base_eleve, "UPDATE eleves SET colonne_absente = 1;")))
        Assert.Single(vues)
    End Sub

    <Fact>
    Public Sub Le_numero_genere_suit_le_plus_grand_numero()
        Programme.NouvelleBase("jet_numero")
        Assert.Equal("1", Cl_Fonctions.generer_numero_eleve())
        Eleve("A", "a", "A0099B", "6A").Inserer()
        Eleve("B", "b", "9", "6A").Inserer()
        Assert.Equal("A0100B", Cl_Fonctions.generer_numero_eleve())
    End Sub

    <Fact>
    Public Sub Un_classeur_Excel_se_lit_feuille_par_feuille()
        Programme.Preparer()
        Dim classeur As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", "eleves.xls")
        Assert.Equal("Feuil1$A1:AA", Cl_Fonctions.extraire_nom_feuille_excel(classeur))
        Assert.Equal(2, Cl_Fonctions.extraire_noms_feuilles_excel(classeur).Count)

        Dim connexion = Cl_Fonctions.ouvrir_connexion_excel(classeur)
        Dim lecteur = Cl_Fonctions.ExecuterSQLRetour(connexion, "SELECT * FROM [Feuil1$A1:AA]")
        Dim lignes As Integer = 0
        While lecteur.Read()
            lignes += 1
        End While
        Assert.Equal(5, lignes)
        connexion.Close()
    End Sub

    <Fact>
    Public Sub Une_table_dBase_se_lit_sans_ses_lignes_effacees()
        Programme.Preparer()
        Dim connexion = Cl_Fonctions.ouvrir_connexion_dbase(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data"))
        Dim lecteur = Cl_Fonctions.ExecuterSQLRetour(connexion, "SELECT * FROM [eleves]")
        Dim noms As New List(Of String)
        While lecteur.Read()
            noms.Add(lecteur("NOM").ToString())
        End While
        Assert.Equal(4, noms.Count)
        connexion.Close()
    End Sub

End Class
