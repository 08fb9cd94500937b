/*
 * Maps one front-page record that is both an ORM table row and a fixed-length record. Each data
 * property carries its start position and length in the fixed record, and most also carry a
 * position and header for a delimited export. Both constructors run Initialize, so every new
 * instance starts with the export markers "F" and "D". Read-only helper properties turn stored
 * dates, years and flags into strings for display or export, such as zero-padded day, month and
 * year parts and "X" marks. Foreign-key lists join this header to its QuadroA, QuadroB and
 * QuadroCD rows through IDFrontespizio.
 */
using System;
using System.Collections.Generic;
using SmartETL.Attributes;
using Orm.Data;
using DataExporter.Engine;
using System.Xml.Serialization;
using System.Xml.Schema;

namespace EncModel.Model
{
    [OrmTableDefinition("")]
    [FixedLengthRecord]
    [RecordType(TipoRecord = "B", Id = 1898)]
    public class Frontespizio:OrmTable
    {
        /// <summary>
        /// Calls Initialize so the export markers are set on this path too, not only in the
        /// constructor that takes database arguments.
        /// </summary>
        public Frontespizio() : base() { this.Initialize(); }
        /// <summary>
        /// Every parameter is optional, but a call with no arguments binds to the parameterless
        /// constructor, so this one runs only when at least one argument is passed.
        /// </summary>
        public Frontespizio(OrmDb db = null, System.Data.Common.DbConnection dbConn = null, System.Data.Common.DbTransaction dbTrans = null)
            : base(db, dbConn, dbTrans) 
        {
            this.Initialize();
        }

        /// <summary>
        /// Fills the two tracing fields exported at positions -2 and -1; callers can still
        /// overwrite them after construction.
        /// </summary>
        private void Initialize()
        {
            this.TipoRecordEsportazione = "F";
            this.CampoTestataDati = "D";
        }

        /// <summary>
        /// Nullable primary key; the QuadriA, QuadriB and QuadriCD lists join on this value.
        /// </summary>
        [OrmColumnDefinition("", PrimaryKey = true)]
        public int? IDFrontespizio { get; set; }

        /// <summary>
        /// Links the row back to its Import, whose Frontespizi list joins on IDImport.
        /// </summary>
        [OrmColumnDefinition("")]
        public int? IDImport { get; set; }

        [OrmColumnDefinition("")]
        public int? IDTesta { get; set; }

        #region campi fissi
        /// <summary>
        /// Has no ExportDefinition, so it appears only in the fixed record; the delimited export's
        /// "Tipo record" column comes from TipoRecordEsportazione instead.
        /// </summary>
        [OrmColumnDefinition("")]
        [FieldFixedLength(StartPos = 0, Length=1, SetFillerPredefinito=true)]
        public string TipoRecord { get; set; }

        /// <summary>
        /// Takes positions 1 to 16 of the fixed record.
        /// </summary>
        [OrmColumnDefinition("")]
        [FieldFixedLength(StartPos = 1, Length=16, SetFillerPredefinito = true)]
        [ExportDefinition(Position = 10, Column="CodiceFiscaleSoggettoDichiarante")]
        public string CodiceFiscaleSoggettoDichiarante { get; set; }

        /// <summary>
        /// Ends at position 32, and the next mapped field starts at 73, so positions 33 to 72 are
        /// not mapped to any property.
        /// </summary>
        [OrmColumnDefinition("")]
        [FieldFixedLength(StartPos = 17, Length=16, SetFillerPredefinito = true)]
        [ExportDefinition(Position = 20, Column = "ProgressivoModulo")]
        public long? ProgressivoModulo { get; set; }

        /// <summary>
        /// Has no ExportDefinition, so it is written only to the fixed record; export position 30
        /// is taken by AnnoDichiarazione.
        /// </summary>
        [OrmColumnDefinition("")]
        [FieldFixedLength(StartPos = 73, Length = 16, SetFillerPredefinito = true)]
        public long? IdentificativoProduttoreSoftware { get; set; }

        /// <summary>
        /// Four characters at 89 to 92; AnnoDichiarazioneShort derives its two-character form from
        /// this value.
        /// </summary>
        [OrmColumnDefinition("")]
        [FieldFixedLength(StartPos = 89, Length = 4, SetFillerPredefinito = true)]
        [ExportDefinition(Position = 30, Column = "AnnoDichiarazione")]
        public long? AnnoDichiarazione { get; set; }
        
