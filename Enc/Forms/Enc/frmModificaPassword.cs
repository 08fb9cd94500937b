/*
 * Changes the logged-in user's password. It first checks the current password with
 * Security.ControllaUsername, then requires the new password to be typed twice identically, and
 * finally calls Security.CambiaPassword and updates Security.Password.
 */
using System;
using System.Windows.Forms;
using EncModel.Services;

namespace Enc.Forms.Enc
{
    /// <summary>
    /// Cambio della password dell'utente connesso (Security.Username).
    /// </summary>
    public partial class frmModificaPassword : Form
    {
        public frmModificaPassword()
        {
            InitializeComponent();
        }

        private void btnConferma_Click(object sender, EventArgs e)
        {
            // CambiaPassword non cambia nulla se la password attuale è errata: la si verifica prima.
            if (!Security.ControllaUsername(Security.Username, txtPasswordAttuale.Text))
            {
                MessageBox.Show("La password attuale non è corretta.", "Cambio Password", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                return;
            }
            // Two empty fields also match, so this check by itself does not refuse an empty new
            // password.
            if (txtNuovaPassword.Text != txtConfermaPassword.Text)
            {
                MessageBox.Show("La nuova password e la conferma non coincidono.", "Cambio Password", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                return;
            }
            Security.CambiaPassword(Security.Username, txtPasswordAttuale.Text, txtNuovaPassword.Text);
            // This line is reached only if CambiaPassword returns without throwing; an exception
            // there leaves Security.Password unchanged and the dialog open.
            Security.Password = txtNuovaPassword.Text;
            MessageBox.Show("Password modificata.", "Cambio Password", MessageBoxButtons.OK, MessageBoxIcon.Information);
            Close();
        }

        private void btnAnnulla_Click(object sender, EventArgs e)
        {
            Close();
        }
    }
}
