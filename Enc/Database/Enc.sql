-- Database di Enc (file Enc.sdf): tabelle dei modelli OrmTable (EncModel/Model) e tabelle di configurazione.
-- Le chiavi sono INT assegnate dal programma (MAX+1); INT per Int32, BIGINT per Int64.
-- Eseguito dal build con sqlite3 (SqlDatabase in Enc.csproj, Directory.Build.targets) e leggibile da OrmDb (dialetto SqlCE).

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
    CodiceFiscalefornitore NVARCHAR(16),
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

-- Stampa della dichiarazione (PrintManager): NomeCampo è una proprietà del modello della pagina, posizioni in punti
-- su A4 (origine in basso a sinistra) sugli sfondi Print\Layout\<pagina>.jpg. Pagina 1 Frontespizio; 2 QuadroA, tre
-- moduli a pagina (Iterazione 0, 1, 2); 3 e 4 QuadroB; 5 QuadroCD. Gli importi sono allineati a destra su 20 caratteri.
INSERT INTO LayoutStampa (NumeroPagina, Iterazione, NomeCampo, PosizioneX, PosizioneY, DimensioneFont, CharSpacing, AllineaDestraCaratteriCompletamento) VALUES
    (1, 0, 'CodiceFiscale', 40, 806, 8, 0, NULL),
    (1, 0, 'Denominazione', 40, 790, 8, 0, NULL),
    (1, 0, 'AnnoDichiarazione', 40, 774, 8, 0, NULL),
    (1, 0, 'PeriodoImposta', 80, 774, 8, 0, NULL),
    (1, 0, 'CodiceCatastaleComune', 40, 758, 8, 0, NULL),
    (1, 0, 'DenominazioneComune', 75, 758, 8, 0, NULL),
    (1, 0, 'ComuneFull', 40, 742, 8, 0, NULL),
    (1, 0, 'TelefonoPrefisso', 40, 726, 8, 0, NULL),
    (1, 0, 'TelefonoNumero', 75, 726, 8, 0, NULL),
    (1, 0, 'IndirizzoPostaElettronica', 40, 710, 8, 0, NULL),
    (1, 0, 'IndirizzoDomicilioFiscale', 40, 694, 8, 0, NULL),
    (1, 0, 'CivicoDomicilioFiscale', 220, 694, 8, 0, NULL),
    (1, 0, 'ScalaDomicilioFiscale', 250, 694, 8, 0, NULL),
    (1, 0, 'PianoDomicilioFiscale', 280, 694, 8, 0, NULL),
    (1, 0, 'InternoDomicilioFiscale', 310, 694, 8, 0, NULL),
    (1, 0, 'CAPDomicilioFiscale', 40, 678, 8, 0, NULL),
    (1, 0, 'ProvinciaDomicilioFiscale', 75, 678, 8, 0, NULL),
    (1, 0, 'ComuneDomicilioFiscale', 40, 662, 8, 0, NULL),
    (1, 0, 'CodiceFiscaleRappresentante', 40, 646, 8, 0, NULL),
    (1, 0, 'CaricaRappresentante', 40, 630, 8, 0, NULL),
    (1, 0, 'CognomeRappresentante', 40, 614, 8, 0, NULL),
    (1, 0, 'NomeRappresentante', 40, 598, 8, 0, NULL),
    (1, 0, 'SessoRappresententeMaschioBarrato', 40, 582, 8, 0, NULL),
    (1, 0, 'SessoRappresentanteFemminaBarrato', 60, 582, 8, 0, NULL),
    (1, 0, 'DataNascitaRappresentanteGG', 40, 566, 8, 0, NULL),
    (1, 0, 'DataNascitaRappresentanteMM', 60, 566, 8, 0, NULL),
    (1, 0, 'DataNascitaRappresentanteAAAA', 80, 566, 8, 0, NULL),
    (1, 0, 'ComuneStatoEsteroNscitaRappresentante', 40, 550, 8, 0, NULL),
    (1, 0, 'SiglaStatoEsteroNscitaRappresentante', 250, 550, 8, 0, NULL),
    (1, 0, 'CodiceStatoEsteroNscitaRappresentante', 270, 550, 8, 0, NULL),
    (1, 0, 'StatoFederatoProvinciaConteaResidenza', 40, 534, 8, 0, NULL),
    (1, 0, 'LocalitaResidenza', 40, 518, 8, 0, NULL),
    (1, 0, 'IndirizzoEsteroResidenza', 40, 502, 8, 0, NULL),
    (1, 0, 'TelefonoRappresentantePrefisso', 40, 486, 8, 0, NULL),
    (1, 0, 'TelefonoRappresentanteNumero', 75, 486, 8, 0, NULL),
    (1, 0, 'CodiceFiscaleSocietaEnteDichiaranteShort', 40, 470, 8, 0, NULL),
    (1, 0, 'NumeroImmobiliQuadroA', 40, 454, 8, 0, NULL),
    (1, 0, 'NumeroImmobiliQuadroB', 100, 454, 8, 0, NULL),
    (1, 0, 'CompilazioneQuadroC', 40, 438, 8, 0, NULL),
    (1, 0, 'CompilazioneQuadroD', 60, 438, 8, 0, NULL),
    (1, 0, 'FirmaDichiarante', 80, 438, 8, 0, NULL),
    (1, 0, 'CodiceFiscaleIntermediario', 40, 422, 8, 0, NULL),
    (1, 0, 'NumeriIscrizioneAlboCAF', 40, 406, 8, 0, NULL),
    (1, 0, 'ImpegnoTrasmettereViaTelematicaDichiarazioneBarrato', 100, 406, 8, 0, NULL),
    (1, 0, 'DataImpegnoGG', 40, 390, 8, 0, NULL),
    (1, 0, 'DataImpegnoMM', 60, 390, 8, 0, NULL),
    (1, 0, 'DataImpegnoAAAA', 80, 390, 8, 0, NULL),
    (1, 0, 'FirmaIntermediario', 40, 374, 8, 0, NULL);
