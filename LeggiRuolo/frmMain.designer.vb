<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits LeggiRuoloForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConfigurazioneIniziale = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemConfigurazioneConnession = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemConfigurazioneCollegamento = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemBackupDB = New System.Windows.Forms.ToolStripMenuItem()
        Me.EsciToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EsguiImportVariazioniToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RiepToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SicurezzaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CambioPasswordToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tlsiLicenza = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItemInfoVersione = New System.Windows.Forms.ToolStripMenuItem()
        Me.InformazioniSulProgrammaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tlsMenu = New System.Windows.Forms.ToolStrip()
        Me.btnEsci = New System.Windows.Forms.ToolStripButton()
        Me.btnEsploraDati = New System.Windows.Forms.ToolStripButton()
        Me.btnEsportaCSV = New System.Windows.Forms.ToolStripButton()
        Me.btnRiepilogoFlussi = New System.Windows.Forms.ToolStripButton()
        Me.btnImportFlussiRuolo = New System.Windows.Forms.ToolStripButton()
        Me.btnImportFlussiTarsu = New System.Windows.Forms.ToolStripButton()
        Me.btnSync = New System.Windows.Forms.ToolStripButton()
        Me.btnControllaAggiornamenti = New System.Windows.Forms.ToolStripButton()
        Me.btnSuggerimenti = New System.Windows.Forms.ToolStripButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblLicenzaSelezionata = New System.Windows.Forms.Label()
        Me.lblInfoLicenza = New System.Windows.Forms.Label()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.lblDescrizioneLogIn = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.bckComandi = New System.ComponentModel.BackgroundWorker()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.ToolStripMenuItemApriCartellaDatabase = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1.SuspendLayout()
        Me.tlsMenu.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.ImportToolStripMenuItem, Me.SicurezzaToolStripMenuItem, Me.tlsiLicenza, Me.ToolStripMenuItem1})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(984, 28)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConfigurazioneIniziale, Me.ToolStripMenuItemConfigurazioneConnession, Me.ToolStripMenuItemConfigurazioneCollegamento, Me.ToolStripMenuItemBackupDB, Me.ToolStripMenuItemApriCartellaDatabase, Me.EsciToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(44, 24)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'ConfigurazioneIniziale
        '
        Me.ConfigurazioneIniziale.Image = My.Resources.Resources.Database_1_64x64
        Me.ConfigurazioneIniziale.Name = "ConfigurazioneIniziale"
        Me.ConfigurazioneIniziale.Size = New System.Drawing.Size(334, 24)
        Me.ConfigurazioneIniziale.Text = "Configurazione iniziale"
        '
        'ToolStripMenuItemConfigurazioneConnession
        '
        Me.ToolStripMenuItemConfigurazioneConnession.Image = My.Resources.Resources.prodottianutel
        Me.ToolStripMenuItemConfigurazioneConnession.Name = "ToolStripMenuItemConfigurazioneConnession"
        Me.ToolStripMenuItemConfigurazioneConnession.Size = New System.Drawing.Size(334, 24)
        Me.ToolStripMenuItemConfigurazioneConnession.Text = "Configurazione connessione prodotti"
        '
        'ToolStripMenuItemConfigurazioneCollegamento
        '
        Me.ToolStripMenuItemConfigurazioneCollegamento.Name = "ToolStripMenuItemConfigurazioneCollegamento"
        Me.ToolStripMenuItemConfigurazioneCollegamento.Size = New System.Drawing.Size(334, 24)
        Me.ToolStripMenuItemConfigurazioneCollegamento.Text = "Configurazione collegamento prodotti"
        '
        'ToolStripMenuItemBackupDB
        '
        Me.ToolStripMenuItemBackupDB.Name = "ToolStripMenuItemBackupDB"
        Me.ToolStripMenuItemBackupDB.Size = New System.Drawing.Size(334, 24)
        Me.ToolStripMenuItemBackupDB.Text = "Backup Database"
        '
        'EsciToolStripMenuItem
        '
        Me.EsciToolStripMenuItem.Image = My.Resources.Resources.ErrorCircle_64
        Me.EsciToolStripMenuItem.Name = "EsciToolStripMenuItem"
        Me.EsciToolStripMenuItem.Size = New System.Drawing.Size(334, 24)
        Me.EsciToolStripMenuItem.Text = "Esci"
        '
        'ImportToolStripMenuItem
        '
        Me.ImportToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EsguiImportVariazioniToolStripMenuItem, Me.RiepToolStripMenuItem})
        Me.ImportToolStripMenuItem.Name = "ImportToolStripMenuItem"
        Me.ImportToolStripMenuItem.Size = New System.Drawing.Size(66, 24)
        Me.ImportToolStripMenuItem.Text = "Import"
        '
        'EsguiImportVariazioniToolStripMenuItem
        '
        Me.EsguiImportVariazioniToolStripMenuItem.Image = My.Resources.Resources.fileimport_64
        Me.EsguiImportVariazioniToolStripMenuItem.Name = "EsguiImportVariazioniToolStripMenuItem"
        Me.EsguiImportVariazioniToolStripMenuItem.Size = New System.Drawing.Size(207, 24)
        Me.EsguiImportVariazioniToolStripMenuItem.Text = "Esegui import flussi"
        '
        'RiepToolStripMenuItem
        '
        Me.RiepToolStripMenuItem.Name = "RiepToolStripMenuItem"
        Me.RiepToolStripMenuItem.Size = New System.Drawing.Size(207, 24)
        Me.RiepToolStripMenuItem.Text = "Riepilogo flussi"
        '
        'SicurezzaToolStripMenuItem
        '
        Me.SicurezzaToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CambioPasswordToolStripMenuItem})
        Me.SicurezzaToolStripMenuItem.Name = "SicurezzaToolStripMenuItem"
        Me.SicurezzaToolStripMenuItem.Size = New System.Drawing.Size(83, 24)
        Me.SicurezzaToolStripMenuItem.Text = "Sicurezza"
        '
        'CambioPasswordToolStripMenuItem
        '
        Me.CambioPasswordToolStripMenuItem.Name = "CambioPasswordToolStripMenuItem"
        Me.CambioPasswordToolStripMenuItem.Size = New System.Drawing.Size(196, 24)
        Me.CambioPasswordToolStripMenuItem.Text = "Cambio Password"
        '
        'tlsiLicenza
        '
        Me.tlsiLicenza.Name = "tlsiLicenza"
        Me.tlsiLicenza.Size = New System.Drawing.Size(70, 24)
        Me.tlsiLicenza.Text = "Licenza"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemInfoVersione, Me.InformazioniSulProgrammaToolStripMenuItem})
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(28, 24)
        Me.ToolStripMenuItem1.Text = "?"
        '
        'ToolStripMenuItemInfoVersione
        '
        Me.ToolStripMenuItemInfoVersione.Name = "ToolStripMenuItemInfoVersione"
        Me.ToolStripMenuItemInfoVersione.Size = New System.Drawing.Size(267, 24)
        Me.ToolStripMenuItemInfoVersione.Text = "Info sulla versione"
        '
        'InformazioniSulProgrammaToolStripMenuItem
        '
        Me.InformazioniSulProgrammaToolStripMenuItem.Image = My.Resources.Resources.Help_32
        Me.InformazioniSulProgrammaToolStripMenuItem.Name = "InformazioniSulProgrammaToolStripMenuItem"
        Me.InformazioniSulProgrammaToolStripMenuItem.Size = New System.Drawing.Size(267, 24)
        Me.InformazioniSulProgrammaToolStripMenuItem.Text = "Informazioni sul programma"
        '
        'tlsMenu
        '
        Me.tlsMenu.ImageScalingSize = New System.Drawing.Size(64, 64)
        Me.tlsMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnEsci, Me.btnEsploraDati, Me.btnEsportaCSV, Me.btnRiepilogoFlussi, Me.btnImportFlussiRuolo, Me.btnImportFlussiTarsu, Me.btnSync, Me.btnControllaAggiornamenti, Me.btnSuggerimenti})
        Me.tlsMenu.Location = New System.Drawing.Point(0, 28)
        Me.tlsMenu.Name = "tlsMenu"
        Me.tlsMenu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.tlsMenu.Size = New System.Drawing.Size(984, 91)
        Me.tlsMenu.TabIndex = 1
        Me.tlsMenu.Text = "ToolStrip1"
        '
        'btnEsci
        '
        Me.btnEsci.Image = My.Resources.Resources.ErrorCircle_64
        Me.btnEsci.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnEsci.Name = "btnEsci"
        Me.btnEsci.Size = New System.Drawing.Size(68, 88)
        Me.btnEsci.Text = "Logout"
        Me.btnEsci.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btnEsploraDati
        '
        Me.btnEsploraDati.Image = My.Resources.Resources.Search_64
        Me.btnEsploraDati.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnEsploraDati.Name = "btnEsploraDati"
        Me.btnEsploraDati.Size = New System.Drawing.Size(92, 88)
        Me.btnEsploraDati.Text = "Esplora dati"
        Me.btnEsploraDati.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btnEsportaCSV
        '
        Me.btnEsportaCSV.Image = My.Resources.Resources.file_export_128x128
        Me.btnEsportaCSV.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnEsportaCSV.Name = "btnEsportaCSV"
        Me.btnEsportaCSV.Size = New System.Drawing.Size(144, 88)
        Me.btnEsportaCSV.Text = "Report di confronto"
        Me.btnEsportaCSV.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnEsportaCSV.ToolTipText = "Produce report di confronto da esportare in CSV"
        '
        'btnRiepilogoFlussi
        '
        Me.btnRiepilogoFlussi.Image = My.Resources.Resources.docs2_1st_important_64
        Me.btnRiepilogoFlussi.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnRiepilogoFlussi.Name = "btnRiepilogoFlussi"
        Me.btnRiepilogoFlussi.Size = New System.Drawing.Size(115, 88)
        Me.btnRiepilogoFlussi.Text = "Riepilogo flussi"
        Me.btnRiepilogoFlussi.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnRiepilogoFlussi.ToolTipText = "Visualizza un riepilogo dei flussi importati"
        '
        'btnImportFlussiRuolo
        '
        Me.btnImportFlussiRuolo.Image = My.Resources.Resources.fileimport_64
        Me.btnImportFlussiRuolo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnImportFlussiRuolo.Name = "btnImportFlussiRuolo"
        Me.btnImportFlussiRuolo.Size = New System.Drawing.Size(138, 88)
        Me.btnImportFlussiRuolo.Text = "Import flussi Ruolo"
        Me.btnImportFlussiRuolo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnImportFlussiRuolo.ToolTipText = "Importa flussi Ruolo"
        '
        'btnImportFlussiTarsu
        '
        Me.btnImportFlussiTarsu.Image = My.Resources.Resources.ImportTarsu
        Me.btnImportFlussiTarsu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnImportFlussiTarsu.Name = "btnImportFlussiTarsu"
        Me.btnImportFlussiTarsu.Size = New System.Drawing.Size(134, 88)
        Me.btnImportFlussiTarsu.Text = "Import flussi Tarsu"
        Me.btnImportFlussiTarsu.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnImportFlussiTarsu.ToolTipText = "Importa flussi Tarsu"
        '
        'btnSync
        '
        Me.btnSync.Image = My.Resources.Resources.sync
        Me.btnSync.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnSync.Name = "btnSync"
        Me.btnSync.Size = New System.Drawing.Size(127, 88)
        Me.btnSync.Text = "Sincronizza Tarsu"
        Me.btnSync.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnSync.ToolTipText = "Controlla ed avvia un eventuale sincronizzazione"
        '
        'btnControllaAggiornamenti
        '
        Me.btnControllaAggiornamenti.Image = My.Resources.Resources.Software_update_64
        Me.btnControllaAggiornamenti.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnControllaAggiornamenti.Name = "btnControllaAggiornamenti"
        Me.btnControllaAggiornamenti.Size = New System.Drawing.Size(176, 88)
        Me.btnControllaAggiornamenti.Text = "Controlla aggiornamenti"
        Me.btnControllaAggiornamenti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btnSuggerimenti
        '
        Me.btnSuggerimenti.Image = My.Resources.Resources.MisanorIcona
        Me.btnSuggerimenti.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnSuggerimenti.Name = "btnSuggerimenti"
        Me.btnSuggerimenti.Size = New System.Drawing.Size(102, 88)
        Me.btnSuggerimenti.Text = "Suggerimenti"
        Me.btnSuggerimenti.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Controls.Add(Me.lblLicenzaSelezionata)
        Me.Panel1.Controls.Add(Me.lblInfoLicenza)
        Me.Panel1.Controls.Add(Me.PictureBox2)
        Me.Panel1.Controls.Add(Me.lblDescrizioneLogIn)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 677)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(984, 37)
        Me.Panel1.TabIndex = 2
        '
        'lblLicenzaSelezionata
        '
        Me.lblLicenzaSelezionata.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblLicenzaSelezionata.AutoSize = True
        Me.lblLicenzaSelezionata.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblLicenzaSelezionata.ForeColor = System.Drawing.Color.Red
        Me.lblLicenzaSelezionata.Location = New System.Drawing.Point(504, 21)
        Me.lblLicenzaSelezionata.Name = "lblLicenzaSelezionata"
        Me.lblLicenzaSelezionata.Size = New System.Drawing.Size(13, 14)
        Me.lblLicenzaSelezionata.TabIndex = 9
        Me.lblLicenzaSelezionata.Text = "-"
        '
        'lblInfoLicenza
        '
        Me.lblInfoLicenza.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblInfoLicenza.AutoSize = True
        Me.lblInfoLicenza.Font = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblInfoLicenza.ForeColor = System.Drawing.Color.Red
        Me.lblInfoLicenza.Location = New System.Drawing.Point(39, 5)
        Me.lblInfoLicenza.Name = "lblInfoLicenza"
        Me.lblInfoLicenza.Size = New System.Drawing.Size(13, 13)
        Me.lblInfoLicenza.TabIndex = 7
        Me.lblInfoLicenza.Text = "-"
        '
        'PictureBox2
        '
        Me.PictureBox2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.PictureBox2.Image = My.Resources.Resources.user_32
        Me.PictureBox2.Location = New System.Drawing.Point(1, 2)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox2.TabIndex = 6
        Me.PictureBox2.TabStop = False
        '
        'lblDescrizioneLogIn
        '
        Me.lblDescrizioneLogIn.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblDescrizioneLogIn.AutoSize = True
        Me.lblDescrizioneLogIn.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblDescrizioneLogIn.Location = New System.Drawing.Point(38, 22)
        Me.lblDescrizioneLogIn.Name = "lblDescrizioneLogIn"
        Me.lblDescrizioneLogIn.Size = New System.Drawing.Size(11, 14)
        Me.lblDescrizioneLogIn.TabIndex = 5
        Me.lblDescrizioneLogIn.Text = "-"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Verdana", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(29, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(0, 25)
        Me.Label1.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Plantagenet Cherokee", 21.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(717, 635)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(263, 39)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Pellazo - S.E.R.V."
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.Image = My.Resources.Resources.anutelmain
        Me.PictureBox1.Location = New System.Drawing.Point(0, 110)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(984, 105)
        Me.PictureBox1.TabIndex = 3
        Me.PictureBox1.TabStop = False
        '
        'ToolStripMenuItemApriCartellaDatabase
        '
        Me.ToolStripMenuItemApriCartellaDatabase.Name = "ToolStripMenuItemApriCartellaDatabase"
        Me.ToolStripMenuItemApriCartellaDatabase.Size = New System.Drawing.Size(334, 24)
        Me.ToolStripMenuItemApriCartellaDatabase.Text = "Apri cartella Database"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSkyBlue
        Me.ClientSize = New System.Drawing.Size(984, 714)
        Me.Controls.Add(Me.tlsMenu)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "LeggiRuolo"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.tlsMenu.ResumeLayout(False)
        Me.tlsMenu.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents tlsMenu As System.Windows.Forms.ToolStrip
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EsciToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EsguiImportVariazioniToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnImportFlussiRuolo As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnEsci As System.Windows.Forms.ToolStripButton
    Friend WithEvents RiepToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents SicurezzaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CambioPasswordToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InformazioniSulProgrammaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents lblDescrizioneLogIn As System.Windows.Forms.Label
    Friend WithEvents lblInfoLicenza As System.Windows.Forms.Label
    Friend WithEvents btnControllaAggiornamenti As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnRiepilogoFlussi As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnEsploraDati As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripMenuItemInfoVersione As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemBackupDB As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConfigurazioneIniziale As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemConfigurazioneConnession As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnEsportaCSV As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnImportFlussiTarsu As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnSync As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripMenuItemConfigurazioneCollegamento As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents bckComandi As System.ComponentModel.BackgroundWorker
    Friend WithEvents btnSuggerimenti As System.Windows.Forms.ToolStripButton
    Friend WithEvents tlsiLicenza As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblLicenzaSelezionata As System.Windows.Forms.Label
    Friend WithEvents ToolStripMenuItemApriCartellaDatabase As System.Windows.Forms.ToolStripMenuItem

End Class
