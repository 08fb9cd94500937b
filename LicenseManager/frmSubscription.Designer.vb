<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSubscription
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
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.btnConferma = New System.Windows.Forms.Button()
        Me.lnkRinnovaLicenza = New System.Windows.Forms.LinkLabel()
        Me.lnkBackup = New System.Windows.Forms.LinkLabel()
        Me.pnlAvailableFunction = New System.Windows.Forms.Panel()
        Me.repAvailableFunction = New Microsoft.VisualBasic.PowerPacks.DataRepeater()
        Me.lnkAvailableFunction = New System.Windows.Forms.LinkLabel()
        Me.txtRequisitoAltro = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAvailableFunction.SuspendLayout()
        Me.repAvailableFunction.ItemTemplate.SuspendLayout()
        Me.repAvailableFunction.SuspendLayout()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PictureBox1.Image = My.Resources.Resources.anutelmain
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(624, 106)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Red
        Me.Label3.Location = New System.Drawing.Point(12, 109)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(172, 16)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Riepilogo stato servizio"
        '
        'lblMessage
        '
        Me.lblMessage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblMessage.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessage.Location = New System.Drawing.Point(17, 146)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(595, 149)
        Me.lblMessage.TabIndex = 10
        Me.lblMessage.Text = "Qui uscirà il messaggio"
        '
        'btnConferma
        '
        Me.btnConferma.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnConferma.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnConferma.Location = New System.Drawing.Point(238, 567)
        Me.btnConferma.Name = "btnConferma"
        Me.btnConferma.Size = New System.Drawing.Size(148, 36)
        Me.btnConferma.TabIndex = 11
        Me.btnConferma.Text = "CHIUDI"
        Me.btnConferma.UseVisualStyleBackColor = True
        '
        'lnkRinnovaLicenza
        '
        Me.lnkRinnovaLicenza.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lnkRinnovaLicenza.AutoSize = True
        Me.lnkRinnovaLicenza.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkRinnovaLicenza.Location = New System.Drawing.Point(7, 527)
        Me.lnkRinnovaLicenza.Name = "lnkRinnovaLicenza"
        Me.lnkRinnovaLicenza.Size = New System.Drawing.Size(285, 22)
        Me.lnkRinnovaLicenza.TabIndex = 12
        Me.lnkRinnovaLicenza.TabStop = True
        Me.lnkRinnovaLicenza.Text = "Effettua il rinnovo della licenza"
        '
        'lnkBackup
        '
        Me.lnkBackup.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lnkBackup.AutoSize = True
        Me.lnkBackup.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkBackup.Location = New System.Drawing.Point(7, 567)
        Me.lnkBackup.Name = "lnkBackup"
        Me.lnkBackup.Size = New System.Drawing.Size(229, 22)
        Me.lnkBackup.TabIndex = 13
        Me.lnkBackup.TabStop = True
        Me.lnkBackup.Text = "Esegui il backup dei dati"
        '
        'pnlAvailableFunction
        '
        Me.pnlAvailableFunction.Controls.Add(Me.repAvailableFunction)
        Me.pnlAvailableFunction.Controls.Add(Me.Label1)
        Me.pnlAvailableFunction.Location = New System.Drawing.Point(6, 298)
        Me.pnlAvailableFunction.Name = "pnlAvailableFunction"
        Me.pnlAvailableFunction.Size = New System.Drawing.Size(612, 226)
        Me.pnlAvailableFunction.TabIndex = 14
        '
        'repAvailableFunction
        '
        Me.repAvailableFunction.AllowUserToAddItems = False
        Me.repAvailableFunction.AllowUserToDeleteItems = False
        Me.repAvailableFunction.BackColor = System.Drawing.Color.White
        Me.repAvailableFunction.ItemHeaderVisible = False
        '
        'repAvailableFunction.ItemTemplate
        '
        Me.repAvailableFunction.ItemTemplate.Controls.Add(Me.lnkAvailableFunction)
        Me.repAvailableFunction.ItemTemplate.Controls.Add(Me.txtRequisitoAltro)
        Me.repAvailableFunction.ItemTemplate.Size = New System.Drawing.Size(592, 43)
        Me.repAvailableFunction.Location = New System.Drawing.Point(6, 21)
        Me.repAvailableFunction.Name = "repAvailableFunction"
        Me.repAvailableFunction.Size = New System.Drawing.Size(600, 202)
        Me.repAvailableFunction.TabIndex = 182
        Me.repAvailableFunction.TabStop = False
        Me.repAvailableFunction.Text = "Requisiti"
        '
        'lnkAvailableFunction
        '
        Me.lnkAvailableFunction.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkAvailableFunction.LinkArea = New System.Windows.Forms.LinkArea(0, 1000)
        Me.lnkAvailableFunction.Location = New System.Drawing.Point(-2, 0)
        Me.lnkAvailableFunction.Name = "lnkAvailableFunction"
        Me.lnkAvailableFunction.Size = New System.Drawing.Size(596, 17)
        Me.lnkAvailableFunction.TabIndex = 825
        Me.lnkAvailableFunction.TabStop = True
        Me.lnkAvailableFunction.Text = "LinkLabel1"
        Me.lnkAvailableFunction.UseCompatibleTextRendering = True
        '
        'txtRequisitoAltro
        '
        Me.txtRequisitoAltro.BackColor = System.Drawing.Color.White
        Me.txtRequisitoAltro.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtRequisitoAltro.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtRequisitoAltro.Location = New System.Drawing.Point(1, 20)
        Me.txtRequisitoAltro.Name = "txtRequisitoAltro"
        Me.txtRequisitoAltro.ReadOnly = True
        Me.txtRequisitoAltro.Size = New System.Drawing.Size(600, 14)
        Me.txtRequisitoAltro.TabIndex = 824
        Me.txtRequisitoAltro.TabStop = False
        Me.txtRequisitoAltro.Text = "-"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(6, 2)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(219, 16)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Funzionalità ancora disponibili"
        '
        'frmSubscription
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(624, 611)
        Me.Controls.Add(Me.pnlAvailableFunction)
        Me.Controls.Add(Me.lnkBackup)
        Me.Controls.Add(Me.lnkRinnovaLicenza)
        Me.Controls.Add(Me.btnConferma)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.PictureBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSubscription"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Riepilogo servizio"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAvailableFunction.ResumeLayout(False)
        Me.pnlAvailableFunction.PerformLayout()
        Me.repAvailableFunction.ItemTemplate.ResumeLayout(False)
        Me.repAvailableFunction.ItemTemplate.PerformLayout()
        Me.repAvailableFunction.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents btnConferma As System.Windows.Forms.Button
    Friend WithEvents lnkRinnovaLicenza As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkBackup As System.Windows.Forms.LinkLabel
    Friend WithEvents pnlAvailableFunction As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents repAvailableFunction As Microsoft.VisualBasic.PowerPacks.DataRepeater
    Friend WithEvents txtRequisitoAltro As System.Windows.Forms.TextBox
    Friend WithEvents lnkAvailableFunction As System.Windows.Forms.LinkLabel
End Class
