' Shows the about window: application title, version, two clickable links and the licence details
' read from the current user's registry key named after the application title with spaces removed.
' Loading fills every label through charger_formulaire, which calls charger_libelles for the
' localized captions before filling the values. The licence area has three cases: demo mode shows
' the remaining launches, the school edition shows unlimited dates, and otherwise the stored
' activation key is split into two hexadecimal day counts added to
' Cl_Commun.date_reference_licence. Every failure is reported through Cl_Fonctions.affiche_erreur
' rather than propagated.
Option Explicit On
Option Strict On
Imports VB = Microsoft.VisualBasic
Imports System.Security
Imports System.Security.Cryptography
Imports System.io
Imports System.threading
Imports Microsoft.Win32

Public Class Form_a_propos_de

	Private Sub Form_a_propos_de_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		charger_formulaire()
	End Sub

	'*********************************************************************
	' fichier : Form_a_propos_de.vb
	' date : 19/08/2007
	' details : Gestion de la fenetre de présentation du logiciel et de la licence
	'*********************************************************************

	Private Sub btn_fermer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_fermer.evenement_click
		fermer()
	End Sub

	Private Sub lien_trombino_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lien_trombino.LinkClicked
		ouvrir_lien_trombino()
	End Sub

	Private Sub lien_ralbetro_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lien_ralbetro.LinkClicked
		ouvrir_lien_ralbetro()
	End Sub

	Private Sub charger_formulaire()
		Try

			Dim nom_licence As String = ""
			Dim cle_activation As String = ""

			lbl_titre.Text = Cl_Commun.infos_application.titre_application
			charger_libelles()
			' The button is initialized after charger_libelles has already set its Texte.
			btn_fermer.initialiser()
			lbl_version.Text = Cl_Fonctions.get_version()
			lien_trombino.Text = Cl_Commun.langue.get_texte("lienSiteTrombino")
			lien_ralbetro.Text = Cl_Commun.site_ralbetro

			If Cl_Commun.infos_application.est_demo Then
				' mode démo
				lbl_nom_licence.Text = "[" + Cl_Commun.langue.get_texte("versionDemo") + "]"
				' The remaining-launch count comes from Form_licence, so this window only displays
				' it and does not change it.
				Dim nb_lancement_demo_restant As Integer = Form_licence.lire_bdr_nb_lancement_demo_restant()
				lbl_date_max_utilisation.Text = "[" + CStr(nb_lancement_demo_restant) + " " + Cl_Commun.langue.get_texte("lancementsRestants") + "]"
				' A demo has no update limit, so the update label gets a fixed placeholder.
				lbl_date_max_update.Text = "[N/A]"
			Else
				'licence lue dans le registre windows
				If Not (Cl_BaseDeRegistre.ReadValueStr(Cl_BaseDeRegistre.HKeyCurrentUser, "SOFTWARE\Ralbetro\" + Cl_Commun.infos_application.titre_application.Replace(" ", ""), "nom_licence", nom_licence)) Then
					' When the registry holds no licence name, the label shows "Tous" instead of
					' staying empty.
					nom_licence = "Tous"
				End If

				lbl_nom_licence.Text = nom_licence
				If Cl_Commun.infos_application.est_trombino_scolaire Then
					' The school edition never reads the activation key; both limits are shown as
					' unlimited.
					lbl_date_max_utilisation.Text = "Toujours"
					lbl_date_max_update.Text = "Toujours"
				Else
					' si clé d'activation toujours valide
					'cle d'activation lue dans la BDR
					If Not (Cl_BaseDeRegistre.ReadValueStr(Cl_BaseDeRegistre.HKeyCurrentUser, "SOFTWARE\Ralbetro\" + Cl_Commun.infos_application.titre_application.Replace(" ", ""), "cle_activation", cle_activation)) Then
						' With no stored key, both date labels keep whatever text they had from
						' the designer.
						cle_activation = ""
					Else
						'extraire la date limite d'utilisation de la clé d'activation
						lbl_date_max_utilisation.Text = extraire_date_max_utilisation(cle_activation)
						lbl_date_max_update.Text = extraire_date_max_update(cle_activation)
					End If
				End If

			End If

		Catch ex As Exception
			Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurChargementFenetre"), ex.Message, "charger_formulaire", Me.Name, True)
		End Try
	End Sub

	Private Sub fermer()

		Try
			Me.Close()
		Catch ex As Exception
			Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurFermetureFenetre"), ex.Message, "fermer", Me.Name, True)
		End Try

	End Sub

	Private Sub ouvrir_lien_trombino()
		Try
			System.Diagnostics.Process.Start(Me.lien_trombino.Text)
		Catch ex As Exception
			Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurOuvertureLienTrombino") & " " & Me.lien_trombino.Text, ex.Message, "ouvrir_lien_trombino", Me.Name, True)
		End Try
	End Sub

	Private Sub ouvrir_lien_ralbetro()
		Try
			System.Diagnostics.Process.Start(Me.lien_ralbetro.Text)
		Catch ex As Exception
			Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurOuvertureLienRalbetro") & " " & Me.lien_ralbetro.Text, ex.Message, "ouvrir_lien_ralbetro", Me.Name, True)
		End Try
	End Sub

	'*************************************************

	Private Function extraire_date_max_utilisation(ByVal cle_activation As String) As String

		Dim date_max_utilisation As String = ""

		Try

			' Both searches take the last occurrence, so an earlier '-' or 'x' in the key is
			' ignored despite the variable names.
			Dim position_premier_tiret As Integer = cle_activation.LastIndexOf("-")
			Dim position_premier_x As Integer = cle_activation.LastIndexOf("x")

			' A match at index 0 counts as absent, and then the function returns an empty string.
			If position_premier_tiret > 0 And position_premier_x > 0 Then
				' Takes the text strictly between the last '-' and the last 'x'. For the key
				' "ABCD-1Fx2A", '-' is at 4 and 'x' at 7, so Substring(5, 2) yields "1F". If the
				' last 'x' comes before the last '-', the length is negative, Substring throws,
				' the error is shown, and the result stays empty.
				Dim ch_date_max_utilisation_hexa As String = cle_activation.Substring((position_premier_tiret + 1), (position_premier_x - position_premier_tiret - 1))

				Dim date_max_utilisation_decimal As Integer = Form_licence.convertir_hexa_vers_decimal(ch_date_max_utilisation_hexa)
				Dim date_max_utilisation_format_donnee As DateTime = Cl_Commun.date_reference_licence

				' The decoded number is a count of days after the reference date. If it is 31, the
				' limit is 31 days after Cl_Commun.date_reference_licence, formatted as a short
				' date for the current culture.
				date_max_utilisation_format_donnee = date_max_utilisation_format_donnee.AddDays(date_max_utilisation_decimal)
				date_max_utilisation = date_max_utilisation_format_donnee.ToShortDateString

			End If

		Catch ex As Exception
			Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurExtractionDateMaxUtilisation"), ex.Message, "extraire_date_max_utilisation", Me.Name, True)
		End Try


		Return date_max_utilisation


	End Function

	'*************************************************

	Private Function extraire_date_max_update(ByVal cle_activation As String) As String

		Dim date_max_update As String = ""

		Try

			Dim position_premier_x As Integer = cle_activation.LastIndexOf("x")

			If position_premier_x > 0 Then
				' Everything after the last 'x' is the update-limit day count; for "ABCD-1Fx2A"
				' that is "2A". A trailing 'x' yields an empty string passed to the converter.
				Dim ch_date_max_update_hexa As String = cle_activation.Substring((position_premier_x + 1))

				Dim date_max_update_decimal As Integer = Form_licence.convertir_hexa_vers_decimal(ch_date_max_update_hexa)
				Dim date_max_update_format_donnee As DateTime = Cl_Commun.date_reference_licence

				' Uses the same reference date and day arithmetic as
				' extraire_date_max_utilisation.
				date_max_update_format_donnee = date_max_update_format_donnee.AddDays(date_max_update_decimal)
				date_max_update = date_max_update_format_donnee.ToShortDateString

			End If

		Catch ex As Exception
			Cl_Fonctions.affiche_erreur(Cl_Commun.langue.get_texte("erreurExtractionDateMaxUpdate"), ex.Message, "extraire_date_max_update", Me.Name, True)
		End Try

		' Returns an empty string when no 'x' is found after index 0 or when decoding fails.
		Return date_max_update


	End Function

	'*********************************************************************
	' fichier : Form_a_propos_de.vb
	' date : 01/11/2012
	' details : charger les libellés de l'interface
	'*********************************************************************
	Private Sub charger_libelles()

		' Only the "developed by" phrase is localized; the name after it is fixed.
		lbl_ralbetro.Text = Cl_Commun.langue.get_texte("developpePar") & " Ralbetro"
		grp_licence.Text = Cl_Commun.langue.get_texte("licence")
		lbl_max_update.Text = Cl_Commun.langue.get_texte("miseAjourJusquAu")
		lbl_utilisation_max.Text = Cl_Commun.langue.get_texte("utilisableJusquAu")
		lbl_nom.Text = Cl_Commun.langue.get_texte("accordeeA")
		Me.Text = Cl_Commun.langue.get_texte("titreAProposDe")
		btn_fermer.Texte = Cl_Commun.langue.get_texte("fermer")

	End Sub

End Class
