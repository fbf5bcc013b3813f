Public Class LangueTests

    <Fact>
    Public Sub Un_message_d_erreur_est_montre_dans_une_fenetre()
        Programme.Preparer()
        Dim vues = Programme.Repondre(Sub() Cl_Fonctions.affiche_information("Bonjour", "test", "test"))
        Assert.Single(vues)
        Assert.Contains("Bonjour", vues(0))
    End Sub

End Class