        [OrmColumnDefinition("")]
        [FieldFixedLength(StartPos = 93, Length = 4, SetFillerPredefinito = true)]
        [ExportDefinition(Position = 40, Column = "PeriodoImposta")]
        public long? PeriodoImposta { get; set; }

        [OrmColumnDefinition("")]
        [FieldFixedLength(StartPos=97, Length=4, SetFillerPredefinito=true)]
        [ExportDefinition(Position = 50, Column = "CodiceCatastaleComune")]
        public string CodiceCatastaleComune { get; set; }

        [OrmColumnDefinition("")]
        [FieldFixedLength(StartPos = 101, Length = 50, SetFillerPredefinito = true)]
        [ExportDefinition(Position = 60, Column = "DenominazioneComune")]
        public string DenominazioneComune { get; set; }

        [OrmColumnDefinition("")]
        [FieldFixedLength(StartPos = 151, Length = 60, SetFillerPredefinito = true)]
        [ExportDefinition(Position = 70, Column = "Denominazione")]
        public string Denominazione { get; set; }

        /// <summary>
        /// Has no ExportDefinition, so export position 80, between Denominazione at 70 and
        /// TelefonoPrefisso at 90, is unused.
        /// </summary>
        [OrmColumnDefinition("")]
        [FieldFixedLength(StartPos = 211, Length = 16, SetFillerPredefinito = true)]
        public string CodiceFiscale { get; set; }
        
        /// <summary>
        /// The phone number is split into a four-character prefix here and an eight-character
        /// number in the next field.
        /// </summary>
        [OrmColumnDefinition("")]
        [FieldFixedLength(StartPos = 227, Length = 4, SetFillerPredefinito = true)]
        [ExportDefinition(Position = 90, Column = "TelefonoPrefisso")]
        public string TelefonoPrefisso { get; set; }

        [OrmColumnDefinition("")]
        [FieldFixedLength(StartPos = 231, Length = 8, SetFillerPredefinito = true)]
        [ExportDefinition(Position = 100, Column = "TelefonoNumero")]
        public string TelefonoNumero { get; set; }

        [OrmColumnDefinition("")]
        [FieldFixedLength(StartPos = 239, Length = 50, SetFillerPredefinito = true)]
        [ExportDefinition(Position = 110, Column = "IndirizzoPostaElettronica")]
        public string IndirizzoPostaElettronica { get; set; }

        [OrmColumnDefinition("")]
        [FieldFixedLength(StartPos = 289, Length = 35, SetFillerPredefinito = true)]
        [ExportDefinition(Position = 120, Column = "IndirizzoDomicilioFiscale")]
        public string IndirizzoDomicilioFiscale { get; set; }

        [OrmColumnDefinition("")]
        [FieldFixedLength(StartPos = 324, Length = 5, SetFillerPredefinito = true)]
        [ExportDefinition(Position = 130, Column = "CivicoDomicilioFiscale")]
        public string CivicoDomicilioFiscale { get; set; }

        [OrmColumnDefinition("")]
        [FieldFixedLength(StartPos = 329, Length = 5, SetFillerPredefinito = true)]
        [ExportDefinition(Position = 140, Column = "ScalaDomicilioFiscale")]
        public string ScalaDomicilioFiscale { get; set; }

        [OrmColumnDefinition("")]
        [FieldFixedLength(StartPos = 334, Length = 5, SetFillerPredefinito = true)]
        [ExportDefinition(Position = 150, Column = "PianoDomicilioFiscale")]
        public string PianoDomicilioFiscale { get; set; }

        [OrmColumnDefinition("")]
        [FieldFixedLength(StartPos = 339, Length = 5, SetFillerPredefinito = true)]
        [ExportDefinition(Position = 160, Column = "InternoDomicilioFiscale")]
        public string InternoDomicilioFiscale { get; set; }

        [OrmColumnDefinition("")]
        [FieldFixedLength(StartPos = 344, Length = 5, SetFillerPredefinito = true)]
        [ExportDefinition(Position = 170, Column = "CAPDomicilioFiscale")]
        public string CAPDomicilioFiscale { get; set; }

