using System;
using System.Windows.Forms;
using EncModel.Services;
using LicenseManager;

namespace Enc.Forms.Enc
{
    public partial class frmLogIn : Form
    {
        public frmLogIn()
        {
            InitializeComponent();
        }

        private void btnAccedi_Click(object sender, EventArgs e)
        {
            if (!Security.ControllaUsername(txtUsername.Text, txtPassword.Text))
            {
                MessageBox.Show("Nome utente o password non corretti.", "Accesso", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                return;
            }
            txtPassword.Text = "";
            // Il login resta aperto (nascosto) per tutta la sessione: è la finestra principale dell'applicazione.
            Visible = false;
            new frmMain().Show();
        }

        private void btnEsci_Click(object sender, EventArgs e)
        {
            Close();
        }

        private void frmLogIn_Shown(object sender, EventArgs e)
        {
            // Avviato da un altro prodotto (ProductLink.OpenIfClosed) con utente e password: /U_<utente> /P_<password>.
            string utente = ProductLink.GetParams(ProductLink.CMD_COMANDO_USERNAME);
            if (utente == null) return;
            txtUsername.Text = utente;
            txtPassword.Text = ProductLink.GetParams(ProductLink.CMD_COMANDO_PASSWORD);
            btnAccedi.PerformClick();
        }
    }
}
