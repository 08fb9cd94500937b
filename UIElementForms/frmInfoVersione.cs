/*
 * Shows a version number above a read-only, scrollable text of release notes, and closes on OK or
 * Enter.
 */
using System;
using System.Windows.Forms;

namespace UIElement.Forms
{
    /// <summary>
    /// Informazioni sul programma: la versione e le novità delle versioni.
    /// </summary>
    public class frmInfoVersione : System.Windows.Forms.Form
    {
        /// <summary>
        /// novita must not be null. Line ends are first folded to "\n" so that existing "\r\n"
        /// pairs are not doubled: "a\r\nb\nc" becomes "a\nb\nc", then each "\n" becomes
        /// Environment.NewLine.
        /// </summary>
        public frmInfoVersione(string major, string minor, string build, string novita)
        {
            InitializeComponent();
            this.lblVersione.Text = "Versione " + major + "." + minor + "." + build;
            // Le novità arrivano con "\n": la TextBox va a capo solo con "\r\n".
            this.txtNovita.Text = novita.Replace("\r\n", "\n").Replace("\n", Environment.NewLine);
        }

        private void btnOk_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        #region Inizializzazione Componenti
        internal System.Windows.Forms.Label lblVersione;
        internal System.Windows.Forms.TextBox txtNovita;
        internal System.Windows.Forms.Button btnOk;

        private void InitializeComponent()
        {
            this.lblVersione = new System.Windows.Forms.Label();
            this.txtNovita = new System.Windows.Forms.TextBox();
            this.btnOk = new System.Windows.Forms.Button();
            this.SuspendLayout();
            // 
            // lblVersione
            // 
            this.lblVersione.AutoSize = true;
            this.lblVersione.Font = new System.Drawing.Font("Verdana", 9F, System.Drawing.FontStyle.Bold);
            this.lblVersione.ForeColor = System.Drawing.Color.Blue;
            this.lblVersione.Location = new System.Drawing.Point(12, 12);
            this.lblVersione.Name = "lblVersione";
            this.lblVersione.TabIndex = 0;
            // 
            // txtNovita
            // 
            this.txtNovita.Location = new System.Drawing.Point(12, 36);
            this.txtNovita.Multiline = true;
            this.txtNovita.Name = "txtNovita";
            this.txtNovita.ReadOnly = true;
            this.txtNovita.ScrollBars = System.Windows.Forms.ScrollBars.Vertical;
            this.txtNovita.Size = new System.Drawing.Size(400, 200);
            this.txtNovita.TabIndex = 1;
            // 
            // btnOk
            // 
            this.btnOk.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold);
            this.btnOk.Location = new System.Drawing.Point(325, 246);
            this.btnOk.Name = "btnOk";
            this.btnOk.Size = new System.Drawing.Size(87, 28);
            this.btnOk.TabIndex = 2;
            this.btnOk.Text = "OK";
            this.btnOk.UseVisualStyleBackColor = true;
            this.btnOk.Click += new System.EventHandler(this.btnOk_Click);
            // 
            // frmInfoVersione
            // 
            this.AcceptButton = this.btnOk;
            this.ClientSize = new System.Drawing.Size(424, 286);
            this.Controls.Add(this.lblVersione);
            this.Controls.Add(this.txtNovita);
            this.Controls.Add(this.btnOk);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frmInfoVersione";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Informazioni sul programma";
            this.ResumeLayout(false);
            this.PerformLayout();
        }
        #endregion
    }
}
