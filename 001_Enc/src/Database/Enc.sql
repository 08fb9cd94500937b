-- Database di Enc (file Enc.sdf): tabelle dei modelli OrmTable (EncModel/Model) e tabelle di configurazione.
-- Le chiavi sono INT assegnate dal programma (MAX+1); INT per Int32, BIGINT per Int64.
-- Eseguito dal build con sqlite3 (Database/CreateDatabase.targets) e leggibile da OrmDb (dialetto SqlCE).

CREATE TABLE Import (
    IDImport INT NOT NULL PRIMARY KEY,
    NomeFile NVARCHAR(255)
);

CREATE TABLE Testa (
    IDTesta INT NOT NULL PRIMARY KEY,
    IDImport INT,
    TipoRecord NVARCHAR(1),
    CodiceFornitura NVARCHAR(5),
    TipoFornitore NVARCHAR(2),
    CodiceFiscalefornitore NVARCHAR(6),
    ProgressivoInvioTelematico BIGINT,
    NumeroTotaleInviiTelematici BIGINT,
    SpazioRiservatoServizioTelematico NVARCHAR(200)
);

CREATE TABLE Frontespizio (
    IDFrontespizio INT NOT NULL PRIMARY KEY,
    IDImport INT,
    IDTesta INT,
    TipoRecord NVARCHAR(1),
    CodiceFiscaleSoggettoDichiarante NVARCHAR(16),
    ProgressivoModulo BIGINT,
    IdentificativoProduttoreSoftware BIGINT,
    AnnoDichiarazione BIGINT,
    PeriodoImposta BIGINT,
    CodiceCatastaleComune NVARCHAR(4),
    DenominazioneComune NVARCHAR(50),
    Denominazione NVARCHAR(60),
    CodiceFiscale NVARCHAR(16),
    TelefonoPrefisso NVARCHAR(4),
    TelefonoNumero NVARCHAR(8),
    IndirizzoPostaElettronica NVARCHAR(50),
    IndirizzoDomicilioFiscale NVARCHAR(35),
    CivicoDomicilioFiscale NVARCHAR(5),
    ScalaDomicilioFiscale NVARCHAR(5),
    PianoDomicilioFiscale NVARCHAR(5),
    InternoDomicilioFiscale NVARCHAR(5),
    CAPDomicilioFiscale NVARCHAR(5),
    ComuneDomicilioFiscale NVARCHAR(100),
    ProvinciaDomicilioFiscale NVARCHAR(2),
    CodiceFiscaleRappresentante NVARCHAR(16),
    CaricaRappresentante NVARCHAR(24),
    CognomeRappresentante NVARCHAR(24),
    NomeRappresentante NVARCHAR(20),
    SessoRappresentate NVARCHAR(1),
    DataNascitaRappresentante DATETIME,
    ComuneStatoEsteroNscitaRappresentante NVARCHAR(40),
    SiglaStatoEsteroNscitaRappresentante NVARCHAR(2),
    CodiceStatoEsteroNscitaRappresentante NVARCHAR(3),
    StatoFederatoProvinciaConteaResidenza NVARCHAR(24),
    LocalitaResidenza NVARCHAR(24),
    IndirizzoEsteroResidenza NVARCHAR(35),
    TelefonoRappresentantePrefisso NVARCHAR(4),
    TelefonoRappresentanteNumero NVARCHAR(8),
    CodiceFiscaleSocietaEnteDichiarante NVARCHAR(16),
    NumeroImmobiliQuadroA INT,
    NumeroImmobiliQuadroB INT,
    CompilazioneQuadroC INT,
    CompilazioneQuadroD INT,
    FirmaDichiarante INT,
    CodiceFiscaleIntermediario NVARCHAR(16),
    NumeriIscrizioneAlboCAF INT,
    ImpegnoTrasmettereViaTelematicaDichiarazione INT,
    DataImpegno DATETIME,
    FirmaIntermediario INT,
    SpazioRiservatoServizioTelematico NVARCHAR(20),
    ProgressivoVerifica NVARCHAR(255),
    CampoTestataDati NVARCHAR(255),
    TipoRecordEsportazione NVARCHAR(255)
);

