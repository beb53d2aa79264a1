-- Schema of the database the program opens; the build creates Bases/Service_Base_de_Donnees.Accdb from it.

CREATE TABLE Utilisateurs (
    Identification TEXT COLLATE NOCASE,
    Nom            TEXT COLLATE NOCASE,
    Prenom         TEXT COLLATE NOCASE,
    MotdePasse     TEXT COLLATE NOCASE
);

CREATE TABLE Ministers (
    Identification TEXT COLLATE NOCASE,
    Minister       TEXT COLLATE NOCASE,
    Nomination     TEXT COLLATE NOCASE
);

CREATE TABLE Etablissements (
    Identification TEXT COLLATE NOCASE,
    Id_Minister    TEXT COLLATE NOCASE,
    Codification   TEXT COLLATE NOCASE,
    Etablissement  TEXT COLLATE NOCASE,
    Adresse        TEXT COLLATE NOCASE,
    CompteGeneral  TEXT COLLATE NOCASE
);

CREATE TABLE Budgets (
    Identification       TEXT COLLATE NOCASE,
    ID_Etablissement     TEXT COLLATE NOCASE,
    AnneeGestion         INTEGER,
    MontantGlobalDepense REAL,
    MontantGlobalRecette REAL
);

CREATE TABLE Details_Budgets (
    Identification   TEXT COLLATE NOCASE,
    ID_Budget        TEXT COLLATE NOCASE,
    ID_Section       TEXT COLLATE NOCASE,
    ID_Chapitre      TEXT COLLATE NOCASE,
    ID_Article       TEXT COLLATE NOCASE,
    Montant          REAL,
    Type             TEXT COLLATE NOCASE,
    AnneGestion      INTEGER,
    ID_Etablissement TEXT COLLATE NOCASE
);

CREATE TABLE Articles_Budgetaires (
    Identification TEXT COLLATE NOCASE,
    ID_Chapitre    TEXT COLLATE NOCASE,
    ID_Minister    TEXT COLLATE NOCASE,
    ID_Section     TEXT COLLATE NOCASE,
    Type           TEXT COLLATE NOCASE,
    Codification   TEXT COLLATE NOCASE,
    Article        TEXT COLLATE NOCASE
);

CREATE TABLE Chapitres (
    Identification TEXT COLLATE NOCASE,
    ID_Section     TEXT COLLATE NOCASE,
    ID_Minister    TEXT COLLATE NOCASE,
    Codification   TEXT COLLATE NOCASE,
    Chapitre       TEXT COLLATE NOCASE
);

CREATE TABLE Sections (
    Identification TEXT COLLATE NOCASE,
    Codification   TEXT COLLATE NOCASE,
    Section        TEXT COLLATE NOCASE,
    ID_Minister    TEXT COLLATE NOCASE
);

CREATE TABLE Titres_Perceptions_Emis (
    Identification      TEXT COLLATE NOCASE,
    ID_Etablissement    TEXT COLLATE NOCASE,
    ID_ChapitreRecette  TEXT COLLATE NOCASE,
    Numero              INTEGER,
    dateTitre           DATE,
    TitrePerceptionEmis TEXT COLLATE NOCASE,
    Montant             REAL
);

CREATE TABLE Recouvrements (
    Identification         TEXT COLLATE NOCASE,
    ID_Etablissement       TEXT COLLATE NOCASE,
    ID_TitrePerceptionEmis TEXT COLLATE NOCASE,
    DateRecouvrement       DATE,
    Montant                REAL
);

CREATE TABLE Titres_Annulations (
    Identification         TEXT COLLATE NOCASE,
    ID_TitrePerceptionEmis TEXT COLLATE NOCASE,
    Numero                 INTEGER,
    DateTitre              DATE,
    Montant                REAL
);

CREATE TABLE Chapitres_Recettes (
    Identification       TEXT COLLATE NOCASE,
    ID_Minister          TEXT COLLATE NOCASE,
    Codification         TEXT COLLATE NOCASE,
    ChapitreRecette      TEXT COLLATE NOCASE,
    ID_ArticleBudgetaire TEXT COLLATE NOCASE
);

