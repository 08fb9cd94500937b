/*
 * An about dialog that shows the values passed to its constructor in four auto-sized labels and
 * closes on OK or Enter.
 */
using System;
using System.Windows.Forms;

namespace UIElement.Forms
{
    /// <summary>
    /// Info sulla versione: azienda, recapiti per l'assistenza e numero di versione.
    /// </summary>
    public class frmInfo : System.Windows.Forms.Form
    {
        /// <summary>
        /// The version parts are joined with dots; for example, "2", "1", "305" gives "Versione
        /// 2.1.305". Telephone and e-mail each get a fixed prefix.
        /// </summary>
        public frmInfo(string azienda, string telefono, string email, string major, string minor, string build)
        {
            InitializeComponent();
            this.lblAzienda.Text = azienda;
            this.lblTelefono.Text = "Telefono: " + telefono;
            this.lblEmail.Text = "E-mail: " + email;
            this.lblVersione.Text = "Versione " + major + "." + minor + "." + build;
        }

        private void btnOk_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        #region Inizializzazione Componenti
        internal System.Windows.Forms.Label lblAzienda;
        internal System.Windows.Forms.Label lblTelefono;
        internal System.Windows.Forms.Label lblEmail;
        internal System.Windows.Forms.Label lblVersione;
        internal System.Windows.Forms.Button btnOk;

        private void InitializeComponent()
        {
            this.lblAzienda = new System.Windows.Forms.Label();
            this.lblTelefono = new System.Windows.Forms.Label();
            this.lblEmail = new System.Windows.Forms.Label();
            this.lblVersione = new System.Windows.Forms.Label();
            this.btnOk = new System.Windows.Forms.Button();
            this.SuspendLayout();
            // 
            // lblAzienda
            // 
            this.lblAzienda.AutoSize = true;
            this.lblAzienda.Font = new System.Drawing.Font("Microsoft Sans Serif", 12F, System.Drawing.FontStyle.Bold);
            this.lblAzienda.ForeColor = System.Drawing.Color.Blue;
            this.lblAzienda.Location = new System.Drawing.Point(12, 12);
            this.lblAzienda.Name = "lblAzienda";
            this.lblAzienda.TabIndex = 0;
            // 
            // lblTelefono
            // 
            this.lblTelefono.AutoSize = true;
            this.lblTelefono.Location = new System.Drawing.Point(12, 44);
            this.lblTelefono.Name = "lblTelefono";
            this.lblTelefono.TabIndex = 1;
            // 
            // lblEmail
            // 
            this.lblEmail.AutoSize = true;
            this.lblEmail.Location = new System.Drawing.Point(12, 66);
            this.lblEmail.Name = "lblEmail";
            this.lblEmail.TabIndex = 2;
            // 
            // lblVersione
            // 
            this.lblVersione.AutoSize = true;
            this.lblVersione.Font = new System.Drawing.Font("Verdana", 9F, System.Drawing.FontStyle.Bold);
            this.lblVersione.Location = new System.Drawing.Point(12, 96);
            this.lblVersione.Name = "lblVersione";
            this.lblVersione.TabIndex = 3;
            // 
            // btnOk
            // 
            this.btnOk.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold);
            this.btnOk.Location = new System.Drawing.Point(255, 126);
            this.btnOk.Name = "btnOk";
            this.btnOk.Size = new System.Drawing.Size(87, 28);
            this.btnOk.TabIndex = 4;
            this.btnOk.Text = "OK";
            this.btnOk.UseVisualStyleBackColor = true;
            this.btnOk.Click += new System.EventHandler(this.btnOk_Click);
            // 
            // frmInfo
            // 
            this.AcceptButton = this.btnOk;
            this.ClientSize = new System.Drawing.Size(354, 166);
            this.Controls.Add(this.lblAzienda);
            this.Controls.Add(this.lblTelefono);
            this.Controls.Add(this.lblEmail);
            this.Controls.Add(this.lblVersione);
            this.Controls.Add(this.btnOk);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frmInfo";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Info sulla versione";
            this.ResumeLayout(false);
            this.PerformLayout();
        }
        #endregion
    }
}
