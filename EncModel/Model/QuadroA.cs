using System;
using Orm.Data;
using EncModel.Model;
using System.Data.Common;
using SmartETL.Attributes;
using EncModel.EtlFormatters;
using DataExporter.Engine;

namespace EncModel.Model
{
    /// <summary>
    /// Record tipo A (Quadro A), relativo ai fabbricati a partire dalla sua rendita oppure dal valore su area fabbricabile
    /// </summary>
    [RecordType(0, 1, "C", 1898)]
    [FixedLengthRecord]
    [OrmTableDefinition("")]
    [MultipleInlineRecord(new int[] { 0, 270, 540 })]
    public class QuadroA : OrmTable
    {
        // Passes no database to the base, so this instance can only hold values parsed from a
        // record or set in code. Initialize must still run so the export columns carry their
        // record markers.
        public QuadroA()
            : base(null)
        {
            // Without this call TipoRecordEsportazione and CampoTestataDati stay null and the
            // exported row loses its type and header columns.
            Initialize();
        }

        // All arguments are optional and go straight to OrmTable. Initialize runs the same way as
        // in the parameterless constructor, so both paths export identically.
        public QuadroA(OrmDb db = null, DbConnection dbConn = null, DbTransaction dbTrans = null)
            : base(db, dbConn, dbTrans)
        {
            // Keeps the export markers set whichever constructor the loader or the ORM uses.
            Initialize();
        }

        /// <summary>
        /// Inizializzo alcuni campi delegati all'aggiunta/rimozione di colonne per il caricamento dati o l'esportazione xls dei dati
        /// </summary>
        private void Initialize()
        {
            // Export marker for this class. It matches the "A" that TipoRecord is documented to
            // hold, while RecordType selects incoming lines by "C". Keep them distinct when
            // changing either one.
            TipoRecordEsportazione = "A";
            // The same header value "D" is set by QuadroCD and QuadroD as well, so every exported
            // row of these classes shares this column value.
            CampoTestataDati = "D";
        }

        #region CAMPI CLASSE

        /// <summary>
        /// (Solo logica software) Chiave primaria della tabella QuadroA
        /// </summary>
        [OrmColumnDefinition(PrimaryKey = true)]
        public int? IDQuadroA { get; set; }

        /// <summary>
        /// (Solo logica software) Chiave primaria a cui appartiene il QuadroA (ChiaveA)
        /// </summary>
        [OrmColumnDefinition]
        public int? IDImport { get; set; }

        /// <summary>
        /// (Solo logica software) Chiave primaria a cui appartiene il QuadroA (ChiaveB)
        /// </summary>
        [OrmColumnDefinition]
        public int? IDTesta { get; set; }

        /// <summary>
        /// (Solo logica software) Chiave primaria a cui appartiene il QuadroA (ChiaveC)
        /// </summary>
        [OrmColumnDefinition]
        public int? IDFrontespizio { get; set; }

        /// <summary>
        /// Elemento codificato con il valore "A"
        /// </summary>
        [OrmColumnDefinition]
        [FieldFixedLength(0, 1, false)]
        public string TipoRecord { get; set; }

        /// <summary>
        /// Codice fiscale del soggetto dichiarante (compreso eventuali caratteri omocodici)
        /// </summary>
        [OrmColumnDefinition]
        [FieldFixedLength(1, 16, false)]
        public string CodiceFiscaleSoggettoDicharante { get; set; }

        /// <summary>
        /// Elemento progressivo del modulo compilato. Il progressivo deve decrementare di uno per ogni nuovo modulo compilato e deve essere salvato all’atto della stampa
        /// </summary>
        [OrmColumnDefinition]
        [FieldFixedLength(17, 8, false)]
        public int ProgressivoModulo { get; set; }

        /// <summary>
        /// Identificativo del produttore del software utilizzato
        /// </summary>
        [OrmColumnDefinition]
        [FieldFixedLength(73, 16, false)]
        public string IdentificativoProduttoreSoftware { get; set; }

        /// <summary>
        /// Numero d’ordine di esposizione analitica nell’elenco delle variazioni
        /// </summary>
        [OrmColumnDefinition]
        [FieldFixedLength(89, 4, true)]
        [ExportDefinition(1, "N°Ordine")]
        public long? ImmNumeroOrdine { get; set; }

