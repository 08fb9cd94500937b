namespace Enc.Forms.Enc
{
    using System.Windows.Forms;

    public partial class frmExploreData : Form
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
            gbFiltriDichiarazione = new GroupBox();
            lblFiltroAnnoDichiarazione = new Label();
            txtFiltroAnnoDichiarazione = new TextBox();
            lblFiltroPeriodoImposta = new Label();
            txtFiltroPeriodoImposta = new TextBox();
            lblFiltroCodiceFiscale = new Label();
            txtFiltroCodiceFiscale = new TextBox();
            lblFiltroDenominazione = new Label();
            txtFiltroDenominazione = new TextBox();
            lblFiltroIndirizzo = new Label();
            txtFiltroIndirizzo = new TextBox();
            gbFiltriImmobile = new GroupBox();
            lblFiltroSezione = new Label();
            txtFiltroSezione = new TextBox();
            lblFiltroFoglio = new Label();
            txtFiltroFoglio = new TextBox();
            lblFiltroNumero = new Label();
            txtFiltroNumero = new TextBox();
            lblFiltroSubalterno = new Label();
            txtFiltroSubalterno = new TextBox();
            lblFiltroIndirizzoImmobile = new Label();
            txtFiltroIndirizzoImmobile = new TextBox();
            lblFiltroCategoria = new Label();
            cmbFiltroCategoria = new ComboBox();
            lblFiltroQualita = new Label();
            cmbFiltroQualita = new ComboBox();
            lblFiltroAnnotazioni = new Label();
            txtFiltroAnnotazioni = new TextBox();
            btnCerca = new Button();
            btnStampa = new Button();
            btnEsportaCsv = new Button();
            pbarEsportazione = new ProgressBar();
            lblDichiarazioniTrovate = new Label();
            lblNumeroDichiarazioni = new Label();
            grdFrontespizio = new DataGridView();
            tabQuadri = new TabControl();
            tabQuadroA = new TabPage();
            grdQuadroA = new DataGridView();
            tabQuadroB = new TabPage();
            grdQuadroB = new DataGridView();
            tabQuadroCD = new TabPage();
            grdQuadroCD = new DataGridView();
            btnChiudi = new Button();
            gbFiltriDichiarazione.SuspendLayout();
            gbFiltriImmobile.SuspendLayout();
            tabQuadri.SuspendLayout();
            tabQuadroA.SuspendLayout();
            tabQuadroB.SuspendLayout();
            tabQuadroCD.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)grdFrontespizio).BeginInit();
            ((System.ComponentModel.ISupportInitialize)grdQuadroA).BeginInit();
            ((System.ComponentModel.ISupportInitialize)grdQuadroB).BeginInit();
            ((System.ComponentModel.ISupportInitialize)grdQuadroCD).BeginInit();
            SuspendLayout();
            // 
            // gbFiltriDichiarazione
            // 
            gbFiltriDichiarazione.Location = new System.Drawing.Point(12, 8);
            gbFiltriDichiarazione.Size = new System.Drawing.Size(480, 140);
            gbFiltriDichiarazione.Text = "FILTRI DICHIARAZIONE";
            gbFiltriDichiarazione.Name = "gbFiltriDichiarazione";
            gbFiltriDichiarazione.TabIndex = 0;
            // 
            // lblFiltroAnnoDichiarazione
            // 
            lblFiltroAnnoDichiarazione.AutoSize = true;
            lblFiltroAnnoDichiarazione.Location = new System.Drawing.Point(10, 27);
            lblFiltroAnnoDichiarazione.Text = "Anno dichiarazione";
            lblFiltroAnnoDichiarazione.Name = "lblFiltroAnnoDichiarazione";
            lblFiltroAnnoDichiarazione.TabIndex = 1;
            // 
            // txtFiltroAnnoDichiarazione
            // 
            txtFiltroAnnoDichiarazione.Location = new System.Drawing.Point(140, 24);
            txtFiltroAnnoDichiarazione.Size = new System.Drawing.Size(60, 20);
            txtFiltroAnnoDichiarazione.MaxLength = 4;
            txtFiltroAnnoDichiarazione.Name = "txtFiltroAnnoDichiarazione";
            txtFiltroAnnoDichiarazione.TabIndex = 2;
            // 
            // lblFiltroPeriodoImposta
            // 
            lblFiltroPeriodoImposta.AutoSize = true;
            lblFiltroPeriodoImposta.Location = new System.Drawing.Point(230, 27);
            lblFiltroPeriodoImposta.Text = "Periodo d'imposta";
            lblFiltroPeriodoImposta.Name = "lblFiltroPeriodoImposta";
            lblFiltroPeriodoImposta.TabIndex = 3;
            // 
            // txtFiltroPeriodoImposta
            // 
            txtFiltroPeriodoImposta.Location = new System.Drawing.Point(350, 24);
            txtFiltroPeriodoImposta.Size = new System.Drawing.Size(60, 20);
            txtFiltroPeriodoImposta.MaxLength = 4;
            txtFiltroPeriodoImposta.Name = "txtFiltroPeriodoImposta";
            txtFiltroPeriodoImposta.TabIndex = 4;
            // 
            // lblFiltroCodiceFiscale
            // 
            lblFiltroCodiceFiscale.AutoSize = true;
            lblFiltroCodiceFiscale.Location = new System.Drawing.Point(10, 55);
            lblFiltroCodiceFiscale.Text = "Codice fiscale";
            lblFiltroCodiceFiscale.Name = "lblFiltroCodiceFiscale";
            lblFiltroCodiceFiscale.TabIndex = 5;
            // 
            // txtFiltroCodiceFiscale
            // 
            txtFiltroCodiceFiscale.Location = new System.Drawing.Point(140, 52);
            txtFiltroCodiceFiscale.Size = new System.Drawing.Size(180, 20);
            txtFiltroCodiceFiscale.MaxLength = 16;
            txtFiltroCodiceFiscale.Name = "txtFiltroCodiceFiscale";
            txtFiltroCodiceFiscale.TabIndex = 6;
            // 
            // lblFiltroDenominazione
            // 
            lblFiltroDenominazione.AutoSize = true;
            lblFiltroDenominazione.Location = new System.Drawing.Point(10, 83);
            lblFiltroDenominazione.Text = "Denominazione";
            lblFiltroDenominazione.Name = "lblFiltroDenominazione";
            lblFiltroDenominazione.TabIndex = 7;
            // 
            // txtFiltroDenominazione
            // 
            txtFiltroDenominazione.Location = new System.Drawing.Point(140, 80);
            txtFiltroDenominazione.Size = new System.Drawing.Size(320, 20);
            txtFiltroDenominazione.Name = "txtFiltroDenominazione";
            txtFiltroDenominazione.TabIndex = 8;
            // 
            // lblFiltroIndirizzo
            // 
            lblFiltroIndirizzo.AutoSize = true;
            lblFiltroIndirizzo.Location = new System.Drawing.Point(10, 111);
            lblFiltroIndirizzo.Text = "Indirizzo";
            lblFiltroIndirizzo.Name = "lblFiltroIndirizzo";
            lblFiltroIndirizzo.TabIndex = 9;
            // 
            // txtFiltroIndirizzo
            // 
            txtFiltroIndirizzo.Location = new System.Drawing.Point(140, 108);
            txtFiltroIndirizzo.Size = new System.Drawing.Size(320, 20);
            txtFiltroIndirizzo.Name = "txtFiltroIndirizzo";
            txtFiltroIndirizzo.TabIndex = 10;
            // 
            // gbFiltriImmobile
            // 
            gbFiltriImmobile.Location = new System.Drawing.Point(500, 8);
            gbFiltriImmobile.Size = new System.Drawing.Size(488, 140);
            gbFiltriImmobile.Text = "FILTRI IMMOBILE";
            gbFiltriImmobile.Name = "gbFiltriImmobile";
            gbFiltriImmobile.TabIndex = 11;
            // 
            // lblFiltroSezione
            // 
            lblFiltroSezione.AutoSize = true;
            lblFiltroSezione.Location = new System.Drawing.Point(10, 27);
            lblFiltroSezione.Text = "Sezione";
            lblFiltroSezione.Name = "lblFiltroSezione";
            lblFiltroSezione.TabIndex = 12;
            // 
            // txtFiltroSezione
            // 
            txtFiltroSezione.Location = new System.Drawing.Point(90, 24);
            txtFiltroSezione.Size = new System.Drawing.Size(40, 20);
            txtFiltroSezione.MaxLength = 3;
            txtFiltroSezione.Name = "txtFiltroSezione";
            txtFiltroSezione.TabIndex = 13;
            // 
            // lblFiltroFoglio
            // 
            lblFiltroFoglio.AutoSize = true;
            lblFiltroFoglio.Location = new System.Drawing.Point(140, 27);
            lblFiltroFoglio.Text = "Foglio";
            lblFiltroFoglio.Name = "lblFiltroFoglio";
            lblFiltroFoglio.TabIndex = 14;
            // 
            // txtFiltroFoglio
            // 
            txtFiltroFoglio.Location = new System.Drawing.Point(190, 24);
            txtFiltroFoglio.Size = new System.Drawing.Size(50, 20);
            txtFiltroFoglio.MaxLength = 4;
            txtFiltroFoglio.Name = "txtFiltroFoglio";
            txtFiltroFoglio.TabIndex = 15;
            // 
            // lblFiltroNumero
            // 
            lblFiltroNumero.AutoSize = true;
            lblFiltroNumero.Location = new System.Drawing.Point(250, 27);
            lblFiltroNumero.Text = "Numero";
            lblFiltroNumero.Name = "lblFiltroNumero";
            lblFiltroNumero.TabIndex = 16;
            // 
            // txtFiltroNumero
            // 
            txtFiltroNumero.Location = new System.Drawing.Point(305, 24);
            txtFiltroNumero.Size = new System.Drawing.Size(70, 20);
            txtFiltroNumero.MaxLength = 10;
            txtFiltroNumero.Name = "txtFiltroNumero";
            txtFiltroNumero.TabIndex = 17;
            // 
            // lblFiltroSubalterno
            // 
            lblFiltroSubalterno.AutoSize = true;
            lblFiltroSubalterno.Location = new System.Drawing.Point(385, 27);
            lblFiltroSubalterno.Text = "Sub.";
            lblFiltroSubalterno.Name = "lblFiltroSubalterno";
            lblFiltroSubalterno.TabIndex = 18;
            // 
            // txtFiltroSubalterno
            // 
            txtFiltroSubalterno.Location = new System.Drawing.Point(420, 24);
            txtFiltroSubalterno.Size = new System.Drawing.Size(50, 20);
            txtFiltroSubalterno.MaxLength = 4;
            txtFiltroSubalterno.Name = "txtFiltroSubalterno";
            txtFiltroSubalterno.TabIndex = 19;
            // 
            // lblFiltroIndirizzoImmobile
            // 
            lblFiltroIndirizzoImmobile.AutoSize = true;
            lblFiltroIndirizzoImmobile.Location = new System.Drawing.Point(10, 55);
            lblFiltroIndirizzoImmobile.Text = "Indirizzo";
            lblFiltroIndirizzoImmobile.Name = "lblFiltroIndirizzoImmobile";
            lblFiltroIndirizzoImmobile.TabIndex = 20;
            // 
            // txtFiltroIndirizzoImmobile
            // 
            txtFiltroIndirizzoImmobile.Location = new System.Drawing.Point(90, 52);
            txtFiltroIndirizzoImmobile.Size = new System.Drawing.Size(380, 20);
            txtFiltroIndirizzoImmobile.Name = "txtFiltroIndirizzoImmobile";
            txtFiltroIndirizzoImmobile.TabIndex = 21;
            // 
            // lblFiltroCategoria
            // 
            lblFiltroCategoria.AutoSize = true;
            lblFiltroCategoria.Location = new System.Drawing.Point(10, 83);
            lblFiltroCategoria.Text = "Categoria";
            lblFiltroCategoria.Name = "lblFiltroCategoria";
            lblFiltroCategoria.TabIndex = 22;
            // 
            // cmbFiltroCategoria
            // 
            cmbFiltroCategoria.DropDownStyle = ComboBoxStyle.DropDownList;
            cmbFiltroCategoria.Location = new System.Drawing.Point(90, 80);
            cmbFiltroCategoria.Size = new System.Drawing.Size(380, 21);
            cmbFiltroCategoria.Name = "cmbFiltroCategoria";
            cmbFiltroCategoria.TabIndex = 23;
            // 
            // lblFiltroQualita
            // 
            lblFiltroQualita.AutoSize = true;
            lblFiltroQualita.Location = new System.Drawing.Point(10, 111);
            lblFiltroQualita.Text = "Qualità";
            lblFiltroQualita.Name = "lblFiltroQualita";
            lblFiltroQualita.TabIndex = 24;
            // 
            // cmbFiltroQualita
            // 
            cmbFiltroQualita.DropDownStyle = ComboBoxStyle.DropDownList;
            cmbFiltroQualita.Location = new System.Drawing.Point(90, 108);
            cmbFiltroQualita.Size = new System.Drawing.Size(150, 21);
            cmbFiltroQualita.Name = "cmbFiltroQualita";
            cmbFiltroQualita.TabIndex = 25;
            // 
            // lblFiltroAnnotazioni
            // 
            lblFiltroAnnotazioni.AutoSize = true;
            lblFiltroAnnotazioni.Location = new System.Drawing.Point(250, 111);
            lblFiltroAnnotazioni.Text = "Annotazioni";
            lblFiltroAnnotazioni.Name = "lblFiltroAnnotazioni";
            lblFiltroAnnotazioni.TabIndex = 26;
            // 
            // txtFiltroAnnotazioni
            // 
            txtFiltroAnnotazioni.Location = new System.Drawing.Point(330, 108);
            txtFiltroAnnotazioni.Size = new System.Drawing.Size(140, 20);
            txtFiltroAnnotazioni.Name = "txtFiltroAnnotazioni";
            txtFiltroAnnotazioni.TabIndex = 27;
            // 
            // btnCerca
            // 
            btnCerca.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25f, System.Drawing.FontStyle.Bold);
            btnCerca.Location = new System.Drawing.Point(12, 156);
            btnCerca.Size = new System.Drawing.Size(120, 28);
            btnCerca.Text = "CERCA";
            btnCerca.UseVisualStyleBackColor = true;
            btnCerca.Name = "btnCerca";
            btnCerca.TabIndex = 28;
            btnCerca.Click += new System.EventHandler(btnCerca_Click);
            // 
            // btnStampa
            // 
            btnStampa.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25f, System.Drawing.FontStyle.Bold);
            btnStampa.Location = new System.Drawing.Point(140, 156);
            btnStampa.Size = new System.Drawing.Size(180, 28);
            btnStampa.Text = "STAMPA DICHIARAZIONE";
            btnStampa.UseVisualStyleBackColor = true;
            btnStampa.Name = "btnStampa";
            btnStampa.TabIndex = 29;
            btnStampa.Click += new System.EventHandler(btnStampa_Click);
            // 
            // btnEsportaCsv
            // 
            btnEsportaCsv.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25f, System.Drawing.FontStyle.Bold);
            btnEsportaCsv.Location = new System.Drawing.Point(328, 156);
            btnEsportaCsv.Size = new System.Drawing.Size(120, 28);
            btnEsportaCsv.Text = "ESPORTA CSV";
            btnEsportaCsv.UseVisualStyleBackColor = true;
            btnEsportaCsv.Name = "btnEsportaCsv";
            btnEsportaCsv.TabIndex = 30;
            btnEsportaCsv.Click += new System.EventHandler(btnEsportaCsv_Click);
            // 
            // pbarEsportazione
            // 
            pbarEsportazione.Location = new System.Drawing.Point(456, 161);
            pbarEsportazione.Size = new System.Drawing.Size(200, 18);
            pbarEsportazione.Name = "pbarEsportazione";
            pbarEsportazione.TabIndex = 31;
            // 
            // lblDichiarazioniTrovate
            // 
            lblDichiarazioniTrovate.Anchor = AnchorStyles.Top | AnchorStyles.Right;
            lblDichiarazioniTrovate.AutoSize = true;
            lblDichiarazioniTrovate.Font = new System.Drawing.Font("Verdana", 9f, System.Drawing.FontStyle.Bold);
            lblDichiarazioniTrovate.Location = new System.Drawing.Point(780, 163);
            lblDichiarazioniTrovate.Text = "Dichiarazioni trovate:";
            lblDichiarazioniTrovate.Name = "lblDichiarazioniTrovate";
            lblDichiarazioniTrovate.TabIndex = 32;
            // 
            // lblNumeroDichiarazioni
            // 
            lblNumeroDichiarazioni.Anchor = AnchorStyles.Top | AnchorStyles.Right;
            lblNumeroDichiarazioni.AutoSize = true;
            lblNumeroDichiarazioni.Font = new System.Drawing.Font("Verdana", 9f, System.Drawing.FontStyle.Bold);
            lblNumeroDichiarazioni.ForeColor = System.Drawing.Color.Red;
            lblNumeroDichiarazioni.Location = new System.Drawing.Point(950, 163);
            lblNumeroDichiarazioni.Text = "0";
            lblNumeroDichiarazioni.Name = "lblNumeroDichiarazioni";
            lblNumeroDichiarazioni.TabIndex = 33;
            // 
            // grdFrontespizio
            // 
            grdFrontespizio.AllowUserToAddRows = false;
            grdFrontespizio.AllowUserToDeleteRows = false;
            grdFrontespizio.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            grdFrontespizio.MultiSelect = false;
            grdFrontespizio.ReadOnly = true;
            grdFrontespizio.SelectionMode = DataGridViewSelectionMode.FullRowSelect;
            grdFrontespizio.Anchor = AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right;
            grdFrontespizio.Location = new System.Drawing.Point(12, 190);
            grdFrontespizio.Size = new System.Drawing.Size(976, 230);
            grdFrontespizio.Name = "grdFrontespizio";
            grdFrontespizio.TabIndex = 34;
            grdFrontespizio.SelectionChanged += new System.EventHandler(grdFrontespizio_SelectionChanged);
            // 
            // tabQuadri
            // 
            tabQuadri.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
            tabQuadri.Location = new System.Drawing.Point(12, 428);
            tabQuadri.Size = new System.Drawing.Size(976, 206);
            tabQuadri.Name = "tabQuadri";
            tabQuadri.TabIndex = 35;
            // 
            // tabQuadroA
            // 
            tabQuadroA.Text = "Quadro A";
            tabQuadroA.Name = "tabQuadroA";
            // 
            // grdQuadroA
            // 
            grdQuadroA.AllowUserToAddRows = false;
            grdQuadroA.AllowUserToDeleteRows = false;
            grdQuadroA.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            grdQuadroA.MultiSelect = false;
            grdQuadroA.ReadOnly = true;
            grdQuadroA.SelectionMode = DataGridViewSelectionMode.FullRowSelect;
            grdQuadroA.Dock = DockStyle.Fill;
            grdQuadroA.Name = "grdQuadroA";
            grdQuadroA.TabIndex = 36;
            // 
            // tabQuadroB
            // 
            tabQuadroB.Text = "Quadro B";
            tabQuadroB.Name = "tabQuadroB";
            // 
            // grdQuadroB
            // 
            grdQuadroB.AllowUserToAddRows = false;
            grdQuadroB.AllowUserToDeleteRows = false;
            grdQuadroB.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            grdQuadroB.MultiSelect = false;
            grdQuadroB.ReadOnly = true;
            grdQuadroB.SelectionMode = DataGridViewSelectionMode.FullRowSelect;
            grdQuadroB.Dock = DockStyle.Fill;
            grdQuadroB.Name = "grdQuadroB";
            grdQuadroB.TabIndex = 37;
            // 
            // tabQuadroCD
            // 
            tabQuadroCD.Text = "Quadri C e D";
            tabQuadroCD.Name = "tabQuadroCD";
            // 
            // grdQuadroCD
            // 
            grdQuadroCD.AllowUserToAddRows = false;
            grdQuadroCD.AllowUserToDeleteRows = false;
            grdQuadroCD.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            grdQuadroCD.MultiSelect = false;
            grdQuadroCD.ReadOnly = true;
            grdQuadroCD.SelectionMode = DataGridViewSelectionMode.FullRowSelect;
            grdQuadroCD.Dock = DockStyle.Fill;
            grdQuadroCD.Name = "grdQuadroCD";
            grdQuadroCD.TabIndex = 38;
            // 
            // btnChiudi
            // 
            btnChiudi.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
            btnChiudi.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25f, System.Drawing.FontStyle.Bold);
            btnChiudi.Location = new System.Drawing.Point(901, 644);
            btnChiudi.Size = new System.Drawing.Size(87, 28);
            btnChiudi.Text = "CHIUDI";
            btnChiudi.UseVisualStyleBackColor = true;
            btnChiudi.Name = "btnChiudi";
            btnChiudi.TabIndex = 39;
            btnChiudi.Click += new System.EventHandler(btnChiudi_Click);
            gbFiltriDichiarazione.Controls.Add(lblFiltroAnnoDichiarazione);
            gbFiltriDichiarazione.Controls.Add(txtFiltroAnnoDichiarazione);
            gbFiltriDichiarazione.Controls.Add(lblFiltroPeriodoImposta);
            gbFiltriDichiarazione.Controls.Add(txtFiltroPeriodoImposta);
            gbFiltriDichiarazione.Controls.Add(lblFiltroCodiceFiscale);
            gbFiltriDichiarazione.Controls.Add(txtFiltroCodiceFiscale);
            gbFiltriDichiarazione.Controls.Add(lblFiltroDenominazione);
            gbFiltriDichiarazione.Controls.Add(txtFiltroDenominazione);
            gbFiltriDichiarazione.Controls.Add(lblFiltroIndirizzo);
            gbFiltriDichiarazione.Controls.Add(txtFiltroIndirizzo);
            gbFiltriImmobile.Controls.Add(lblFiltroSezione);
            gbFiltriImmobile.Controls.Add(txtFiltroSezione);
            gbFiltriImmobile.Controls.Add(lblFiltroFoglio);
            gbFiltriImmobile.Controls.Add(txtFiltroFoglio);
            gbFiltriImmobile.Controls.Add(lblFiltroNumero);
            gbFiltriImmobile.Controls.Add(txtFiltroNumero);
            gbFiltriImmobile.Controls.Add(lblFiltroSubalterno);
            gbFiltriImmobile.Controls.Add(txtFiltroSubalterno);
            gbFiltriImmobile.Controls.Add(lblFiltroIndirizzoImmobile);
            gbFiltriImmobile.Controls.Add(txtFiltroIndirizzoImmobile);
            gbFiltriImmobile.Controls.Add(lblFiltroCategoria);
            gbFiltriImmobile.Controls.Add(cmbFiltroCategoria);
            gbFiltriImmobile.Controls.Add(lblFiltroQualita);
            gbFiltriImmobile.Controls.Add(cmbFiltroQualita);
            gbFiltriImmobile.Controls.Add(lblFiltroAnnotazioni);
            gbFiltriImmobile.Controls.Add(txtFiltroAnnotazioni);
            tabQuadri.Controls.Add(tabQuadroA);
            tabQuadri.Controls.Add(tabQuadroB);
            tabQuadri.Controls.Add(tabQuadroCD);
            tabQuadroA.Controls.Add(grdQuadroA);
            tabQuadroB.Controls.Add(grdQuadroB);
            tabQuadroCD.Controls.Add(grdQuadroCD);
            // 
            // frmExploreData
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6f, 13f);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(1000, 684);
            this.Controls.Add(gbFiltriDichiarazione);
            this.Controls.Add(gbFiltriImmobile);
            this.Controls.Add(btnCerca);
            this.Controls.Add(btnStampa);
            this.Controls.Add(btnEsportaCsv);
            this.Controls.Add(pbarEsportazione);
            this.Controls.Add(lblDichiarazioniTrovate);
            this.Controls.Add(lblNumeroDichiarazioni);
            this.Controls.Add(grdFrontespizio);
            this.Controls.Add(tabQuadri);
            this.Controls.Add(btnChiudi);
            this.Icon = Properties.Resources.enc;
            this.MinimumSize = new System.Drawing.Size(1016, 600);
            this.Name = "frmExploreData";
            this.StartPosition = FormStartPosition.CenterScreen;
            this.Text = "Esplora dati";
            this.Load += new System.EventHandler(this.frmExploreData_Load);
            ((System.ComponentModel.ISupportInitialize)grdFrontespizio).EndInit();
            ((System.ComponentModel.ISupportInitialize)grdQuadroA).EndInit();
            ((System.ComponentModel.ISupportInitialize)grdQuadroB).EndInit();
            ((System.ComponentModel.ISupportInitialize)grdQuadroCD).EndInit();
            gbFiltriDichiarazione.ResumeLayout(false);
            gbFiltriImmobile.ResumeLayout(false);
            tabQuadri.ResumeLayout(false);
            tabQuadroA.ResumeLayout(false);
            tabQuadroB.ResumeLayout(false);
            tabQuadroCD.ResumeLayout(false);
            ResumeLayout(false);
            PerformLayout();
        }

        internal GroupBox gbFiltriDichiarazione;
        internal Label lblFiltroAnnoDichiarazione;
        internal TextBox txtFiltroAnnoDichiarazione;
        internal Label lblFiltroPeriodoImposta;
        internal TextBox txtFiltroPeriodoImposta;
        internal Label lblFiltroCodiceFiscale;
        internal TextBox txtFiltroCodiceFiscale;
        internal Label lblFiltroDenominazione;
        internal TextBox txtFiltroDenominazione;
        internal Label lblFiltroIndirizzo;
        internal TextBox txtFiltroIndirizzo;
        internal GroupBox gbFiltriImmobile;
        internal Label lblFiltroSezione;
        internal TextBox txtFiltroSezione;
        internal Label lblFiltroFoglio;
        internal TextBox txtFiltroFoglio;
        internal Label lblFiltroNumero;
        internal TextBox txtFiltroNumero;
        internal Label lblFiltroSubalterno;
        internal TextBox txtFiltroSubalterno;
        internal Label lblFiltroIndirizzoImmobile;
        internal TextBox txtFiltroIndirizzoImmobile;
        internal Label lblFiltroCategoria;
        internal ComboBox cmbFiltroCategoria;
        internal Label lblFiltroQualita;
        internal ComboBox cmbFiltroQualita;
        internal Label lblFiltroAnnotazioni;
        internal TextBox txtFiltroAnnotazioni;
        internal Button btnCerca;
        internal Button btnStampa;
        internal Button btnEsportaCsv;
        internal ProgressBar pbarEsportazione;
        internal Label lblDichiarazioniTrovate;
        internal Label lblNumeroDichiarazioni;
        internal DataGridView grdFrontespizio;
        internal TabControl tabQuadri;
        internal TabPage tabQuadroA;
        internal DataGridView grdQuadroA;
        internal TabPage tabQuadroB;
        internal DataGridView grdQuadroB;
        internal TabPage tabQuadroCD;
        internal DataGridView grdQuadroCD;
        internal Button btnChiudi;
    }
}
