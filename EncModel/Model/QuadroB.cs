/*
 * Maps one fixed-length record, identified by "D" at offset 0, to an ORM table row and to a row of
 * a tabular export. Each parsed property carries a FieldFixedLength slot (start offset and width)
 * and an OrmColumnDefinition column. Most also carry an ExportDefinition holding a number and a
 * header. Read-only properties derived from the parsed values feed the export or display. They
 * turn "1" flags into "X", format amounts with thousands separators and split the date into day,
 * month and two-digit year. Three export-only properties lead the export with negative numbers.
 * Two of them are filled by Initialize from both constructors.
 */
using DataExporter.Engine;
using Orm.Data;
using SharedUtils.Globals;
using SmartETL.Attributes;
using System;
using System.Data.Common;

namespace EncModel.Model
{
    [SmartETL.Attributes.FixedLengthRecord]
    [OrmTableDefinition("")]
    [RecordType(0, 1, "D", 1898)]
    public class QuadroB : OrmTable
    {
        /// <summary>
        /// Both constructors call Initialize, so every instance starts with TipoRecordEsportazione
        /// "B" and CampoTestataDati "D", whichever constructor or base path created it.
        /// </summary>
        public QuadroB() : base() { Initialize(); }
        public QuadroB(Orm.Data.OrmDb db = null, DbConnection dbConn = null, DbTransaction dbTrans = null) : base(db, dbConn, dbTrans) { Initialize(); }

        /// <summary>
        /// The two properties set here carry no FieldFixedLength or OrmColumnDefinition. Their
        /// values therefore come only from this method or a later setter, never from the parsed
        /// line or a table column.
        /// </summary>
        private void Initialize()
        {
            TipoRecordEsportazione = "B";
            CampoTestataDati = "D";
        }

        /// <summary>
        /// The four identifier properties have no FieldFixedLength, so none of them is read from
        /// the text line.
        /// </summary>
        [OrmColumnDefinition("", typeof(int), false, PrimaryKey = true)]
        public int? IDQuadroB { get; set; }

        [OrmColumnDefinition("", typeof(int), false)]
        public int? IDImport { get; set; }

        [OrmColumnDefinition("", typeof(int), false)]
        public int? IDTesta { get; set; }

        [OrmColumnDefinition("", typeof(int), false)]
        public int? IDFrontespizio { get; set; }

        [OrmColumnDefinition("", typeof(string), false)]
        [FieldFixedLength(0, 1)]
        public string TipoRecord { get; set; }

        [OrmColumnDefinition("", typeof(string), false)]
        [FieldFixedLength(1, 16)]
        public string CodiceFiscaleSoggettoDicharante { get; set; }

        /// <summary>
        /// This is the only parsed numeric property that is not nullable, so an unset value reads
        /// as 0 rather than null. Its slot covers offsets 17–24, and the next mapped field starts
        /// at 73, so offsets 25–72 belong to no property here.
        /// </summary>
        [OrmColumnDefinition("", typeof(int), false)]
        [FieldFixedLength(17, 8)]
        public int ProgressivoModulo { get; set; }

        [OrmColumnDefinition("", typeof(string), false)]
        [FieldFixedLength(73, 16)]
        public string IdentificativoProduttoreSoftware { get; set; }

        /// <summary>
        /// The ExportDefinition numbers do not follow the field offsets. This field gets 1, the
        /// address at offset 106 gets 9, and the cadastral fields further on get 2, 4, 6, 8, 10 and
        /// 11. Every other parsed field gets a value of 20 or more.
        /// </summary>
        [OrmColumnDefinition("", typeof(int), false)]
        [FieldFixedLength(89, 4)]
        [ExportDefinition(1,"N°Ordine")]
        public int? ImmNumeroOrdine { get; set; }

