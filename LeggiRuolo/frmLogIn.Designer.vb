<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLogIn
    Inherits LeggiRuoloForm

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtUsername = New System.Windows.Forms.TextBox()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.btnAccedi = New System.Windows.Forms.Button()
        Me.btnEsci = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.user_32
        Me.PictureBox1.Location = New System.Drawing.Point(12, 12)
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(56, 18)
        Me.Label1.Text = "Nome utente"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(56, 48)
        Me.Label2.Text = "Password"
        '
        'txtUsername
        '
        Me.txtUsername.Location = New System.Drawing.Point(140, 15)
        Me.txtUsername.Name = "txtUsername"
        Me.txtUsername.Size = New System.Drawing.Size(160, 20)
        Me.txtUsername.TabIndex = 0
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(140, 45)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.Size = New System.Drawing.Size(160, 20)
        Me.txtPassword.TabIndex = 1
        Me.txtPassword.UseSystemPasswordChar = True
        '
        'btnAccedi
        '
        Me.btnAccedi.Location = New System.Drawing.Point(140, 80)
        Me.btnAccedi.Name = "btnAccedi"
        Me.btnAccedi.Size = New System.Drawing.Size(78, 26)
        Me.btnAccedi.TabIndex = 2
        Me.btnAccedi.Text = "ACCEDI"
        '
        'btnEsci
        '
        Me.btnEsci.Location = New System.Drawing.Point(222, 80)
        Me.btnEsci.Name = "btnEsci"
        Me.btnEsci.Size = New System.Drawing.Size(78, 26)
        Me.btnEsci.TabIndex = 3
        Me.btnEsci.Text = "ESCI"
        '
        'frmLogIn
        '
        Me.AcceptButton = Me.btnAccedi
        Me.CancelButton = Me.btnEsci
        Me.ClientSize = New System.Drawing.Size(316, 120)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.PictureBox1, Me.Label1, Me.Label2, Me.txtUsername, Me.txtPassword, Me.btnAccedi, Me.btnEsci})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = My.Resources.LeggiRuoloIcona
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLogIn"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Leggi Ruolo - Accesso"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtUsername As System.Windows.Forms.TextBox
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents btnAccedi As System.Windows.Forms.Button
    Friend WithEvents btnEsci As System.Windows.Forms.Button
End Class
