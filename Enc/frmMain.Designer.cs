namespace Enc
{
    using System.Windows.Forms;

    public partial class frmMain : Form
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
        private System.ComponentModel.IContainer components;

        // NOTA: la procedura che segue è richiesta da Progettazione Windows Form
        // Può essere modificata in Progettazione Windows Form.  
        // Non modificarla nell'editor di codice.
        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            fswComandi = new System.IO.FileSystemWatcher();
            ToolTip1 = new ToolTip(this.components);
            PictureBox2 = new PictureBox();
            mnuInfo = new ToolStripMenuItem();
            mnuInfoVersione = new ToolStripMenuItem();
            mnuInfoProgramma = new ToolStripMenuItem();
            tlsMenu = new ToolStrip();
            btnEsploraDati = new ToolStripButton();
            btnImportFlussi = new ToolStripButton();
            btnRiepilogoFlussi = new ToolStripButton();
            btnControllaAggiornamenti = new ToolStripButton();
            btnSuggerimenti = new ToolStripButton();
            menuStrip = new MenuStrip();
            mnuFile = new ToolStripMenuItem();
            mnuFileConfigurazioneIniziale = new ToolStripMenuItem();
            mnuFileConfigurazioneCollegamentoProdotti = new ToolStripMenuItem();
            mnuFileBackupDatabase = new ToolStripMenuItem();
            mnuFileApriCartellaDatabase = new ToolStripMenuItem();
            configurazioneSistemaToolStripMenuItem = new ToolStripMenuItem();
            mnuFileEsci = new ToolStripMenuItem();
            mnuSicurezza = new ToolStripMenuItem();
            cambioPasswordToolStripMenuItem = new ToolStripMenuItem();
            tlsiLicenza = new ToolStripMenuItem();
            Label2 = new Label();
            Panel1 = new Panel();
            lblLicenzaSelezionata = new Label();
            lblInfoLicenza = new Label();
            pictureBox1 = new PictureBox();
            lblDescrizioneLogIn = new Label();
            Label1 = new Label();
            fswComandi.BeginInit();
            ((System.ComponentModel.ISupportInitialize)PictureBox2).BeginInit();
            tlsMenu.SuspendLayout();
            menuStrip.SuspendLayout();
            Panel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)pictureBox1).BeginInit();
            SuspendLayout();
            // 
            // fswComandi
            // 
            fswComandi.EnableRaisingEvents = true;
            fswComandi.Filter = "Comandi.dat";
            fswComandi.NotifyFilter = System.IO.NotifyFilters.LastWrite;
            fswComandi.SynchronizingObject = this;
            fswComandi.Changed += new System.IO.FileSystemEventHandler(fswComandi_Changed);
            // 
            // PictureBox2
            // 
            PictureBox2.Dock = DockStyle.Top;
            PictureBox2.Image = Properties.Resources.anutelmain;
            PictureBox2.Location = new System.Drawing.Point(0, 103);
            PictureBox2.Name = "PictureBox2";
            PictureBox2.Size = new System.Drawing.Size(1237, 126);
            PictureBox2.TabIndex = 13;
            PictureBox2.TabStop = false;
            // 
            // mnuInfo
            // 
            mnuInfo.DropDownItems.AddRange(new ToolStripItem[] { mnuInfoVersione, mnuInfoProgramma });
            mnuInfo.Name = "mnuInfo";
            mnuInfo.Size = new System.Drawing.Size(28, 24);
            mnuInfo.Text = "?";
            // 
            // mnuInfoVersione
            // 
            mnuInfoVersione.Name = "mnuInfoVersione";
            mnuInfoVersione.Size = new System.Drawing.Size(267, 24);
            mnuInfoVersione.Text = "Info sulla versione";
            mnuInfoVersione.Click += new System.EventHandler(mnuInfoVersione_Click);
            // 
            // mnuInfoProgramma
            // 
            mnuInfoProgramma.Name = "mnuInfoProgramma";
            mnuInfoProgramma.Size = new System.Drawing.Size(267, 24);
            mnuInfoProgramma.Text = "Informazioni sul programma";
            mnuInfoProgramma.Click += new System.EventHandler(mnuInfoProgramma_Click);
            // 
            // tlsMenu
            // 
            tlsMenu.ImageScalingSize = new System.Drawing.Size(48, 48);
            tlsMenu.Items.AddRange(new ToolStripItem[] { btnEsploraDati, btnImportFlussi, btnRiepilogoFlussi, btnControllaAggiornamenti, btnSuggerimenti });
            tlsMenu.Location = new System.Drawing.Point(0, 28);
            tlsMenu.Name = "tlsMenu";
            tlsMenu.RenderMode = ToolStripRenderMode.System;
            tlsMenu.Size = new System.Drawing.Size(1237, 75);
            tlsMenu.TabIndex = 10;
            tlsMenu.Text = "ToolStrip1";
            // 
            // btnEsploraDati
            // 
            btnEsploraDati.Image = Properties.Resources.Search_64;
            btnEsploraDati.ImageTransparentColor = System.Drawing.Color.Magenta;
            btnEsploraDati.Name = "btnEsploraDati";
            btnEsploraDati.Size = new System.Drawing.Size(92, 72);
            btnEsploraDati.Text = "Esplora dati";
            btnEsploraDati.TextImageRelation = TextImageRelation.ImageAboveText;
            btnEsploraDati.ToolTipText = "Attività";
            btnEsploraDati.Click += new System.EventHandler(btnEsploraDati_Click);
            // 
            // btnImportFlussi
            // 
            btnImportFlussi.Image = Properties.Resources.fileimport_64;
            btnImportFlussi.ImageTransparentColor = System.Drawing.Color.Magenta;
            btnImportFlussi.Name = "btnImportFlussi";
            btnImportFlussi.Size = new System.Drawing.Size(95, 72);
            btnImportFlussi.Text = "Import flussi";
            btnImportFlussi.TextImageRelation = TextImageRelation.ImageAboveText;
            btnImportFlussi.ToolTipText = "Permette di eseguire una ricerca incorciata su tutti i prodotti Misanor connessi q"
    + "uali Leggi Dati ICI, Leggi Redditi, Tarsu ecc.";
            btnImportFlussi.Click += new System.EventHandler(btnImportFlussi_Click);
            // 
            // btnRiepilogoFlussi
            // 
            btnRiepilogoFlussi.Image = Properties.Resources.docs2_1st_important_64;
            btnRiepilogoFlussi.ImageTransparentColor = System.Drawing.Color.Magenta;
            btnRiepilogoFlussi.Name = "btnRiepilogoFlussi";
            btnRiepilogoFlussi.Size = new System.Drawing.Size(115, 72);
            btnRiepilogoFlussi.Text = "Riepilogo flussi";
            btnRiepilogoFlussi.TextImageRelation = TextImageRelation.ImageAboveText;
            btnRiepilogoFlussi.ToolTipText = "Visualizza le utenze elettriche importate";
            btnRiepilogoFlussi.Click += new System.EventHandler(btnRiepilogoFlussi_Click);
            // 
            // btnControllaAggiornamenti
            // 
            btnControllaAggiornamenti.Image = Properties.Resources.update;
            btnControllaAggiornamenti.ImageTransparentColor = System.Drawing.Color.Magenta;
            btnControllaAggiornamenti.Name = "btnControllaAggiornamenti";
            btnControllaAggiornamenti.Size = new System.Drawing.Size(176, 72);
            btnControllaAggiornamenti.Text = "Controlla aggiornamenti";
            btnControllaAggiornamenti.TextImageRelation = TextImageRelation.ImageAboveText;
            btnControllaAggiornamenti.ToolTipText = "Controlla nuovi aggiornamenti del software";
            btnControllaAggiornamenti.Click += new System.EventHandler(btnControllaAggiornamenti_Click);
            // 
            // btnSuggerimenti
            // 
            btnSuggerimenti.Image = Properties.Resources.MisanorIcona;
            btnSuggerimenti.ImageTransparentColor = System.Drawing.Color.Magenta;
            btnSuggerimenti.Name = "btnSuggerimenti";
            btnSuggerimenti.Size = new System.Drawing.Size(102, 72);
            btnSuggerimenti.Text = "Suggerimenti";
            btnSuggerimenti.TextImageRelation = TextImageRelation.ImageAboveText;
            btnSuggerimenti.ToolTipText = "Suggerimenti sulle banche dati Siatel e Sister";
            btnSuggerimenti.Click += new System.EventHandler(btnSuggerimenti_Click);
            // 
            // menuStrip
            // 
            menuStrip.BackColor = System.Drawing.SystemColors.Control;
            menuStrip.Items.AddRange(new ToolStripItem[] { mnuFile, mnuSicurezza, tlsiLicenza, mnuInfo });
            menuStrip.Location = new System.Drawing.Point(0, 0);
            menuStrip.Name = "menuStrip";
            menuStrip.Size = new System.Drawing.Size(1237, 28);
            menuStrip.TabIndex = 11;
            menuStrip.Text = "MenuStrip1";
            // 
            // mnuFile
            // 
            mnuFile.DropDownItems.AddRange(new ToolStripItem[] { mnuFileConfigurazioneIniziale, mnuFileConfigurazioneCollegamentoProdotti, mnuFileBackupDatabase, mnuFileApriCartellaDatabase, configurazioneSistemaToolStripMenuItem, mnuFileEsci });
            mnuFile.Name = "mnuFile";
            mnuFile.Size = new System.Drawing.Size(44, 24);
            mnuFile.Text = "File";
            // 
            // mnuFileConfigurazioneIniziale
            // 
            mnuFileConfigurazioneIniziale.Image = Properties.Resources.Database_1_64x64;
            mnuFileConfigurazioneIniziale.Name = "mnuFileConfigurazioneIniziale";
            mnuFileConfigurazioneIniziale.Size = new System.Drawing.Size(334, 24);
            mnuFileConfigurazioneIniziale.Text = "Configurazione iniziale";
            mnuFileConfigurazioneIniziale.Click += new System.EventHandler(mnuFileConfigurazioneIniziale_Click);
            // 
            // mnuFileConfigurazioneCollegamentoProdotti
            // 
            mnuFileConfigurazioneCollegamentoProdotti.Name = "mnuFileConfigurazioneCollegamentoProdotti";
            mnuFileConfigurazioneCollegamentoProdotti.Size = new System.Drawing.Size(334, 24);
            mnuFileConfigurazioneCollegamentoProdotti.Text = "Configurazione collegamento prodotti";
            mnuFileConfigurazioneCollegamentoProdotti.Click += new System.EventHandler(mnuFileConfigurazioneCollegamentoProdotti_Click);
            // 
            // mnuFileBackupDatabase
            // 
            mnuFileBackupDatabase.Name = "mnuFileBackupDatabase";
            mnuFileBackupDatabase.Size = new System.Drawing.Size(334, 24);
            mnuFileBackupDatabase.Text = "Backup Database";
            mnuFileBackupDatabase.Click += new System.EventHandler(mnuFileBackupDatabase_Click);
            // 
            // mnuFileApriCartellaDatabase
            // 
            mnuFileApriCartellaDatabase.Name = "mnuFileApriCartellaDatabase";
            mnuFileApriCartellaDatabase.Size = new System.Drawing.Size(334, 24);
            mnuFileApriCartellaDatabase.Text = "Apri cartella Database";
            mnuFileApriCartellaDatabase.Click += new System.EventHandler(mnuFileApriCartellaDatabase_Click);
            // 
            // configurazioneSistemaToolStripMenuItem
            // 
            configurazioneSistemaToolStripMenuItem.Name = "configurazioneSistemaToolStripMenuItem";
            configurazioneSistemaToolStripMenuItem.Size = new System.Drawing.Size(334, 24);
            configurazioneSistemaToolStripMenuItem.Text = "Configurazione sistema";
            configurazioneSistemaToolStripMenuItem.Click += new System.EventHandler(configurazioneSistemaToolStripMenuItem_Click);
            // 
            // mnuFileEsci
            // 
            mnuFileEsci.Image = Properties.Resources.ErrorCircle_64;
            mnuFileEsci.Name = "mnuFileEsci";
            mnuFileEsci.Size = new System.Drawing.Size(334, 24);
            mnuFileEsci.Text = "Esci";
            mnuFileEsci.Click += new System.EventHandler(mnuFileEsci_Click);
            // 
            // mnuSicurezza
            // 
            mnuSicurezza.DropDownItems.AddRange(new ToolStripItem[] { cambioPasswordToolStripMenuItem });
            mnuSicurezza.Name = "mnuSicurezza";
            mnuSicurezza.Size = new System.Drawing.Size(83, 24);
            mnuSicurezza.Text = "Sicurezza";
            // 
            // cambioPasswordToolStripMenuItem
            // 
            cambioPasswordToolStripMenuItem.Name = "cambioPasswordToolStripMenuItem";
            cambioPasswordToolStripMenuItem.Size = new System.Drawing.Size(196, 24);
            cambioPasswordToolStripMenuItem.Text = "Cambio Password";
            cambioPasswordToolStripMenuItem.Click += new System.EventHandler(cambioPasswordToolStripMenuItem_Click);
            // 
            // tlsiLicenza
            // 
            tlsiLicenza.Name = "tlsiLicenza";
            tlsiLicenza.Size = new System.Drawing.Size(70, 24);
            tlsiLicenza.Text = "Licenza";
            // 
            // Label2
            // 
            Label2.Anchor = (AnchorStyles)(AnchorStyles.Bottom | AnchorStyles.Right);
            Label2.AutoSize = true;
            Label2.Font = new System.Drawing.Font("Plantagenet Cherokee", 21.75f, System.Drawing.FontStyle.Bold | System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, 0);
            Label2.Location = new System.Drawing.Point(974, 671);
            Label2.Name = "Label2";
            Label2.Size = new System.Drawing.Size(263, 39);
            Label2.TabIndex = 14;
            Label2.Text = "Pellazo - S.C.A.C.I.";
            // 
            // Panel1
            // 
            Panel1.BackColor = System.Drawing.SystemColors.Control;
            Panel1.Controls.Add(lblLicenzaSelezionata);
            Panel1.Controls.Add(lblInfoLicenza);
            Panel1.Controls.Add(pictureBox1);
            Panel1.Controls.Add(lblDescrizioneLogIn);
            Panel1.Controls.Add(Label1);
            Panel1.Dock = DockStyle.Bottom;
            Panel1.Location = new System.Drawing.Point(0, 713);
            Panel1.Name = "Panel1";
            Panel1.Size = new System.Drawing.Size(1237, 37);
            Panel1.TabIndex = 15;
            // 
            // lblLicenzaSelezionata
            // 
            lblLicenzaSelezionata.Anchor = AnchorStyles.Left;
            lblLicenzaSelezionata.AutoSize = true;
            lblLicenzaSelezionata.Font = new System.Drawing.Font("Verdana", 9f, System.Drawing.FontStyle.Bold);
            lblLicenzaSelezionata.ForeColor = System.Drawing.Color.Red;
            lblLicenzaSelezionata.Location = new System.Drawing.Point(504, 21);
            lblLicenzaSelezionata.Name = "lblLicenzaSelezionata";
            lblLicenzaSelezionata.Size = new System.Drawing.Size(13, 14);
            lblLicenzaSelezionata.TabIndex = 10;
            lblLicenzaSelezionata.Text = "-";
            // 
            // lblInfoLicenza
            // 
            lblInfoLicenza.Anchor = AnchorStyles.Left;
            lblInfoLicenza.AutoSize = true;
            lblInfoLicenza.Font = new System.Drawing.Font("Verdana", 8f, System.Drawing.FontStyle.Bold);
            lblInfoLicenza.ForeColor = System.Drawing.Color.Red;
            lblInfoLicenza.Location = new System.Drawing.Point(39, 5);
            lblInfoLicenza.Name = "lblInfoLicenza";
            lblInfoLicenza.Size = new System.Drawing.Size(13, 13);
            lblInfoLicenza.TabIndex = 7;
            lblInfoLicenza.Text = "-";
            lblInfoLicenza.Visible = false;
            // 
            // pictureBox1
            // 
            pictureBox1.Anchor = AnchorStyles.Left;
            pictureBox1.Image = Properties.Resources.user_32;
            pictureBox1.Location = new System.Drawing.Point(1, 2);
            pictureBox1.Name = "pictureBox1";
            pictureBox1.Size = new System.Drawing.Size(32, 32);
            pictureBox1.SizeMode = PictureBoxSizeMode.CenterImage;
            pictureBox1.TabIndex = 6;
            pictureBox1.TabStop = false;
            // 
            // lblDescrizioneLogIn
            // 
            lblDescrizioneLogIn.Anchor = AnchorStyles.Left;
            lblDescrizioneLogIn.AutoSize = true;
            lblDescrizioneLogIn.Font = new System.Drawing.Font("Arial", 8f, System.Drawing.FontStyle.Bold);
            lblDescrizioneLogIn.Location = new System.Drawing.Point(38, 22);
            lblDescrizioneLogIn.Name = "lblDescrizioneLogIn";
            lblDescrizioneLogIn.Size = new System.Drawing.Size(11, 14);
            lblDescrizioneLogIn.TabIndex = 5;
            lblDescrizioneLogIn.Text = "-";
            // 
            // Label1
            // 
            Label1.AutoSize = true;
            Label1.Font = new System.Drawing.Font("Verdana", 15.75f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, 0);
            Label1.ForeColor = System.Drawing.Color.Red;
            Label1.Location = new System.Drawing.Point(29, 5);
            Label1.Name = "Label1";
            Label1.Size = new System.Drawing.Size(0, 25);
            Label1.TabIndex = 0;
            // 
            // frmMain
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6f, 13f);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(1237, 750);
            this.Controls.Add(Panel1);
            this.Controls.Add(PictureBox2);
            this.Controls.Add(tlsMenu);
            this.Controls.Add(Label2);
            this.Controls.Add(menuStrip);
            this.Icon = Properties.Resources.enc;
            this.Name = "frmMain";
            this.StartPosition = FormStartPosition.CenterScreen;
            this.Text = "Leggi ENC";
            this.WindowState = FormWindowState.Maximized;
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.frmMain_FormClosing);
            this.Load += new System.EventHandler(this.frmMain_Load);
            fswComandi.EndInit();
            ((System.ComponentModel.ISupportInitialize)PictureBox2).EndInit();
            tlsMenu.ResumeLayout(false);
            tlsMenu.PerformLayout();
            menuStrip.ResumeLayout(false);
            menuStrip.PerformLayout();
            Panel1.ResumeLayout(false);
            Panel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)pictureBox1).EndInit();
            ResumeLayout(false);
            PerformLayout();
        }

        internal ToolTip ToolTip1;
        internal System.IO.FileSystemWatcher fswComandi;
        internal PictureBox PictureBox2;
        internal ToolStrip tlsMenu;
        internal ToolStripButton btnEsploraDati;
        internal ToolStripButton btnImportFlussi;
        internal ToolStripButton btnRiepilogoFlussi;
        internal ToolStripButton btnControllaAggiornamenti;
        internal ToolStripButton btnSuggerimenti;
        internal MenuStrip menuStrip;
        internal ToolStripMenuItem mnuFile;
        internal ToolStripMenuItem mnuFileConfigurazioneIniziale;
        internal ToolStripMenuItem mnuFileConfigurazioneCollegamentoProdotti;
        internal ToolStripMenuItem mnuFileBackupDatabase;
        internal ToolStripMenuItem mnuFileApriCartellaDatabase;
        internal ToolStripMenuItem mnuFileEsci;
        internal ToolStripMenuItem mnuInfo;
        internal ToolStripMenuItem mnuInfoVersione;
        internal ToolStripMenuItem mnuInfoProgramma;
        internal Label Label2;
        private ToolStripMenuItem configurazioneSistemaToolStripMenuItem;
        internal Panel Panel1;
        internal Label lblLicenzaSelezionata;
        internal Label lblInfoLicenza;
        internal PictureBox pictureBox1;
        internal Label lblDescrizioneLogIn;
        internal Label Label1;
        private ToolStripMenuItem tlsiLicenza;
        private ToolStripMenuItem mnuSicurezza;
        private ToolStripMenuItem cambioPasswordToolStripMenuItem;
    }
}