        /// <summary>
        /// (Non Obbligatorio) Caratteristiche dell’immobile: <br />
        /// I: immobile interamente variato ed esposto analiticamente; <br />
        /// F: immobile per invariato ma esposto analiticamente per modifica di dati dell’intestatario; <br />
        /// V: immobile per invariato ma esposto analiticamente per modifica di dati di vincoli o garanzie relative all’immobile;
        /// </summary>
        [FieldFixedLength(93, 3, true)]
        [ExportDefinition(20, "ImmCaratteristiche")]
        [OrmColumnDefinition]
        public string ImmCaratteristiche { get; set; }

        /// <summary>
        /// Ubicazione dell’immobile
        /// </summary>
        [FieldFixedLength(96, 100, true)]
        [ExportDefinition(9, "Indirizzo")]
        [OrmColumnDefinition]
        public string ImmIndirizzo { get; set; }

        /// <summary>
        /// Campo di immissione condizionata: Presenza di tutte le catene 'UIU' dei quadri B connessi a catene specificate nel quadro A; Questo campo va duplicato se ci sono più 'UIU' alla stessa catena negli immobili specificati. 
        /// </summary>
        [OrmColumnDefinition]
        [ExportDefinition(40, "ImmTU")]
        [FieldFixedLength(196, 1, true)]
        public string ImmTU { get; set; }

        /// <summary>
        /// Codice del comune catastale che individua la circoscrizione (1) degli ambiti territoriali in cui ricade almeno un immobile variato. 
        /// </summary>
        [ExportDefinition(50, "ImmCodCatImmterr")]
        [OrmColumnDefinition]
        [FieldFixedLength(197, 5, true)]
        public string ImmCodCatImmterr { get; set; }

        /// <summary>
        /// Sezione catastale o urbana dell’immobile
        /// </summary>
        [ExportDefinition(2, "Sezione")]
        [OrmColumnDefinition]
        [FieldFixedLength(202, 3, true)]
        public string ImmSez { get; set; }

        /// <summary>
        /// Foglio dell’immobile
        /// </summary>
        [OrmColumnDefinition]
        [FieldFixedLength(205, 4, true)]
        [ExportDefinition(4, "Foglio")]
        public string ImmFoglio { get; set; }

        /// <summary>
        /// Particella di terreno - numero o mappale di terreno dell’immobile
        /// </summary>
        [FieldFixedLength(209, 10, true)]
        [OrmColumnDefinition]
        [ExportDefinition(6, "Numero")]
        public string ImmParticella { get; set; }

        /// <summary>
        /// Immobile Subalterno, (se valorizzato Immobile soppresso, Omettere per immobile non compiutamente identificato)
        /// </summary>
        [OrmColumnDefinition]
        [ExportDefinition(8, "Subalterno")]
        [FieldFixedLength(219, 4, true)]
        public string ImmSubalterno { get; set; }

        /// <summary>
        /// Descrizione della categoria e della qualità catastale.
        /// </summary>
        [FieldFixedLength(223, 25, typeof(CategoriaFormatter), true)]
        [ExportDefinition(10, "Cat./Qual.")]
        [OrmColumnDefinition]
        public string ImmCatQual { get; set; }

        /// <summary>
        /// Classificazione della qualità ordinaria delle unità immobiliari censite nel gruppo catastale D
        /// </summary>
        [ExportDefinition(11, "Classe")]
        [OrmColumnDefinition]
        [FieldFixedLength(248, 10, true)]
        public string ImmClasse { get; set; }

        /// <summary>
        /// Protocollo di registrazione presso l’Ufficio provinciale dell’Agenzia delle Entrate
        /// </summary>
        [ExportDefinition(120, "ImmProtocollo")]
        [FieldFixedLength(258, 20, true)]
        [OrmColumnDefinition]
        public string ImmProtocollo { get; set; }

        /// <summary>
        /// Anno di registrazione presso l’Ufficio provinciale dell’Agenzia delle Entrate
        /// </summary>
        [ExportDefinition(130, "ImmAnno")]
        [FieldFixedLength(278, 4, true)]
        [OrmColumnDefinition]
        public string ImmAnno { get; set; }

