using System;
using Orm.Data;
using EncModel.Model;
using System.Data.Common;
using SmartETL.Attributes;
using DataExporter.Engine;

namespace EncModel.Model
{
    /// <summary>
    /// Incoming lines are selected by "E" at offset 0 with length 1, but the rows are exported
    /// under the type "C".
    /// </summary>
    [FixedLengthRecord]
    [RecordType(0, 1, "E", 1898)]
    [OrmTableDefinition("")]
    public class QuadroCD : OrmTable
    {
        /// <summary>
        /// Passes no database to the base. Initialize sets the export markers so parsed instances
        /// export like ones loaded through the ORM.
        /// </summary>
        public QuadroCD()
            : base(null)
        {
            // Without this call the type and header export columns would be null.
            Initialize();
        }

        /// <summary>
        /// Optional database context forwarded to OrmTable. The export markers are set identically
        /// to the parameterless constructor.
        /// </summary>
        public QuadroCD(OrmDb db = null, DbConnection dbConn = null, DbTransaction dbTrans = null)
            : base(db, dbConn, dbTrans)
        {
            // Keeps both construction paths consistent for export.
            Initialize();
        }

        /// <summary>
        /// Inizializzo alcuni campi delegati all'aggiunta/rimozione di colonne per il caricamento dati o l'esportazione xls dei dati
        /// </summary>
        private void Initialize()
        {
            // Export type "C" differs from the "E" used to recognise the record. Changing one does
            // not change the other.
            TipoRecordEsportazione = "C";
            // Shared header value with QuadroA and QuadroD.
            CampoTestataDati = "D";
        }

        #region CAMPI CLASSE

        /// <summary>
        /// (Solo logica software) Chiave primaria della tabella QuadroCD
        /// </summary>
        [OrmColumnDefinition(PrimaryKey=true)]
        public int? IDQuadroCD { get; set; }

        /// <summary>
        /// (Solo logica software) Chiave primaria a cui appartiene il QuadroCD (ChiaveA)
        /// </summary>
        [OrmColumnDefinition]
        public int? IDImport { get; set; }

        /// <summary>
        /// (Solo logica software) Chiave primaria a cui appartiene il QuadroCD (ChiaveB)
        /// </summary>
        [OrmColumnDefinition]
        public int? IDTesta { get; set; }

        /// <summary>
        /// (Solo logica software) Chiave primaria a cui appartiene il QuadroCD (ChiaveC)
        /// </summary>
        [OrmColumnDefinition]
        public int? IDFrontespizio { get; set; }

        /// <summary>
        /// Elemento codificato con il valore "E"
        /// </summary>
        [FieldFixedLength(0, 1, true)]
        [OrmColumnDefinition]
        public string TipoRecord { get; set; }

        /// <summary>
        /// Codice fiscale del soggetto dichiarante (compreso eventuali caratteri omocodici)
        /// </summary>
        [FieldFixedLength(1, 16, true)]
        [OrmColumnDefinition]
        public string CodiceFiscaleSoggettoDicharante { get; set; }

        /// <summary>
        /// Elemento progressivo del modulo compilato. Il progressivo deve decrementare di uno per ogni nuovo modulo compilato e deve essere salvato all’atto della stampa
        /// </summary>
        [FieldFixedLength(17, 8, true)]
        [OrmColumnDefinition]
        public int ProgressivoModulo { get; set; }

        /// <summary>
        /// Identificativo del produttore del software utilizzato
        /// </summary>
        [FieldFixedLength(73, 16, true)]
        [OrmColumnDefinition]
        public string IdentificativoProduttoreSoftware { get; set; }

        /// <summary>
        /// IMPORTO "UTILE" COMPLESSIVO IMU DOVUTO, OPERATA LA DETRAZIONE PER L'UNITÀ ABITATIVA PRINCIPALE (euro1/100)
        /// </summary>
        [OrmColumnDefinition]
        [FieldFixedLength(89, 12, true)]
        [ExportDefinition(10, "IMUDovuta")]
        public long? IMUDovuta { get; set; }