CREATE TABLE QuadroA (
    IDQuadroA INT NOT NULL PRIMARY KEY,
    IDImport INT,
    IDTesta INT,
    IDFrontespizio INT,
    TipoRecord NVARCHAR(1),
    CodiceFiscaleSoggettoDicharante NVARCHAR(16),
    ProgressivoModulo INT NOT NULL,
    IdentificativoProduttoreSoftware NVARCHAR(16),
    ImmNumeroOrdine BIGINT,
    ImmCaratteristiche NVARCHAR(3),
    ImmIndirizzo NVARCHAR(100),
    ImmTU NVARCHAR(1),
    ImmCodCatImmterr NVARCHAR(5),
    ImmSez NVARCHAR(3),
    ImmFoglio NVARCHAR(4),
    ImmParticella NVARCHAR(10),
    ImmSubalterno NVARCHAR(4),
    ImmCatQual NVARCHAR(25),
    ImmClasse NVARCHAR(10),
    ImmProtocollo NVARCHAR(20),
    ImmAnno NVARCHAR(4),
    ImmStoricoInagibile NVARCHAR(1),
    ImmValore BIGINT,
    ImmPercPoss INT,
    ImmInizioTerminePossesso DATETIME,
    ImmAcquisto NVARCHAR(1),
    ImmCessione NVARCHAR(1),
    ImmAgenziaEntrate NVARCHAR(24),
    ImmEstremiTitolo NVARCHAR(24),
    Annotazioni NVARCHAR(500)
);

CREATE TABLE QuadroB (
    IDQuadroB INT NOT NULL PRIMARY KEY,
    IDImport INT,
    IDTesta INT,
    IDFrontespizio INT,
    TipoRecord NVARCHAR(1),
    CodiceFiscaleSoggettoDicharante NVARCHAR(16),
    ProgressivoModulo INT NOT NULL,
    IdentificativoProduttoreSoftware NVARCHAR(16),
    ImmNumeroOrdine INT,
    ImmTipologiaAttivitaAssistenziali NVARCHAR(1),
    ImmTipologiaAttivitaPrevidenziali NVARCHAR(1),
    ImmTipologiaAttivitaSanitarie NVARCHAR(1),
    ImmTipologiaAttivitaDidattiche NVARCHAR(1),
    ImmTipologiaAttivitaRicettive NVARCHAR(1),
    ImmTipologiaAttivitaCulturali NVARCHAR(1),
    ImmTipologiaAttivitaRicreative NVARCHAR(1),
    ImmTipologiaAttivitaSportive NVARCHAR(1),
    ImmTipologiaAttivitaReligioneCulto NVARCHAR(1),
    ImmTipologiaAttivitaRicercaScientifica NVARCHAR(1),
    ImmTipologiaAttivitaCaratteristiche NVARCHAR(3),
    ImmIndirizzo NVARCHAR(100),
    ImmTU NVARCHAR(1),
    ImmCodCatImmTerr NVARCHAR(5),
    ImmSez NVARCHAR(3),
    ImmFog NVARCHAR(4),
    ImmPar NVARCHAR(10),
    ImmSub NVARCHAR(4),
    ImmCatQual NVARCHAR(25),
    ImmClasse NVARCHAR(10),
    ImmProtocollo NVARCHAR(20),
    ImmAnno NVARCHAR(4),
    ImmStoricoInagibileInabitabile NVARCHAR(1),
    ImmValore BIGINT,
    ImmEsente NVARCHAR(1),
    PercPossesso INT,
    DataImmobileInizioTerminePossessoVariazioneImposta DATETIME,
    ImmAcquisto NVARCHAR(1),
    ImmCessione NVARCHAR(1),
    ImmAgenziaEntrateDi NVARCHAR(24),
    ImmEstremiTitolo NVARCHAR(24),
    ImmCM BIGINT,
    CMS BIGINT,
    RapportoPercSupAttCommercTot INT,
    RapportoPercSupAttCommercTotGGUtil INT,
    RapportoPercNumSoggModCommercTot INT,
    RapportoPercNumSoggModCommercTotGGUtil INT,
    RapportoPercGGUtiModCommerc INT,
    PercImponibile INT,
    ValoreConsiderareFiniImuTasiArt5 BIGINT,
    ValoreConsiderareFiniEsenzImuTasiArt4 BIGINT,
    CmMinUgCms NVARCHAR(1),
    CmMaggUgCms NVARCHAR(1),
    RappPercCmsCm INT,
    ValoreParzialeAssoggImuTasi BIGINT,
    ValoreComplessAssoggImuTasi BIGINT,
    Cenc BIGINT,
    Cm BIGINT,
    RappPercSupAttCommSupTotImm INT,
    RappPercSupAttCommSupTotImmGGUtil INT,
    RappPercNumSoggModCommNumTotSogg INT,
    RappPercNumSoggModCommNumTotSoggGGUtil INT,
    RappPercGGUtilizzModComm INT,
    PercImponibilita INT,
    ValConsiderareFinIMUTASIArt5Regol BIGINT
);