        /// <summary>
        /// Contrassegnare l’eventuale riconoscimento del requisito di inagibilità dell’immobile
        /// </summary>
        [ExportDefinition(140, "ImmStoricoInagibile")]
        [OrmColumnDefinition]
        [FieldFixedLength(282, 1, true)]
        public string ImmStoricoInagibile { get; set; }

        /// <summary>
        /// Ammontare della rendita annua catastale dell’immobile, obbligatoria solo per gli immobili confluiti nella banca dati catastale
        /// </summary>
        [ExportDefinition(150, "ImmValore")]
        [OrmColumnDefinition]
        [FieldFixedLength(283, 15, true)]
        public long? ImmValore { get; set; }

        /// <summary>
        /// Percentuale di possesso
        /// </summary>
        [FieldFixedLength(298, 3, true)]
        [ExportDefinition(160, "ImmPercPoss")]
        [OrmColumnDefinition]
        public int? ImmPercPoss { get; set; }

        /// <summary>
        /// Data in cui la variazione decorre ai fini TASI (vd art. 12 reg.consortile)
        /// </summary>
        [FieldFixedLength(301, 8, true)]
        [OrmColumnDefinition]
        public DateTime? ImmInizioTerminePossesso { get; set; }

        /// <summary>
        /// Indica se il variante è acquisitivo
        /// </summary>
        [OrmColumnDefinition]
        [ExportDefinition(180, "ImmAcquisto")]
        [FieldFixedLength(309, 1, true)]
        public string ImmAcquisto { get; set; }

        /// <summary>
        /// Indica se il variante è cessivo
        /// </summary>
        [FieldFixedLength(310, 1, true)]
        [OrmColumnDefinition]
        [ExportDefinition(190, "ImmCessione")]
        public string ImmCessione { get; set; }

        /// <summary>
        /// Estremi di registrazione presso l’Agenzia delle Entrate della denuncia di variazione catastale
        /// </summary>
        [FieldFixedLength(311, 24, true)]
        [ExportDefinition(200, "ImmAgenziaEntrate")]
        [OrmColumnDefinition]
        public string ImmAgenziaEntrate { get; set; }

        /// <summary>
        /// Descrizione dei tipi di titoli e dei riferimenti costitutivi di essi tramite i quali è avvenuta la variazione. Nel caso di titoli di diversa tipologia distanziare le descrizioni di ciascun titolo utilizzando uno slash (“/”).
        /// </summary>
        [OrmColumnDefinition]
        [ExportDefinition(220, "ImmEstremiTitolo")]
        [FieldFixedLength(335, 24, true)]
        public string ImmEstremiTitolo { get; set; }

        /// <summary>
        /// (Non Obbligatorio) Altre indicazioni in merito agli immobili
        /// </summary>
        [ExportDefinition(230, "Annotazioni")]
        [FieldFixedLength(900, 500, false)]
        [OrmColumnDefinition]
        public string Annotazioni { get; set; }

        #endregion

        #region METODI AUSILIARI

        /// <summary>
        /// Restituisce il valore del campo "Immobile storico inagibile" barrato, da dover inserire nel quadro A, relativo all'output dell'esportazione.
        /// </summary>
        public string ImmStoricoInagibileBarrato
        {
            // Only the exact string "1" counts as checked. Null, empty, " 1" or "S" all give an
            // empty cell, so the parsed field must not be padded or translated before this check.
            get
            {
                // The comparison is ordinal and exact. A value of "1 " from a padded fixed-length
                // field would not match.
                if (ImmStoricoInagibile == "1")
                    return "X";
                else
                    return "";
            }
        }

        /// <summary>
        /// Restituiscec il valore dell'ImmValore formattato come numerico (utilizzato nell'esportazione).
        /// </summary>
        public string ImmValoreFormatted
        {
            // The stored long is printed as it is, with no scaling. String.Format with a null
            // long? gives an empty string rather than "0".
            get
            {
                // "N" uses the current culture and always adds two decimals. For example, 123456
                // gives "123,456.00" under en-US and "123.456,00" under it-IT.
                return String.Format("{0:N}", ImmValore);
            }
        }