        /// <summary>
        /// This and the following nine one-character activity flags occupy consecutive offsets
        /// 93–102. Each has a matching Barrato property that shows "X" only when the stored value
        /// is exactly "1".
        /// </summary>
        [OrmColumnDefinition("", typeof(string), false)]
        [FieldFixedLength(93, 1)]
        [ExportDefinition(20,"ImmTipologiaAttivitaAssistenziali")]
        public string ImmTipologiaAttivitaAssistenziali { get; set; }
        [OrmColumnDefinition("", typeof(string), false)]
        [FieldFixedLength(94, 1)]
        [ExportDefinition(30,"ImmTipologiaAttivitaPrevidenziali")]
        public string ImmTipologiaAttivitaPrevidenziali { get; set; }
        [OrmColumnDefinition("", typeof(string), false)]
        [FieldFixedLength(95, 1)]
        [ExportDefinition(40,"ImmTipologiaAttivitaSanitarie")]
        public string ImmTipologiaAttivitaSanitarie { get; set; }
        [OrmColumnDefinition("", typeof(string), false)]
        [FieldFixedLength(96, 1)]
        [ExportDefinition(50,"ImmTipologiaAttivitaDidattiche")]
        public string ImmTipologiaAttivitaDidattiche { get; set; }
        [OrmColumnDefinition("", typeof(string), false)]
        [FieldFixedLength(97, 1)]
        [ExportDefinition(60,"ImmTipologiaAttivitaRicettive")]
        public string ImmTipologiaAttivitaRicettive { get; set; }
        [OrmColumnDefinition("", typeof(string), false)]
        [FieldFixedLength(98, 1)]
        [ExportDefinition(70,"ImmTipologiaAttivitaCulturali")]
        public string ImmTipologiaAttivitaCulturali { get; set; }
        [OrmColumnDefinition("", typeof(string), false)]
        [FieldFixedLength(99, 1)]
        [ExportDefinition(80,"ImmTipologiaAttivitaRicreative")]
        public string ImmTipologiaAttivitaRicreative { get; set; }
        [OrmColumnDefinition("", typeof(string), false)]
        [FieldFixedLength(100, 1)]
        [ExportDefinition(90,"ImmTipologiaAttivitaSportive")]
        public string ImmTipologiaAttivitaSportive { get; set; }
        [OrmColumnDefinition("", typeof(string), false)]
        [FieldFixedLength(101, 1)]
        [ExportDefinition(110,"ImmTipologiaAttivitaReligioneCulto")]
        public string ImmTipologiaAttivitaReligioneCulto { get; set; }
        [OrmColumnDefinition("", typeof(string), false)]
        [FieldFixedLength(102, 1)]
        [ExportDefinition(120,"ImmTipologiaAttivitaRicercaScientifica")]
        public string ImmTipologiaAttivitaRicercaScientifica { get; set; }

        /// <summary>
        /// This is a three-character slot at offsets 103–105. Unlike the ten single-character flags
        /// before it, it has no Barrato counterpart.
        /// </summary>
        [OrmColumnDefinition("", typeof(string), false)]
        [FieldFixedLength(103, 3)]
        [ExportDefinition(130,"ImmTipologiaAttivitaCaratteristiche")]
        public string ImmTipologiaAttivitaCaratteristiche { get; set; }