INSERT INTO LayoutStampa (NumeroPagina, Iterazione, NomeCampo, PosizioneX, PosizioneY, DimensioneFont, CharSpacing, AllineaDestraCaratteriCompletamento) VALUES
    (2, 0, 'ImmNumeroOrdine', 40, 800, 8, 0, NULL),
    (2, 0, 'ImmCaratteristiche', 300, 800, 8, 0, NULL),
    (2, 0, 'ImmIndirizzo', 40, 784, 8, 0, NULL),
    (2, 0, 'ImmTU', 40, 768, 8, 0, NULL),
    (2, 0, 'ImmCodCatImmterr', 300, 768, 8, 0, NULL),
    (2, 0, 'ImmSez', 40, 752, 8, 0, NULL),
    (2, 0, 'ImmFoglio', 300, 752, 8, 0, NULL),
    (2, 0, 'ImmParticella', 40, 736, 8, 0, NULL),
    (2, 0, 'ImmSubalterno', 300, 736, 8, 0, NULL),
    (2, 0, 'ImmCatQual', 40, 720, 8, 0, NULL),
    (2, 0, 'ImmClasse', 300, 720, 8, 0, NULL),
    (2, 0, 'ImmProtocollo', 40, 704, 8, 0, NULL),
    (2, 0, 'ImmAnno', 300, 704, 8, 0, NULL),
    (2, 0, 'ImmStoricoInagibileBarrato', 40, 688, 8, 0, NULL),
    (2, 0, 'ImmValoreFormatted', 300, 688, 8, 0, 20),
    (2, 0, 'ImmPercPoss', 40, 672, 8, 0, NULL),
    (2, 0, 'ImmInizioTerminePossessoGG', 300, 672, 8, 0, NULL),
    (2, 0, 'ImmInizioTerminePossessoMM', 320, 672, 8, 0, NULL),
    (2, 0, 'ImmInizioTerminePossessoAA', 340, 672, 8, 0, NULL),
    (2, 0, 'ImmAcquistoBarrato', 40, 656, 8, 0, NULL),
    (2, 0, 'ImmCessioneBarrato', 300, 656, 8, 0, NULL),
    (2, 0, 'ImmAgenziaEntrate', 40, 640, 8, 0, NULL),
    (2, 0, 'ImmEstremiTitolo', 300, 640, 8, 0, NULL),
    (2, 0, 'Annotazioni', 40, 624, 8, 0, NULL);