        [OrmColumnDefinition("")]
        [FieldFixedLength(StartPos = 349, Length = 100, SetFillerPredefinito = true)]
        [ExportDefinition(Position = 180, Column = "ComuneDomicilioFiscale")]
        public string ComuneDomicilioFiscale { get; set; }

        [OrmColumnDefinition("")]
        [FieldFixedLength(StartPos = 449, Length = 2, SetFillerPredefinito = true)]
        [ExportDefinition(Position = 190, Column = "ProvinciaDomicilioFiscale")]
        public string ProvinciaDomicilioFiscale { get; set; }

        [OrmColumnDefinition("")]
        [FieldFixedLength(StartPos = 451, Length = 16, SetFillerPredefinito = true)]
        [ExportDefinition(Position = 200, Column = "CodiceFiscaleRappresentante")]
        public string CodiceFiscaleRappresentante { get; set; }

        [OrmColumnDefinition("")]
        [FieldFixedLength(StartPos = 467, Length=24, SetFillerPredefinito=true)]
        [ExportDefinition(Position = 210, Column = "CaricaRappresentante")]
        public string CaricaRappresentante { get; set; }

        [OrmColumnDefinition("")]
        [FieldFixedLength(StartPos = 491, Length=24, SetFillerPredefinito = true)]
        [ExportDefinition(Position = 220, Column = "CognomeRappresentante")]
        public string CognomeRappresentante { get; set; }

        [OrmColumnDefinition("")]
        [FieldFixedLength(StartPos = 515, Length=20, SetFillerPredefinito = true)]
        [ExportDefinition(Position = 230, Column = "NomeRappresentante")]
        public string NomeRappresentante { get; set; }

        [OrmColumnDefinition("")]
        [FieldFixedLength(StartPos = 535, Length=1, SetFillerPredefinito = true)]
        [ExportDefinition(Position = 240, Column = "SessoRappresentate")]
        public string SessoRappresentate { get; set; }

        /// <summary>
        /// Takes eight characters at 536 to 543, and its export is handled by
        /// DataNascitaRappresentanteFormatted, because the ExportDefinition sits on that string
        /// property.
        /// </summary>
        [OrmColumnDefinition("")]
        [FieldFixedLength(StartPos = 536, Length=8, SetFillerPredefinito = true)]
        public DateTime? DataNascitaRappresentante { get; set; }
        /// <summary>
        /// Returns an empty string for a missing date; otherwise ToShortDateString uses the current
        /// culture's short pattern, so 7 March 1980 under it-IT gives "07/03/1980".
        /// </summary>
        [ExportDefinition(Position = 250, Column = "DataNascitaRappresentante")]
        public string DataNascitaRappresentanteFormatted
        {
            get
            {
                if (DataNascitaRappresentante == null)
                {
                    return "";
                }
                return DataNascitaRappresentante.Value.ToShortDateString();
            }
        }

        [OrmColumnDefinition("")]
        [FieldFixedLength(StartPos = 544, Length = 40, SetFillerPredefinito = true)]
        [ExportDefinition(Position = 260, Column = "ComuneStatoEsteroNscitaRappresentante")]
        public string ComuneStatoEsteroNscitaRappresentante { get; set; }

        [OrmColumnDefinition("")]
        [FieldFixedLength(StartPos = 584, Length = 2, SetFillerPredefinito = true)]
        [ExportDefinition(Position = 270, Column = "SiglaStatoEsteroNscitaRappresentante")]
        public string SiglaStatoEsteroNscitaRappresentante { get; set; }

        /// <summary>
        /// The export header text comes from Column and not from the property name, so the two
        /// spellings here differ.
        /// </summary>
        [OrmColumnDefinition("")]
        [FieldFixedLength(StartPos = 586, Length = 3, SetFillerPredefinito = true)]
        [ExportDefinition(Position = 280, Column = "CodiceStatoEsteroNascitaRappresentante")]
        public string CodiceStatoEsteroNscitaRappresentante { get; set; }

        [OrmColumnDefinition("")]
        [FieldFixedLength(StartPos = 589, Length = 24, SetFillerPredefinito = true)]
        [ExportDefinition(Position = 290, Column = "StatoFederatoProvinciaConteaResidenza")]
        public string StatoFederatoProvinciaConteaResidenza { get; set; }

