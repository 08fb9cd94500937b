/*
 * Lets the user search declarations by header and property filters, view the sections of the
 * selected one, print it to a PDF, or export the found set to CSV. Load fills the two combo
 * filters and, when a fiscal code was preset through the ShowDialog overload, runs the search at
 * once. Each search refills the header grid, then reloads the three section grids from the current
 * row's hidden IDFrontespizio, which printing also reads. Changing the selection reloads those
 * grids again. Export takes the grid's DataTable as it stands and reports progress through
 * AvanzamentoEsportazione.
 */
using System;
using System.Data;
using System.Windows.Forms;
using EncModel.Services;
using SharedUtils.Utils;

namespace Enc.Forms.Enc
{
    /// <summary>
    /// Esplora dati: ricerca delle dichiarazioni con i filtri di EncExplorer, quadri della dichiarazione selezionata,
    /// stampa in PDF della dichiarazione ed esportazione in CSV delle dichiarazioni trovate.
    /// </summary>
    public partial class frmExploreData : Form
    {
        /// <summary>
        /// La ricerca unisce QuadroA e QuadroB al frontespizio: colonne qualificate e DISTINCT, una riga per dichiarazione.
        /// IDFrontespizio (INT) resta col suo nome: la stampa e l'esportazione lo leggono.
        /// </summary>
        private const string COLONNE_FRONTESPIZIO = "DISTINCT Frontespizio.IDFrontespizio, Frontespizio.AnnoDichiarazione AS [Anno dichiarazione], " +
            "Frontespizio.PeriodoImposta AS [Periodo imposta], Frontespizio.CodiceFiscale AS [Codice fiscale], Frontespizio.Denominazione, " +
            "Frontespizio.IndirizzoDomicilioFiscale AS Indirizzo, Frontespizio.ComuneDomicilioFiscale AS Comune, Frontespizio.ProvinciaDomicilioFiscale AS Provincia";

        /// <summary>
        /// One EncExplorer serves the combo filters, the header search and the section queries
        /// alike.
        /// </summary>
        private readonly EncExplorer explorer = new EncExplorer();

        public frmExploreData()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Apertura su un codice fiscale (comando EsploraDati_CF di un altro prodotto): il filtro è riempito e la ricerca
        /// parte all'apertura.
        /// </summary>
        public DialogResult ShowDialog(IWin32Window owner, string codiceFiscale)
        {
            // The filter is set before the form is shown, so frmExploreData_Load finds it
            // non-empty and searches straight away.
            txtFiltroCodiceFiscale.Text = codiceFiscale;
            return ShowDialog(owner);
        }

        private void frmExploreData_Load(object sender, EventArgs e)
        {
            // The combos are filled before any automatic search because Cerca reads their selected
            // values.
            SharedHelpers.ComboRiempi(cmbFiltroCategoria, explorer.GetCategoriaFilters(), "DescrizioneCat", "ID", true);
            SharedHelpers.ComboRiempi(cmbFiltroQualita, explorer.GetQualitaFilters(), "Qualita", "Qualita", true);
            if (txtFiltroCodiceFiscale.Text != "")
            {
                Cerca();
            }
        }

        private void btnCerca_Click(object sender, EventArgs e)
        {
            Cerca();
        }