CREATE TABLE QuadroCD (
    IDQuadroCD INT NOT NULL PRIMARY KEY,
    IDImport INT,
    IDTesta INT,
    IDFrontespizio INT,
    TipoRecord NVARCHAR(1),
    CodiceFiscaleSoggettoDicharante NVARCHAR(16),
    ProgressivoModulo INT NOT NULL,
    IdentificativoProduttoreSoftware NVARCHAR(16),
    IMUDovuta BIGINT,
    EccedenzaIMUPrecedenteDichiarazione BIGINT,
    EccedenzaIMUPrecedenteDichiarazioneCompF24 BIGINT,
    RateIMUVersate BIGINT,
    IMUDebito BIGINT,
    IMUCredito BIGINT,
    TASIDovuta BIGINT,
    EccedenzaTASIPrecedenteDichiarazione BIGINT,
    EccedenzaTASIRisultantePrecedenteDichiarazioneModF24 BIGINT,
    RateTASIversate BIGINT,
    TASIdebito BIGINT,
    TASIcredito BIGINT,
    IMUCreditoRisultante BIGINT,
    IMUNonChiedeRimborso BIGINT,
    IMUUtilizzareCompensazione BIGINT,
    TASICreditoRisultante BIGINT,
    CreditoTASINonChiedeRimborso BIGINT,
    CreditoTASIUtilizzareCompensazione BIGINT
);

CREATE TABLE Coda (
    IDCoda INT NOT NULL PRIMARY KEY,
    IDImport INT,
    IDTesta INT,
    TipoRecord NVARCHAR(1),
    NumeroRecordB BIGINT,
    NumeroRecordC BIGINT,
    NumeroRecordD NVARCHAR(9),
    NumeroRecordE BIGINT
);

CREATE TABLE Configurazione (
    NomeComune NVARCHAR(100)
);

CREATE TABLE Utenti (
    Username NVARCHAR(50) NOT NULL,
    Password NVARCHAR(50) NOT NULL
);

-- ID nella forma scritta da CategoriaFormatter (A/2 -> A02)
CREATE TABLE TipCategorieFabbricati (
    ID NVARCHAR(3) NOT NULL,
    Descrizione NVARCHAR(255)
);

-- Coordinate di stampa della dichiarazione (PrintManager)
CREATE TABLE LayoutStampa (
    NumeroPagina INT NOT NULL,
    Iterazione INT NOT NULL,
    NomeCampo NVARCHAR(100) NOT NULL,
    PosizioneX FLOAT,
    PosizioneY FLOAT,
    DimensioneFont FLOAT,
    CharSpacing FLOAT,
    AllineaDestraCaratteriCompletamento INT
);

