-- Leggi Tarsu database as LeggiRuolo reads it (the Access stand-in's SQLite form, see stubs/AccessOdbc):
-- one row in Flussi per imported file, its buildings (Uiu) and their subjects (Soggetti, with the person
-- in Pf or the company in Pnf). Text compares case-insensitively as in Access; dates are ISO text.
CREATE TABLE Flussi (IDImport INTEGER, DataIniziale DATETIME, N_File INTEGER, N_File_Tot INTEGER,
    comune VARCHAR(255) COLLATE NOCASE, provincia VARCHAR(2) COLLATE NOCASE, cap VARCHAR(5) COLLATE NOCASE);
CREATE TABLE Uiu (Uiu_Id INTEGER, IDImport INTEGER, Categoria VARCHAR(3) COLLATE NOCASE,
    DescrizioneCategoria VARCHAR(255) COLLATE NOCASE, Superficie DOUBLE, TotAmb DOUBLE, SezUrb VARCHAR(3) COLLATE NOCASE,
    Foglio VARCHAR(5) COLLATE NOCASE, Numero VARCHAR(5) COLLATE NOCASE, Denominatore VARCHAR(4) COLLATE NOCASE,
    Sub VARCHAR(4) COLLATE NOCASE, TotA DOUBLE, TotB DOUBLE, TotC DOUBLE, TotH DOUBLE, Localita VARCHAR(255) COLLATE NOCASE,
    IndirizzoFabbricato VARCHAR(255) COLLATE NOCASE, Piano VARCHAR(10) COLLATE NOCASE, Interno VARCHAR(10) COLLATE NOCASE,
    Scala VARCHAR(10) COLLATE NOCASE);
CREATE TABLE Soggetti (Soggetti_Id INTEGER, Uiu_Id INTEGER);
CREATE TABLE Pf (Soggetti_Id INTEGER, CF VARCHAR(16) COLLATE NOCASE, Cognome VARCHAR(255) COLLATE NOCASE,
    Nome VARCHAR(255) COLLATE NOCASE, CodiceSesso VARCHAR(1) COLLATE NOCASE, DataNascita DATETIME,
    CodiceComune VARCHAR(4) COLLATE NOCASE, comune VARCHAR(255) COLLATE NOCASE);
CREATE TABLE Pnf (Soggetti_Id INTEGER, CF VARCHAR(16) COLLATE NOCASE, Denominazione VARCHAR(255) COLLATE NOCASE,
    CodiceComune VARCHAR(4) COLLATE NOCASE, comune VARCHAR(255) COLLATE NOCASE);
