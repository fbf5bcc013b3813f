' Imports a "trombino photo" folder into the working directory, and sets up screen text and the
' font list of the main form. The import requires exactly one .mdb in the source folder and reads
' the establishment name from its infos_etablissement table. That name, stripped of special
' characters, names the destination folder. If the folder exists, the user picks add, empty or
' rename before anything is copied. The database is then copied, the photos are copied (renamed in
' one case), and ouvrir_base_eleve opens the copy. charger_libelles sets every caption from
' Cl_Commun.langue, remplir_liste_polices binds installed font families to lst_polices, and the
' loupe click only calls zoomer_image.
Imports System.Drawing.Printing
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports OleDb
Imports System.Drawing.Text
Imports TrombinoCommun

Partial Public Class Form_principale
    Inherits TrombinoCommun.Form_principale

#Region "Chargement & initialisation"

    ''' <summary>
    ''' Imports the database and photos found in nom_repertoire_source into a folder of
    ''' Cl_Commun.repertoire_travail, then opens the copied database. Errors thrown by file or
    ''' database calls are caught at the end, which closes the connection and shows
    ''' erreurImportFichierTP with the exception message. Checks that fail earlier (no single .mdb,
    ''' empty establishment name, rejected new folder name) end the import without copying anything.
    ''' </summary>
    Private Sub importer_depuis_trombino_photo_ok(ByVal nom_repertoire_source As String)
        ' Created up front so both the normal path and the Catch block can call Close, even when
        ' the failure happens before the Access connection is opened.
        Dim connexion As New OleDbConnection
        Try
            Dim di As DirectoryInfo
            Dim di_photos As DirectoryInfo
            Dim di_fichiers As DirectoryInfo
            Dim fi_photos() As FileInfo
            Dim fi_fichiers() As FileInfo
            Dim fi_fichier As FileInfo
            Dim nom_complet_base As String
            Dim nom_court_base As String
            Dim nom_photo_destination As String
            Dim reader As OleDbDataReader
            Dim requete As String
            Dim nom_etablissement As String = ""
            Dim repertoire_destination As String
            Dim repertoire_photos_destination As String
            ' Becomes True only on a path that has prepared the destination folders; all copying
            ' further down depends on it.
            Dim copie_autorisee As Boolean = False

            'Recherche du nom de la base de données dans le répertoire du trombino photos :
            di = New DirectoryInfo(nom_repertoire_source)
            ' With a three-letter extension pattern, .NET GetFiles also matches longer extensions
            ' that begin with .mdb, and those count toward the total checked below.
            fi_fichiers = di.GetFiles("*.mdb")
            ' Zero or several candidate databases make the source ambiguous.
            If fi_fichiers.Length = 1 Then 'une seule base de données doit être présente, on s'assure donc qu'il n'y a bien que celle là
                nom_complet_base = fi_fichiers(0).FullName
                nom_court_base = fi_fichiers(0).Name
            Else
                ' Returns with no message and nothing opened yet.
                Exit Sub
            End If

            'Recherche le nom de l'établissement dans la base de données photos :
            connexion = Cl_Fonctions.ouvrir_connexion_access(nom_complet_base)
            ' Only the first row of infos_etablissement is read; any other rows are ignored.
            requete = "SELECT libelle FROM infos_etablissement;"
            reader = Cl_Fonctions.ExecuterSQLRetour(connexion, requete, False)
            If reader.Read = True Then
                ' A NULL libelle gives an empty name, which is handled like a missing row.
                nom_etablissement = IIf(reader("libelle").Equals(DBNull.Value), "", reader("libelle").ToString())
            End If
            reader.Close()
            ' The name is needed to build the destination folder, so an empty name stops the
            ' import here. The open connection is closed before leaving.
            If nom_etablissement = "" Then
                Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurLectureBDDEleve"), "", "importer_depuis_trombino_photo_ok", Me.Name, True)
                connexion.Close()
                Exit Sub
            End If

            'Copie des fichiers :
            repertoire_destination = Cl_Commun.repertoire_travail & Cl_Fonctions.enlever_caracteres_speciaux(nom_etablissement)
            ' Photo paths below are built by appending file names directly to this string. The
            ' database path instead inserts "\" explicitly after repertoire_destination.
            repertoire_photos_destination = repertoire_destination & Cl_Commun.repertoire_photos
            If Directory.Exists(repertoire_destination) Then 'le répertoire existe déjà ...
                ' Three choices are offered when the destination already exists. The choice is
                ' read back from boutonClick.
                Dim message_box As Form_MsgBox = New Form_MsgBox(Cl_Commun.langue.get_texte("repertoireDestinationDonnees") & " (" & repertoire_destination & ") " & Cl_Commun.langue.get_texte("repertoireExisteDeja") & ControlChars.NewLine & " " & Cl_Commun.langue.get_texte("vouloirRajouterPhotosTP"), Cl_Commun.langue.get_texte("donneesExistante"), Cl_Commun.langue.get_texte("rajouter"), Cl_Commun.langue.get_texte("vider"), Cl_Commun.langue.get_texte("renommer"))
                ' First choice: remove only the old .mdb files and keep the photos already
                ' present. Photos from the source whose names already exist are skipped later, so
                ' the existing files are kept.
                If message_box.boutonClick = Form_MsgBox.bouton1 Then
                    'on supprime le fichier de base de données :
                    di_fichiers = New DirectoryInfo(repertoire_destination)
                    ' Only the top level of the destination is searched, so a database in a
                    ' subfolder is not removed.
                    fi_fichiers = di_fichiers.GetFiles("*.mdb")
                    For Each fi_fichier In fi_fichiers
                        'traitement pour chaque fichier
                        File.Delete(fi_fichier.FullName)
                    Next
                    ' The photo folder is recreated if it was deleted by hand, because the copies
                    ' below need it to exist.
                    If Directory.Exists(repertoire_photos_destination) = False Then
                        Cl_Fonctions.creer_repertoire(repertoire_destination & Cl_Commun.repertoire_photos)
                    End If
                    ' The database copy at the next stage overwrites anyway; deleting first also
                    ' removes .mdb files whose names differ from the source one.
                    copie_autorisee = True
                ElseIf message_box.boutonClick = Form_MsgBox.bouton2 Then
                    'on supprime le répertoire et on le crée :
                    System.IO.Directory.Delete(repertoire_destination, True)
                    ' Recursive Delete removed the photos too, so both levels are rebuilt empty.
                    Cl_Fonctions.creer_repertoire(repertoire_destination)
                    Cl_Fonctions.creer_repertoire(repertoire_photos_destination)
                    ' After an empty start every source photo is copied, since none can already
                    ' exist.
                    copie_autorisee = True
                ElseIf message_box.boutonClick = Form_MsgBox.bouton3 Then
                    'on renomme le répertoire
                    Dim nom_sauvegarde_anterieur As String
                    ' The prompt is pre-filled with the current path. Accepting it unchanged hits
                    ' the identical-name check, and Cancel returns an empty string.
                    nom_sauvegarde_anterieur = InputBox(Cl_Commun.langue.get_texte("saisirNomRepertoireAvant"), Cl_Commun.langue.get_texte("nouveauNom"), repertoire_destination)
                    ' Each error branch below leaves copie_autorisee False, so the method skips
                    ' all copying and only closes the connection.
                    If nom_sauvegarde_anterieur <> "" Then
                        If nom_sauvegarde_anterieur = repertoire_destination Then
                            Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("nouveauNomIdentique"), "", "importer_depuis_trombino_photo_ok", Me.Name, True)
                        Else
                            ' Directory.Move would fail on an existing target, so that case is
                            ' reported instead.
                            If Directory.Exists(nom_sauvegarde_anterieur) Then
                                'le répertoire d'archivage existe déjà ...
                                Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("nouveauNomExistant"), "", "importer_depuis_trombino_photo_ok", Me.Name, True)
                            Else
                                'on renomme le répertoire 
                                System.IO.Directory.Move(repertoire_destination, nom_sauvegarde_anterieur)
                                ' The old content now lives under the new name; fresh empty
                                ' folders take the original name.
                                Cl_Fonctions.creer_repertoire(repertoire_destination)
                                Cl_Fonctions.creer_repertoire(repertoire_photos_destination)
                                ' If the dialog returns none of the three buttons, copie_autorisee
                                ' stays False and nothing is imported.
                                copie_autorisee = True
                            End If
                        End If
                    Else
                        Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("nouveauNomVide"), "", "importer_depuis_trombino_photo_ok", Me.Name, True)
                    End If
                End If
            Else
                ' First import for this establishment: both folders are created from scratch.
                Cl_Fonctions.creer_repertoire(repertoire_destination)
                Cl_Fonctions.creer_repertoire(repertoire_photos_destination)
                copie_autorisee = True
            End If

            ' The source connection stays open during the copy because existe_photos_normales and
            ' existe_photos_reduites receive it.
            If copie_autorisee = True Then
                'copie de la base de données :
                File.Copy(nom_complet_base, repertoire_destination & "\" & nom_court_base, True)
                ' The ReadOnly flag travels with File.Copy, so it is cleared to keep the copied
                ' database writable. Setting Normal also clears every other attribute.
                If (File.GetAttributes(repertoire_destination & "\" & nom_court_base) And FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then
                    File.SetAttributes(repertoire_destination & "\" & nom_court_base, FileAttributes.Normal)
                End If
                'copie des photos :
                di_photos = New DirectoryInfo(nom_repertoire_source & Cl_Commun.repertoire_photos)
                ' Only files ending in Cl_Commun.extension_photos are taken. If the source photo
                ' folder is missing, GetFiles throws DirectoryNotFoundException and the Catch
                ' block reports it.
                fi_photos = di_photos.GetFiles("*" & Cl_Commun.extension_photos)
                ' The two existence checks pick one of four branches. The three branches where at
                ' least one check is True copy files under their unchanged names. Only the branch
                ' where both are False renames them.
                If Cl_Fonctions.existe_photos_normales("", "", connexion, nom_repertoire_source) = True Then
                    If Cl_Fonctions.existe_photos_reduites("", "", connexion, nom_repertoire_source) = True Then
                        For Each fi_photo In fi_photos
                            'traitement pour chaque fichier
                            nom_photo_destination = repertoire_photos_destination & fi_photo.Name
                            ' Copying without overwrite would throw on an existing file, so
                            ' existing photos are left alone and the source version is dropped.
                            If Not File.Exists(nom_photo_destination) Then
                                File.Copy(fi_photo.FullName, repertoire_photos_destination & fi_photo.Name)
                                If (File.GetAttributes(repertoire_photos_destination & fi_photo.Name) And FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then
                                    File.SetAttributes(repertoire_photos_destination & fi_photo.Name, FileAttributes.Normal)
                                End If
                            End If
                        Next
                    Else
                        ' Same unchanged-name copy as the branch above, but building the paths
                        ' once in nom_photo_destination.
                        For Each fi_photo In fi_photos
                            'traitement pour chaque fichier
                            nom_photo_destination = repertoire_photos_destination & fi_photo.Name
                            If Not File.Exists(nom_photo_destination) Then
                                File.Copy(fi_photo.FullName, nom_photo_destination)
                                If (File.GetAttributes(nom_photo_destination) And FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then
                                    File.SetAttributes(nom_photo_destination, FileAttributes.Normal)
                                End If
                            End If
                        Next
                    End If
                Else
                    ' Only reduced photos reported: the files are still copied under their
                    ' original names.
                    If Cl_Fonctions.existe_photos_reduites("", "", connexion, nom_repertoire_source) = True Then
                        For Each fi_photo In fi_photos
                            'traitement pour chaque fichier
                            nom_photo_destination = repertoire_photos_destination & fi_photo.Name
                            If Not File.Exists(nom_photo_destination) Then
                                File.Copy(fi_photo.FullName, nom_photo_destination)
                                If (File.GetAttributes(nom_photo_destination) And FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then
                                    File.SetAttributes(nom_photo_destination, FileAttributes.Normal)
                                End If
                            End If
                        Next
                    Else
                        ' Neither check is True: each file is renamed with the -1 number and a
                        ' suffix while being copied.
                        For Each fi_photo In fi_photos
                            'traitement pour chaque fichier
                            nom_photo_destination = repertoire_photos_destination & fi_photo.Name
                            ' With extension ".jpg" and suffixes SN (normal) and SR (reduced),
                            ' "12.jpg" becomes "12-1SN.jpg". "12_reduit.jpg" first becomes
                            ' "12_reduit-1SN.jpg".
                            nom_photo_destination = nom_photo_destination.Replace(Cl_Commun.extension_photos, "-1" + Cl_Commun.suffixe_photo_normale + Cl_Commun.extension_photos)
                            ' The second pass turns a name that carried "_reduit", such as
                            ' "12_reduit-1SN.jpg", into "12-1SR.jpg". Names without "_reduit" keep
                            ' the normal suffix.
                            nom_photo_destination = nom_photo_destination.Replace("_reduit-1" + Cl_Commun.suffixe_photo_normale + Cl_Commun.extension_photos, "-1" + Cl_Commun.suffixe_photo_reduite + Cl_Commun.extension_photos)
                            ' The renamed path is the one tested, so an earlier import that
                            ' already produced that name is not overwritten.
                            If Not File.Exists(nom_photo_destination) Then
                                File.Copy(fi_photo.FullName, nom_photo_destination)
                                If (File.GetAttributes(nom_photo_destination) And FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then
                                    File.SetAttributes(nom_photo_destination, FileAttributes.Normal)
                                End If
                            End If
                        Next
                    End If
                End If
                ' The copied base in the working directory is opened, not the source one.
                ouvrir_base_eleve(repertoire_destination & "\" & nom_court_base, True)
            End If
            ' Reached on every path after the establishment name was read, including when
            ' copie_autorisee stayed False.
            connexion.Close()
        Catch ex As Exception
            ' OleDbConnection.Close does nothing on a connection that was never opened, so calling
            ' it here is harmless whatever step failed.
            connexion.Close()
            Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurImportFichierTP"), ex.Message, "importer_depuis_trombino_photo_ok", Me.Name, True)
        End Try
    End Sub

    'Subroutine qui traduit les libellés de l'écran :
    Private Sub charger_libelles()
        '-----------------------------------------------------------------------
        ' Objectif : charger les libellés de la fenêtre en fonction
        '            de la version linguistique choisie
        '-----------------------------------------------------------------------
        'Traduction des libellés de la fenêtre 
        lbl_classe.Text = Cl_Commun.langue.get_texte("classeLibelle")
        ' This caption is set again later with the application title, and that later value is the
        ' one displayed.
        lbl_mise_a_jour_disponible1.Text = Cl_Commun.langue.get_texte("nouvelleVersionDisponible")
        ' Reassigned further down; the later assignment adds a final period to
        ' lbl_ouverture_liste2.
        lbl_ouverture_liste.Text = Cl_Commun.langue.get_texte("generationListeEnCours")
        lbl_ouverture_liste2.Text = Cl_Commun.langue.get_texte("OperationPrendreQuelquesMinutes")
        lbl_nom.Text = Cl_Commun.langue.get_texte("nomLibelle")
        lbl_prenom.Text = Cl_Commun.langue.get_texte("prenomLibelle")
        lbl_date_naissance.Text = Cl_Commun.langue.get_texte("dateNaissanceLibelle")
        lbl_lieu_naissance.Text = Cl_Commun.langue.get_texte("lieuNaissanceLibelle")
        lbl_numero.Text = Cl_Commun.langue.get_texte("numeroLibelleEtablissement")
        lbl_numero_photo.Text = Cl_Commun.langue.get_texte("numeroPhotoLibelle")
        lbl_numero_ine.Text = Cl_Commun.langue.get_texte("numeroINELibelle")
        ' Both language labels share one text key and are told apart only by the " 1" / " 2"
        ' appended here.
        lbl_langue_vivante1.Text = Cl_Commun.langue.get_texte("langueLibelle") & " 1"
        lbl_langue_vivante2.Text = Cl_Commun.langue.get_texte("langueLibelle") & " 2"
        lbl_option1.Text = Cl_Commun.langue.get_texte("option1Libelle")
        lbl_option2.Text = Cl_Commun.langue.get_texte("option2Libelle")
        coch_redouble.Text = Cl_Commun.langue.get_texte("redoubleLibelle")
        lbl_sexe.Text = Cl_Commun.langue.get_texte("sexeLibelle")
        opt_garcon.Text = Cl_Commun.langue.get_texte("sexeGarconLibelle")
        opt_fille.Text = Cl_Commun.langue.get_texte("sexeFilleLibelle")
        lbl_regime.Text = Cl_Commun.langue.get_texte("regimeLibelle")
        lbl_formation_origine.Text = Cl_Commun.langue.get_texte("formationOrigineLibelle")
        lbl_etablissement_origine.Text = Cl_Commun.langue.get_texte("etablissementOrigineLibelle")
        lbl_ville_origine.Text = Cl_Commun.langue.get_texte("villeOrigineLibelle")
        ' The legal representative fields reuse the student's name and first-name keys; the group
        ' box title tells them apart.
        lbl_nom_representant_legal.Text = Cl_Commun.langue.get_texte("nomLibelle")
        lbl_prenom_representant_legal.Text = Cl_Commun.langue.get_texte("prenomLibelle")
        lbl_adresse1.Text = Cl_Commun.langue.get_texte("adresse1RLLibelle2")
        lbl_adresse2.Text = Cl_Commun.langue.get_texte("adresse2RLLibelle2")
        lbl_code_postal.Text = Cl_Commun.langue.get_texte("codePostalRLLibelle2")
        lbl_ville.Text = Cl_Commun.langue.get_texte("villeRLLibelle2")
        lbl_tel_domicile.Text = Cl_Commun.langue.get_texte("telDomicileRLLibelle2")
        lbl_tel_mobile.Text = Cl_Commun.langue.get_texte("telPortableRLLibelle2")
        lbl_tel_travail.Text = Cl_Commun.langue.get_texte("telTravailRLLibelle2")
        lbl_csp.Text = Cl_Commun.langue.get_texte("CSPRLLibelle2")
        ' All three update banners get the same sentence, built around
        ' infos_application.titre_application.
        lbl_mise_a_jour_disponible1.Text = Cl_Commun.langue.get_texte("uneNouvelleVersion") & " " & Cl_Commun.infos_application.titre_application & " " & Cl_Commun.langue.get_texte("estDisponible")
        lbl_mise_a_jour_disponible2.Text = Cl_Commun.langue.get_texte("uneNouvelleVersion") & " " & Cl_Commun.infos_application.titre_application & " " & Cl_Commun.langue.get_texte("estDisponible")
        lbl_mise_a_jour_disponible3.Text = Cl_Commun.langue.get_texte("uneNouvelleVersion") & " " & Cl_Commun.infos_application.titre_application & " " & Cl_Commun.langue.get_texte("estDisponible")
        ' These four brightness captions are assigned again with the same keys further down, so
        ' either block alone would give the same result.
        lbl_luminosite.Text = Cl_Commun.langue.get_texte("optionLuminosite")
        lbl_luminosite_fonce.Text = Cl_Commun.langue.get_texte("optionLuminositeFonce")
        lbl_luminosite_normal.Text = Cl_Commun.langue.get_texte("optionLuminositeNormal")
        lbl_luminosite_clair.Text = Cl_Commun.langue.get_texte("optionLuminositeClair")

        'Traduction des libellés du ruban
        mnu_fichier.Text = Cl_Commun.langue.get_texte("menuFichier")
        mnu_fichier_ouvrir.Text = Cl_Commun.langue.get_texte("menuFichierOuvrir")
        mnu_fichier_importer.Text = Cl_Commun.langue.get_texte("menuFichierImporter")
        mnu_fichier_update.Text = Cl_Commun.langue.get_texte("menuFichierMAJBDDEleves")
        mnu_fichier_importer_trombino_photo.Text = Cl_Commun.langue.get_texte("menuFichierImporterDepuisTrombino")
        mnu_fichier_nouvelle_base.Text = Cl_Commun.langue.get_texte("menuFichierNouvelleBase")
        mnu_fichier_quitter.Text = Cl_Commun.langue.get_texte("menuFichierQuitter")
        mnu_eleve.Text = Cl_Commun.langue.get_texte("menuEleve")
        mnu_eleve_ajouter.Text = Cl_Commun.langue.get_texte("menuEleveAjouter")
        mnu_eleve_enregistrer.Text = Cl_Commun.langue.get_texte("menuEleveEnregistrer")
        mnu_eleve_modifier_classe.Text = Cl_Commun.langue.get_texte("menuEleveModifierClasse")
        mnu_eleve_supprimer.Text = Cl_Commun.langue.get_texte("menuEleveSupprimer")
        mnu_eleve_rechercher.Text = Cl_Commun.langue.get_texte("menuEleveRechercher")
        mnu_eleve_etablissement.Text = Cl_Commun.langue.get_texte("menuEleveEtablissement")
        mnu_eleve_exporter.Text = Cl_Commun.langue.get_texte("menuEleveExporter")
        mnu_photos.Text = Cl_Commun.langue.get_texte("menuPhotos")
        mnu_photos_exporter.Text = Cl_Commun.langue.get_texte("menuPhotosExporter")
        mnu_photos_supprimer.Text = Cl_Commun.langue.get_texte("menuPhotosSupprimerPhoto")
        mnu_aide_aide.Text = Cl_Commun.langue.get_texte("menuAide")
        mnu_aide_a_propos_de.Text = Cl_Commun.langue.get_texte("menuAideAProposDe")
        mnu_transmettre_bdd.Text = Cl_Commun.langue.get_texte("menuAideTransmettreBdd")

        ' Repeats the brightness captions set earlier with identical keys.
        lbl_luminosite_clair.Text = Cl_Commun.langue.get_texte("optionLuminositeClair")
        lbl_luminosite_normal.Text = Cl_Commun.langue.get_texte("optionLuminositeNormal")
        lbl_luminosite_fonce.Text = Cl_Commun.langue.get_texte("optionLuminositeFonce")
        lbl_luminosite.Text = Cl_Commun.langue.get_texte("optionLuminosite")
        ' The configuration panel captions follow, then the list-printing panel captions.
        lbl_tailles_polices.Text = Cl_Commun.langue.get_texte("taillePolice")
        lbl_police.Text = Cl_Commun.langue.get_texte("policeDeCaracteres")
        coch_ouvrir_auto.Text = Cl_Commun.langue.get_texte("ouvreAutoDerniereBddOuverte")
        coch_mise_a_jour_auto.Text = Cl_Commun.langue.get_texte("laisserRechercheMiseAJour")
        lbl_titre_eleves.Text = Cl_Commun.langue.get_texte("donneeEleves")
        lbl_repertoire_travail.Text = Cl_Commun.langue.get_texte("repertoireTravail")
        lbl_titre_configuration.Text = Cl_Commun.langue.get_texte("configurationTrombiScolaire")
        lbl_liste_classe.Text = Cl_Commun.langue.get_texte("listeParClasse")
        lbl_liste_individuelle.Text = Cl_Commun.langue.get_texte("ficheIndividuelle")
        ' Class list and individual sheet sorting share the parNomPrenomClasseEleve key. The
        ' complete list uses parNomPrenomEleve, without the class part.
        opt_liste_individuelle_tri_nom.Text = Cl_Commun.langue.get_texte("parNomPrenomClasseEleve")
        opt_liste_individuelle_tri_numero.Text = Cl_Commun.langue.get_texte("parNumeroEleve")
        lbl_liste_individuelle_tri.Text = Cl_Commun.langue.get_texte("triEleve")
        opt_liste_individuelle_choix_classes.Text = Cl_Commun.langue.get_texte("pourQuelquesClasses")
        opt_liste_individuelle_classe.Text = Cl_Commun.langue.get_texte("pourClasse")
        opt_liste_individuelle_choix_eleves.Text = Cl_Commun.langue.get_texte("pourQuelquesEleves")
        opt_liste_individuelle_eleve.Text = Cl_Commun.langue.get_texte("pourEleve")
        opt_liste_individuelle_informations.Text = Cl_Commun.langue.get_texte("info")
        opt_liste_individuelle_trimestriel.Text = Cl_Commun.langue.get_texte("trimestrielle")
        opt_liste_individuelle_semestrielle.Text = Cl_Commun.langue.get_texte("semestrielle")
        opt_liste_classe_option.Text = Cl_Commun.langue.get_texte("pourOption")
        opt_liste_classe_option_niveau.Text = Cl_Commun.langue.get_texte("pourOptionNiveau")
        opt_liste_classe_choix.Text = Cl_Commun.langue.get_texte("pourQuelquesClasses")
        opt_liste_classe_classe.Text = Cl_Commun.langue.get_texte("pourClasse")
        opt_liste_classe_pochettes.Text = Cl_Commun.langue.get_texte("pochettes")
        opt_liste_classe_complet.Text = Cl_Commun.langue.get_texte("complete")
        opt_liste_classe_simplifie.Text = Cl_Commun.langue.get_texte("simplifiee")
        chk_liste_simplifiee_sans_noms.Text = Cl_Commun.langue.get_texte("sansNoms")
        opt_liste_classe_tri_nom.Text = Cl_Commun.langue.get_texte("parNomPrenomClasseEleve")
        opt_liste_classe_tri_numero.Text = Cl_Commun.langue.get_texte("parNumeroEleve")
        lbl_liste_classe_tri.Text = Cl_Commun.langue.get_texte("triEleve")
        lbl_liste_complete.Text = Cl_Commun.langue.get_texte("listeComplete")
        opt_liste_complete_tri_nom.Text = Cl_Commun.langue.get_texte("parNomPrenomEleve")
        opt_liste_complete_tri_numero.Text = Cl_Commun.langue.get_texte("parNumeroEleve")
        lbl_liste_complete_tri.Text = Cl_Commun.langue.get_texte("triEleve")
        lbl_titre_listes.Text = Cl_Commun.langue.get_texte("impressionListes")
        grp_informations_personnelles.Text = Cl_Commun.langue.get_texte("infoPerso")
        grp_representant_legal.Text = Cl_Commun.langue.get_texte("representantLegal")
        grp_informations_scolaires.Text = Cl_Commun.langue.get_texte("infoScolaire")
        lbl_parcourir_photo.Text = Cl_Commun.langue.get_texte("repertoirePhotos")
        lbl_ouverture.Text = Cl_Commun.langue.get_texte("ouvertureEnCours")
        lbl_ouverture_liste.Text = Cl_Commun.langue.get_texte("generationListeEnCours")
        ' Overrides the earlier value of lbl_ouverture_liste2 by adding a period at the end.
        lbl_ouverture_liste2.Text = Cl_Commun.langue.get_texte("OperationPrendreQuelquesMinutes") & "."

        'Chargement des autres libellés
        If Cl_Commun.infos_application.est_demo Then
            ' Only set in demo mode; otherwise titre_version_demo keeps whatever value it already
            ' had.
            Cl_Commun.titre_version_demo = " (" & Cl_Commun.langue.get_texte("versionDemonstration") & ")"
        End If
        ' Fixed rather than translated; the ampersand makes "?" the access key of the help menu.
        Me.mnu_aide.Text = "&?"
        Me.coch_imprime_paysage.Text = Cl_Commun.langue.get_texte("imprimerPortrait")
        Me.lbl_titre_photo_classe.Text = Cl_Commun.langue.get_texte("titrePhotoClasse")

        'Chargement du libellé principal des boutons
        btn_import_photos.Texte = Cl_Commun.langue.get_texte("titreImportPhotos")
        btn_eleve_precedent.Texte = Cl_Commun.langue.get_texte("btnElevePrecedent")
        btn_eleve_suivant.Texte = Cl_Commun.langue.get_texte("btnEleveSuivante")
        btn_eleve_premier.Texte = Cl_Commun.langue.get_texte("btnElevePremier")
        ' The first and last buttons draw their translated strings with the Webdings symbol font
        ' at 12 points. The previous and next buttons keep their default font.
        btn_eleve_premier.Police = New Font("Webdings", 12)
        btn_eleve_dernier.Texte = Cl_Commun.langue.get_texte("btnEleveDernier")
        btn_eleve_dernier.Police = New Font("Webdings", 12)
        btn_parcourir_photo.Texte = Cl_Commun.langue.get_texte("parcourir")
        btn_parcourir_repertoire_travail.Texte = Cl_Commun.langue.get_texte("parcourir")
        btn_liste_individuelle_afficher.Texte = Cl_Commun.langue.get_texte("btnAfficher")
        btn_liste_classe_afficher.Texte = Cl_Commun.langue.get_texte("btnAfficher")
        btn_liste_complete_afficher.Texte = Cl_Commun.langue.get_texte("btnAfficher")
        btn_annuler.Texte = Cl_Commun.langue.get_texte("annuler")
        btn_enregistrer.Texte = Cl_Commun.langue.get_texte("btnEnregistrer")

        'Chargement des libellés dans les objets transverses
        Cl_Eleve.pas_de_classe = "[" & Cl_Commun.langue.get_texte("pasDeClasse") & "]"
        ' Holds the opening bracket, the translated word and a trailing space, but no closing
        ' bracket.
        Cl_Eleve.pas_de_numero_debut = "[" & Cl_Commun.langue.get_texte("pasDeNumero") & " "
    End Sub

    ' Méthode qui classe les polices dans l'ordre alphabétique
    Private Sub remplir_liste_polices()
        '-----------------------------------------------------------------------
        ' Objectif : classe les polices en fonction de leur ordre alphabétique 
        'pour l'objet compteur "lst_polices"
        '-----------------------------------------------------------------------

        Try
            ' Unbinding first clears the previous list so the control can be bound again when the
            ' method runs more than once.
            lst_polices.DataSource = Nothing
            lst_polices.Text = ""

            ' Nouvelle instance de la classe de police
            Dim polices As New InstalledFontCollection

            ' Display and value members are set before DataSource, so the bound FontFamily objects
            ' show and return their Name from the first binding.
            lst_polices.DisplayMember = "Name"
            lst_polices.ValueMember = "Name"
            lst_polices.DataSource = polices.Families
            ' The selection is matched by family name against the saved setting.
            lst_polices.SelectedValue = Cl_Commun.police_listes

        Catch ex As Exception
            Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurRemplissageListePolice"), ex.Message, "remplir_liste_polices", Me.Name, True)
        End Try
    End Sub

#End Region

#Region "Evènements des photos"

    ' Zoom de la photo
    Private Sub img_loupe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles img_loupe.Click
        ' All zoom work happens in zoomer_image; this handler only forwards the click.
        zoomer_image()
    End Sub

#End Region

End Class