        [OrmColumnDefinition("", typeof(string), false)]
        [FieldFixedLength(106, 100)]
        [ExportDefinition(9,"Indirizzo")]
        public string ImmIndirizzo { get; set; }
        [OrmColumnDefinition("", typeof(string), false)]
        [FieldFixedLength(206, 1)]
        [ExportDefinition(150,"ImmTU")]
        public string ImmTU { get; set; }
        [OrmColumnDefinition("", typeof(string), false)]
        [FieldFixedLength(207, 5)]
        [ExportDefinition(160,"ImmCodCatImmTerr")]
        public string ImmCodCatImmTerr { get; set; }
        [OrmColumnDefinition("", typeof(string), false)]
        [FieldFixedLength(212, 3)]
        [ExportDefinition(2,"Sezione")]
        public string ImmSez { get; set; }
        [OrmColumnDefinition("", typeof(string), false)]
        [FieldFixedLength(215, 4)]
        [ExportDefinition(4,"Foglio")]
        public string ImmFog { get; set; }
        [OrmColumnDefinition("", typeof(string), false)]
        [FieldFixedLength(219, 10)]
        [ExportDefinition(6,"Numero")]
        public string ImmPar { get; set; }
        [OrmColumnDefinition("", typeof(string), false)]
        [FieldFixedLength(229, 4)]
        [ExportDefinition(8,"Subalterno")]
        public string ImmSub { get; set; }
        /// <summary>
        /// This is the only slot in the class whose FieldFixedLength names a formatter type.
        /// CategoriaFormatter is attached to the 25 characters at offset 233.
        /// </summary>
        [OrmColumnDefinition("", typeof(string), false)]
        [FieldFixedLength(233, 25, typeof(EtlFormatters.CategoriaFormatter))]
        [ExportDefinition(10,"Cat./Qual.")]
        public string ImmCatQual { get; set; }
        [ExportDefinition(11,"ImmClasse")]
        [OrmColumnDefinition("", typeof(string), false)]
        [FieldFixedLength(258, 10)]
        public string ImmClasse { get; set; }
        [ExportDefinition(230,"ImmProtocollo")]
        [OrmColumnDefinition("", typeof(string), false)]
        [FieldFixedLength(268, 20)]
        public string ImmProtocollo { get; set; }
        [ExportDefinition(240,"ImmAnno")]
        [OrmColumnDefinition("", typeof(string), false)]
        [FieldFixedLength(288, 4)]
        public string ImmAnno { get; set; }
        [ExportDefinition(250,"ImmStoricoInagibileInabitabile")]
        [OrmColumnDefinition("", typeof(string), false)]
        [FieldFixedLength(292, 1)]
        public string ImmStoricoInagibileInabitabile { get; set; }
        /// <summary>
        /// This 15-digit amount is also exported through ImmValoreFormatted. The export number 260
        /// stays on the raw long value.
        /// </summary>
        [ExportDefinition(260,"ImmValore")]
        [OrmColumnDefinition("", typeof(long), false)]
        [FieldFixedLength(293, 15)]
        public long? ImmValore { get; set; }
        [ExportDefinition(270,"ImmEsente")]
        [OrmColumnDefinition("", typeof(string), false)]
        [FieldFixedLength(308, 1)]
        public string ImmEsente { get; set; }
        [ExportDefinition(280,"PercPossesso")]
        [OrmColumnDefinition("", typeof(int), false)]
        [FieldFixedLength(309, 3)]
        public int? PercPossesso { get; set; }
        /// <summary>
        /// This date has no ExportDefinition of its own. It reaches the export through
        /// DataImmobileInizioTerminePossessoVariazioneImpostaFormatted (number 290) and is split
        /// into day, month and year strings by the GG, MM and AA properties.
        /// </summary>
        [OrmColumnDefinition("", typeof(DateTime), false)]
        [FieldFixedLength(312, 8)]
        public DateTime? DataImmobileInizioTerminePossessoVariazioneImposta { get; set; }
        [ExportDefinition(300,"ImmAcquisto")]
        [OrmColumnDefinition("", typeof(string), false)]
        [FieldFixedLength(320, 1)]
        public string ImmAcquisto { get; set; }
        [ExportDefinition(310,"ImmCessione")]
        [OrmColumnDefinition("", typeof(string), false)]
        [FieldFixedLength(321, 1)]
        public string ImmCessione { get; set; }
        [ExportDefinition(320,"ImmAgenziaEntrateDi")]
        [OrmColumnDefinition("", typeof(string), false)]
        [FieldFixedLength(322, 24)]
        public string ImmAgenziaEntrateDi { get; set; }
        [ExportDefinition(330,"ImmEstremiTitolo")]
        [OrmColumnDefinition("", typeof(string), false)]
        [FieldFixedLength(346, 24)]
        public string ImmEstremiTitolo { get; set; }
        [ExportDefinition(340,"ImmCM")]
        [OrmColumnDefinition("", typeof(long), false)]
        [FieldFixedLength(370, 9)]
        public long? ImmCM { get; set; }
        [ExportDefinition(350,"CMS")]
        [OrmColumnDefinition("", typeof(long), false)]
        [FieldFixedLength(379, 9)]
        public long? CMS { get; set; }
        [ExportDefinition(360,"RapportoPercSupAttCommercTot")]
        [OrmColumnDefinition("", typeof(int), false)]
        [FieldFixedLength(388, 3)]
        public int? RapportoPercSupAttCommercTot { get; set; }
        [ExportDefinition(370,"RapportoPercSupAttCommercTotGGUtil")]
        [OrmColumnDefinition("", typeof(int), false)]
        [FieldFixedLength(391, 3)]
        public int? RapportoPercSupAttCommercTotGGUtil { get; set; }
        [ExportDefinition(380,"")]
        [OrmColumnDefinition("", typeof(int), false)]
        [FieldFixedLength(394, 3)]
        public int? RapportoPercNumSoggModCommercTot { get; set; }
        [ExportDefinition(390,"RapportoPercNumSoggModCommercTotGGUtil")]
        [OrmColumnDefinition("", typeof(int), false)]
        [FieldFixedLength(397, 3)]
        public int? RapportoPercNumSoggModCommercTotGGUtil { get; set; }
        [ExportDefinition(400,"RapportoPercGGUtiModCommerc")]
        [OrmColumnDefinition("", typeof(int), false)]
        [FieldFixedLength(400, 3)]
        public int? RapportoPercGGUtiModCommerc { get; set; }
        [ExportDefinition(410,"PercImponibile")]
        [OrmColumnDefinition("", typeof(int), false)]
        [FieldFixedLength(403, 3)]
        public int? PercImponibile { get; set; }
        [ExportDefinition(420,"ValoreConsiderareFiniImuTasiArt5")]
        [OrmColumnDefinition("", typeof(long), false)]
        [FieldFixedLength(406, 12)]
        public long? ValoreConsiderareFiniImuTasiArt5 { get; set; }
        [ExportDefinition(430,"ValoreConsiderareFiniEsenzImuTasiArt4")]
        [OrmColumnDefinition("", typeof(long), false)]
        [FieldFixedLength(418, 12)]
        public long? ValoreConsiderareFiniEsenzImuTasiArt4 { get; set; }
        [ExportDefinition(440,"CmMinUgCms")]
        [OrmColumnDefinition("", typeof(string), false)]
        [FieldFixedLength(430, 1)]
        public string CmMinUgCms { get; set; }
        [ExportDefinition(450,"CmMaggUgCms")]
        [OrmColumnDefinition("", typeof(string), false)]
        [FieldFixedLength(431, 1)]
        public string CmMaggUgCms { get; set; }
        [ExportDefinition(460,"RappPercCmsCm")]
        [OrmColumnDefinition("", typeof(int), false)]
        [FieldFixedLength(432, 3)]
        public int? RappPercCmsCm { get; set; }
        [ExportDefinition(470,"ValoreParzialeAssoggImuTasi")]
        [OrmColumnDefinition("", typeof(long), false)]
        [FieldFixedLength(435, 12)]
        public long? ValoreParzialeAssoggImuTasi { get; set; }
        [ExportDefinition(480,"ValoreComplessAssoggImuTasi")]
        [OrmColumnDefinition("", typeof(long), false)]
        [FieldFixedLength(447, 12)]
        public long? ValoreComplessAssoggImuTasi { get; set; }
        [ExportDefinition(490,"Cenc")]
        [OrmColumnDefinition("", typeof(long), false)]
        [FieldFixedLength(459, 9)]
        public long? Cenc { get; set; }
        [ExportDefinition(500,"Cm")]
        [OrmColumnDefinition("", typeof(long), false)]
        [FieldFixedLength(468, 9)]
        public long? Cm { get; set; }
        [ExportDefinition(510,"RappPercSupAttCommSupTotImm")]
        [OrmColumnDefinition("", typeof(int), false)]
        [FieldFixedLength(477, 3)]
        public int? RappPercSupAttCommSupTotImm { get; set; }
        [ExportDefinition(520,"RappPercSupAttCommSupTotImmGGUtil")]
        [OrmColumnDefinition("", typeof(int), false)]
        [FieldFixedLength(480, 3)]
        public int? RappPercSupAttCommSupTotImmGGUtil { get; set; }
        [ExportDefinition(530,"RappPercNumSoggModCommNumTotSogg")]
        [OrmColumnDefinition("", typeof(int), false)]
        [FieldFixedLength(483, 3)]
        public int? RappPercNumSoggModCommNumTotSogg { get; set; }
        [ExportDefinition(540,"RappPercNumSoggModCommNumTotSoggGGUtil")]
        [OrmColumnDefinition("", typeof(int), false)]
        [FieldFixedLength(486, 3)]
        public int? RappPercNumSoggModCommNumTotSoggGGUtil { get; set; }
        [ExportDefinition(550,"RappPercGGUtilizzModComm")]
        [OrmColumnDefinition("", typeof(int), false)]
        [FieldFixedLength(489, 3)]
        public int? RappPercGGUtilizzModComm { get; set; }
        [OrmColumnDefinition("", typeof(int), false)]
        [FieldFixedLength(492, 3)]
        [ExportDefinition(560,"PercImponibilita")]
        public int? PercImponibilita { get; set; }
        [ExportDefinition(570,"ValConsiderareFinIMUTASIArt5Regol")]
        [OrmColumnDefinition("", typeof(long), false)]
        [FieldFixedLength(495, 12)]
        public long? ValConsiderareFinIMUTASIArt5Regol { get; set; }
        
