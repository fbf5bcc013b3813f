' Les tests partagent l'état du programme (base en cours, langue) et ses fenêtres : un à la fois, et
' tous sur un même fil (xunit.runner.json), comme le programme n'a qu'un fil de fenêtres.
<Assembly: CollectionBehavior(CollectionBehavior.CollectionPerAssembly)>

''' <summary>
''' Met en place ce que le programme trouve au démarrage : les fichiers posés à côté de l'exe, les
''' informations de l'application, la langue et un dossier de travail propre aux tests. Répond aux
''' fenêtres modales qu'ouvre une action.
''' </summary>
Public Module Programme

    Private pret As Boolean = False
    Public ReadOnly dossier_tests As String = Path.Combine(Path.GetTempPath(), "trombino-tests-" & Process.GetCurrentProcess().Id)

    Public Sub Preparer()
        If pret Then Return
        ' Le programme lit francais.lng, modele.mdb, Tpictures.dll et images\ dans Application.StartupPath,
        ' qui est ici le dossier de l'hôte de test.
        Dim source As String = AppDomain.CurrentDomain.BaseDirectory
        Directory.CreateDirectory(Path.Combine(Application.StartupPath, "images"))
        For Each fichier As String In {"francais.lng", "modele.mdb", "Tpictures.dll"}.Select(Function(nom) Path.Combine(source, nom)).Concat(Directory.GetFiles(Path.Combine(source, "images")))
            Dim copie As String = Application.StartupPath & fichier.Substring(source.TrimEnd("/"c).Length)
            If Not File.Exists(copie) OrElse File.GetLastWriteTimeUtc(copie) < File.GetLastWriteTimeUtc(fichier) Then File.Copy(fichier, copie, True)
        Next
        Directory.CreateDirectory(dossier_tests)
        ' Les boîtes de fichiers de Mono s'ouvrent sur le Bureau et refusent tout fichier s'il n'existe pas.
        Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.Desktop))
        TrombinoCommun.Cl_Commun.infos_application = New TrombinoScolaire.Cl_Commun
        TrombinoScolaire.Cl_Commun.chemin_fichier_configuration = Path.Combine(dossier_tests, "trombinoscolaire.ini")
        TrombinoCommun.Cl_Commun.langue = New Cl_Langue("francais", TrombinoCommun.Cl_Commun.infos_application.titre_application)
        TrombinoCommun.Cl_Commun.repertoire_travail = dossier_tests & "/"
        pret = True
    End Sub

    ''' <summary>
    ''' Une base neuve copiée de modele.mdb dans dossier_tests\nom\nom.mdb, avec son dossier photos,
    ''' ouverte comme base en cours. Rend le chemin de la base.
    ''' </summary>
    Public Function NouvelleBase(ByVal nom As String) As String
        Preparer()
        Dim dossier As String = Path.Combine(dossier_tests, nom)
        If Directory.Exists(dossier) Then Directory.Delete(dossier, True)
        Directory.CreateDirectory(Path.Combine(dossier, "photos"))
        Dim chemin As String = Path.Combine(dossier, nom & ".mdb")
        File.Copy(Path.Combine(Application.StartupPath, "modele.mdb"), chemin)
        Cl_InfosApplication.repertoire_en_cours = dossier
        TrombinoCommun.Cl_Commun.base_eleve = Cl_Fonctions.ouvrir_connexion_access(chemin)
        Return chemin
    End Function

    ''' <summary>
    ''' Lance action ; chaque fenêtre modale qu'elle ouvre est passée à reponse, qui la ferme ou
    ''' clique pour l'utilisateur. Rend le texte (titre et libellés) de chacune de ces fenêtres.
    ''' </summary>
    Public Function Repondre(ByVal action As Action, Optional ByVal reponse As Action(Of Form) = Nothing) As List(Of String)
        Dim vues As New List(Of String)
        Dim deja As New HashSet(Of Form)
        Dim minuterie As New Timer With {.Interval = 50}
        AddHandler minuterie.Tick,
            Sub()
                For Each fenetre As Form In Application.OpenForms.Cast(Of Form).ToList()
                    If fenetre.Modal AndAlso fenetre.Visible AndAlso deja.Add(fenetre) Then
                        vues.Add(textes(fenetre))
                        If reponse Is Nothing Then fenetre.Close() Else reponse(fenetre)
                        deja.Remove(fenetre)
                    End If
                Next
            End Sub
        minuterie.Start()
        Try
            action()
        Finally
            minuterie.Stop()
            minuterie.Dispose()
        End Try
        Return vues
    End Function

    ''' <summary>
    ''' Laisse la fenêtre traiter ses messages jusqu'à ce que condition soit vraie (20 s au plus).
    ''' </summary>
    Public Sub Attendre(ByVal condition As Func(Of Boolean))
        Dim fin As Date = Date.Now.AddSeconds(20)
        While Not condition() AndAlso Date.Now < fin
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    Private fenetre As TrombinoScolaire.Form_principale

    ''' <summary>
    ''' La fenêtre principale, montrée comme au démarrage (son Load), travaillant dans dossier_tests ;
    ''' une neuve si neuve ou si la précédente a été défaite.
    ''' </summary>
    Public Function Principale(Optional ByVal neuve As Boolean = False) As TrombinoScolaire.Form_principale
        Preparer()
        If neuve Then Defaire()
        If fenetre Is Nothing Then
            fenetre = New TrombinoScolaire.Form_principale
            Repondre(Sub() fenetre.Show())
        End If
        TrombinoCommun.Cl_Commun.repertoire_travail = dossier_tests & "/"
        Return fenetre
    End Function

    ''' <summary>Ferme la base de la fenêtre principale et la défait (sans passer par quitter, qui termine le processus).</summary>
    Public Sub Defaire()
        If fenetre Is Nothing Then Return
        fenetre.fermer_connexion_base_eleves()
        fenetre.Dispose()
        fenetre = Nothing
    End Sub

    ''' <summary>Un contrôle d'une fenêtre, cherché parmi tous ses enfants.</summary>
    Public Function Controle(ByVal fenetre As Control, ByVal nom As String) As Control
        Return fenetre.Controls.Find(nom, True)(0)
    End Function

    ''' <summary>Un membre (Friend) d'un objet du programme : un contrôle, un menu, une boîte de dialogue.</summary>
    Public Function Membre(Of T)(ByVal objet As Object, ByVal nom As String) As T
        Return CType(objet.GetType().GetProperty(nom, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic).GetValue(objet), T)
    End Function

    ''' <summary>Une méthode, même privée, d'un objet du programme, comme ses gestionnaires l'appellent.</summary>
    Public Function Appeler(ByVal objet As Object, ByVal nom As String, ParamArray arguments() As Object) As Object
        Return objet.GetType().GetMethod(nom, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic).Invoke(objet, arguments)
    End Function

    Private Function textes(ByVal controle As Control) As String
        Dim texte As String = controle.Text
        ' Le message d'un MsgBox de Mono est dessiné, non porté par un contrôle.
        Dim message = controle.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        If message IsNot Nothing Then texte &= " " & CStr(message.GetValue(controle))
        For Each enfant As Control In controle.Controls
            texte &= " " & textes(enfant)
        Next
        Return texte
    End Function

End Module
