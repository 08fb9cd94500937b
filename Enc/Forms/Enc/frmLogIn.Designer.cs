namespace Enc.Forms.Enc
{
    using System.Windows.Forms;

    public partial class frmLogIn : Form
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
            pictureBox1 = new PictureBox();
            lblUsername = new Label();
            txtUsername = new TextBox();
            lblPassword = new Label();
            txtPassword = new TextBox();
            btnAccedi = new Button();
            btnEsci = new Button();
            ((System.ComponentModel.ISupportInitialize)pictureBox1).BeginInit();
            SuspendLayout();
            // 
            // pictureBox1
            // 
            pictureBox1.Image = Properties.Resources.user_32;
            pictureBox1.Location = new System.Drawing.Point(12, 12);
            pictureBox1.Name = "pictureBox1";
            pictureBox1.Size = new System.Drawing.Size(64, 64);
            pictureBox1.SizeMode = PictureBoxSizeMode.CenterImage;
            pictureBox1.TabIndex = 6;
            pictureBox1.TabStop = false;
            // 
            // lblUsername
            // 
            lblUsername.AutoSize = true;
            lblUsername.Font = new System.Drawing.Font("Verdana", 9f, System.Drawing.FontStyle.Bold);
            lblUsername.Location = new System.Drawing.Point(90, 18);
            lblUsername.Name = "lblUsername";
            lblUsername.Size = new System.Drawing.Size(53, 14);
            lblUsername.TabIndex = 0;
            lblUsername.Text = "Utente";
            // 
            // txtUsername
            // 
            txtUsername.Location = new System.Drawing.Point(180, 15);
            txtUsername.Name = "txtUsername";
            txtUsername.Size = new System.Drawing.Size(180, 20);
            txtUsername.TabIndex = 1;
            // 
            // lblPassword
            // 
            lblPassword.AutoSize = true;
            lblPassword.Font = new System.Drawing.Font("Verdana", 9f, System.Drawing.FontStyle.Bold);
            lblPassword.Location = new System.Drawing.Point(90, 50);
            lblPassword.Name = "lblPassword";
            lblPassword.Size = new System.Drawing.Size(75, 14);
            lblPassword.TabIndex = 2;
            lblPassword.Text = "Password";
            // 
            // txtPassword
            // 
            txtPassword.Location = new System.Drawing.Point(180, 47);
            txtPassword.Name = "txtPassword";
            txtPassword.PasswordChar = '*';
            txtPassword.Size = new System.Drawing.Size(180, 20);
            txtPassword.TabIndex = 3;
            // 
            // btnAccedi
            // 
            btnAccedi.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25f, System.Drawing.FontStyle.Bold);
            btnAccedi.Location = new System.Drawing.Point(180, 86);
            btnAccedi.Name = "btnAccedi";
            btnAccedi.Size = new System.Drawing.Size(87, 28);
            btnAccedi.TabIndex = 4;
            btnAccedi.Text = "ACCEDI";
            btnAccedi.UseVisualStyleBackColor = true;
            btnAccedi.Click += new System.EventHandler(btnAccedi_Click);
            // 
            // btnEsci
            // 
            btnEsci.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25f, System.Drawing.FontStyle.Bold);
            btnEsci.Location = new System.Drawing.Point(273, 86);
            btnEsci.Name = "btnEsci";
            btnEsci.Size = new System.Drawing.Size(87, 28);
            btnEsci.TabIndex = 5;
            btnEsci.Text = "ESCI";
            btnEsci.UseVisualStyleBackColor = true;
            btnEsci.Click += new System.EventHandler(btnEsci_Click);
            // 
            // frmLogIn
            // 
            this.AcceptButton = btnAccedi;
            this.AutoScaleDimensions = new System.Drawing.SizeF(6f, 13f);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.CancelButton = btnEsci;
            this.ClientSize = new System.Drawing.Size(374, 126);
            this.Controls.Add(pictureBox1);
            this.Controls.Add(lblUsername);
            this.Controls.Add(txtUsername);
            this.Controls.Add(lblPassword);
            this.Controls.Add(txtPassword);
            this.Controls.Add(btnAccedi);
            this.Controls.Add(btnEsci);
            this.FormBorderStyle = FormBorderStyle.FixedDialog;
            this.Icon = Properties.Resources.enc;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frmLogIn";
            this.StartPosition = FormStartPosition.CenterScreen;
            this.Text = "Leggi ENC - Accesso";
            this.Shown += new System.EventHandler(this.frmLogIn_Shown);
            ((System.ComponentModel.ISupportInitialize)pictureBox1).EndInit();
            ResumeLayout(false);
            PerformLayout();
        }

        internal PictureBox pictureBox1;
        internal Label lblUsername;
        internal TextBox txtUsername;
        internal Label lblPassword;
        internal TextBox txtPassword;
        internal Button btnAccedi;
        internal Button btnEsci;
    }
}