        /// <summary>
        /// Only the exact string "1" yields "X". Null, "0", " 1" or any other text yields an empty
        /// string. String == is an ordinal comparison and does not throw on null. The same rule
        /// holds for every Barrato property in this class.
        /// </summary>
        public string ImmTipologiaAttivitaAssistenzialiBarrato
        {
            get
            {
                return ImmTipologiaAttivitaAssistenziali == "1" ? ("X") : ("");
            }
        }

        public string ImmTipologiaAttivitaPrevidenzialiBarrato
        {
            get
            {
                return ImmTipologiaAttivitaPrevidenziali == "1" ? ("X") : ("");
            }
        }

        public string ImmTipologiaAttivitaSanitarieBarrato
        {
            get
            {
                return ImmTipologiaAttivitaSanitarie == "1" ? ("X") : ("");
            }
        }

        public string ImmTipologiaAttivitaDidatticheBarrato
        {
            get
            {
                return ImmTipologiaAttivitaDidattiche == "1" ? ("X") : ("");
            }
        }

        public string ImmTipologiaAttivitaRicettiveBarrato
        {
            get
            {
                return ImmTipologiaAttivitaRicettive == "1" ? ("X") : ("");
            }
        }

        public string ImmTipologiaAttivitaCulturaliBarrato
        {
            get
            {
                return ImmTipologiaAttivitaCulturali == "1" ? ("X") : ("");
            }
        }