INSERT INTO LayoutStampa (NumeroPagina, Iterazione, NomeCampo, PosizioneX, PosizioneY, DimensioneFont, CharSpacing, AllineaDestraCaratteriCompletamento) VALUES
    (2, 1, 'ImmNumeroOrdine', 40, 540, 8, 0, NULL),
    (2, 1, 'ImmCaratteristiche', 300, 540, 8, 0, NULL),
    (2, 1, 'ImmIndirizzo', 40, 524, 8, 0, NULL),
    (2, 1, 'ImmTU', 40, 508, 8, 0, NULL),
    (2, 1, 'ImmCodCatImmterr', 300, 508, 8, 0, NULL),
    (2, 1, 'ImmSez', 40, 492, 8, 0, NULL),
    (2, 1, 'ImmFoglio', 300, 492, 8, 0, NULL),
    (2, 1, 'ImmParticella', 40, 476, 8, 0, NULL),
    (2, 1, 'ImmSubalterno', 300, 476, 8, 0, NULL),
    (2, 1, 'ImmCatQual', 40, 460, 8, 0, NULL),
    (2, 1, 'ImmClasse', 300, 460, 8, 0, NULL),
    (2, 1, 'ImmProtocollo', 40, 444, 8, 0, NULL),
    (2, 1, 'ImmAnno', 300, 444, 8, 0, NULL),
    (2, 1, 'ImmStoricoInagibileBarrato', 40, 428, 8, 0, NULL),
    (2, 1, 'ImmValoreFormatted', 300, 428, 8, 0, 20),
    (2, 1, 'ImmPercPoss', 40, 412, 8, 0, NULL),
    (2, 1, 'ImmInizioTerminePossessoGG', 300, 412, 8, 0, NULL),
    (2, 1, 'ImmInizioTerminePossessoMM', 320, 412, 8, 0, NULL),
    (2, 1, 'ImmInizioTerminePossessoAA', 340, 412, 8, 0, NULL),
    (2, 1, 'ImmAcquistoBarrato', 40, 396, 8, 0, NULL),
    (2, 1, 'ImmCessioneBarrato', 300, 396, 8, 0, NULL),
    (2, 1, 'ImmAgenziaEntrate', 40, 380, 8, 0, NULL),
    (2, 1, 'ImmEstremiTitolo', 300, 380, 8, 0, NULL),
    (2, 1, 'Annotazioni', 40, 364, 8, 0, NULL);
INSERT INTO LayoutStampa (NumeroPagina, Iterazione, NomeCampo, PosizioneX, PosizioneY, DimensioneFont, CharSpacing, AllineaDestraCaratteriCompletamento) VALUES
    (2, 2, 'ImmNumeroOrdine', 40, 280, 8, 0, NULL),
    (2, 2, 'ImmCaratteristiche', 300, 280, 8, 0, NULL),
    (2, 2, 'ImmIndirizzo', 40, 264, 8, 0, NULL),
    (2, 2, 'ImmTU', 40, 248, 8, 0, NULL),
    (2, 2, 'ImmCodCatImmterr', 300, 248, 8, 0, NULL),
    (2, 2, 'ImmSez', 40, 232, 8, 0, NULL),
    (2, 2, 'ImmFoglio', 300, 232, 8, 0, NULL),
    (2, 2, 'ImmParticella', 40, 216, 8, 0, NULL),
    (2, 2, 'ImmSubalterno', 300, 216, 8, 0, NULL),
    (2, 2, 'ImmCatQual', 40, 200, 8, 0, NULL),
    (2, 2, 'ImmClasse', 300, 200, 8, 0, NULL),
    (2, 2, 'ImmProtocollo', 40, 184, 8, 0, NULL),
    (2, 2, 'ImmAnno', 300, 184, 8, 0, NULL),
    (2, 2, 'ImmStoricoInagibileBarrato', 40, 168, 8, 0, NULL),
    (2, 2, 'ImmValoreFormatted', 300, 168, 8, 0, 20),
    (2, 2, 'ImmPercPoss', 40, 152, 8, 0, NULL),
    (2, 2, 'ImmInizioTerminePossessoGG', 300, 152, 8, 0, NULL),
    (2, 2, 'ImmInizioTerminePossessoMM', 320, 152, 8, 0, NULL),
    (2, 2, 'ImmInizioTerminePossessoAA', 340, 152, 8, 0, NULL),
    (2, 2, 'ImmAcquistoBarrato', 40, 136, 8, 0, NULL),
    (2, 2, 'ImmCessioneBarrato', 300, 136, 8, 0, NULL),
    (2, 2, 'ImmAgenziaEntrate', 40, 120, 8, 0, NULL),
    (2, 2, 'ImmEstremiTitolo', 300, 120, 8, 0, NULL),
    (2, 2, 'Annotazioni', 40, 104, 8, 0, NULL);
