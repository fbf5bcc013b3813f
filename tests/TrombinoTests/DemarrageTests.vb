''' <summary>
''' Writes a two-line configuration file, shows the main window's default instance, and checks three
''' things: that no message appears, that the font size and the working folder come from the file,
''' and that the title, the name label and the pupils image are filled.
''' </summary>
Public Class DemarrageTests

    <Fact>
    Public Sub Le_programme_ouvre_sa_fenetre_principale_avec_ses_reglages_et_ses_libelles()
        Programme.Preparer()
        File.WriteAllText(TrombinoScolaire.Cl_Commun.chemin_fichier_configuration, "REPERTOIRE_TRAVAIL=" & Programme.dossier_tests & vbCrLf & "TAILLE_CARACTERES=12" & vbCrLf)
        Dim fenetre = TrombinoScolaire.My.MyProject.Forms.Form_principale
        Dim vues = Programme.Repondre(Sub() fenetre.Show())
        Try
            Assert.Empty(vues)
            Assert.StartsWith("Trombino Scolaire", fenetre.Text)
            Assert.Equal(12, TrombinoScolaire.Cl_Commun.taille_polices_listes)
            ' The folder, written without a separator, is read back with a backslash appended.
            Assert.Equal(Programme.dossier_tests & "\", TrombinoCommun.Cl_Commun.repertoire_travail)
            Assert.Equal(TrombinoCommun.Cl_Commun.langue.get_texte("nomLibelle"), fenetre.lbl_nom.Text)
            Assert.NotEqual("", fenetre.lbl_nom.Text)
            Assert.NotNull(fenetre.img_eleves.Image)
        Finally
            fenetre.Dispose()
        End Try
    End Sub

End Class
