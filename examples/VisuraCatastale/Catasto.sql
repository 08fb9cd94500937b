-- Cadastral database (the Access stand-in's SQLite form, see stubs/AccessOdbc) with the tables the queries of
-- AccertaTuData/Catasto/Catasto.cs read, and a small sample: one municipality, one import and one
-- building with two owners. Text compares case-insensitively as in Access; dates are ISO text.
CREATE TABLE GDT_Comuni (codice_catastale VARCHAR(4) COLLATE NOCASE PRIMARY KEY, comune VARCHAR(255) COLLATE NOCASE,
    provincia VARCHAR(2) COLLATE NOCASE);
CREATE TABLE CAT_ImportParametri (IDImport INTEGER PRIMARY KEY, ComuneRichiesta VARCHAR(4) COLLATE NOCASE,
    DataRichiesta DATETIME);
CREATE TABLE CAT_FabbricatiIdentificativi (fIDImport INTEGER, IdentificativoImmobile INTEGER,
    SezioneUrbana VARCHAR(3) COLLATE NOCASE, Foglio VARCHAR(4) COLLATE NOCASE, Numero VARCHAR(5) COLLATE NOCASE,
    Subalterno VARCHAR(4) COLLATE NOCASE, IncrociaDocfa VARCHAR(1) COLLATE NOCASE,
    IncrociaPlanimetria VARCHAR(1) COLLATE NOCASE, IncrocioTaresSupCalpestabile INTEGER, IncrocioTaresTotAmbienti INTEGER);
CREATE TABLE CAT_FabbricatiDati (fIDImport INTEGER, IdentificativoImmobile INTEGER, Zona VARCHAR(3) COLLATE NOCASE,
    Categoria VARCHAR(3) COLLATE NOCASE, Classe VARCHAR(2) COLLATE NOCASE, Consistenza DOUBLE, Superficie INTEGER,
    RenditaLire DOUBLE, RenditaEuro DOUBLE, Partita VARCHAR(7) COLLATE NOCASE, Annotazione VARCHAR(200) COLLATE NOCASE,
    DataRegistrazioneAtti1 DATETIME);
CREATE TABLE CAT_FabbricatiIndirizzi (fIDImport INTEGER, IdentificativoImmobile INTEGER, Toponimo INTEGER,
    Indirizzo VARCHAR(50) COLLATE NOCASE, Civico1 VARCHAR(6) COLLATE NOCASE);
CREATE TABLE CAT_Toponimi (CodToponimo INTEGER PRIMARY KEY, DescrizioneToponimo VARCHAR(50) COLLATE NOCASE);
CREATE TABLE CAT_Titolarita (fIDImport INTEGER, IdentificativoImmobile INTEGER, IdentificativoSoggetto INTEGER,
    CodiceDiritto VARCHAR(3) COLLATE NOCASE, QuotaNumeratore INTEGER, QuotaDenominatore INTEGER,
    DataRegistrazioneAtti1 DATETIME, NumeroNota1 VARCHAR(6) COLLATE NOCASE);
CREATE TABLE CAT_DirittiTipi (CodDiritto VARCHAR(3) COLLATE NOCASE PRIMARY KEY, DescrizioneDirittto VARCHAR(100) COLLATE NOCASE);
CREATE TABLE CAT_SoggettiPF (fIDImport INTEGER, IdentificativoSoggetto INTEGER, CodiceFiscale VARCHAR(16) COLLATE NOCASE,
    Cognome VARCHAR(50) COLLATE NOCASE, Nome VARCHAR(50) COLLATE NOCASE, DataNascita DATETIME,
    LuogoNascita VARCHAR(4) COLLATE NOCASE);
CREATE TABLE CAT_SoggettiPG (fIDImport INTEGER, IdentificativoSoggetto INTEGER, CodiceFiscale VARCHAR(11) COLLATE NOCASE,
    Denominazione VARCHAR(150) COLLATE NOCASE, Sede VARCHAR(4) COLLATE NOCASE);

INSERT INTO GDT_Comuni VALUES ('L219', 'Torino', 'TO');
INSERT INTO CAT_Toponimi VALUES (1, 'VIA'), (2, 'PIAZZA'), (3, 'CORSO');
INSERT INTO CAT_DirittiTipi VALUES ('1', 'Proprietà'), ('2', 'Nuda proprietà'), ('3', 'Usufrutto');
-- The sample: import 1, building 1001 (sheet 12, number 345, sub 6) owned 2/3 and 1/3.
INSERT INTO CAT_ImportParametri VALUES (1, 'L219', '2024-03-15');
INSERT INTO CAT_FabbricatiIdentificativi VALUES (1, 1001, NULL, '12', '345', '6', NULL, NULL, 92, 98);
INSERT INTO CAT_FabbricatiDati VALUES (1, 1001, '1', 'A/2', '3', 5.5, 98, 1210000, 624.91, '1234',
    'Classamento proposto e validato', '2015-11-09');
INSERT INTO CAT_FabbricatiIndirizzi VALUES (1, 1001, 1, 'DEI MILLE', '15');
INSERT INTO CAT_SoggettiPF VALUES (1, 501, 'RSSMRA70A01L219X', 'ROSSI', 'MARIO', '1970-01-01', 'L219'),
    (1, 502, 'BNCNNA72B41L219Y', 'BIANCHI', 'ANNA', '1972-02-01', 'L219');
INSERT INTO CAT_Titolarita VALUES (1, 1001, 501, '1', 2, 3, '2015-11-09', '12345'),
    (1, 1001, 502, '1', 1, 3, '2015-11-09', '12345');
