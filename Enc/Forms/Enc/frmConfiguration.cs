/*
 * Load fills the text box from EncConfiguration, Save writes the trimmed text back and closes, and
 * Cancel closes without writing anything.
 */
using System;
using System.Windows.Forms;
using EncModel.Services;

namespace Enc.Forms.Enc
{
    /// <summary>
    /// Configurazione sistema: il nome dell'ente (colonna NomeComune di Configurazione), stampato nelle dichiarazioni.
    /// </summary>
    public partial class frmConfiguration : Form
    {
        public frmConfiguration()
        {
            InitializeComponent();
        }

        private void frmConfiguration_Load(object sender, EventArgs e)
        {
            txtNomeEnte.Text = EncConfiguration.GetConfiguration()["NomeComune"].ToString();
        }

        private void btnSalva_Click(object sender, EventArgs e)
        {
            // Trim drops surrounding spaces, so " Ente X " is stored as "Ente X".
            EncConfiguration.SetConfiguration(txtNomeEnte.Text.Trim());
            Close();
        }

        private void btnAnnulla_Click(object sender, EventArgs e)
        {
            Close();
        }
    }
}
