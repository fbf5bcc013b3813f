' Holds one student's record and the photo files tied to it. Each field sits behind a property:
' identifiers, identity, schooling and legal-guardian contact details. The full constructor, or
' ChargerBDD fed by one of the two Charger queries on the eleves table, fills the fields, trimming
' text and turning missing values into "" or marker strings. Inserer writes the record back as one
' INSERT. The photo methods find, name, count, rename and delete files by the current numero, so
' files made under an old numero are no longer found once numero changes; renommer_photos renames
' them to another object's numero.
Imports System.IO
Imports System.ComponentModel
Imports System.Runtime.InteropServices

<CLSCompliant(True)> Public Class Cl_Eleve

    Inherits Object

    'Informations eleve sous-classes autour de son ID :
    '- 1] Photo (retaillee et retaillee et decoupee)
    '- 2] Meta (nom, prenom, classe)

    'Nom de la classe
    Private name As String = "Cl_Eleve"

#Region "Donnees"
    'Numero automatique
    Private p_num_auto As Long
    ''' <summary>
    ''' Read-only. Only the full constructor and ChargerBDD set it, and Inserer does not read it
    ''' back after an insert, so a newly inserted record keeps whatever value this object already
    ''' had.
    ''' </summary>
    Public ReadOnly Property num_auto As Long
        Get
            Return p_num_auto
        End Get
    End Property

    'Numero officiel de la BDD (Pronote, ASI, ...)
    Private p_numero As String
    ''' <summary>
    ''' This value is the key used by Charger(String) and the stem of every photo file name. Setting
    ''' it renames no file, so call renommer_photos while the old value is still in place.
    ''' </summary>
    Public Property numero() As String
        Get
            Return p_numero
        End Get
        Set(ByVal Value As String)
            p_numero = Value
        End Set
    End Property

    'Numero INE
    Private p_numero_ine As String
    Public Property numero_ine() As String
        Get
            Return p_numero_ine
        End Get
        Set(ByVal Value As String)
            p_numero_ine = Value
        End Set
    End Property

    'Variable Frere ou soeur
    Private p_est_frere_soeur As Boolean
    Public Property est_frere_soeur() As Boolean
        Get
            Return p_est_frere_soeur
        End Get
        Set(ByVal Value As Boolean)
            p_est_frere_soeur = Value
        End Set
    End Property

    'Sexe de l'eleve (True : Garcon / False : Fille)
    Private p_sexe_garcon As Boolean
    ''' <summary>
    ''' Both constructors default this to True, so a record that never sets it counts as a boy.
    ''' </summary>
    Public Property sexe_garcon() As Boolean
        Get
            Return p_sexe_garcon
        End Get
        Set(ByVal Value As Boolean)
            p_sexe_garcon = Value
        End Set
    End Property

    'Nom de l'eleve
    Private p_nom As String
    Public Property nom() As String
        Get
            Return p_nom
        End Get
        Set(ByVal Value As String)
            p_nom = Value
        End Set
    End Property

    'Particule de l'eleve
    Private p_particule As String
    Public Property particule() As String
        Get
            Return p_particule
        End Get
        Set(ByVal Value As String)
            p_particule = Value
        End Set
    End Property

    'Prenom de l'eleve
    Private p_prenom As String
    Public Property prenom() As String
        Get
            Return p_prenom
        End Get
        Set(ByVal Value As String)
            p_prenom = Value
        End Set
    End Property

    'Classe de l'eleve
    Private p_classe As String
    Public Property classe() As String
        Get
            Return p_classe
        End Get
        Set(ByVal Value As String)
            p_classe = Value
        End Set
    End Property

    'Numero de la photo associee à l'eleve
    Private p_numero_photo As String
    ''' <summary>
    ''' Read-only. Only the full constructor and ChargerBDD set it, and Inserer writes it back
    ''' unchanged.
    ''' </summary>
    Public ReadOnly Property numero_photo As String
        Get
            Return p_numero_photo
        End Get
    End Property

    'Date de naissance de l'eleve
    Private p_date_naissance As String
    ''' <summary>
    ''' Kept as free text. Neither loading nor Inserer parses or checks it as a date.
    ''' </summary>
    Public Property date_naissance() As String
        Get
            Return p_date_naissance
        End Get
        Set(ByVal Value As String)
            p_date_naissance = Value
        End Set
    End Property

    'Langue1 de l'eleve
    Private p_langue1 As String
    Public Property langue1() As String
        Get
            Return p_langue1
        End Get
        Set(ByVal Value As String)
            p_langue1 = Value
        End Set
    End Property

    'Langue2 de l'eleve
    Private p_langue2 As String
    Public Property langue2() As String
        Get
            Return p_langue2
        End Get
        Set(ByVal Value As String)
            p_langue2 = Value
        End Set
    End Property

    'Option1 de l'eleve
    Private p_option1 As String
    Public Property option1() As String
        Get
            Return p_option1
        End Get
        Set(ByVal Value As String)
            p_option1 = Value
        End Set
    End Property

    'Option2 de l'eleve
    Private p_option2 As String
    Public Property option2() As String
        Get
            Return p_option2
        End Get
        Set(ByVal Value As String)
            p_option2 = Value
        End Set
    End Property

    'Variable Redoublant
    Private p_redouble As Boolean
    ''' <summary>
    ''' Inserer stores it as the text '1' or '0', and ChargerBDD turns the column back into a
    ''' Boolean with CBool on its text.
    ''' </summary>
    Public Property redouble() As Boolean
        Get
            Return p_redouble
        End Get
        Set(ByVal Value As Boolean)
            p_redouble = Value
        End Set
    End Property

    'Lieu de naissance
    Private p_lieu_naissance As String
    Public Property lieu_naissance As String
        Get
            Return p_lieu_naissance
        End Get
        Set(ByVal value As String)
            p_lieu_naissance = value
        End Set
    End Property

    'Etablissement d'origine
    Private p_etablissement_origine As String
    Public Property etablissement_origine As String
        Get
            Return p_etablissement_origine
        End Get
        Set(ByVal value As String)
            p_etablissement_origine = value
        End Set
    End Property

    'Ville d'origine
    Private p_ville_origine As String
    Public Property ville_origine As String
        Get
            Return p_ville_origine
        End Get
        Set(ByVal value As String)
            p_ville_origine = value
        End Set
    End Property

    'Formation d'origine
    Private p_formation_origine As String
    Public Property formation_origine As String
        Get
            Return p_formation_origine
        End Get
        Set(ByVal value As String)
            p_formation_origine = value
        End Set
    End Property

    'Nom responsable legal
    Private p_nom_responsable_legal As String
    Public Property nom_responsable_legal As String
        Get
            Return p_nom_responsable_legal
        End Get
        Set(ByVal value As String)
            p_nom_responsable_legal = value
        End Set
    End Property

    'Prénom responsable legal
    Private p_prenom_responsable_legal As String
    Public Property prenom_responsable_legal As String
        Get
            Return p_prenom_responsable_legal
        End Get
        Set(ByVal value As String)
            p_prenom_responsable_legal = value
        End Set
    End Property

    'CSP responsable legal
    Private p_csp_responsable_legal As String
    Public Property csp_responsable_legal As String
        Get
            Return p_csp_responsable_legal
        End Get
        Set(ByVal value As String)
            p_csp_responsable_legal = value
        End Set
    End Property

    'Adresse1 responsable legal
    Private p_adresse1_responsable_legal As String
    Public Property adresse1_responsable_legal As String
        Get
            Return p_adresse1_responsable_legal
        End Get
        Set(ByVal value As String)
            p_adresse1_responsable_legal = value
        End Set
    End Property

    'Adresse2 responsable legal
    Private p_adresse2_responsable_legal As String
    Public Property adresse2_responsable_legal As String
        Get
            Return p_adresse2_responsable_legal
        End Get
        Set(ByVal value As String)
            p_adresse2_responsable_legal = value
        End Set
    End Property

    'Code postal responsable legal
    Private p_code_postal_responsable_legal As String
    Public Property code_postal_responsable_legal As String
        Get
            Return p_code_postal_responsable_legal
        End Get
        Set(ByVal value As String)
            p_code_postal_responsable_legal = value
        End Set
    End Property

    'Ville responsable legal
    Private p_ville_responsable_legal As String
    Public Property ville_responsable_legal As String
        Get
            Return p_ville_responsable_legal
        End Get
        Set(ByVal value As String)
            p_ville_responsable_legal = value
        End Set
    End Property

    'Téléphone1 responsable legal
    Private p_tel_domicile_responsable_legal As String
    Public Property tel_domicile_responsable_legal As String
        Get
            Return p_tel_domicile_responsable_legal
        End Get
        Set(ByVal value As String)
            p_tel_domicile_responsable_legal = value
        End Set
    End Property


    'Téléphone2 responsable legal
    Private p_tel_travail_responsable_legal As String
    Public Property tel_travail_responsable_legal As String
        Get
            Return p_tel_travail_responsable_legal
        End Get
        Set(ByVal value As String)
            p_tel_travail_responsable_legal = value
        End Set
    End Property


    'Téléphone3 responsable legal
    Private p_tel_portable_responsable_legal As String
    Public Property tel_portable_responsable_legal As String
        Get
            Return p_tel_portable_responsable_legal
        End Get
        Set(ByVal value As String)
            p_tel_portable_responsable_legal = value
        End Set
    End Property

    'Régime de l'élève
    Private p_regime As String
    Public Property regime As String
        Get
            Return p_regime
        End Get
        Set(ByVal value As String)
            p_regime = value
        End Set
    End Property

    'Reference eventuelle sur la cadre photo miniature associee a cet eleve
    Public cadre_photo_miniature As Cl_Photo

    'Valeur d'une classe non affectee à une classe
    Public Shared pas_de_classe As String = "[" & langue.get_texte("pasDeClasse") & "]"

    'Valeur pour toutes les classes
    Public Shared toutes_les_classes As String = "[Toutes les classes]"

    'Valeur d'un eleve non affecte a un numero
    Public Shared pas_de_numero_debut As String = "[" & langue.get_texte("pasDeNumero")
    ''' <summary>
    ''' Together with pas_de_numero_debut this marks a student with no numero. The full constructor
    ''' puts num_auto between the two parts, so num_auto 42 gives "[", the localized text, "42",
    ''' then "]". The localized parts here and in pas_de_classe are read once, when the class's
    ''' shared fields are initialised.
    ''' </summary>
    Public Shared ReadOnly pas_de_numero_fin As String = "]" 'On valide le numero d'apres l'ID

    'Champs de l'objet
    Enum champ
        ''' <summary>
        ''' GetPropriete finds a property by each member's text, so every name must match a public
        ''' property exactly. Renaming a member or its property makes GetPropriete return "" with no
        ''' error. Members without an explicit value are numbered from 0 in declaration order.
        ''' </summary>
        num_auto
        numero
        numero_ine
        numero_photo
        nom
        particule
        prenom
        classe
        est_frere_soeur
        sexe_garcon
        date_naissance
        lieu_naissance
        langue1
        langue2
        option1
        option2
        etablissement_origine
        ville_origine
        formation_origine
        nom_responsable_legal
        prenom_responsable_legal
        csp_responsable_legal
        adresse1_responsable_legal
        adresse2_responsable_legal
        code_postal_responsable_legal
        ville_responsable_legal
        tel_domicile_responsable_legal
        tel_travail_responsable_legal
        tel_portable_responsable_legal
        regime
        redouble
        ''' <summary>
        ''' Aucun tri : même valeur que num_auto, que Cl_Eleves n'ajoute pas à ORDER BY.
        ''' </summary>
        aucun = 0
    End Enum
#End Region

#Region "Constructeurs"
    'Constructeur vide
    Public Sub New()
        ' Every string starts as "" and never as Nothing, because Inserer and the path builders
        ' call Replace or Trim on these values. Unlike the full constructor, numero and classe
        ' stay "" here rather than taking the marker values.
        p_num_auto = 0
        'On validera le numero selon la valeur de l'ID apres chargement classe
        p_numero = ""
        p_numero_ine = ""
        p_numero_photo = ""
        p_nom = ""
        p_particule = ""
        p_prenom = ""
        p_classe = ""
        p_est_frere_soeur = False
        p_sexe_garcon = True
        p_date_naissance = ""
        p_lieu_naissance = ""
        p_langue1 = ""
        p_langue2 = ""
        p_option1 = ""
        p_option2 = ""
        p_etablissement_origine = ""
        p_ville_origine = ""
        p_formation_origine = ""
        p_nom_responsable_legal = ""
        p_prenom_responsable_legal = ""
        p_csp_responsable_legal = ""
        p_adresse1_responsable_legal = ""
        p_adresse2_responsable_legal = ""
        p_code_postal_responsable_legal = ""
        p_ville_responsable_legal = ""
        p_tel_domicile_responsable_legal = ""
        p_tel_travail_responsable_legal = ""
        p_tel_portable_responsable_legal = ""
        p_regime = ""
        p_redouble = False
        cadre_photo_miniature = Nothing
    End Sub

    'Constructeur
    Public Sub New(ByVal num_auto_eleve As Long, ByVal numero_eleve As String, ByVal numero_ine_eleve As String, ByVal numero_photo As String, ByVal nom_eleve As String, ByVal particule_eleve As String, ByVal prenom_eleve As String, ByVal classe_eleve As String, Optional ByVal est_frere_soeur_eleve As Boolean = False, Optional ByVal sexe_garcon_eleve As Boolean = True, Optional ByVal date_naissance_eleve As String = "", Optional ByVal lieu_naissance_eleve As String = "", Optional ByVal langue1_eleve As String = "", Optional ByVal langue2_eleve As String = "", Optional ByVal option1_eleve As String = "", Optional ByVal option2_eleve As String = "", Optional ByVal etablissement_origine_eleve As String = "", Optional ByVal ville_origine_eleve As String = "", Optional ByVal formation_origine_eleve As String = "", Optional ByVal nom_responsable_legal_eleve As String = "", Optional ByVal prenom_responsable_legal_eleve As String = "", Optional ByVal csp_responsable_legal_eleve As String = "", Optional ByVal adresse1_responsable_legal_eleve As String = "", Optional ByVal adresse2_responsable_legal_eleve As String = "", Optional ByVal code_postal_responsable_legal_eleve As String = "", Optional ByVal ville_responsable_legal_eleve As String = "", Optional ByVal tel_domicile_responsable_legal_eleve As String = "", Optional ByVal tel_travail_responsable_legal_eleve As String = "", Optional ByVal tel_portable_responsable_legal_eleve As String = "", Optional ByVal regime_eleve As String = "", Optional ByVal redouble_eleve As Boolean = False)
        ' Resets every field the same way the empty constructor does. Any argument passed as
        ' Nothing then leaves its field at "" instead of Nothing.
        p_num_auto = 0
        'On validera le numero selon la valeur de l'ID apres chargement classe
        p_numero = ""
        p_numero_ine = ""
        p_numero_photo = ""
        p_nom = ""
        p_particule = ""
        p_prenom = ""
        p_classe = ""
        p_est_frere_soeur = False
        p_sexe_garcon = True
        p_date_naissance = ""
        p_lieu_naissance = ""
        p_langue1 = ""
        p_langue2 = ""
        p_option1 = ""
        p_option2 = ""
        p_etablissement_origine = ""
        p_ville_origine = ""
        p_formation_origine = ""
        p_nom_responsable_legal = ""
        p_prenom_responsable_legal = ""
        p_csp_responsable_legal = ""
        p_adresse1_responsable_legal = ""
        p_adresse2_responsable_legal = ""
        p_code_postal_responsable_legal = ""
        p_ville_responsable_legal = ""
        p_tel_domicile_responsable_legal = ""
        p_tel_travail_responsable_legal = ""
        p_tel_portable_responsable_legal = ""
        p_regime = ""
        p_redouble = False
        cadre_photo_miniature = Nothing

        ' This must come before the numero fallback, because the marker built two lines below
        ' embeds p_num_auto.
        p_num_auto = num_auto_eleve
        ' Only Nothing produces the marker. An empty or all-blank numero trims to "" and is kept
        ' as "".
        If numero_eleve IsNot Nothing Then
            p_numero = numero_eleve.Trim
        Else
            p_numero = pas_de_numero_debut & p_num_auto & pas_de_numero_fin
        End If
        If numero_ine_eleve IsNot Nothing Then p_numero_ine = numero_ine_eleve.Trim
        If numero_photo IsNot Nothing Then p_numero_photo = numero_photo.Trim
        If nom_eleve IsNot Nothing Then p_nom = nom_eleve.Trim
        If particule_eleve IsNot Nothing Then p_particule = particule_eleve.Trim
        If prenom_eleve IsNot Nothing Then p_prenom = prenom_eleve.Trim
        ' Only Nothing maps to pas_de_classe here. An empty classe stays "", whereas ChargerBDD
        ' also maps empty text to the marker.
        If classe_eleve IsNot Nothing Then
            p_classe = classe_eleve.Trim
        Else
            p_classe = pas_de_classe
        End If
        p_est_frere_soeur = est_frere_soeur_eleve
        p_sexe_garcon = sexe_garcon_eleve
        If date_naissance_eleve IsNot Nothing Then p_date_naissance = date_naissance_eleve.Trim
        If lieu_naissance_eleve IsNot Nothing Then p_lieu_naissance = lieu_naissance_eleve.Trim
        If langue1_eleve IsNot Nothing Then p_langue1 = langue1_eleve.Trim
        If langue2_eleve IsNot Nothing Then p_langue2 = langue2_eleve.Trim
        If option1_eleve IsNot Nothing Then p_option1 = option1_eleve.Trim
        If option2_eleve IsNot Nothing Then p_option2 = option2_eleve.Trim
        If etablissement_origine_eleve IsNot Nothing Then p_etablissement_origine = etablissement_origine_eleve.Trim
        If ville_origine_eleve IsNot Nothing Then p_ville_origine = ville_origine_eleve.Trim
        If formation_origine_eleve IsNot Nothing Then p_formation_origine = formation_origine_eleve.Trim
        If nom_responsable_legal_eleve IsNot Nothing Then p_nom_responsable_legal = nom_responsable_legal_eleve.Trim
        If prenom_responsable_legal_eleve IsNot Nothing Then p_prenom_responsable_legal = prenom_responsable_legal_eleve.Trim
        If csp_responsable_legal_eleve IsNot Nothing Then p_csp_responsable_legal = csp_responsable_legal_eleve.Trim
        If adresse1_responsable_legal_eleve IsNot Nothing Then p_adresse1_responsable_legal = adresse1_responsable_legal_eleve.Trim
        If adresse2_responsable_legal_eleve IsNot Nothing Then p_adresse2_responsable_legal = adresse2_responsable_legal_eleve.Trim
        If code_postal_responsable_legal_eleve IsNot Nothing Then p_code_postal_responsable_legal = code_postal_responsable_legal_eleve.Trim
        If ville_responsable_legal_eleve IsNot Nothing Then p_ville_responsable_legal = ville_responsable_legal_eleve.Trim
        If tel_domicile_responsable_legal_eleve IsNot Nothing Then p_tel_domicile_responsable_legal = tel_domicile_responsable_legal_eleve.Trim
        If tel_travail_responsable_legal_eleve IsNot Nothing Then p_tel_travail_responsable_legal = tel_travail_responsable_legal_eleve.Trim
        If tel_portable_responsable_legal_eleve IsNot Nothing Then p_tel_portable_responsable_legal = tel_portable_responsable_legal_eleve.Trim
        If regime_eleve IsNot Nothing Then p_regime = regime_eleve.Trim
        p_redouble = redouble_eleve
    End Sub
#End Region

#Region "Chargement de l'eleve"
    'Chargement eleve
    Public Sub Charger(ByVal numAuto As Long, ByVal connexionBaseEleve As OleDb.OleDbConnection)
        ' The SQL is built by appending the Long's digits, so no quoting is needed. The reader is
        ' handed to ChargerBDD, which reads it and closes it.
        Dim RS As OleDb.OleDbDataReader
        Dim sql As String = "SELECT * FROM eleves WHERE num_auto = " & numAuto.ToString & ";"

        RS = Cl_Fonctions.ExecuterSQLRetour(connexionBaseEleve, sql, False)

        ChargerBDD(RS)
    End Sub

    'Chargement eleve
    Public Sub Charger(ByVal numero As String, ByVal connexionBaseEleve As OleDb.OleDbConnection)
        ' Single quotes are doubled, so O'Neil becomes 'O''Neil'. Replace is called on numero, so
        ' passing Nothing throws before any query runs.
        Dim RS As OleDb.OleDbDataReader
        Dim sql As String = "SELECT * FROM eleves WHERE numero = '" & numero.Replace("'", "''") & "';"

        RS = Cl_Fonctions.ExecuterSQLRetour(connexionBaseEleve, sql, False)

        ChargerBDD(RS)
    End Sub

    'Chargement eleve
    Private Sub ChargerBDD(ByVal RS As OleDb.OleDbDataReader)
        ' Only the first row is used. If there is no row, or its numero is DBNull, no field
        ' changes and no error is shown.
        Try
            If RS.Read Then
                If Not RS("numero").Equals(DBNull.Value) Then
                    'la table eleve n'est plus dimensionnee CLASSE / ELEVE
                    'Lecture des infos de l'eleve en cours
                    p_num_auto = Long.Parse(RS("num_auto").ToString)
                    If Not RS("numero").Equals(DBNull.Value) Then
                        p_numero = RS("numero").ToString.Trim
                    Else
                        p_numero = pas_de_numero_debut & p_num_auto & pas_de_numero_fin
                    End If
                    ' For each column, DBNull leaves the field at its earlier value, which is the
                    ' constructor's default. Any other value is converted to text and trimmed.
                    If Not RS("numero_ine").Equals(DBNull.Value) Then p_numero_ine = RS("numero_ine").ToString.Trim
                    If Not RS("numero_photo").Equals(DBNull.Value) Then p_numero_photo = RS("numero_photo").ToString.Trim
                    If Not RS("nom").Equals(DBNull.Value) Then p_nom = RS("nom").ToString.Trim
                    ' A missing column throws when it is read. This local Try lets loading go on,
                    ' and particule keeps its earlier value. Any other exception is swallowed here
                    ' as well.
                    Try
                        If Not RS("particule").Equals(DBNull.Value) Then p_particule = RS("particule").ToString.Trim
                    Catch ex As Exception
                        'Champ non existant dans la base
                    End Try
                    If Not RS("prenom").Equals(DBNull.Value) Then p_prenom = RS("prenom").ToString.Trim
                    ' A DBNull or empty class becomes the pas_de_classe marker, as in the
                    ' class list.
                    If Not RS("classe").Equals(DBNull.Value) AndAlso RS("classe").ToString.Trim <> "" Then
                        p_classe = RS("classe").ToString.Trim
                    Else
                        p_classe = pas_de_classe
                    End If
                    ' Same guard as for particule. CBool accepts "True" or "False" or numeric
                    ' text, and any nonzero number gives True.
                    Try
                        If Not RS("est_frere_soeur").Equals(DBNull.Value) Then p_est_frere_soeur = CBool(RS("est_frere_soeur").ToString.Trim)
                    Catch ex As Exception
                        'Champ non existant dans la base
                    End Try
                    ' This column has no local guard. If the column is missing or its text is not
                    ' a Boolean, control jumps to the outer Catch, and the fields assigned above
                    ' stay loaded.
                    If Not RS("sexe_garcon").Equals(DBNull.Value) Then p_sexe_garcon = CBool(RS("sexe_garcon").ToString.Trim)
                    If Not RS("date_naissance").Equals(DBNull.Value) Then p_date_naissance = RS("date_naissance").ToString.Trim
                    If Not RS("lieu_naissance").Equals(DBNull.Value) Then p_lieu_naissance = RS("lieu_naissance").ToString.Trim
                    If Not RS("langue1").Equals(DBNull.Value) Then p_langue1 = RS("langue1").ToString.Trim
                    If Not RS("langue2").Equals(DBNull.Value) Then p_langue2 = RS("langue2").ToString.Trim
                    If Not RS("option1").Equals(DBNull.Value) Then p_option1 = RS("option1").ToString.Trim
                    If Not RS("option2").Equals(DBNull.Value) Then p_option2 = RS("option2").ToString.Trim
                    If Not RS("etablissement_origine").Equals(DBNull.Value) Then p_etablissement_origine = RS("etablissement_origine").ToString.Trim
                    If Not RS("ville_origine").Equals(DBNull.Value) Then p_ville_origine = RS("ville_origine").ToString.Trim
                    If Not RS("formation_origine").Equals(DBNull.Value) Then p_formation_origine = RS("formation_origine").ToString.Trim
                    If Not RS("nom_responsable_legal").Equals(DBNull.Value) Then p_nom_responsable_legal = RS("nom_responsable_legal").ToString.Trim
                    If Not RS("prenom_responsable_legal").Equals(DBNull.Value) Then p_prenom_responsable_legal = RS("prenom_responsable_legal").ToString.Trim
                    If Not RS("csp_responsable_legal").Equals(DBNull.Value) Then p_csp_responsable_legal = RS("csp_responsable_legal").ToString.Trim
                    If Not RS("adresse1_responsable_legal").Equals(DBNull.Value) Then p_adresse1_responsable_legal = RS("adresse1_responsable_legal").ToString.Trim
                    If Not RS("adresse2_responsable_legal").Equals(DBNull.Value) Then p_adresse2_responsable_legal = RS("adresse2_responsable_legal").ToString.Trim
                    If Not RS("code_postal_responsable_legal").Equals(DBNull.Value) Then p_code_postal_responsable_legal = RS("code_postal_responsable_legal").ToString.Trim
                    If Not RS("ville_responsable_legal").Equals(DBNull.Value) Then p_ville_responsable_legal = RS("ville_responsable_legal").ToString.Trim
                    If Not RS("tel_domicile_responsable_legal").Equals(DBNull.Value) Then p_tel_domicile_responsable_legal = RS("tel_domicile_responsable_legal").ToString.Trim
                    If Not RS("tel_travail_responsable_legal").Equals(DBNull.Value) Then p_tel_travail_responsable_legal = RS("tel_travail_responsable_legal").ToString.Trim
                    If Not RS("tel_portable_responsable_legal").Equals(DBNull.Value) Then p_tel_portable_responsable_legal = RS("tel_portable_responsable_legal").ToString.Trim
                    If Not RS("regime").Equals(DBNull.Value) Then p_regime = RS("regime").ToString.Trim
                    ' Reads back the '1' or '0' that Inserer writes. CBool("1") gives True and
                    ' CBool("0") gives False.
                    If Not RS("redouble").Equals(DBNull.Value) Then p_redouble = CBool(RS("redouble").ToString.Trim)
                End If
            End If

            ' Also reached when Read finds no row, so the reader is closed on every path that gets
            ' past Read.
            RS.Close()
        Catch ex As Exception
            ' If RS is Nothing, RS.Read above has already thrown. This check keeps a second
            ' exception out of the handler.
            If RS IsNot Nothing Then RS.Close()
            affiche_erreur(langue.get_texte("erreurLectureBDDEleve"), ex.Message, "ChargerBDD", name, True)
        End Try
    End Sub

    'Inserer un eleve
    Public Sub Inserer(Optional ByVal connexion_access As OleDb.OleDbConnection = Nothing)
        ' Declared outside the Try so the Catch can show the statement. If building the VALUES
        ' part fails, sql still holds only the INSERT column list.
        Dim sql As String = String.Empty
        Try
            ' The order of these columns must match the order of the values built on the next
            ' line. num_auto is left out.
            sql = "INSERT INTO eleves (nom, particule, prenom, numero, classe, numero_ine, numero_photo, est_frere_soeur, sexe_garcon, date_naissance, lieu_naissance, langue1, langue2, option1, option2, etablissement_origine, ville_origine, formation_origine, nom_responsable_legal, prenom_responsable_legal, csp_responsable_legal, adresse1_responsable_legal, adresse2_responsable_legal, code_postal_responsable_legal, ville_responsable_legal, tel_domicile_responsable_legal, tel_travail_responsable_legal, tel_portable_responsable_legal, regime, redouble) "
            ' Each string is quoted with its single quotes doubled, and the Booleans go in as the
            ' text '1' or '0'. Every string property must be non-Nothing: the setters accept
            ' Nothing, and Replace on it throws, which the Catch below reports.
            sql &= " VALUES ('" & nom.Replace("'", "''") & "','" & particule.Replace("'", "''") & "','" & prenom.Replace("'", "''") & "','" & numero.Replace("'", "''") & "','" & classe.Replace("'", "''") & "','" & numero_ine.Replace("'", "''") & "','" & numero_photo.Replace("'", "''") & "','" & IIf(est_frere_soeur, "1", "0") & "','" & IIf(sexe_garcon, "1", "0") & "','" & date_naissance.Replace("'", "''") & "','" & lieu_naissance.Replace("'", "''") & "','" & langue1.Replace("'", "''") & "','" & langue2.Replace("'", "''") & "','" & option1.Replace("'", "''") & "','" & option2.Replace("'", "''") & "','" & etablissement_origine.Replace("'", "''") & "','" & ville_origine.Replace("'", "''") & "','" & formation_origine.Replace("'", "''") & "','" & nom_responsable_legal.Replace("'", "''") & "','" & prenom_responsable_legal.Replace("'", "''") & "','" & csp_responsable_legal.Replace("'", "''") & "','" & adresse1_responsable_legal.Replace("'", "''") & "','" & adresse2_responsable_legal.Replace("'", "''") & "','" & code_postal_responsable_legal.Replace("'", "''") & "','" & ville_responsable_legal.Replace("'", "''") & "','" & tel_domicile_responsable_legal.Replace("'", "''") & "','" & tel_travail_responsable_legal.Replace("'", "''") & "','" & tel_portable_responsable_legal.Replace("'", "''") & "','" & regime.Replace("'", "''") & "','" & IIf(redouble, "1", "0") & "');"
            ' Falls back to the shared base_eleve connection when the caller passes none.
            Cl_Fonctions.ExecuterSQL(CType(IIf(connexion_access Is Nothing, base_eleve, connexion_access), OleDb.OleDbConnection), sql)
        Catch ex As Exception
            Cl_Fonctions.affiche_erreur(sql, ex.Message, "Inserer", name, True)
        End Try
    End Sub
#End Region

#Region "Fonctions"
    'Renvoie le contenu d'une propriete donnee
    Public Function GetPropriete(ByVal nomPropriete As champ) As String
        ' Looks up a public property whose name is the enum member's text. aucun has no
        ' property and gives "", so it neither sorts nor differs.
        Dim type As Type = Me.GetType()
        ' GetProperty matches the name case-sensitively and returns Nothing when no public
        ' property matches. Through CStr a Boolean comes back as "True" or "False", and num_auto
        ' comes back as its digits.
        Dim propriete As Reflection.PropertyInfo = type.GetProperty(nomPropriete.ToString)
        If propriete Is Nothing Then Return ""
        Return CStr(propriete.GetValue(Me, Nothing))
    End Function

    'Retourne le nombre de photos associees à un eleve
    Public Function get_nb_photos(Optional ByVal type_photo As TypePhoto = TypePhoto.Normal) As Integer
        ' Counts the files that the shared helper lists for this numero and type in the photo
        ' folder. If the helper returns Nothing, or an error is reported, the result is 0.
        Dim nb As Integer = 0
        Dim fichiers As ArrayList
        Try
            fichiers = Cl_Fonctions.get_fichiers_images_dans_repertoire(repertoire_en_cours & repertoire_photos, numero, False, type_photo)
            If fichiers IsNot Nothing Then nb = fichiers.Count
        Catch ex As Exception
            affiche_erreur(langue.get_texte("erreurComptageNbPhotos"), ex.Message, "get_nb_photos", name, True)
        End Try
        Return nb
    End Function

    'Retourne le chemin de la photo de l'eleve
    Public Function get_chemin_photo(ByVal type_photo As TypePhoto, Optional ByVal index_photo As Integer = -1) As String
        ' Index -1 means "the next free index", which gives a path for a new photo. For numero
        ' "123" and index 2 the name is "123-2", then the type suffix, then the photo extension.
        If index_photo = -1 Then index_photo = get_prochain_index(type_photo)
        Return repertoire_en_cours & repertoire_photos & numero.Trim & "-" & index_photo.ToString & get_nom_type_photo(type_photo) & extension_photos
    End Function

    'Retourne le chemin de la photo de l'eleve (ancienne methode)
    Public Function get_chemin_photo_ancien() As String
        ' Uses the older layout: the numero alone, with no index and no type suffix.
        Return repertoire_en_cours & repertoire_photos & numero.Trim & extension_photos
    End Function

    'Retourne le chemin de la photo pour l'export semi-permanent #2144
    Public Function get_chemin_photo_classe(ByVal type_photo As TypePhoto) As String
        ' Builds one file per class, not per student. classe goes through
        ' enlever_caracteres_speciaux before it becomes part of a file name.
        Return repertoire_en_cours & repertoire_photos & sous_repertoire_photos_classes & enlever_caracteres_speciaux(classe) & get_nom_type_photo(type_photo) & extension_photos
    End Function

    'Retourne le chemin de la photo en mode export permanent
    Public Function get_chemin_photo_nominative(Optional ByVal index_photo As Integer = -1) As String
        If index_photo = -1 Then index_photo = get_prochain_index(TypePhoto.Normal)
        ' The permanent-export path uses a class sub-folder and the student's "nom prenom" as the
        ' file name. classe, nom and prenom are used as they stand, unlike
        ' get_chemin_photo_classe.
        Return repertoire_en_cours & repertoire_photos_export_permanent & classe & "\" & nom & " " & prenom & extension_photos
    End Function

    'Retourne le repertoire des photos en mode export permanent #2144
    Public Function get_repertoire_photo_nominative() As String
        ' This is the same folder that get_chemin_photo_nominative places its file in.
        Return repertoire_en_cours & repertoire_photos_export_permanent & classe & "\"
    End Function

    'Retourne tous les noms de photos associes a cet eleve 
    Public Function get_toutes_photos(Optional ByVal type_photo As TypePhoto = TypePhoto.Normal) As ArrayList
        ' Uses the same helper and arguments as get_nb_photos, so both see the same set of files.
        Return Cl_Fonctions.get_fichiers_images_dans_repertoire(Cl_InfosApplication.repertoire_en_cours & repertoire_photos, numero, False, type_photo)
    End Function

    'Retourne le prochain index libre pour un eleve donne
    Public Function get_prochain_index(ByVal type_photo As TypePhoto) As Integer
        ' Returns one more than the highest index found among the existing files, as read by
        ' get_index_photo from each name. Files with indexes 1 and 3 give 4, so gaps are never
        ' reused. No files gives 1.
        Dim prochain_index As Integer = 1
        Dim index_en_cours As Integer = 0
        Dim photos As ArrayList
        Dim encore_une_passe As Boolean = True
        Try
            photos = get_fichiers_images_dans_repertoire(repertoire_en_cours & repertoire_photos, numero, False, type_photo)
            If photos IsNot Nothing Then
                While encore_une_passe
                    encore_une_passe = False
                    For Each fichier As FileInfo In photos
                        index_en_cours = get_index_photo(fichier.Name)
                        If index_en_cours + 1 > prochain_index Then
                            prochain_index = index_en_cours + 1
                        End If
                    Next
                End While
            End If
        Catch ex As Exception
            affiche_erreur(langue.get_texte("erreurExtractionProchainIndex") & " " & numero, ex.Message, "get_prochain_index", name, True)
            ' On error, whatever maximum the partial scan had reached is dropped and the first
            ' index is returned.
            prochain_index = 1
        End Try
        Return prochain_index
    End Function

    'Renvoie true si la photo d'index passe en parametre existe dans la base
    Public Function photo_existe(ByVal index_photo As Integer, Optional ByVal type_photo As TypePhoto = TypePhoto.Normal)
        ' Checks the same path that get_chemin_photo builds for this type and index. Any exception
        ' while building the path or checking the file gives False.
        Try
            Dim photo As String = get_chemin_photo(type_photo, index_photo)
            If File.Exists(photo) Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    'Renomme les photos associees a l'eleve en cours
    Public Sub renommer_photos(ByVal nouveau_eleve As Cl_Eleve)
        ' Looks files up under this object's numero, so call it before this object's numero is
        ' changed.
        Dim anciennes_photos As ArrayList
        Dim nouveau_nom_photo As String
        Try
            anciennes_photos = get_toutes_photos(TypePhoto.Normal)
            ' Only Normal and Reduit files are renamed; Miniature files keep their old names. If
            ' the first listing is Nothing, AddRange throws and the Catch reports it.
            anciennes_photos.AddRange(get_toutes_photos(TypePhoto.Reduit))
            For Each photo As FileInfo In anciennes_photos
                ' Replaces every occurrence of numero followed by "-" in the name. Old numero 12
                ' and new numero 345 turn "12-1…" into "345-1…".
                nouveau_nom_photo = photo.Name.Replace(numero & "-", nouveau_eleve.numero & "-")
                ' Rename fails if the target file already exists. The Catch then ends the loop,
                ' and the files renamed before that point keep their new names.
                Rename(photo.FullName, photo.DirectoryName & "\" & nouveau_nom_photo)
            Next
        Catch ex As Exception
            affiche_erreur(langue.get_texte("erreurRenommerPhotoEleve") & " " & numero, ex.Message, "renommer_photos", name, True)
        End Try
    End Sub

    'Supprime toutes les photos associees a un eleve
    Public Sub supprimer_photos()
        ' Each type gets its own call with its own Try, so a failure on one type still lets the
        ' others be deleted.
        supprimer_photos(TypePhoto.Normal)
        supprimer_photos(TypePhoto.Reduit)
        supprimer_photos(TypePhoto.Miniature)
    End Sub

    'Supprime toutes les photos associees a un eleve
    Public Sub supprimer_photos(ByVal type_photo As TypePhoto)
        Dim photos As ArrayList

        Try
            photos = get_toutes_photos(type_photo)
            ' The first file that fails to delete stops the loop for this type, and the files
            ' already deleted stay gone.
            For Each fichier As FileInfo In photos
                fichier.Delete()
            Next
        Catch ex As Exception
            affiche_erreur(langue.get_texte("erreurSuppressionPhotosEleve") & " " & numero, ex.Message, "supprimer_photos", name, True)
        End Try
    End Sub
#End Region

End Class
