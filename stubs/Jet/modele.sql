-- Stands in for the Access template modele.mdb that the program copies for each new pupil base.
-- The stand-in .mdb is a SQLite file; the Jet project builds modele.mdb from this file with
--   sqlite3 -bail modele.mdb < modele.sql
-- Text columns compare without regard to case (COLLATE NOCASE; the stand-in gives NOCASE a
-- culture-aware, case-insensitive comparison). Yes/no columns are declared YESNO, read back as
-- Boolean, and, as in Access, never hold NULL (0 = No, -1 = Yes).
CREATE TABLE eleves (
  num_auto INTEGER PRIMARY KEY AUTOINCREMENT,
  numero TEXT COLLATE NOCASE,
  numero_ine TEXT COLLATE NOCASE,
  numero_photo TEXT COLLATE NOCASE,
  nom TEXT COLLATE NOCASE,
  particule TEXT COLLATE NOCASE,
  prenom TEXT COLLATE NOCASE,
  classe TEXT COLLATE NOCASE,
  sexe_garcon YESNO NOT NULL ON CONFLICT REPLACE DEFAULT 0,
  est_frere_soeur YESNO NOT NULL ON CONFLICT REPLACE DEFAULT 0,
  date_naissance TEXT COLLATE NOCASE,
  lieu_naissance TEXT COLLATE NOCASE,
  langue1 TEXT COLLATE NOCASE,
  langue2 TEXT COLLATE NOCASE,
  option1 TEXT COLLATE NOCASE,
  option2 TEXT COLLATE NOCASE,
  etablissement_origine TEXT COLLATE NOCASE,
  ville_origine TEXT COLLATE NOCASE,
  formation_origine TEXT COLLATE NOCASE,
  nom_responsable_legal TEXT COLLATE NOCASE,
  prenom_responsable_legal TEXT COLLATE NOCASE,
  csp_responsable_legal TEXT COLLATE NOCASE,
  adresse1_responsable_legal TEXT COLLATE NOCASE,
  adresse2_responsable_legal TEXT COLLATE NOCASE,
  code_postal_responsable_legal TEXT COLLATE NOCASE,
  ville_responsable_legal TEXT COLLATE NOCASE,
  tel_domicile_responsable_legal TEXT COLLATE NOCASE,
  tel_travail_responsable_legal TEXT COLLATE NOCASE,
  tel_portable_responsable_legal TEXT COLLATE NOCASE,
  regime TEXT COLLATE NOCASE,
  redouble YESNO NOT NULL ON CONFLICT REPLACE DEFAULT 0
);
CREATE TABLE infos_etablissement (
  libelle TEXT COLLATE NOCASE,
  code_postal TEXT COLLATE NOCASE,
  ville TEXT COLLATE NOCASE,
  annee_scolaire TEXT COLLATE NOCASE,
  code TEXT COLLATE NOCASE
);
CREATE TABLE versions (
  numero_version TEXT COLLATE NOCASE,
  est_trombino YESNO NOT NULL ON CONFLICT REPLACE DEFAULT 0
);