        /// <summary>
        /// Importo eccedenza a debito e credito riportatato dalla dichiarazione precedente
        /// </summary>
        [OrmColumnDefinition]
        [FieldFixedLength(101, 12, true)]
        [ExportDefinition(20, "EccedenzaIMUPrecedenteDichiarazione")]
        public long? EccedenzaIMUPrecedenteDichiarazione { get; set; }

        /// <summary>
        /// Importo eccedenza a debito e credito riportatato dalla dichiarazione precedente, relativa al modello f24
        /// </summary>
        [FieldFixedLength(113, 12, true)]
        [OrmColumnDefinition]
        [ExportDefinition(30, "EccedenzaIMUPrecedenteDichiarazioneCompF24")]
        public long? EccedenzaIMUPrecedenteDichiarazioneCompF24 { get; set; }

        /// <summary>
        /// Importo delle IMU versate al comune come acconto prima rata
        /// </summary>
        [OrmColumnDefinition]
        [FieldFixedLength(125, 12, true)]
        [ExportDefinition(40, "RateIMUVersate")]
        public long? RateIMUVersate { get; set; }

        /// <summary>
        /// Somma tra il totale dei versamenti eseguiti
        /// </summary>
        [FieldFixedLength(137, 12, true)]
        [ExportDefinition(50, "IMUDebito")]
        [OrmColumnDefinition]
        public long? IMUDebito { get; set; }

        /// <summary>
        /// Credito IMU residuo da compensare nella prima rata deve essere riportato nel campo 6, relativa al modello F24
        /// </summary>
        [OrmColumnDefinition]
        [FieldFixedLength(149, 12, true)]
        [ExportDefinition(60, "IMUCredito")]
        public long? IMUCredito { get; set; }

        /// <summary>
        /// IMPORTO "UTILE" COMPLESSIVO TASI dovuto operata la detrazione per l'unità abitativa di PN
        /// </summary>
        [ExportDefinition(70, "TASIDovuta")]
        [FieldFixedLength(161, 12, true)]
        [OrmColumnDefinition]
        public long? TASIDovuta { get; set; }

        /// <summary>
        ///  Importo eccedenza a debito e credito riportatato dalla dichiarazione precedente
        /// </summary>
        [OrmColumnDefinition]
        [ExportDefinition(80, "EccedenzaTASIPrecedenteDichiarazione")]
        [FieldFixedLength(173, 12, true)]
        public long? EccedenzaTASIPrecedenteDichiarazione { get; set; }

        /// <summary>
        /// Importo eccedenza a debito e credito riportatato dalla dichiarazione precedente, relativa al modello f24
        /// </summary>
        [FieldFixedLength(185, 12, true)]
        [ExportDefinition(90, "EccedenzaTASIRisultantePrecedenteDichiarazioneModF24")]
        [OrmColumnDefinition]
        public long? EccedenzaTASIRisultantePrecedenteDichiarazioneModF24 { get; set; }

        /// <summary>
        /// Importo delle tasi versate al comune come acconto prima rata
        /// </summary>
        [FieldFixedLength(197, 12, true)]
        [ExportDefinition(100, "RateTASIversate")]
        [OrmColumnDefinition]
        public long? RateTASIversate { get; set; }

        /// <summary>
        /// Somma tra il totale dei versamenti eseguiti
        /// </summary>
        [OrmColumnDefinition]
        [FieldFixedLength(209, 12, true)]
        [ExportDefinition(110, "TASIdebito")]
        public long? TASIdebito { get; set; }

        /// <summary>
        /// Credito TASI residuo da compensare nella prima rata deve essere riportato nel campo 5
        /// </summary>
        [ExportDefinition(120, "TASIcredito")]
        [FieldFixedLength(221, 12, true)]
        [OrmColumnDefinition]
        public long? TASIcredito { get; set; }

        /// <summary>
        /// Criterio esatto delle somme indicate nel paragrafo "Compensazione posizioni IMU"
        /// </summary>
        [FieldFixedLength(233, 12, true)]
        [OrmColumnDefinition]
        public long? IMUCreditoRisultante { get; set; }