        [OrmColumnDefinition("")]
        [FieldFixedLength(StartPos = 613, Length = 24, SetFillerPredefinito = true)]
        [ExportDefinition(Position = 300, Column = "LocalitaResidenza")]
        public string LocalitaResidenza { get; set; }

        [OrmColumnDefinition("")]
        [FieldFixedLength(StartPos = 637, Length = 35, SetFillerPredefinito = true)]
        [ExportDefinition(Position = 310, Column = "IndirizzoEsteroResidenza")]
        public string IndirizzoEsteroResidenza { get; set; }

        [OrmColumnDefinition("")]
        [FieldFixedLength(StartPos = 672, Length=4, SetFillerPredefinito = true)]
        [ExportDefinition(Position = 320, Column = "TelefonoRappresentantePrefisso")]
        public string TelefonoRappresentantePrefisso { get; set; }

        [OrmColumnDefinition("")]
        [FieldFixedLength(StartPos = 676, Length = 8, SetFillerPredefinito = true)]
        [ExportDefinition(Position = 330, Column = "TelefonoRappresentanteNumero")]
        public string TelefonoRappresentanteNumero { get; set; }

        /// <summary>
        /// This field has no export definition, so export position 340 is not used. The field
        /// covers offsets 684 to 694, up to NumeroImmobiliQuadroA starting at 695.
        /// </summary>
        [OrmColumnDefinition("")]
        [FieldFixedLength(StartPos = 684, Length = 11, SetFillerPredefinito = true)]
        public string CodiceFiscaleSocietaEnteDichiarante { get; set; }
        /// <summary>
        /// Returns at most the first 11 characters; a value of 11 or fewer is returned as is, while
        /// a 16-character value is cut to its first 11. The stored value must not be null, because
        /// Length is read directly.
        /// </summary>
        public string CodiceFiscaleSocietaEnteDichiaranteShort
        {
            get
            {
                if (CodiceFiscaleSocietaEnteDichiarante.Length <= 11)
                {
                    return CodiceFiscaleSocietaEnteDichiarante;
                }
                else
                {
                    return CodiceFiscaleSocietaEnteDichiarante.Substring(0, 11);
                }
            }
        }

        /// <summary>
        /// Nine characters at 695 to 703, followed directly by NumeroImmobiliQuadroB at 704.
        /// </summary>
        [OrmColumnDefinition("")]
        [FieldFixedLength(StartPos = 695, Length = 9, SetFillerPredefinito = true)]
        [ExportDefinition(Position = 350, Column = "NumeroImmobiliQuadroA")]
        public int? NumeroImmobiliQuadroA { get; set; }

        [OrmColumnDefinition("")]
        [FieldFixedLength(StartPos = 704, Length = 9, SetFillerPredefinito = true)]
        [ExportDefinition(Position = 360, Column = "NumeroImmobiliQuadroB")]
        public int? NumeroImmobiliQuadroB { get; set; }

        /// <summary>
        /// This and the next three flags each take a single character, at positions 713, 714 and
        /// 715.
        /// </summary>
        [OrmColumnDefinition("")]
        [FieldFixedLength(StartPos = 713, Length = 1, SetFillerPredefinito = true)]
        [ExportDefinition(Position = 370, Column = "CompilazioneQuadroC")]
        public int? CompilazioneQuadroC { get; set; }

        [OrmColumnDefinition("")]
        [FieldFixedLength(StartPos = 714, Length = 1, SetFillerPredefinito = true)]
        [ExportDefinition(Position = 380, Column = "CompilazioneQuadroD")]
        public int? CompilazioneQuadroD { get; set; }

        [OrmColumnDefinition("")]
        [FieldFixedLength(StartPos = 715, Length = 1, SetFillerPredefinito = true)]
        [ExportDefinition(Position = 390, Column = "FirmaDichiarante")]
        public int? FirmaDichiarante { get; set; }

        [OrmColumnDefinition("")]
        [FieldFixedLength(StartPos = 716, Length = 16, SetFillerPredefinito = true)]
        [ExportDefinition(Position = 400, Column = "CodiceFiscaleIntermediario")]
        public string CodiceFiscaleIntermediario { get; set; }

