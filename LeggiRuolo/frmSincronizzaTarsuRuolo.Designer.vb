<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSincronizzaTarsuRuolo
    Inherits LeggiRuolo.LeggiRuoloForm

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSincronizzaTarsuRuolo))
        Me.bckSincronizzaRuoloTarsu = New System.ComponentModel.BackgroundWorker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.pbarStatoIncroci = New System.Windows.Forms.ProgressBar()
        Me.btnAnnullaOperazione = New System.Windows.Forms.Button()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.lblDescrizione = New System.Windows.Forms.Label()
        Me.lblPercentuale = New System.Windows.Forms.Label()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'bckSincronizzaRuoloTarsu
        '
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(505, 40)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Aggiornamento degli incroci tra i dati Tarsu e del Ruolo: questa operazione aggio" & _
            "rnera tutti gli incroci esistenti mediante il Codice Fiscale."
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = Global.LeggiRuolo.My.Resources.Resources.Tarsu
        Me.PictureBox1.Location = New System.Drawing.Point(142, 62)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(70, 66)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 5
        Me.PictureBox1.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = Global.LeggiRuolo.My.Resources.Resources.leggiRuolo
        Me.PictureBox2.Location = New System.Drawing.Point(292, 62)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(70, 66)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 6
        Me.PictureBox2.TabStop = False
        '
        'pbarStatoIncroci
        '
        Me.pbarStatoIncroci.Location = New System.Drawing.Point(12, 140)
        Me.pbarStatoIncroci.Name = "pbarStatoIncroci"
        Me.pbarStatoIncroci.Size = New System.Drawing.Size(481, 23)
        Me.pbarStatoIncroci.TabIndex = 7
        '
        'btnAnnullaOperazione
        '
        Me.btnAnnullaOperazione.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAnnullaOperazione.ForeColor = System.Drawing.Color.Red
        Me.btnAnnullaOperazione.Location = New System.Drawing.Point(163, 180)
        Me.btnAnnullaOperazione.Name = "btnAnnullaOperazione"
        Me.btnAnnullaOperazione.Size = New System.Drawing.Size(179, 30)
        Me.btnAnnullaOperazione.TabIndex = 8
        Me.btnAnnullaOperazione.Text = "ANNULLA"
        Me.btnAnnullaOperazione.UseVisualStyleBackColor = True
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = Global.LeggiRuolo.My.Resources.Resources.loading
        Me.PictureBox3.Location = New System.Drawing.Point(210, 40)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(86, 76)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox3.TabIndex = 9
        Me.PictureBox3.TabStop = False
        '
        'lblDescrizione
        '
        Me.lblDescrizione.AutoSize = True
        Me.lblDescrizione.Location = New System.Drawing.Point(12, 166)
        Me.lblDescrizione.Name = "lblDescrizione"
        Me.lblDescrizione.Size = New System.Drawing.Size(10, 13)
        Me.lblDescrizione.TabIndex = 10
        Me.lblDescrizione.Text = "-"
        '
        'lblPercentuale
        '
        Me.lblPercentuale.AutoSize = True
        Me.lblPercentuale.Location = New System.Drawing.Point(12, 124)
        Me.lblPercentuale.Name = "lblPercentuale"
        Me.lblPercentuale.Size = New System.Drawing.Size(10, 13)
        Me.lblPercentuale.TabIndex = 11
        Me.lblPercentuale.Text = "-"
        '
        'frmSincronizzaTarsuRuolo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(505, 222)
        Me.Controls.Add(Me.lblPercentuale)
        Me.Controls.Add(Me.lblDescrizione)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.btnAnnullaOperazione)
        Me.Controls.Add(Me.pbarStatoIncroci)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmSincronizzaTarsuRuolo"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sincronizza Tarsu - Ruolo"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents bckSincronizzaRuoloTarsu As System.ComponentModel.BackgroundWorker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents pbarStatoIncroci As System.Windows.Forms.ProgressBar
    Friend WithEvents btnAnnullaOperazione As System.Windows.Forms.Button
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents lblDescrizione As System.Windows.Forms.Label
    Friend WithEvents lblPercentuale As System.Windows.Forms.Label
End Class
