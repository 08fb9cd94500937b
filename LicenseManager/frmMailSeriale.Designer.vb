<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMailSeriale
  Inherits LicenseManagerForm

  'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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

  'Richiesto da Progettazione Windows Form
  Private components As System.ComponentModel.IContainer

  'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
  'Può essere modificata in Progettazione Windows Form.  
  'Non modificarla nell'editor del codice.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.txtMail = New System.Windows.Forms.TextBox()
    Me.PictureBox1 = New System.Windows.Forms.PictureBox()
    Me.btnAnnulla = New System.Windows.Forms.Button()
    Me.btnConferma = New System.Windows.Forms.Button()
    Me.txtSeriale = New System.Windows.Forms.TextBox()
    Me.Label3 = New System.Windows.Forms.Label()
    Me.Label4 = New System.Windows.Forms.Label()
    Me.lblMessaggioAssistenza = New System.Windows.Forms.Label()
    CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label1.Location = New System.Drawing.Point(16, 163)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(53, 14)
    Me.Label1.TabIndex = 1
    Me.Label1.Text = "E-Mail:"
    '
    'Label2
    '
    Me.Label2.AutoSize = True
    Me.Label2.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label2.Location = New System.Drawing.Point(16, 217)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(107, 14)
    Me.Label2.TabIndex = 2
    Me.Label2.Text = "Codice Seriale:"
    '
    'txtMail
    '
    Me.txtMail.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txtMail.Location = New System.Drawing.Point(19, 180)
    Me.txtMail.Name = "txtMail"
    Me.txtMail.Size = New System.Drawing.Size(511, 23)
    Me.txtMail.TabIndex = 3
    '
    'PictureBox1
    '
    Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Top
    Me.PictureBox1.Image = My.Resources.Resources.anutelmain
    Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
    Me.PictureBox1.Name = "PictureBox1"
    Me.PictureBox1.Size = New System.Drawing.Size(546, 106)
    Me.PictureBox1.TabIndex = 0
    Me.PictureBox1.TabStop = False
    '
    'btnAnnulla
    '
    Me.btnAnnulla.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnAnnulla.ForeColor = System.Drawing.Color.Red
    Me.btnAnnulla.Location = New System.Drawing.Point(286, 402)
    Me.btnAnnulla.Name = "btnAnnulla"
    Me.btnAnnulla.Size = New System.Drawing.Size(121, 36)
    Me.btnAnnulla.TabIndex = 5
    Me.btnAnnulla.Text = "ANNULLA"
    Me.btnAnnulla.UseVisualStyleBackColor = True
    '
    'btnConferma
    '
    Me.btnConferma.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnConferma.Location = New System.Drawing.Point(140, 402)
    Me.btnConferma.Name = "btnConferma"
    Me.btnConferma.Size = New System.Drawing.Size(121, 36)
    Me.btnConferma.TabIndex = 6
    Me.btnConferma.Text = "CONFERMA"
    Me.btnConferma.UseVisualStyleBackColor = True
    '
    'txtSeriale
    '
    Me.txtSeriale.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txtSeriale.Location = New System.Drawing.Point(19, 234)
    Me.txtSeriale.Multiline = True
    Me.txtSeriale.Name = "txtSeriale"
    Me.txtSeriale.Size = New System.Drawing.Size(511, 103)
    Me.txtSeriale.TabIndex = 7
    '
    'Label3
    '
    Me.Label3.AutoSize = True
    Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label3.ForeColor = System.Drawing.Color.Red
    Me.Label3.Location = New System.Drawing.Point(12, 109)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(168, 16)
    Me.Label3.TabIndex = 8
    Me.Label3.Text = "Configurazione Licenza"
    '
    'Label4
    '
    Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label4.Location = New System.Drawing.Point(15, 126)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(517, 37)
    Me.Label4.TabIndex = 9
    Me.Label4.Text = "Per proseguire, compilare i campi sottostanti con le informazioni ricevute via E-" & _
    "Mail e cliccare sul comando CONFERMA:"
    '
    'lblMessaggioAssistenza
    '
    Me.lblMessaggioAssistenza.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblMessaggioAssistenza.Location = New System.Drawing.Point(12, 350)
    Me.lblMessaggioAssistenza.Name = "lblMessaggioAssistenza"
    Me.lblMessaggioAssistenza.Size = New System.Drawing.Size(522, 39)
    Me.lblMessaggioAssistenza.TabIndex = 10
    Me.lblMessaggioAssistenza.Text = "In caso di necessità  è possibile richiedere assistenza al numero "
    '
    'frmMailSeriale
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackColor = System.Drawing.Color.White
    Me.ClientSize = New System.Drawing.Size(546, 450)
    Me.Controls.Add(Me.lblMessaggioAssistenza)
    Me.Controls.Add(Me.Label4)
    Me.Controls.Add(Me.Label3)
    Me.Controls.Add(Me.txtSeriale)
    Me.Controls.Add(Me.btnConferma)
    Me.Controls.Add(Me.btnAnnulla)
    Me.Controls.Add(Me.txtMail)
    Me.Controls.Add(Me.Label2)
    Me.Controls.Add(Me.Label1)
    Me.Controls.Add(Me.PictureBox1)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmMailSeriale"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "GE.DA.T - Attivazione del prodotto"
    CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents txtMail As System.Windows.Forms.TextBox
  Friend WithEvents btnAnnulla As System.Windows.Forms.Button
  Friend WithEvents btnConferma As System.Windows.Forms.Button
  Friend WithEvents txtSeriale As System.Windows.Forms.TextBox
  Friend WithEvents Label3 As System.Windows.Forms.Label
  Friend WithEvents Label4 As System.Windows.Forms.Label
  Friend WithEvents lblMessaggioAssistenza As System.Windows.Forms.Label
End Class