        /// <summary>
        /// Five characters at 732 to 736.
        /// </summary>
        [OrmColumnDefinition("")]
        [FieldFixedLength(StartPos = 732, Length = 5, SetFillerPredefinito = true)]
        [ExportDefinition(Position = 410, Column = "NumeriIscrizioneAlboCAF")]
        public int? NumeriIscrizioneAlboCAF { get; set; }

        [OrmColumnDefinition("")]
        [FieldFixedLength(StartPos = 737, Length = 1, SetFillerPredefinito = true)]
        [ExportDefinition(Position = 420, Column = "ImpegnoTrasmettereViaTelematicaDichiarazione")]
        public int? ImpegnoTrasmettereViaTelematicaDichiarazione { get; set; }
        /// <summary>
        /// Gives "X" only when the flag equals 1; null and every other value give an empty string.
        /// </summary>
        public string ImpegnoTrasmettereViaTelematicaDichiarazioneBarrato
        {
            get
            {
                if (ImpegnoTrasmettereViaTelematicaDichiarazione == 1 && ImpegnoTrasmettereViaTelematicaDichiarazione != null)
                {
                    return "X";
                }
                else
                {
                    return "";
                }
            }
        }

        /// <summary>
        /// Eight characters at 738 to 745; its export goes through DataImpegnoFormatted.
        /// </summary>
        [OrmColumnDefinition("")]
        [FieldFixedLength( StartPos = 738, Length = 8, SetFillerPredefinito = true)]
        public DateTime? DataImpegno { get; set; }
        /// <summary>
        /// Same rule as DataNascitaRappresentanteFormatted: empty when null, else the culture's
        /// short date.
        /// </summary>
        [ExportDefinition(Position = 430, Column = "DataImpegno")]
        public string DataImpegnoFormatted
        {
            get
            {
                if (DataImpegno == null)
                {
                    return "";
                }
                return DataImpegno.Value.ToShortDateString();
            }
        }

        /// <summary>
        /// Last field before the reserved area; positions 747 to 1842 are not mapped to any
        /// property.
        /// </summary>
        [OrmColumnDefinition("")]
        [FieldFixedLength(StartPos = 746, Length = 1, SetFillerPredefinito = true)]
        [ExportDefinition(Position = 440, Column = "FirmaIntermediario")]
        public int? FirmaIntermediario { get; set; }

        /// <summary>
        /// Occupies positions 1843 to 1862, and with no ExportDefinition it is written only to the
        /// fixed record.
        /// </summary>
        [OrmColumnDefinition("")]
        [FieldFixedLength(StartPos = 1843, Length = 20, SetFillerPredefinito = true)]
        public string SpazioRiservatoServizioTelematico { get; set; }
        #endregion

        #region properties accessorie per i campi fissi
        /// <summary>
        /// Always returns an empty string; the configured municipality name comes from ComuneFull.
        /// </summary>
        public string Comune
        {
            get
            {
                return "";
            }
        }

        /// <summary>
        /// Drops the first two characters of the year's text, so 2015 gives "15". A value with at
        /// least two digits must be present, since Substring(2) needs that length.
        /// </summary>
        public string AnnoDichiarazioneShort
        {
            get
            {
                return AnnoDichiarazione.ToString().Substring(2);
            }
        }

        /// <summary>
        /// Same rule as AnnoDichiarazioneShort: 2014 gives "14", and a value of at least two digits
        /// is required.
        /// </summary>
        public string PeriodoImpostaShort
        {
            get
            {
                return PeriodoImposta.ToString().Substring(2);
            }
        }

        /// <summary>
        /// Reads the "NomeComune" entry from the configuration on every access, with no caching,
        /// and returns its ToString text.
        /// </summary>
        public string ComuneFull
        {
            get
            {
                return Services.EncConfiguration.GetConfiguration()["NomeComune"].ToString();
            }
        }

        /// <summary>
        /// The comparison is made on the uppercased value, so "m" and "M" both give "X".
        /// SessoRappresentate must be non-null for ToUpper.
        /// </summary>
        public string SessoRappresententeMaschioBarrato
        {
            get
            {
                if (SessoRappresentate.ToUpper() == "M")
                {
                    return ("X");
                }
                return ("");
            }
        }