        public string ImmTipologiaAttivitaRicreativeBarrato
        {
            get
            {
                return ImmTipologiaAttivitaRicreative == "1" ? ("X") : ("");
            }
        }

        public string ImmTipologiaAttivitaSportiveBarrato
        {
            get
            {
                return ImmTipologiaAttivitaSportive == "1" ? ("X") : ("");
            }
        }

        public string ImmTipologiaAttivitaReligioneCultoBarrato
        {
            get
            {
                return ImmTipologiaAttivitaReligioneCulto == "1" ? ("X") : ("");
            }
        }

        public string ImmTipologiaAttivitaRicercaScientificaBarrato
        {
            get
            {
                return ImmTipologiaAttivitaRicercaScientifica == "1" ? ("X") : ("");
            }
        }

        public string ImmStoricoInagibileInabitabileBarrato
        {
            get
            {
                return ImmStoricoInagibileInabitabile == "1" ? ("X") : ("");
            }
        }

        /// <summary>
        /// The N format uses the current culture and two decimals. For example, 1234567 becomes
        /// "1,234,567.00" under en-US. A null value interpolates to an empty string instead of
        /// throwing.
        /// </summary>
        public string ImmValoreFormatted
        {
            get
            {
                return $"{ImmValore:N}";
            }
        }

        public string ImmEsenteBarrato
        {
            get
            {
                return ImmEsente == "1" ? ("X") : ("");
            }
        }