        /// <summary>
        /// Criterio esatto delle somme indicate nel paragrafo "Compensazione posizioni IMU"
        /// </summary>
        [FieldFixedLength(245, 12, true)]
        [OrmColumnDefinition]
        public long? IMUNonChiedeRimborso { get; set; }

        /// <summary>
        /// Criterio esatto delle somme indicate nel paragrafo "Compensazione posizioni IMU"
        /// </summary>
        [FieldFixedLength(257, 12, true)]
        [OrmColumnDefinition]
        public long? IMUUtilizzareCompensazione { get; set; }

        /// <summary>
        /// Criterio esatto delle somme indicate nel paragrafo "Compensazione posizioni TASI"
        /// </summary>
        [FieldFixedLength(269, 12, true)]
        [OrmColumnDefinition]
        public long? TASICreditoRisultante { get; set; }

        /// <summary>
        /// Criterio esatto delle somme indicate nel paragrafo "Compensazione posizioni TASI"
        /// </summary>
        [OrmColumnDefinition]
        [FieldFixedLength(281, 12, true)]
        public long? CreditoTASINonChiedeRimborso { get; set; }

        /// <summary>
        /// Criterio esatto delle somme indicate nel paragrafo "Compensazione posizioni TASI"
        /// </summary>
        [FieldFixedLength(293, 12, true)]
        [OrmColumnDefinition]
        public long? CreditoTASIUtilizzareCompensazione { get; set; }

        #endregion

        #region METODI AUSILIARI

        /// <summary>
        /// Restituisce IMUDovuta così formattato.
        /// </summary>
        public string IMUDovutaFormatted
        {
            // The value is in hundredths of a euro, shown in euro: for example 12345 becomes
            // "123.45" under en-US. Null becomes an empty string.
            get
            {
                // The amounts from IMUDovuta through TASIcredito all use "N", so they all show two
                // decimals.
                return String.Format("{0:N}", IMUDovuta / 100m);
            }
        }

        /// <summary>
        /// Restituisce EccedenzaIMUPrecedenteDichiarazione così formattato.
        /// </summary>
        public string EccedenzaIMUPrecedenteDichiarazioneFormatted
        {
            // Same "N" rule. A negative excess keeps its sign, for example -500 becomes "-500.00"
            // under en-US.
            get
            {
                return String.Format("{0:N}", EccedenzaIMUPrecedenteDichiarazione);
            }
        }

        /// <summary>
        /// Restituisce EccedenzaIMUPrecedenteDichiarazioneCompF24 così formattato.
        /// </summary>
        public string EccedenzaIMUPrecedenteDichiarazioneCompF24Formatted
        {
            get
            {
                return String.Format("{0:N}", EccedenzaIMUPrecedenteDichiarazioneCompF24);
            }
        }

        /// <summary>
        /// Restituisce RateIMUVersate così formattato.
        /// </summary>
        public string RateIMUVersateFormatted
        {
            // Printed unscaled with two decimals, and an empty string when null.
            get
            {
                return String.Format("{0:N}", RateIMUVersate);
            }
        }

        /// <summary>
        /// Restituisce IMUDebito così formattato.
        /// </summary>
        public string IMUDebitoFormatted
        {
            // Same two-decimal "N" format as the other paid and due amounts.
            get
            {
                return String.Format("{0:N}", IMUDebito);
            }
        }

        /// <summary>
        /// Restituisce IMUCredito così formattato.
        /// </summary>
        public string IMUCreditoFormatted
        {
            get
            {
                return String.Format("{0:N}", IMUCredito);
            }
        }

        /// <summary>
        /// Restituisce TASIDovuta così formattato.
        /// </summary>
        public string TASIDovutaFormatted
        {
            // TASI amounts use the same "N" format as the IMU ones above.
            get
            {
                return String.Format("{0:N}", TASIDovuta);
            }
        }

        /// <summary>
        /// Restituisce EccedenzaTASIPrecedenteDichiarazione così formattato.
        /// </summary>
        public string EccedenzaTASIPrecedenteDichiarazioneFormatted
        {
            get
            {
                return String.Format("{0:N}", EccedenzaTASIPrecedenteDichiarazione);
            }
        }