        /// <summary>
        /// Mirrors the male check for "F" or "f"; any value other than M or F marks neither box.
        /// </summary>
        public string SessoRappresentanteFemminaBarrato
        {
            get
            {
                if (SessoRappresentate.ToUpper() == "F")
                {
                    return ("X");
                }
                return ("");
            }
        }

        /// <summary>
        /// The day is padded to two digits, so 7 gives "07"; a missing date gives an empty string.
        /// </summary>
        public string DataNascitaRappresentanteGG
        {
            get
            {
                if (DataNascitaRappresentante == null)
                {
                    return "";
                }
                return (DataNascitaRappresentante.Value.Day.ToString().PadLeft(2, '0'));
            }
        }

        /// <summary>
        /// The month is padded to two digits, so March gives "03"; a missing date gives an empty
        /// string.
        /// </summary>
        public string DataNascitaRappresentanteMM
        {
            get
            {
                if (DataNascitaRappresentante == null)
                {
                    return "";
                }
                return (DataNascitaRappresentante.Value.Month.ToString().PadLeft(2, '0'));
            }
        }

        /// <summary>
        /// The year is padded to four digits, so a year such as 987 gives "0987"; a missing date
        /// gives an empty string.
        /// </summary>
        public string DataNascitaRappresentanteAAAA
        {
            get
            {
                if (DataNascitaRappresentante == null)
                {
                    return "";
                }
                return (DataNascitaRappresentante.Value.Year.ToString().PadLeft(4, '0'));
            }
        }

        /// <summary>
        /// Same split as the birth-date day, applied to DataImpegno: day 5 gives "05".
        /// </summary>
        public string DataImpegnoGG
        {
            get
            {
                if (DataImpegno == null)
                {
                    return "";
                }
                return (DataImpegno.Value.Day.ToString().PadLeft(2, '0'));
            }
        }

        /// <summary>
        /// The DataImpegno month is padded to two digits, so November gives "11" and January gives
        /// "01".
        /// </summary>
        public string DataImpegnoMM
        {
            get
            {
                if (DataImpegno == null)
                {
                    return "";
                }
                return (DataImpegno.Value.Month.ToString().PadLeft(2, '0'));
            }
        }

        /// <summary>
        /// The DataImpegno year is padded to four digits; a missing date gives an empty string.
        /// </summary>
        public string DataImpegnoAAAA
        {
            get
            {
                if (DataImpegno == null)
                {
                    return "";
                }
                return (DataImpegno.Value.Year.ToString().PadLeft(4, '0'));
            }
        }
        #endregion

        #region campi per tracciatura
        /// <summary>
        /// The tracing fields have no FieldFixedLength, so they exist only in the table and the
        /// delimited export, not in the fixed record.
        /// </summary>
        [OrmColumnDefinition("")]
        [ExportDefinition(Position = -3, Column = "Prog.", ExportEmptyString = true, AlwaysEnclosed = true)]
        public string ProgressivoVerifica { get; set; }

        /// <summary>
        /// Defaults to "D" through Initialize.
        /// </summary>
        [OrmColumnDefinition("")]
        [ExportDefinition(Position = -2, Column = "T", ExportEmptyString = false, AlwaysEnclosed = false)]
        public string CampoTestataDati { get; set; }

        /// <summary>
        /// Defaults to "F" through Initialize, independently of the fixed-record TipoRecord.
        /// </summary>
        [OrmColumnDefinition("")]
        [ExportDefinition(Position = -1, Column = "Tipo record", ExportEmptyString = false, AlwaysEnclosed = true)]
        public string TipoRecordEsportazione { get; set; }
        #endregion

        #region collegamenti dal basso ai quadri
        /// <summary>
        /// Loads the QuadroA rows whose IDFrontespizio matches this header's key; Import lists the
        /// same kinds of rows by IDImport.
        /// </summary>
        [OrmForeignKey("IDFrontespizio", "IDFrontespizio")]
        public List<QuadroA> QuadriA { get; set; }

        [OrmForeignKey("IDFrontespizio", "IDFrontespizio")]
        public List<QuadroB> QuadriB { get; set; }

        [OrmForeignKey("IDFrontespizio", "IDFrontespizio")]
        public List<QuadroCD> QuadriCD { get; set; }
        #endregion
    }
}
