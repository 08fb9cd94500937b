namespace Enc.Forms.Enc
{
    using System.Windows.Forms;

    public partial class frmConfiguration : Form
    {
        // Form esegue dispose per pulire l'elenco dei componenti.
        [System.Diagnostics.DebuggerNonUserCode()]
        protected override void Dispose(bool disposing)
        {
            if (disposing && components is object)
            {
                components.Dispose();
            }

            base.Dispose(disposing);
        }

        // Richiesto da Progettazione Windows Form
        private System.ComponentModel.IContainer components = null;

        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
            lblNomeEnte = new Label();
            txtNomeEnte = new TextBox();
            btnSalva = new Button();
            btnAnnulla = new Button();
            SuspendLayout();
            // 
            // lblNomeEnte
            // 
            lblNomeEnte.AutoSize = true;
            lblNomeEnte.Font = new System.Drawing.Font("Verdana", 9f, System.Drawing.FontStyle.Bold);
            lblNomeEnte.Location = new System.Drawing.Point(12, 15);
            lblNomeEnte.Name = "lblNomeEnte";
            lblNomeEnte.Size = new System.Drawing.Size(82, 14);
            lblNomeEnte.TabIndex = 0;
            lblNomeEnte.Text = "Nome ente";
            // 
            // txtNomeEnte
            // 
            txtNomeEnte.Location = new System.Drawing.Point(110, 12);
            txtNomeEnte.MaxLength = 100;
            txtNomeEnte.Name = "txtNomeEnte";
            txtNomeEnte.Size = new System.Drawing.Size(300, 20);
            txtNomeEnte.TabIndex = 1;
            // 
            // btnSalva
            // 
            btnSalva.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25f, System.Drawing.FontStyle.Bold);
            btnSalva.Location = new System.Drawing.Point(230, 48);
            btnSalva.Name = "btnSalva";
            btnSalva.Size = new System.Drawing.Size(87, 28);
            btnSalva.TabIndex = 2;
            btnSalva.Text = "SALVA";
            btnSalva.UseVisualStyleBackColor = true;
            btnSalva.Click += new System.EventHandler(btnSalva_Click);
            // 
            // btnAnnulla
            // 
            btnAnnulla.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25f, System.Drawing.FontStyle.Bold);
            btnAnnulla.Location = new System.Drawing.Point(323, 48);
            btnAnnulla.Name = "btnAnnulla";
            btnAnnulla.Size = new System.Drawing.Size(87, 28);
            btnAnnulla.TabIndex = 3;
            btnAnnulla.Text = "ANNULLA";
            btnAnnulla.UseVisualStyleBackColor = true;
            btnAnnulla.Click += new System.EventHandler(btnAnnulla_Click);
            // 
            // frmConfiguration
            // 
            this.AcceptButton = btnSalva;
            this.AutoScaleDimensions = new System.Drawing.SizeF(6f, 13f);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.CancelButton = btnAnnulla;
            this.ClientSize = new System.Drawing.Size(424, 88);
            this.Controls.Add(lblNomeEnte);
            this.Controls.Add(txtNomeEnte);
            this.Controls.Add(btnSalva);
            this.Controls.Add(btnAnnulla);
            this.FormBorderStyle = FormBorderStyle.FixedDialog;
            this.Icon = Properties.Resources.enc;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frmConfiguration";
            this.StartPosition = FormStartPosition.CenterParent;
            this.Text = "Configurazione sistema";
            this.Load += new System.EventHandler(this.frmConfiguration_Load);
            ResumeLayout(false);
            PerformLayout();
        }

        internal Label lblNomeEnte;
        internal TextBox txtNomeEnte;
        internal Button btnSalva;
        internal Button btnAnnulla;
    }
}
