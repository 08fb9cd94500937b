Imports LicenseManager

Public Class frmLogIn

    Private Sub btnAccedi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAccedi.Click
        If Not Sicurezza.Accedi(txtUsername.Text, txtPassword.Text) Then
            MessageBox.Show("Nome utente o password non corretti", "Accesso negato", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        txtPassword.Text = ""
        ' Hidden, not closed: this is the main form, and Logout shows it again.
        Me.Visible = False
        Dim f As New frmMain
        f.Show()
    End Sub

    Private Sub btnEsci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEsci.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' A product that starts Leggi Ruolo passes its user as /U_ and /P_: the login runs at once.
    ''' </summary>
    Private Sub frmLogIn_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim utente As String = ProductLink.GetParams(ProductLink.CMD_COMANDO_USERNAME)
        Dim pwd As String = ProductLink.GetParams(ProductLink.CMD_COMANDO_PASSWORD)
        If utente IsNot Nothing AndAlso pwd IsNot Nothing Then
            txtUsername.Text = utente
            txtPassword.Text = pwd
            btnAccedi.PerformClick()
        End If
    End Sub

End Class