CREATE TABLE Mondats_Budgetaires (
    Identification   TEXT COLLATE NOCASE,
    ID_Etablissement TEXT COLLATE NOCASE,
    Numero           TEXT COLLATE NOCASE,
    DateMondat       DATE,
    MontantBrut      REAL
);

CREATE TABLE Details_Mondats_Budgetaires (
    Identification   TEXT COLLATE NOCASE,
    ID_Article       TEXT COLLATE NOCASE,
    ID_Mondat        TEXT COLLATE NOCASE,
    Montant          REAL,
    ID_Etablissement TEXT COLLATE NOCASE,
    AnneGestion      INTEGER
);

CREATE TABLE Operations_sur_Comptes_a_Credites (
    Identification    TEXT COLLATE NOCASE,
    ID_Etablissement  TEXT COLLATE NOCASE,
    ID_Mondat         TEXT COLLATE NOCASE,
    ID_CompteaCredite TEXT COLLATE NOCASE,
    Montant           REAL
);

CREATE TABLE Comptes_a_credites (
    Identification TEXT COLLATE NOCASE,
    Codification   TEXT COLLATE NOCASE,
    Compte         TEXT COLLATE NOCASE,
    Type           TEXT COLLATE NOCASE
);

CREATE TABLE Recettes_Horts_Budgetaires (
    Identification   TEXT COLLATE NOCASE,
    ID_Rubrique      TEXT COLLATE NOCASE,
    ID_Etablissement TEXT COLLATE NOCASE,
    Gestion          TEXT COLLATE NOCASE,
    Recette          TEXT COLLATE NOCASE,
    DateSizer        TEXT COLLATE NOCASE,
    Montant          REAL
);

CREATE TABLE Depenses_Horts_Budgetaires (
    Identification   TEXT COLLATE NOCASE,
    ID_Etablissement TEXT COLLATE NOCASE,
    Gestion          TEXT COLLATE NOCASE,
    DateSizer        TEXT COLLATE NOCASE,
    MontantDepense   REAL,
    ID_Rubrique      TEXT COLLATE NOCASE,
    ID_Recette       TEXT COLLATE NOCASE
);

CREATE TABLE Rubriques (
    Identification TEXT COLLATE NOCASE,
    Codification   TEXT COLLATE NOCASE,
    Rubrique       TEXT COLLATE NOCASE
);

CREATE TABLE Precomptes_Mondats (
    Identification   TEXT COLLATE NOCASE,
    ID_Etablissement TEXT COLLATE NOCASE,
    ID_Mondat        TEXT COLLATE NOCASE,
    ID_Section       TEXT COLLATE NOCASE,
    ID_Chapitre      TEXT COLLATE NOCASE,
    ID_Article       TEXT COLLATE NOCASE,
    Montant          REAL
);

CREATE TABLE Precomptes_Mandats (
    Identification   TEXT COLLATE NOCASE,
    ID_Etablissement TEXT COLLATE NOCASE,
    ID_Mandat        TEXT COLLATE NOCASE,
    ID_Section       TEXT COLLATE NOCASE,
    ID_Chapitre      TEXT COLLATE NOCASE,
    ID_Article       TEXT COLLATE NOCASE,
    Montant          REAL
);

CREATE TABLE Journees (
    Identification       TEXT COLLATE NOCASE,
    DateJournee          DATE,
    Montant              REAL,
    MontantCCP           REAL,
    MontantBncaire       REAL,
    MontantEtablissement REAL,
    ChequeCCP            REAL,
    ChequeBancaire       REAL
);

CREATE TABLE Mandats_Journees (
    Identification TEXT COLLATE NOCASE,
    ID_Mandat      TEXT COLLATE NOCASE,
    ID_Journee     TEXT COLLATE NOCASE
);

CREATE TABLE Cheques (
    Identification TEXT COLLATE NOCASE,
    ID_Journee     TEXT COLLATE NOCASE,
    Numero         TEXT COLLATE NOCASE,
    Montant        REAL,
    "Order"        TEXT COLLATE NOCASE
);

INSERT INTO Utilisateurs (Identification, Nom, Prenom, MotdePasse) VALUES ('00001', 'Admin', 'Admin', 'Admin');
