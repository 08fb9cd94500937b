namespace Enc.Forms.Enc
{
    using System.Windows.Forms;

    public partial class frmModificaPassword : Form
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
            lblPasswordAttuale = new Label();
            txtPasswordAttuale = new TextBox();
            lblNuovaPassword = new Label();
            txtNuovaPassword = new TextBox();
            lblConfermaPassword = new Label();
            txtConfermaPassword = new TextBox();
            btnConferma = new Button();
            btnAnnulla = new Button();
            SuspendLayout();
            // 
            // lblPasswordAttuale
            // 
            lblPasswordAttuale.AutoSize = true;
            lblPasswordAttuale.Font = new System.Drawing.Font("Verdana", 9f, System.Drawing.FontStyle.Bold);
            lblPasswordAttuale.Location = new System.Drawing.Point(12, 18);
            lblPasswordAttuale.Name = "lblPasswordAttuale";
            lblPasswordAttuale.TabIndex = 0;
            lblPasswordAttuale.Text = "Password attuale";
            // 
            // txtPasswordAttuale
            // 
            txtPasswordAttuale.Location = new System.Drawing.Point(160, 15);
            txtPasswordAttuale.MaxLength = 50;
            txtPasswordAttuale.Name = "txtPasswordAttuale";
            txtPasswordAttuale.PasswordChar = '*';
            txtPasswordAttuale.Size = new System.Drawing.Size(180, 20);
            txtPasswordAttuale.TabIndex = 1;
            // 
            // lblNuovaPassword
            // 
            lblNuovaPassword.AutoSize = true;
            lblNuovaPassword.Font = new System.Drawing.Font("Verdana", 9f, System.Drawing.FontStyle.Bold);
            lblNuovaPassword.Location = new System.Drawing.Point(12, 50);
            lblNuovaPassword.Name = "lblNuovaPassword";
            lblNuovaPassword.TabIndex = 2;
            lblNuovaPassword.Text = "Nuova password";
            // 
            // txtNuovaPassword
            // 
            txtNuovaPassword.Location = new System.Drawing.Point(160, 47);
            txtNuovaPassword.MaxLength = 50;
            txtNuovaPassword.Name = "txtNuovaPassword";
            txtNuovaPassword.PasswordChar = '*';
            txtNuovaPassword.Size = new System.Drawing.Size(180, 20);
            txtNuovaPassword.TabIndex = 3;
            // 
            // lblConfermaPassword
            // 
            lblConfermaPassword.AutoSize = true;
            lblConfermaPassword.Font = new System.Drawing.Font("Verdana", 9f, System.Drawing.FontStyle.Bold);
            lblConfermaPassword.Location = new System.Drawing.Point(12, 82);
            lblConfermaPassword.Name = "lblConfermaPassword";
            lblConfermaPassword.TabIndex = 4;
            lblConfermaPassword.Text = "Conferma password";
            // 
            // txtConfermaPassword
            // 
            txtConfermaPassword.Location = new System.Drawing.Point(160, 79);
            txtConfermaPassword.MaxLength = 50;
            txtConfermaPassword.Name = "txtConfermaPassword";
            txtConfermaPassword.PasswordChar = '*';
            txtConfermaPassword.Size = new System.Drawing.Size(180, 20);
            txtConfermaPassword.TabIndex = 5;
            // 
            // btnConferma
            // 
            btnConferma.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25f, System.Drawing.FontStyle.Bold);
            btnConferma.Location = new System.Drawing.Point(160, 112);
            btnConferma.Name = "btnConferma";
            btnConferma.Size = new System.Drawing.Size(87, 28);
            btnConferma.TabIndex = 6;
            btnConferma.Text = "CONFERMA";
            btnConferma.UseVisualStyleBackColor = true;
            btnConferma.Click += new System.EventHandler(btnConferma_Click);
            // 
            // btnAnnulla
            // 
            btnAnnulla.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25f, System.Drawing.FontStyle.Bold);
            btnAnnulla.Location = new System.Drawing.Point(253, 112);
            btnAnnulla.Name = "btnAnnulla";
            btnAnnulla.Size = new System.Drawing.Size(87, 28);
            btnAnnulla.TabIndex = 7;
            btnAnnulla.Text = "ANNULLA";
            btnAnnulla.UseVisualStyleBackColor = true;
            btnAnnulla.Click += new System.EventHandler(btnAnnulla_Click);
            // 
            // frmModificaPassword
            // 
            this.AcceptButton = btnConferma;
            this.AutoScaleDimensions = new System.Drawing.SizeF(6f, 13f);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.CancelButton = btnAnnulla;
            this.ClientSize = new System.Drawing.Size(354, 152);
            this.Controls.Add(lblPasswordAttuale);
            this.Controls.Add(txtPasswordAttuale);
            this.Controls.Add(lblNuovaPassword);
            this.Controls.Add(txtNuovaPassword);
            this.Controls.Add(lblConfermaPassword);
            this.Controls.Add(txtConfermaPassword);
            this.Controls.Add(btnConferma);
            this.Controls.Add(btnAnnulla);
            this.FormBorderStyle = FormBorderStyle.FixedDialog;
            this.Icon = Properties.Resources.enc;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frmModificaPassword";
            this.StartPosition = FormStartPosition.CenterParent;
            this.Text = "Cambio Password";
            ResumeLayout(false);
            PerformLayout();
        }

        internal Label lblPasswordAttuale;
        internal TextBox txtPasswordAttuale;
        internal Label lblNuovaPassword;
        internal TextBox txtNuovaPassword;
        internal Label lblConfermaPassword;
        internal TextBox txtConfermaPassword;
        internal Button btnConferma;
        internal Button btnAnnulla;
    }
}