        public string DataImmobileInizioTerminePossessoVariazioneImpostaGG
        {
            get
            {
                // Null gives an empty string. Otherwise the day is left-padded to two digits, so
                // the 5th becomes "05".
                return DataImmobileInizioTerminePossessoVariazioneImposta == null ? ("") : (DataImmobileInizioTerminePossessoVariazioneImposta.Value.Day.ToString().PadLeft(2, '0'));
            }
        }

        public string DataImmobileInizioTerminePossessoVariazioneImpostaMM
        {
            get
            {
                // The month is padded the same way as the day: March gives "03", and a null date
                // gives "".
                return DataImmobileInizioTerminePossessoVariazioneImposta == null ? ("") : (DataImmobileInizioTerminePossessoVariazioneImposta.Value.Month.ToString().PadLeft(2, '0'));
            }
        }

        public string DataImmobileInizioTerminePossessoVariazioneImpostaAA
        {
            get
            {
                // This takes the third and fourth characters of the year's decimal text, so 2019
                // gives "19". A null date gives "".
                return DataImmobileInizioTerminePossessoVariazioneImposta == null ? ("") : (DataImmobileInizioTerminePossessoVariazioneImposta.Value.Year.ToString().Substring(2, 2).PadLeft(2, '0'));
            }
        }

        public string ImmAcquistoBarrato
        {
            get
            {
                return ImmAcquisto == "1" ? ("X") : ("");
            }
        }

        public string ImmCessioneBarrato
        {
            get
            {
                return ImmCessione == "1" ? ("X") : ("");
            }
        }

        /// <summary>
        /// This and the following Formatted properties apply the same culture-dependent N format as
        /// ImmValoreFormatted, with two decimals and thousands separators. A null value gives an
        /// empty string.
        /// </summary>
        public string ValoreConsiderareFiniImuTasiArt5Formatted {
            get {
                return $"{ValoreConsiderareFiniImuTasiArt5:N}";
            }
        }

        public string ValoreConsiderareFiniEsenzImuTasiArt4Formatted {
            get {
                return $"{ValoreConsiderareFiniEsenzImuTasiArt4:N}";
            }
        }

        public string ValoreParzialeAssoggImuTasiFormatted {
            get {
                return $"{ValoreParzialeAssoggImuTasi:N}";
            }
        }

        public string ValoreComplessAssoggImuTasiFormatted {
            get {
                return $"{ValoreComplessAssoggImuTasi:N}";
            }
        }

        public string ValConsiderareFinIMUTASIArt5RegolFormatted {
            get {
                return $"{ValConsiderareFinIMUTASIArt5Regol:N}";
            }
        }
        
        /// <summary>
        /// The three export-only columns take negative numbers -3, -2 and -1, below every parsed
        /// field's number. Nothing in this class assigns ProgressivoVerifica, so it stays null
        /// unless set from outside.
        /// </summary>
        [ExportDefinition(-3, "Prog.", true, true)]
        public string ProgressivoVerifica { get; set; }
        /// <summary>
        /// This holds "D" after construction, the same letter the class-level RecordType attribute
        /// pairs with offset 0.
        /// </summary>
        [ExportDefinition(-2, "T", false, false)]
        public string CampoTestataDati { get; set; }
        /// <summary>
        /// This holds "B" after construction. It has no column or fixed-length slot, so it is not
        /// persisted or parsed with the record.
        /// </summary>
        [ExportDefinition(-1, "Tipo record", false, true)]
        public string TipoRecordEsportazione { get; set; }

        [ExportDefinition(290, "DataImmobileInizioTerminePossessoVariazioneImposta")]
        public string DataImmobileInizioTerminePossessoVariazioneImpostaFormatted
        {
            get
            {
                // ToShortDateString follows the current culture. For example, 15 March 2019 prints
                // as "15/03/2019" under it-IT and "3/15/2019" under en-US. A null date gives an
                // empty string.
                return DataImmobileInizioTerminePossessoVariazioneImposta == null ? ("") : DataImmobileInizioTerminePossessoVariazioneImposta.Value.ToShortDateString();
            }
        }
    }
}
