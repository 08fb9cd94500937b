using System.Collections.Generic;
using System.Linq;
using Orm.Data;
using EncModel.Model;
using System.Data.Common;
using SmartETL.Attributes;
using DataExporter.Engine;

namespace EncModel.Model
{
    /// <summary>
    /// Record del quadro D, popolato a partire dai record di QuadroCD.
    /// </summary>
    public class QuadroD
    {
        #region CAMPI CLASSE

        /// <summary>
        /// Criterio esatto delle somme indicate nel paragrafo "Compensazione posizioni IMU"
        /// </summary>
        [ExportDefinition(130, "IMUCreditoRisultante")]
        public long? IMUCreditoRisultante { get; set; }

        /// <summary>
        /// Criterio esatto delle somme indicate nel paragrafo "Compensazione posizioni IMU"
        /// </summary>
        [ExportDefinition(140, "IMUNonChiedeRimborso")]
        public long? IMUNonChiedeRimborso { get; set; }

        /// <summary>
        /// Criterio esatto delle somme indicate nel paragrafo "Compensazione posizioni IMU"
        /// </summary>
        [ExportDefinition(150, "IMUUtilizzareCompensazione")]
        public long? IMUUtilizzareCompensazione { get; set; }

        /// <summary>
        /// Criterio esatto delle somme indicate nel paragrafo "Compensazione posizioni TASI"
        /// </summary>
        [ExportDefinition(160, "TASICreditoRisultante")]
        public long? TASICreditoRisultante { get; set; }

        /// <summary>
        /// Criterio esatto delle somme indicate nel paragrafo "Compensazione posizioni TASI"
        /// </summary>
        [ExportDefinition(170, "CreditoTASINonChiedeRimborso")]
        public long? CreditoTASINonChiedeRimborso { get; set; }

        /// <summary>
        /// Criterio esatto delle somme indicate nel paragrafo "Compensazione posizioni TASI"
        /// </summary>
        [ExportDefinition(180, "CreditoTASIUtilizzareCompensazione")]
        public long? CreditoTASIUtilizzareCompensazione { get; set; }

        #endregion

        /// <summary>
        /// Costruttore della classe che riceve in input la lista di record di tipo QuadroCD
        /// </summary>
        /// <param name="qCd">Lista di record di QuadroCD</param>
        public QuadroD(List<QuadroCD> qCd)
        {
            // qCd must not be null, because Initialize reads qCd.Count straight away.
            Initialize(qCd);
        }

        /// <summary>
        /// Inizializza i campi dell'oggetto alla creazione dell'istanza. Popola anche i campi delegati alle operazioni di import/export dei dati.
        /// </summary>
        /// <param name="qCd">Lista degli oggetti di QuadroCD</param>
        private void Initialize(List<QuadroCD> qCd)
        {         
            // Popolo i campi delegati alle operazioni di import/export in seguito al loro caricamento
            TipoRecordEsportazione = "D";
            // Same header value used by QuadroA and QuadroCD.
            CampoTestataDati = "D";

            // An empty list is allowed and leaves all six amounts null. Only the first element is
            // read and any further QuadroCD rows are ignored.
            if (qCd.Count > 0)
            {
                // I valori vengono presi dalla prima occorrenza di QuadroCD
                IMUCreditoRisultante = qCd.First().IMUCreditoRisultante;
                // Each value is copied as-is, nulls included, with no summing across the list.
                IMUNonChiedeRimborso = qCd.First().IMUNonChiedeRimborso;
                IMUUtilizzareCompensazione = qCd.First().IMUUtilizzareCompensazione;
                TASICreditoRisultante = qCd.First().TASICreditoRisultante;
                CreditoTASINonChiedeRimborso = qCd.First().CreditoTASINonChiedeRimborso;
                CreditoTASIUtilizzareCompensazione = qCd.First().CreditoTASIUtilizzareCompensazione;
            }
        }

        #region CAMPI DELEGATI AD HOC PER IL CARICAMENTO DATI O L'ESPORTAZIONE

        /// <summary>
        /// Not set in this class, so it stays null unless assigned from outside.
        /// </summary>
        [ExportDefinition(-3, "Prog.", true, true)]
        public string ProgressivoVerifica { get; set; }

        [ExportDefinition(-2, "T")]
        public string CampoTestataDati { get; set; }

        [ExportDefinition(-1, "Tipo record", false, true)]
        public string TipoRecordEsportazione { get; set; }

        #endregion
    }
}
