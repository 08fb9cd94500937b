<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmModificaPassword
    Inherits LeggiRuoloForm

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtPasswordAttuale = New System.Windows.Forms.TextBox()
        Me.txtNuovaPassword = New System.Windows.Forms.TextBox()
        Me.txtConferma = New System.Windows.Forms.TextBox()
        Me.btnConferma = New System.Windows.Forms.Button()
        Me.btnAnnulla = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 18)
        Me.Label1.Text = "Password attuale"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 48)
        Me.Label2.Text = "Nuova password"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 78)
        Me.Label3.Text = "Conferma nuova password"
        '
        'txtPasswordAttuale
        '
        Me.txtPasswordAttuale.Location = New System.Drawing.Point(160, 15)
        Me.txtPasswordAttuale.Name = "txtPasswordAttuale"
        Me.txtPasswordAttuale.Size = New System.Drawing.Size(160, 20)
        Me.txtPasswordAttuale.TabIndex = 0
        Me.txtPasswordAttuale.UseSystemPasswordChar = True
        '
        'txtNuovaPassword
        '
        Me.txtNuovaPassword.Location = New System.Drawing.Point(160, 45)
        Me.txtNuovaPassword.Name = "txtNuovaPassword"
        Me.txtNuovaPassword.Size = New System.Drawing.Size(160, 20)
        Me.txtNuovaPassword.TabIndex = 1
        Me.txtNuovaPassword.UseSystemPasswordChar = True
        '
        'txtConferma
        '
        Me.txtConferma.Location = New System.Drawing.Point(160, 75)
        Me.txtConferma.Name = "txtConferma"
        Me.txtConferma.Size = New System.Drawing.Size(160, 20)
        Me.txtConferma.TabIndex = 2
        Me.txtConferma.UseSystemPasswordChar = True
        '
        'btnConferma
        '
        Me.btnConferma.Location = New System.Drawing.Point(160, 110)
        Me.btnConferma.Name = "btnConferma"
        Me.btnConferma.Size = New System.Drawing.Size(78, 26)
        Me.btnConferma.TabIndex = 3
        Me.btnConferma.Text = "CONFERMA"
        '
        'btnAnnulla
        '
        Me.btnAnnulla.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAnnulla.Location = New System.Drawing.Point(242, 110)
        Me.btnAnnulla.Name = "btnAnnulla"
        Me.btnAnnulla.Size = New System.Drawing.Size(78, 26)
        Me.btnAnnulla.TabIndex = 4
        Me.btnAnnulla.Text = "ANNULLA"
        '
        'frmModificaPassword
        '
        Me.AcceptButton = Me.btnConferma
        Me.CancelButton = Me.btnAnnulla
        Me.ClientSize = New System.Drawing.Size(336, 150)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.Label2, Me.Label3, Me.txtPasswordAttuale, Me.txtNuovaPassword, Me.txtConferma, Me.btnConferma, Me.btnAnnulla})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = My.Resources.LeggiRuoloIcona
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmModificaPassword"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cambio password"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtPasswordAttuale As System.Windows.Forms.TextBox
    Friend WithEvents txtNuovaPassword As System.Windows.Forms.TextBox
    Friend WithEvents txtConferma As System.Windows.Forms.TextBox
    Friend WithEvents btnConferma As System.Windows.Forms.Button
    Friend WithEvents btnAnnulla As System.Windows.Forms.Button
End Class