        /// <summary>
        /// Restituisce EccedenzaTASIRisultantePrecedenteDichiarazioneModF24 così formattato.
        /// </summary>
        public string EccedenzaTASIRisultantePrecedenteDichiarazioneModF24Formatted
        {
            get
            {
                return String.Format("{0:N}", EccedenzaTASIRisultantePrecedenteDichiarazioneModF24);
            }
        }

        /// <summary>
        /// Restituisce RateTASIversate così formattato.
        /// </summary>
        public string RateTASIversateFormatted
        {
            get
            {
                return String.Format("{0:N}", RateTASIversate);
            }
        }

        /// <summary>
        /// Restituisce TASIdebito così formattato.
        /// </summary>
        public string TASIdebitoFormatted
        {
            get
            {
                return String.Format("{0:N}", TASIdebito);
            }
        }

        /// <summary>
        /// Restituisce TASIcredito così formattato.
        /// </summary>
        public string TASIcreditoFormatted
        {
            get
            {
                return String.Format("{0:N}", TASIcredito);
            }
        }

        /// <summary>
        /// Restituisce IMUCreditoRisultante così formattato.
        /// </summary>
        public string IMUCreditoRisultanteFormatted
        {
            // From here on "N0" is used: grouping but no decimals, for example 12345 becomes
            // "12,345". These six amounts therefore export in a different shape from the "N"
            // amounts above.
            get
            {
                // Null gives an empty string, and zero gives "0".
                return String.Format("{0:N0}", IMUCreditoRisultante);
            }
        }

        /// <summary>
        /// Restituisce IMUNonChiedeRimborso così formattato.
        /// </summary>
        public string IMUNonChiedeRimborsoFormatted
        {
            // "N0" rounds any fraction away, which does not occur here because the value is a
            // long.
            get
            {
                return String.Format("{0:N0}", IMUNonChiedeRimborso);
            }
        }

        /// <summary>
        /// Restituisce IMUUtilizzareCompensazione così formattato.
        /// </summary>
        public string IMUUtilizzareCompensazioneFormatted
        {
            // Same "N0" rule as the other compensation amounts.
            get
            {
                return String.Format("{0:N0}", IMUUtilizzareCompensazione);
            }
        }

        /// <summary>
        /// Restituisce TASICreditoRisultante così formattato.
        /// </summary>
        public string TASICreditoRisultanteFormatted
        {
            // TASI compensation amounts follow the same "N0" format as the IMU ones.
            get
            {
                return String.Format("{0:N0}", TASICreditoRisultante);
            }
        }

        /// <summary>
        /// Restituisce CreditoTASINonChiedeRimborso così formattato.
        /// </summary>
        public string CreditoTASINonChiedeRimborsoFormatted
        {
            // "N0" with current-culture grouping, for example 1234567 becomes "1.234.567" under
            // it-IT.
            get
            {
                return String.Format("{0:N0}", CreditoTASINonChiedeRimborso);
            }
        }

        /// <summary>
        /// Restituisce CreditoTASIUtilizzareCompensazione così formattato.
        /// </summary>
        public string CreditoTASIUtilizzareCompensazioneFormatted
        {
            // Last of the six "N0" amounts. QuadroD copies these same six values but exposes them
            // unformatted.
            get
            {
                return String.Format("{0:N0}", CreditoTASIUtilizzareCompensazione);
            }
        }

        #endregion

        #region CAMPI DELEGATI AD HOC PER IL CARICAMENTO DATI O L'ESPORTAZIONE

        /// <summary>
        /// This class never assigns it, so it stays null unless set by the caller or the exporter.
        /// </summary>
        [ExportDefinition(-3, "Prog.", true, true)]
        public string ProgressivoVerifica { get; set; }

        /// <summary>
        /// Set to "D" in Initialize.
        /// </summary>
        [ExportDefinition(-2, "T")]
        public string CampoTestataDati { get; set; }

        /// <summary>
        /// Set to "C" in Initialize, not taken from TipoRecord.
        /// </summary>
        [ExportDefinition(-1, "Tipo record", false, true)]
        public string TipoRecordEsportazione { get; set; }

        #endregion
    }
}
