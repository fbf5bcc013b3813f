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
