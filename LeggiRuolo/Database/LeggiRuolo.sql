-- LeggiRuolo database (the Access stand-in's SQLite form, see stubs/AccessOdbc): the tables the program
-- reads and writes, the lookups and the first user. Text compares case-insensitively as in Access;
-- dates are ISO text, which the stand-in writes and reads back as dates.
CREATE TABLE Testata (IDTestata INTEGER, fIDImport INTEGER, DataImport DATETIME, CodiceEnteImpositore INTEGER,
    DataInvioFornitura DATETIME);
CREATE TABLE InizioRuolo (IDInizioRuolo INTEGER, fIDImport INTEGER, CodiceComune INTEGER, ProgressivoMinuta INTEGER,
    TipoRuolo INTEGER, NumeroRuolo INTEGER, NumeroRate INTEGER, TipoNormaleCoattivo INTEGER, CodiceSede INTEGER,
    TipoCompenso INTEGER, RuoloICIAP VARCHAR(1) COLLATE NOCASE, NumeroConvenzione INTEGER, FlagArticolo896465 INTEGER);
CREATE TABLE Intestatario (IDIntestatario INTEGER, fIDImport INTEGER, CodiceComune INTEGER, ProgressivoMinuta INTEGER,
    CodicePartita VARCHAR(14) COLLATE NOCASE, CFIntestatarioRuolo VARCHAR(16) COLLATE NOCASE, NumeroContribuente INTEGER,
    CodiceControlloNumeroContribuente INTEGER, DomicilioFiscale VARCHAR(78) COLLATE NOCASE, CodiceIndirizzo INTEGER,
    Indirizzo VARCHAR(30) COLLATE NOCASE, NumeroCivico INTEGER, LetteraCivico VARCHAR(2) COLLATE NOCASE, Km DOUBLE,
    CAP INTEGER, CodiceBelfiore VARCHAR(4) COLLATE NOCASE, Localita VARCHAR(21) COLLATE NOCASE,
    AltroRecapito VARCHAR(78) COLLATE NOCASE, AltroRecapitoCodiceIndirizzo INTEGER,
    AltroRecapitoIndirizzo VARCHAR(30) COLLATE NOCASE, AltroRecapitoNumeroCivico INTEGER,
    AltroRecapitoLetteraCivico VARCHAR(2) COLLATE NOCASE, AltroRecapitoKm DOUBLE, AltroRecapitoCAP INTEGER,
    AltroRecapitoCodiceBelfiore VARCHAR(4) COLLATE NOCASE, AltroRecapitoLocalita VARCHAR(21) COLLATE NOCASE,
    NaturaGiuridica INTEGER, Cognome VARCHAR(24) COLLATE NOCASE, Nome VARCHAR(20) COLLATE NOCASE,
    Sesso VARCHAR(1) COLLATE NOCASE, DataNascita DATETIME, CodiceBelfioreComuneNascita VARCHAR(4) COLLATE NOCASE,
    DenominazioneSocieta VARCHAR(76) COLLATE NOCASE, IndicatorePartitaCointestata VARCHAR(1) COLLATE NOCASE,
    INCROCIOCODFISC VARCHAR(1) COLLATE NOCASE, INCROCIO_CAT_DATI_METRICI TEXT COLLATE NOCASE,
    INCROCIOINDIRIZZO VARCHAR(255) COLLATE NOCASE);
CREATE TABLE Cointestatario (IDCointestatario INTEGER, fIDImport INTEGER, CodiceComune INTEGER, ProgressivoMinuta INTEGER,
    CodicePartita VARCHAR(14) COLLATE NOCASE, CodiceFiscaleDebitore VARCHAR(16) COLLATE NOCASE,
    DomicilioFiscale VARCHAR(78) COLLATE NOCASE, CodiceIndirizzo INTEGER, Indirizzo VARCHAR(30) COLLATE NOCASE,
    NumeroCivico INTEGER, LetteraCivico VARCHAR(2) COLLATE NOCASE, Km DOUBLE, CAP INTEGER,
    CodiceBelfiore VARCHAR(4) COLLATE NOCASE, Localita VARCHAR(21) COLLATE NOCASE, AltroRecapito VARCHAR(78) COLLATE NOCASE,
    AltroRecapitoCodiceIndirizzo INTEGER, AltroRecapitoIndirizzo VARCHAR(30) COLLATE NOCASE,
    AltroRecapitoNumeroCivico INTEGER, AltroRecapitoLetteraCivico VARCHAR(2) COLLATE NOCASE, AltroRecapitoKm DOUBLE,
    AltroRecapitoCAP INTEGER, AltroRecapitoCodiceBelfiore VARCHAR(4) COLLATE NOCASE,
    AltroRecapitoLocalita VARCHAR(21) COLLATE NOCASE, NaturaGiuridica INTEGER, Cognome VARCHAR(24) COLLATE NOCASE,
    Nome VARCHAR(20) COLLATE NOCASE, Sesso VARCHAR(1) COLLATE NOCASE, DataNascita DATETIME,
    CodiceBelfioreComuneNascita VARCHAR(4) COLLATE NOCASE, DenominazioneSocieta VARCHAR(76) COLLATE NOCASE);
CREATE TABLE DatiContabili (IDDatiContabili INTEGER, fIDImport INTEGER, CodiceComune INTEGER, ProgressivoMinuta INTEGER,
    CodicePartita VARCHAR(14) COLLATE NOCASE, AnnoRiferimento INTEGER, CodiceTributo VARCHAR(4) COLLATE NOCASE,
    Imponibile DOUBLE, Imposta DOUBLE, NumeroSemestriCalcoloInteressi INTEGER, DataDecorrenzaInteressi DATETIME,
    CodiceReparto VARCHAR(2) COLLATE NOCASE, InformazioniCartella VARCHAR(75) COLLATE NOCASE,
    InformazioniRuolo VARCHAR(33) COLLATE NOCASE, DatiIscrizioneRuolo VARCHAR(1) COLLATE NOCASE,
    NumeroAvviso VARCHAR(11) COLLATE NOCASE, DescrizioneTitolo VARCHAR(15) COLLATE NOCASE,
    TipoIscrizione VARCHAR(2) COLLATE NOCASE, NumeroOrdinanza VARCHAR(12) COLLATE NOCASE, DataOrdinanza DATETIME,
    TargaAutomobilistica VARCHAR(12) COLLATE NOCASE, DatiMatricola VARCHAR(1) COLLATE NOCASE);
CREATE TABLE FineRuolo (IDFineRuolo INTEGER, fIDImport INTEGER, CodiceComune INTEGER, ProgressivoMinuta INTEGER,
    TotaleRecords INTEGER, TotaleRecordsN2 INTEGER, TotaleRecordsN3 INTEGER, TotaleRecordsN4 INTEGER, TotaleImposta INTEGER);
CREATE TABLE FineFile (IDFineFile INTEGER, fIDImport INTEGER, CodiceEnteImpositore INTEGER, TotaleRecords INTEGER,
    TotaleRecordsN1 INTEGER, TotaleRecordsN2 INTEGER, TotaleRecordsN3 INTEGER, TotaleRecordsN4 INTEGER, TotaleRecordsN5 INTEGER);
CREATE TABLE PosteImport (IDImport INTEGER, NomeFile VARCHAR(255) COLLATE NOCASE, DataImport DATETIME);
-- fIDImport and Importo are spelled as Esplora's grids name them (Mono finds grid columns case-sensitively).
CREATE TABLE PosteDati (IDRigaPoste INTEGER, fIDImport INTEGER, RigaDestinatario1 VARCHAR(255) COLLATE NOCASE,
    RigaDestinatario2 VARCHAR(255) COLLATE NOCASE, RigaDestinatario3 VARCHAR(255) COLLATE NOCASE,
    RigaDestinatario4 VARCHAR(255) COLLATE NOCASE, Estero VARCHAR(255) COLLATE NOCASE, NOME1 VARCHAR(255) COLLATE NOCASE,
    INDIRIZZO VARCHAR(255) COLLATE NOCASE, CAP VARCHAR(255) COLLATE NOCASE, DEST VARCHAR(255) COLLATE NOCASE,
    PROV VARCHAR(255) COLLATE NOCASE, IBAN VARCHAR(255) COLLATE NOCASE, DOM VARCHAR(255) COLLATE NOCASE, PERC_ECA DOUBLE,
    ADD_ECA DOUBLE, PERC_MAGG_MECA DOUBLE, MAGG_ECA DOUBLE, PERC_TRIB_PROV DOUBLE, TRIB_PROV DOUBLE, TOT_NETTO DOUBLE,
    SPPOST DOUBLE, TOTALE DOUBLE, CODFISC VARCHAR(255) COLLATE NOCASE, INCROCIOCODFISC VARCHAR(1) COLLATE NOCASE,
    INCROCIO_CAT_DATI_METRICI TEXT COLLATE NOCASE, INCROCIOINDIRIZZO VARCHAR(255) COLLATE NOCASE);
CREATE TABLE PosteDettagli (IDDettaglio INTEGER, fIDImport INTEGER, fIDRigaPoste INTEGER, NumeroOrdine INTEGER,
    Anno INTEGER, UBIC VARCHAR(255) COLLATE NOCASE, CAT VARCHAR(255) COLLATE NOCASE, MQ INTEGER, TARIFFA INTEGER,
    RIDUZIONE INTEGER, MAGGIORAZIONE INTEGER, CAUSALE VARCHAR(255) COLLATE NOCASE, Importo DOUBLE);
CREATE TABLE PosteRate (IDPosteRate INTEGER, fIDimport INTEGER, fIDRigaPoste INTEGER, NumeroOrdine INTEGER, VCAMPO INTEGER,
    XRATA DOUBLE, SCADE DATETIME, FlagRataTotale VARCHAR(1) COLLATE NOCASE);
CREATE TABLE Sincronizzazione (NumeroRecordSoggettiTarsu INTEGER, NumeroRecordFabbricatiTarsu INTEGER);
INSERT INTO Sincronizzazione VALUES (0, 0);
-- The build the database is at (AggiornamentiVersione.Applica brings older ones up to the program's).
CREATE TABLE Versione (Build INTEGER);
INSERT INTO Versione VALUES (24);

CREATE TABLE TipoRuolo (IDTipoRuolo INTEGER PRIMARY KEY, DescrizioneTipoRuolo VARCHAR(255) COLLATE NOCASE);
INSERT INTO TipoRuolo VALUES (1, 'Ordinario'), (2, 'Straordinario');
CREATE TABLE TipoTributi (CodiceTributo VARCHAR(4) COLLATE NOCASE PRIMARY KEY, DescrizioneTributo VARCHAR(255) COLLATE NOCASE);
INSERT INTO TipoTributi VALUES ('3944', 'TARI - tassa sui rifiuti'), ('3945', 'TARI - interessi'), ('3946', 'TARI - sanzioni');
CREATE TABLE Comuni (codice_catastale VARCHAR(4) COLLATE NOCASE PRIMARY KEY, comune VARCHAR(255) COLLATE NOCASE,
    provincia VARCHAR(2) COLLATE NOCASE);
INSERT INTO Comuni VALUES ('H501', 'ROMA', 'RM'), ('F205', 'MILANO', 'MI'), ('F839', 'NAPOLI', 'NA'),
    ('L219', 'TORINO', 'TO'), ('A944', 'BOLOGNA', 'BO'), ('D612', 'FIRENZE', 'FI');

CREATE TABLE Utenti (Username VARCHAR(50) COLLATE NOCASE PRIMARY KEY, Password VARCHAR(255));
INSERT INTO Utenti VALUES ('admin', 'admin');