INSERT INTO Configurazione (NomeComune) VALUES ('');

INSERT INTO Utenti (Username, Password) VALUES ('admin', 'admin');

INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('A01', 'Abitazioni di tipo signorile');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('A02', 'Abitazioni di tipo civile');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('A03', 'Abitazioni di tipo economico');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('A04', 'Abitazioni di tipo popolare');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('A05', 'Abitazioni di tipo ultrapopolare');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('A06', 'Abitazioni di tipo rurale');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('A07', 'Abitazioni in villini');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('A08', 'Abitazioni in ville');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('A09', 'Castelli, palazzi di eminenti pregi artistici o storici');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('A10', 'Uffici e studi privati');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('A11', 'Abitazioni ed alloggi tipici dei luoghi');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('B01', 'Collegi e convitti, educandati, ricoveri, orfanotrofi, ospizi, conventi, seminari, caserme');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('B02', 'Case di cura ed ospedali senza fine di lucro');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('B03', 'Prigioni e riformatori');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('B04', 'Uffici pubblici');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('B05', 'Scuole e laboratori scientifici');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('B06', 'Biblioteche, pinacoteche, musei, gallerie, accademie che non hanno sede in edifici della categoria A/9');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('B07', 'Cappelle ed oratori non destinati all''esercizio pubblico del culto');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('B08', 'Magazzini sotterranei per depositi di derrate');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('C01', 'Negozi e botteghe');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('C02', 'Magazzini e locali di deposito');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('C03', 'Laboratori per arti e mestieri');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('C04', 'Fabbricati e locali per esercizi sportivi senza fine di lucro');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('C05', 'Stabilimenti balneari e di acque curative senza fine di lucro');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('C06', 'Stalle, scuderie, rimesse, autorimesse senza fine di lucro');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('C07', 'Tettoie chiuse od aperte');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('D01', 'Opifici');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('D02', 'Alberghi e pensioni con fine di lucro');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('D03', 'Teatri, cinematografi, sale per concerti e spettacoli e simili con fine di lucro');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('D04', 'Case di cura ed ospedali con fine di lucro');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('D05', 'Istituti di credito, cambio e assicurazione con fine di lucro');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('D06', 'Fabbricati e locali per esercizi sportivi con fine di lucro');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('D07', 'Fabbricati costruiti o adattati per le speciali esigenze di un''attività industriale');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('D08', 'Fabbricati costruiti o adattati per le speciali esigenze di un''attività commerciale');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('D09', 'Edifici galleggianti o sospesi assicurati a punti fissi del suolo, ponti privati soggetti a pedaggio');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('D10', 'Fabbricati per funzioni produttive connesse alle attività agricole');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('E01', 'Stazioni per servizi di trasporto terrestri, marittimi ed aerei');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('E02', 'Ponti comunali e provinciali soggetti a pedaggio');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('E03', 'Costruzioni e fabbricati per speciali esigenze pubbliche');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('E04', 'Recinti chiusi per speciali esigenze pubbliche');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('E05', 'Fabbricati costituenti fortificazioni e loro dipendenze');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('E06', 'Fari, semafori, torri per rendere d''uso pubblico l''orologio comunale');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('E07', 'Fabbricati destinati all''esercizio pubblico dei culti');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('E08', 'Fabbricati e costruzioni nei cimiteri, esclusi i colombari, i sepolcri e le tombe di famiglia');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('E09', 'Edifici a destinazione particolare non compresi nelle categorie precedenti del gruppo E');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('F01', 'Area urbana');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('F02', 'Unità collabenti');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('F03', 'Unità in corso di costruzione');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('F04', 'Unità in corso di definizione');
INSERT INTO TipCategorieFabbricati (ID, Descrizione) VALUES ('F05', 'Lastrico solare');
