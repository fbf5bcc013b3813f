Public Class LibrairieTests

    <Fact>
    Public Sub Un_format_sans_crochet_fermant_est_refuse_avec_son_message()
        Programme.Preparer()
        Dim resultat As String = Nothing
        Dim vues = Programme.Repondre(Sub() resultat = TrombinoCommun.Cl_Commun.langue.traduire_champs("[nom"))
        Assert.Equal("", resultat)
        Assert.Contains(TrombinoCommun.Cl_Commun.langue.get_texte("erreurTraitementFormat"), vues.Single())
    End Sub

    <Fact>
    Public Sub Un_format_d_une_autre_langue_prend_les_noms_francais_des_champs()
        Programme.Preparer()
        Dim titre As String = TrombinoCommun.Cl_Commun.infos_application.titre_application
        Dim fichier As String = Path.Combine(Application.StartupPath, "essai.lng")
        File.WriteAllLines(fichier, {"nomCode=name", "nomCodeFr=nom", "particuleCode=particle", "particuleCodeFr=particule",
                                     "estFrereSoeurCode=sibling", "estFrereSoeurCodeFr=est_frere_soeur", "numeroINECode=ine", "numeroINECodeFr=numero_ine"})
        Try
            Assert.Equal("[nom]-[particule][est_frere_soeur][numero_ine]", New Cl_Langue("essai", titre).traduire_champs("[name]-[particle][sibling][ine]"))
        Finally
            File.Delete(fichier)
            TrombinoCommun.Cl_Commun.langue = New Cl_Langue("francais", titre)
        End Try
        ' En français, les champs gardent leur nom.
        Assert.Equal("[particule][est_frere_soeur][numero_ine]", TrombinoCommun.Cl_Commun.langue.traduire_champs("[particule][est_frere_soeur][numero_ine]"))
    End Sub

    <Fact>
    Public Sub L_index_d_une_photo_se_lit_dans_son_nom()
        Programme.Preparer()
        Assert.Equal(3, Cl_Fonctions.get_index_photo("0012-3_normal.jpg"))
        Dim index As Integer
        Dim vues = Programme.Repondre(Sub() index = Cl_Fonctions.get_index_photo("0012.jpg"))
        Assert.Equal(-1, index)
        Assert.Single(vues)
    End Sub

    <Fact>
    Public Sub Une_date_importee_perd_son_heure_nulle()
        Assert.Equal("12/03/2010 ", Cl_Fonctions.reformate_date("12/03/2010 00:00:00"))
        Assert.Equal("12/03/2010 10:30:00", Cl_Fonctions.reformate_date("12/03/2010 10:30:00"))
    End Sub

End Class