INSERT INTO LayoutStampa (NumeroPagina, Iterazione, NomeCampo, PosizioneX, PosizioneY, DimensioneFont, CharSpacing, AllineaDestraCaratteriCompletamento) VALUES
    (3, 0, 'ImmNumeroOrdine', 40, 806, 8, 0, NULL),
    (3, 0, 'ImmTipologiaAttivitaAssistenzialiBarrato', 40, 790, 8, 0, NULL),
    (3, 0, 'ImmTipologiaAttivitaPrevidenzialiBarrato', 60, 790, 8, 0, NULL),
    (3, 0, 'ImmTipologiaAttivitaSanitarieBarrato', 80, 790, 8, 0, NULL),
    (3, 0, 'ImmTipologiaAttivitaDidatticheBarrato', 100, 790, 8, 0, NULL),
    (3, 0, 'ImmTipologiaAttivitaRicettiveBarrato', 120, 790, 8, 0, NULL),
    (3, 0, 'ImmTipologiaAttivitaCulturaliBarrato', 140, 790, 8, 0, NULL),
    (3, 0, 'ImmTipologiaAttivitaRicreativeBarrato', 160, 790, 8, 0, NULL),
    (3, 0, 'ImmTipologiaAttivitaSportiveBarrato', 180, 790, 8, 0, NULL),
    (3, 0, 'ImmTipologiaAttivitaReligioneCultoBarrato', 200, 790, 8, 0, NULL),
    (3, 0, 'ImmTipologiaAttivitaRicercaScientificaBarrato', 220, 790, 8, 0, NULL),
    (3, 0, 'ImmTipologiaAttivitaCaratteristiche', 40, 774, 8, 0, NULL),
    (3, 0, 'ImmIndirizzo', 40, 758, 8, 0, NULL),
    (3, 0, 'ImmTU', 40, 742, 8, 0, NULL),
    (3, 0, 'ImmCodCatImmTerr', 60, 742, 8, 0, NULL),
    (3, 0, 'ImmSez', 40, 726, 8, 0, NULL),
    (3, 0, 'ImmFog', 70, 726, 8, 0, NULL),
    (3, 0, 'ImmPar', 100, 726, 8, 0, NULL),
    (3, 0, 'ImmSub', 160, 726, 8, 0, NULL),
    (3, 0, 'ImmCatQual', 40, 710, 8, 0, NULL),
    (3, 0, 'ImmClasse', 180, 710, 8, 0, NULL),
    (3, 0, 'ImmProtocollo', 40, 694, 8, 0, NULL),
    (3, 0, 'ImmAnno', 150, 694, 8, 0, NULL),
    (3, 0, 'ImmStoricoInagibileInabitabileBarrato', 40, 678, 8, 0, NULL),
    (3, 0, 'ImmValoreFormatted', 40, 662, 8, 0, 20),
    (3, 0, 'ImmEsenteBarrato', 40, 646, 8, 0, NULL),
    (3, 0, 'PercPossesso', 40, 630, 8, 0, NULL),
    (3, 0, 'DataImmobileInizioTerminePossessoVariazioneImpostaGG', 40, 614, 8, 0, NULL),
    (3, 0, 'DataImmobileInizioTerminePossessoVariazioneImpostaMM', 60, 614, 8, 0, NULL),
    (3, 0, 'DataImmobileInizioTerminePossessoVariazioneImpostaAA', 80, 614, 8, 0, NULL),
    (3, 0, 'ImmAcquistoBarrato', 40, 598, 8, 0, NULL),
    (3, 0, 'ImmCessioneBarrato', 60, 598, 8, 0, NULL),
    (3, 0, 'ImmAgenziaEntrateDi', 40, 582, 8, 0, NULL),
    (3, 0, 'ImmEstremiTitolo', 40, 566, 8, 0, NULL);