        private void Cerca()
        {
            try
            {
                Cursor = Cursors.WaitCursor;
                // Results are ordered by Frontespizio.Denominazione. Every text filter is passed
                // as typed, blanks included, and both combo values are turned into strings.
                SharedHelpers.GrigliaRiempi(grdFrontespizio, explorer.FindFrontespizio(COLONNE_FRONTESPIZIO, "Frontespizio.Denominazione", "",
                    txtFiltroAnnoDichiarazione.Text, txtFiltroPeriodoImposta.Text, txtFiltroCodiceFiscale.Text, txtFiltroDenominazione.Text, txtFiltroIndirizzo.Text,
                    txtFiltroSezione.Text, txtFiltroFoglio.Text, txtFiltroNumero.Text, txtFiltroSubalterno.Text, txtFiltroIndirizzoImmobile.Text,
                    SharedHelpers.ComboOttieniValore(cmbFiltroCategoria).ToString(), SharedHelpers.ComboOttieniValore(cmbFiltroQualita).ToString(), txtFiltroAnnotazioni.Text));
                // The column stays in the grid so IDFrontespizioSelezionato can read it, but it is
                // hidden from view.
                grdFrontespizio.Columns["IDFrontespizio"].Visible = false;
                lblNumeroDichiarazioni.Text = grdFrontespizio.Rows.Count.ToString();
                // Reloading here keeps the section grids matched to the current row of the new
                // result, or clears them when nothing was found.
                CaricaQuadri();
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
            finally
            {
                Cursor = Cursors.Default;
            }
        }

        /// <summary>
        /// La dichiarazione della riga corrente, "" se la griglia è vuota.
        /// </summary>
        private string IDFrontespizioSelezionato()
        {
            // The value comes from the hidden column filled by the search; with no current row,
            // the empty string tells callers there is no declaration.
            return grdFrontespizio.CurrentRow == null ? "" : grdFrontespizio.CurrentRow.Cells["IDFrontespizio"].Value.ToString();
        }

        private void grdFrontespizio_SelectionChanged(object sender, EventArgs e)
        {
            // Each change of current row reloads all three section grids, at the cost of three
            // queries.
            CaricaQuadri();
        }

        /// <summary>
        /// Quadri della dichiarazione corrente; senza dichiarazione le griglie si svuotano (un IDFrontespizio vuoto
        /// non filtrerebbe).
        /// </summary>
        private void CaricaQuadri()
        {
            string id = IDFrontespizioSelezionato();
            if (id == "")
            {
                // The chained assignment sets all three DataSource properties to null.
                grdQuadroA.DataSource = grdQuadroB.DataSource = grdQuadroCD.DataSource = null;
                return;
            }
            // All columns are fetched; QuadroA and QuadroB are ordered by ProgressivoModulo then
            // ImmNumeroOrdine, QuadroCD by ProgressivoModulo only.
            SharedHelpers.GrigliaRiempi(grdQuadroA, explorer.FindQuadroA("*", "ProgressivoModulo, ImmNumeroOrdine", id));
            SharedHelpers.GrigliaRiempi(grdQuadroB, explorer.FindQuadroB("*", "ProgressivoModulo, ImmNumeroOrdine", id));
            SharedHelpers.GrigliaRiempi(grdQuadroCD, explorer.FindQuadroCD("*", "ProgressivoModulo", id));
        }

        private void btnStampa_Click(object sender, EventArgs e)
        {
            string id = IDFrontespizioSelezionato();
            if (id == "")
            {
                MessageBox.Show("Selezionare la dichiarazione da stampare.", "Stampa", MessageBoxButtons.OK, MessageBoxIcon.Information);
                return;
            }
            try
            {
                Cursor = Cursors.WaitCursor;
                // The id comes from an INT column, so parsing normally succeeds; any failure here,
                // including one while building the PDF, lands in the catch below.
                string pdf = new PrintManager().GetPdfTempFile(int.Parse(id));
                // Il PDF si apre col visualizzatore del desktop.
                System.Diagnostics.Process.Start("xdg-open", "\"" + pdf + "\"");
            }
            catch (Exception ex)
            {
                MessageBox.Show("Impossibile stampare la dichiarazione: " + ex.Message, "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
            finally
            {
                Cursor = Cursors.Default;
            }
        }

        private void btnEsportaCsv_Click(object sender, EventArgs e)
        {
            // The grid's source is the table from the last search, and it still holds
            // IDFrontespizio, since only the grid column is hidden.
            DataTable dichiarazioni = (DataTable)grdFrontespizio.DataSource;
            if (dichiarazioni == null || dichiarazioni.Rows.Count == 0)
            {
                MessageBox.Show("Nessuna dichiarazione da esportare: eseguire prima una ricerca.", "Esporta CSV", MessageBoxButtons.OK, MessageBoxIcon.Information);
                return;
            }
            using (SaveFileDialog dlg = new SaveFileDialog() { Filter = "File CSV (*.csv)|*.csv", FileName = "DichiarazioniENC.csv" })
            {
                // Cancelling the dialog returns without exporting and without touching the cursor.
                if (dlg.ShowDialog(this) != DialogResult.OK)
                {
                    return;
                }
                try
                {
                    Cursor = Cursors.WaitCursor;
                    // AvanzamentoEsportazione is handed over as the progress callback, so the
                    // progress bar moves during ExecuteExport.
                    new EncExportCSV() { DataToExport = dichiarazioni, ExportMessage = AvanzamentoEsportazione }.ExecuteExport(dlg.FileName);
                    MessageBox.Show("Esportazione completata.", "Esporta CSV", MessageBoxButtons.OK, MessageBoxIcon.Information);
                }
                catch (Exception ex)
                {
                    MessageBox.Show("Esportazione non riuscita: " + ex.Message, "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error);
                }
                finally
                {
                    Cursor = Cursors.Default;
                    // The progress bar is reset after success and failure alike, ready for the
                    // next export.
                    pbarEsportazione.Value = 0;
                }
            }
        }

        private void AvanzamentoEsportazione(string messaggio, double corrente, double totale)
        {
            // Maximum is set before Value because a ProgressBar rejects a Value above its current
            // Maximum. Both doubles are truncated; for example, 7.9 of 10.0 shows as 7 of 10.
            pbarEsportazione.Maximum = (int)totale;
            pbarEsportazione.Value = (int)corrente;
            pbarEsportazione.Refresh();
        }

        private void btnChiudi_Click(object sender, EventArgs e)
        {
            Close();
        }
    }
}
