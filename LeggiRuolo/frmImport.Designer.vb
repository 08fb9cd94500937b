<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImport
    Inherits LeggiRuoloForm

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lstFileImport = New System.Windows.Forms.ListView()
        Me.colNomeFile = New System.Windows.Forms.ColumnHeader()
        Me.colPercorso = New System.Windows.Forms.ColumnHeader()
        Me.colStato = New System.Windows.Forms.ColumnHeader()
        Me.colIDImport = New System.Windows.Forms.ColumnHeader()
        Me.btnAggiungi = New System.Windows.Forms.Button()
        Me.btnRimuovi = New System.Windows.Forms.Button()
        Me.gbpParametriPostel = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtCarPrefisso = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtCarPostFisso = New System.Windows.Forms.TextBox()
        Me.btnAvviaImport = New System.Windows.Forms.Button()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.btnChiudi = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.bwkImport = New System.ComponentModel.BackgroundWorker()
        Me.gbpParametriPostel.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(7, 5)
        Me.Label1.Text = "Flussi ruolo da importare (L290 e POSTEL), fare click su AGGIUNGI per accodare altri file"
        '
        'lstFileImport
        '
        Me.lstFileImport.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstFileImport.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colNomeFile, Me.colPercorso, Me.colStato, Me.colIDImport})
        Me.lstFileImport.FullRowSelect = True
        Me.lstFileImport.GridLines = True
        Me.lstFileImport.HideSelection = False
        Me.lstFileImport.Location = New System.Drawing.Point(8, 24)
        Me.lstFileImport.Name = "lstFileImport"
        Me.lstFileImport.Size = New System.Drawing.Size(806, 268)
        Me.lstFileImport.View = System.Windows.Forms.View.Details
        Me.colNomeFile.Text = "Nome File"
        Me.colNomeFile.Width = 190
        Me.colPercorso.Text = "Percorso"
        Me.colPercorso.Width = 300
        Me.colStato.Text = "Stato Import"
        Me.colStato.Width = 290
        Me.colIDImport.Width = 0
        '
        'btnAggiungi
        '
        Me.btnAggiungi.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAggiungi.Location = New System.Drawing.Point(446, 298)
        Me.btnAggiungi.Name = "btnAggiungi"
        Me.btnAggiungi.Size = New System.Drawing.Size(181, 27)
        Me.btnAggiungi.Text = "AGGIUNGI"
        '
        'btnRimuovi
        '
        Me.btnRimuovi.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRimuovi.ForeColor = System.Drawing.Color.Red
        Me.btnRimuovi.Location = New System.Drawing.Point(633, 298)
        Me.btnRimuovi.Name = "btnRimuovi"
        Me.btnRimuovi.Size = New System.Drawing.Size(181, 27)
        Me.btnRimuovi.Text = "RIMUOVI SELEZIONATI"
        '
        'gbpParametriPostel
        '
        Me.gbpParametriPostel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.gbpParametriPostel.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label2, Me.txtCarPrefisso, Me.Label3, Me.txtCarPostFisso})
        Me.gbpParametriPostel.Location = New System.Drawing.Point(8, 298)
        Me.gbpParametriPostel.Name = "gbpParametriPostel"
        Me.gbpParametriPostel.Size = New System.Drawing.Size(300, 80)
        Me.gbpParametriPostel.Text = "File POSTEL: caratteri da togliere al CODFISC"
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 24)
        Me.Label2.Text = "Carattere iniziale"
        Me.txtCarPrefisso.Location = New System.Drawing.Point(160, 21)
        Me.txtCarPrefisso.MaxLength = 1
        Me.txtCarPrefisso.Name = "txtCarPrefisso"
        Me.txtCarPrefisso.Size = New System.Drawing.Size(30, 20)
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(10, 52)
        Me.Label3.Text = "Carattere finale"
        Me.txtCarPostFisso.Location = New System.Drawing.Point(160, 49)
        Me.txtCarPostFisso.MaxLength = 1
        Me.txtCarPostFisso.Name = "txtCarPostFisso"
        Me.txtCarPostFisso.Size = New System.Drawing.Size(30, 20)
        '
        'btnAvviaImport
        '
        Me.btnAvviaImport.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnAvviaImport.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.btnAvviaImport.Location = New System.Drawing.Point(330, 336)
        Me.btnAvviaImport.Name = "btnAvviaImport"
        Me.btnAvviaImport.Size = New System.Drawing.Size(195, 40)
        Me.btnAvviaImport.Text = "AVVIA IMPORT"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.ProgressBar1.Location = New System.Drawing.Point(330, 380)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(195, 20)
        '
        'btnChiudi
        '
        Me.btnChiudi.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnChiudi.ForeColor = System.Drawing.Color.Red
        Me.btnChiudi.Location = New System.Drawing.Point(730, 372)
        Me.btnChiudi.Name = "btnChiudi"
        Me.btnChiudi.Size = New System.Drawing.Size(84, 30)
        Me.btnChiudi.Text = "CHIUDI"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Filter = "Flussi ruolo (L290, POSTEL)|*.*|File POSTEL (*.xls;*.xlsx)|*.xls;*.xlsx"
        Me.OpenFileDialog1.Multiselect = True
        '
        'frmImport
        '
        Me.ClientSize = New System.Drawing.Size(821, 410)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.lstFileImport, Me.btnAggiungi, Me.btnRimuovi, Me.gbpParametriPostel, Me.btnAvviaImport, Me.ProgressBar1, Me.btnChiudi})
        Me.Icon = My.Resources.LeggiRuoloIcona
        Me.Name = "frmImport"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Import flussi ruolo"
        Me.gbpParametriPostel.ResumeLayout(False)
        Me.gbpParametriPostel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lstFileImport As System.Windows.Forms.ListView
    Friend WithEvents colNomeFile As System.Windows.Forms.ColumnHeader
    Friend WithEvents colPercorso As System.Windows.Forms.ColumnHeader
    Friend WithEvents colStato As System.Windows.Forms.ColumnHeader
    Friend WithEvents colIDImport As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnAggiungi As System.Windows.Forms.Button
    Friend WithEvents btnRimuovi As System.Windows.Forms.Button
    Friend WithEvents gbpParametriPostel As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtCarPrefisso As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtCarPostFisso As System.Windows.Forms.TextBox
    Friend WithEvents btnAvviaImport As System.Windows.Forms.Button
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents btnChiudi As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents bwkImport As System.ComponentModel.BackgroundWorker
End Class