        /// <summary>
        /// Restituisce la data di inizio termine possesso GG, da dover inserire nel quadro A, relativo all'output dell'esportazione.
        /// </summary>
        public string ImmInizioTerminePossessoGG
        {
            // The three getters below split the same date into day, month and two-digit year
            // cells. All three return empty together when the date is null.
            get
            {
                // A null date yields an empty cell instead of throwing on .Value.
                if (ImmInizioTerminePossesso == null)
                    return "";

                // Pads to two digits, for example day 5 becomes "05".
                return ImmInizioTerminePossesso.Value.Day.ToString().PadLeft(2, '0');
            }
        }

        /// <summary>
        /// Restituisce la data di inizio termine possesso MM, da dover inserire nel quadro A, relativo all'output dell'esportazione.
        /// </summary>
        public string ImmInizioTerminePossessoMM
        {
            // Month counterpart of the day getter, with the same null rule.
            get
            {
                if (ImmInizioTerminePossesso == null)
                    return "";

                // Month 3 becomes "03", month 11 stays "11".
                return ImmInizioTerminePossesso.Value.Month.ToString().PadLeft(2, '0');
            }
        }

        /// <summary>
        /// Restituisce la data di inizio termine possesso AA, da dover inserire nel quadro A, relativo all'output dell'esportazione.
        /// </summary>
        public string ImmInizioTerminePossessoAA
        {
            // Year reduced to two digits for the form.
            get
            {
                // The null check must stay before Substring, because .Value on a null date throws.
                if (ImmInizioTerminePossesso == null)
                    return "";

                // Takes the third and fourth characters of the year, for example 2014 becomes
                // "14". This assumes a year of at least four digits, because Substring(2, 2)
                // throws on a shorter string.
                return ImmInizioTerminePossesso.Value.Year.ToString().Substring(2, 2).PadLeft(2, '0');
            }
        }

        /// <summary>
        /// Restituisce il valore del campo "Acquisto" barrato, da dover inserire nel quadro A, relativo all'output dell'esportazione.
        /// </summary>
        public string ImmAcquistoBarrato
        {
            // Same rule as the inagibile flag: only the exact "1" prints "X".
            get
            {
                // Any other value, null included, leaves the checkbox blank.
                if (ImmAcquisto == "1")
                    return "X";
                else
                    return "";
            }
        }

        /// <summary>
        /// Restituisce il valore del campo "Cessione" barrato, da dover inserire nel quadro A, relativo all'output dell'esportazione.
        /// </summary>
        public string ImmCessioneBarrato
        {
            // Cessione checkbox. It uses the same exact "1" test as Acquisto, and the two are
            // evaluated independently, so both can be checked at once.
            get
            {
                // Null or any value other than "1" gives an empty string.
                if (ImmCessione == "1")
                    return "X";
                else
                    return "";
            }
        }

        #endregion

        #region CAMPI DELEGATI AD HOC PER IL CARICAMENTO DATI O L'ESPORTAZIONE

        // This class never assigns it, so it stays null unless the exporter or caller sets it.
        [ExportDefinition(-3, "Prog.", true, true)]
        public string ProgressivoVerifica { get; set; }

        // Set to "D" in Initialize for every instance.
        [ExportDefinition(-2, "T")]
        public string CampoTestataDati { get; set; }

        // Set to "A" in Initialize, not read from the record.
        [ExportDefinition(-1, "Tipo record", false, true)]
        public string TipoRecordEsportazione { get; set; }

        // Replaces the raw DateTime in export at position 170. The date property itself has no
        // ExportDefinition.
        [ExportDefinition(170, "ImmInizioTerminePossesso")]
        public string ImmInizioTerminePossessoFormatted
        {
            // Null yields an empty cell.
            get
            {
                if (ImmInizioTerminePossesso == null)
                    return "";

                // Short date pattern of the current culture, so the same date can export as
                // "05/03/2014" or "3/5/2014" depending on the machine settings.
                return ImmInizioTerminePossesso.Value.ToShortDateString();
            }
        }

        #endregion
    }
}
