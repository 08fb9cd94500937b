<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConfigurazione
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
        Me.btnChiudi = New System.Windows.Forms.Button()
        Me.tabWizard = New cntTabWizard()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.rdbClient = New System.Windows.Forms.RadioButton()
        Me.rdbServer = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.btnSfogliaFile = New System.Windows.Forms.Button()
        Me.txtPathDatabase = New System.Windows.Forms.TextBox()
        Me.lblDescNomeDatabase = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.lblRiepilogo = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.btnIndietro = New System.Windows.Forms.Button()
        Me.btnAvanti = New System.Windows.Forms.Button()
        Me.btnFine = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.lnkIstruzioni = New System.Windows.Forms.LinkLabel()
        Me.tabWizard.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnChiudi
        '
        Me.btnChiudi.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnChiudi.ForeColor = System.Drawing.Color.Red
        Me.btnChiudi.Location = New System.Drawing.Point(446, 361)
        Me.btnChiudi.Name = "btnChiudi"
        Me.btnChiudi.Size = New System.Drawing.Size(82, 31)
        Me.btnChiudi.TabIndex = 40
        Me.btnChiudi.Text = "ANNULLA"
        Me.btnChiudi.UseVisualStyleBackColor = True
        '
        'tabWizard
        '
        Me.tabWizard.Controls.Add(Me.TabPage1)
        Me.tabWizard.Controls.Add(Me.TabPage3)
        Me.tabWizard.Controls.Add(Me.TabPage4)
        Me.tabWizard.Location = New System.Drawing.Point(-5, 12)
        Me.tabWizard.Name = "tabWizard"
        Me.tabWizard.SelectedIndex = 0
        Me.tabWizard.Size = New System.Drawing.Size(550, 345)
        Me.tabWizard.TabIndex = 42
        Me.tabWizard.TabStop = False
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.lnkIstruzioni)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.rdbClient)
        Me.TabPage1.Controls.Add(Me.rdbServer)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(542, 319)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "TabPage1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(116, 146)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(333, 63)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Selezionare questa opzione se il database risiede su questo computer."
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(116, 233)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(333, 44)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Selezionare questa opzione se il database risiede su un altro computer."
        '
        'rdbClient
        '
        Me.rdbClient.AutoSize = True
        Me.rdbClient.Font = New System.Drawing.Font("Arial", 11.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdbClient.Location = New System.Drawing.Point(97, 212)
        Me.rdbClient.Name = "rdbClient"
        Me.rdbClient.Size = New System.Drawing.Size(67, 21)
        Me.rdbClient.TabIndex = 1
        Me.rdbClient.Text = "Client"
        Me.rdbClient.UseVisualStyleBackColor = True
        '
        'rdbServer
        '
        Me.rdbServer.AutoSize = True
        Me.rdbServer.Font = New System.Drawing.Font("Arial", 11.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdbServer.Location = New System.Drawing.Point(97, 122)
        Me.rdbServer.Name = "rdbServer"
        Me.rdbServer.Size = New System.Drawing.Size(72, 21)
        Me.rdbServer.TabIndex = 2
        Me.rdbServer.Text = "Server"
        Me.rdbServer.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(94, 94)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(245, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Selezionare il tipo di installazione:"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.btnSfogliaFile)
        Me.TabPage3.Controls.Add(Me.txtPathDatabase)
        Me.TabPage3.Controls.Add(Me.lblDescNomeDatabase)
        Me.TabPage3.Controls.Add(Me.Label7)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(542, 319)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "TabPage3"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'btnSfogliaFile
        '
        Me.btnSfogliaFile.Location = New System.Drawing.Point(388, 198)
        Me.btnSfogliaFile.Name = "btnSfogliaFile"
        Me.btnSfogliaFile.Size = New System.Drawing.Size(75, 23)
        Me.btnSfogliaFile.TabIndex = 10
        Me.btnSfogliaFile.Text = "Sfoglia"
        Me.btnSfogliaFile.UseVisualStyleBackColor = True
        '
        'txtPathDatabase
        '
        Me.txtPathDatabase.Location = New System.Drawing.Point(75, 199)
        Me.txtPathDatabase.Name = "txtPathDatabase"
        Me.txtPathDatabase.ReadOnly = True
        Me.txtPathDatabase.Size = New System.Drawing.Size(313, 20)
        Me.txtPathDatabase.TabIndex = 9
        '
        'lblDescNomeDatabase
        '
        Me.lblDescNomeDatabase.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescNomeDatabase.Location = New System.Drawing.Point(72, 141)
        Me.lblDescNomeDatabase.Name = "lblDescNomeDatabase"
        Me.lblDescNomeDatabase.Size = New System.Drawing.Size(399, 50)
        Me.lblDescNomeDatabase.TabIndex = 8
        Me.lblDescNomeDatabase.Text = "Selezionare il database dalla cartella di rete, il database è un file con il nome" & _
    " "
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(72, 119)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(194, 16)
        Me.Label7.TabIndex = 7
        Me.Label7.Text = "Scelta database sul server"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.lblRiepilogo)
        Me.TabPage4.Controls.Add(Me.Label8)
        Me.TabPage4.Controls.Add(Me.Label9)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(542, 319)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "TabPage4"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'lblRiepilogo
        '
        Me.lblRiepilogo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.lblRiepilogo.Location = New System.Drawing.Point(108, 207)
        Me.lblRiepilogo.Name = "lblRiepilogo"
        Me.lblRiepilogo.Size = New System.Drawing.Size(428, 90)
        Me.lblRiepilogo.TabIndex = 11
        Me.lblRiepilogo.Text = "-Riepilogo dati"
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(105, 160)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(333, 43)
        Me.Label8.TabIndex = 10
        Me.Label8.Text = "La configurazione è terminata, da questo momento in poi sarà possibile utilizzare " & _
    "Gepra."
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(105, 137)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(183, 16)
        Me.Label9.TabIndex = 9
        Me.Label9.Text = "Configurazione terminata."
        '
        'btnIndietro
        '
        Me.btnIndietro.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnIndietro.Location = New System.Drawing.Point(180, 361)
        Me.btnIndietro.Name = "btnIndietro"
        Me.btnIndietro.Size = New System.Drawing.Size(89, 31)
        Me.btnIndietro.TabIndex = 43
        Me.btnIndietro.Text = "<Indietro"
        Me.btnIndietro.UseVisualStyleBackColor = True
        '
        'btnAvanti
        '
        Me.btnAvanti.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAvanti.Location = New System.Drawing.Point(271, 361)
        Me.btnAvanti.Name = "btnAvanti"
        Me.btnAvanti.Size = New System.Drawing.Size(89, 31)
        Me.btnAvanti.TabIndex = 44
        Me.btnAvanti.Text = "Avanti>"
        Me.btnAvanti.UseVisualStyleBackColor = True
        '
        'btnFine
        '
        Me.btnFine.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFine.Location = New System.Drawing.Point(271, 361)
        Me.btnFine.Name = "btnFine"
        Me.btnFine.Size = New System.Drawing.Size(89, 31)
        Me.btnFine.TabIndex = 45
        Me.btnFine.Text = "Fine"
        Me.btnFine.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.confgepra
        Me.PictureBox1.Location = New System.Drawing.Point(-1, -5)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(550, 103)
        Me.PictureBox1.TabIndex = 46
        Me.PictureBox1.TabStop = False
        '
        'lnkIstruzioni
        '
        Me.lnkIstruzioni.AutoSize = True
        Me.lnkIstruzioni.Location = New System.Drawing.Point(13, 294)
        Me.lnkIstruzioni.Name = "lnkIstruzioni"
        Me.lnkIstruzioni.Size = New System.Drawing.Size(48, 13)
        Me.lnkIstruzioni.TabIndex = 5
        Me.lnkIstruzioni.TabStop = True
        Me.lnkIstruzioni.Text = "Istruzioni"
        '
        'frmConfigurazione
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(540, 397)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.btnIndietro)
        Me.Controls.Add(Me.btnChiudi)
        Me.Controls.Add(Me.tabWizard)
        Me.Controls.Add(Me.btnAvanti)
        Me.Controls.Add(Me.btnFine)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "frmConfigurazione"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configurazione applicazione"
        Me.tabWizard.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnChiudi As System.Windows.Forms.Button
    Friend WithEvents btnIndietro As System.Windows.Forms.Button
    Friend WithEvents btnAvanti As System.Windows.Forms.Button
    Friend WithEvents btnFine As System.Windows.Forms.Button
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents lblDescNomeDatabase As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents rdbClient As System.Windows.Forms.RadioButton
    Friend WithEvents rdbServer As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblRiepilogo As System.Windows.Forms.Label
    Friend WithEvents btnSfogliaFile As System.Windows.Forms.Button
    Friend WithEvents txtPathDatabase As System.Windows.Forms.TextBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents tabWizard As cntTabWizard
    Friend WithEvents lnkIstruzioni As System.Windows.Forms.LinkLabel
End Class