INSERT INTO LayoutStampa (NumeroPagina, Iterazione, NomeCampo, PosizioneX, PosizioneY, DimensioneFont, CharSpacing, AllineaDestraCaratteriCompletamento) VALUES
    (4, 0, 'ImmCM', 40, 806, 8, 0, NULL),
    (4, 0, 'CMS', 40, 790, 8, 0, NULL),
    (4, 0, 'RapportoPercSupAttCommercTot', 40, 774, 8, 0, NULL),
    (4, 0, 'RapportoPercSupAttCommercTotGGUtil', 40, 758, 8, 0, NULL),
    (4, 0, 'RapportoPercNumSoggModCommercTot', 40, 742, 8, 0, NULL),
    (4, 0, 'RapportoPercNumSoggModCommercTotGGUtil', 40, 726, 8, 0, NULL),
    (4, 0, 'RapportoPercGGUtiModCommerc', 40, 710, 8, 0, NULL),
    (4, 0, 'PercImponibile', 40, 694, 8, 0, NULL),
    (4, 0, 'ValoreConsiderareFiniImuTasiArt5Formatted', 40, 678, 8, 0, 20),
    (4, 0, 'ValoreConsiderareFiniEsenzImuTasiArt4Formatted', 40, 662, 8, 0, 20),
    (4, 0, 'CmMinUgCms', 40, 646, 8, 0, NULL),
    (4, 0, 'CmMaggUgCms', 60, 646, 8, 0, NULL),
    (4, 0, 'RappPercCmsCm', 40, 630, 8, 0, NULL),
    (4, 0, 'ValoreParzialeAssoggImuTasiFormatted', 40, 614, 8, 0, 20),
    (4, 0, 'ValoreComplessAssoggImuTasiFormatted', 40, 598, 8, 0, 20),
    (4, 0, 'Cenc', 40, 582, 8, 0, NULL),
    (4, 0, 'Cm', 40, 566, 8, 0, NULL),
    (4, 0, 'RappPercSupAttCommSupTotImm', 40, 550, 8, 0, NULL),
    (4, 0, 'RappPercSupAttCommSupTotImmGGUtil', 40, 534, 8, 0, NULL),
    (4, 0, 'RappPercNumSoggModCommNumTotSogg', 40, 518, 8, 0, NULL),
    (4, 0, 'RappPercNumSoggModCommNumTotSoggGGUtil', 40, 502, 8, 0, NULL),
    (4, 0, 'RappPercGGUtilizzModComm', 40, 486, 8, 0, NULL),
    (4, 0, 'PercImponibilita', 40, 470, 8, 0, NULL),
    (4, 0, 'ValConsiderareFinIMUTASIArt5RegolFormatted', 40, 454, 8, 0, 20);
INSERT INTO LayoutStampa (NumeroPagina, Iterazione, NomeCampo, PosizioneX, PosizioneY, DimensioneFont, CharSpacing, AllineaDestraCaratteriCompletamento) VALUES
    (5, 0, 'IMUDovutaFormatted', 40, 806, 8, 0, 20),
    (5, 0, 'EccedenzaIMUPrecedenteDichiarazioneFormatted', 40, 790, 8, 0, 20),
    (5, 0, 'EccedenzaIMUPrecedenteDichiarazioneCompF24Formatted', 40, 774, 8, 0, 20),
    (5, 0, 'RateIMUVersateFormatted', 40, 758, 8, 0, 20),
    (5, 0, 'IMUDebitoFormatted', 40, 742, 8, 0, 20),
    (5, 0, 'IMUCreditoFormatted', 40, 726, 8, 0, 20),
    (5, 0, 'TASIDovutaFormatted', 40, 710, 8, 0, 20),
    (5, 0, 'EccedenzaTASIPrecedenteDichiarazioneFormatted', 40, 694, 8, 0, 20),
    (5, 0, 'EccedenzaTASIRisultantePrecedenteDichiarazioneModF24Formatted', 40, 678, 8, 0, 20),
    (5, 0, 'RateTASIversateFormatted', 40, 662, 8, 0, 20),
    (5, 0, 'TASIdebitoFormatted', 40, 646, 8, 0, 20),
    (5, 0, 'TASIcreditoFormatted', 40, 630, 8, 0, 20),
    (5, 0, 'IMUCreditoRisultanteFormatted', 40, 614, 8, 0, 20),
    (5, 0, 'IMUNonChiedeRimborsoFormatted', 40, 598, 8, 0, 20),
    (5, 0, 'IMUUtilizzareCompensazioneFormatted', 40, 582, 8, 0, 20),
    (5, 0, 'TASICreditoRisultanteFormatted', 40, 566, 8, 0, 20),
    (5, 0, 'CreditoTASINonChiedeRimborsoFormatted', 40, 550, 8, 0, 20),
    (5, 0, 'CreditoTASIUtilizzareCompensazioneFormatted', 40, 534, 8, 0, 20);
