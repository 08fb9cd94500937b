''' <summary>
''' Changes the logged-in user's password: the current password is checked against
''' Sicurezza.Password, kept since login, not against the database. A non-empty new password that
''' matches its confirmation is then saved by Sicurezza.CambiaPassword. Setting DialogResult closes
''' the form when it was shown with ShowDialog.
''' </summary>
Public Class frmModificaPassword

    Private Sub btnConferma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConferma.Click
        If txtPasswordAttuale.Text <> Sicurezza.Password Then
            MessageBox.Show("La password attuale non è corretta", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        If txtNuovaPassword.Text = "" OrElse txtNuovaPassword.Text <> txtConferma.Text Then
            MessageBox.Show("La nuova password è vuota o non coincide con la conferma", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        Sicurezza.CambiaPassword(txtNuovaPassword.Text)
        MessageBox.Show("Password modificata", "Cambio password", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Me.DialogResult = DialogResult.OK
    End Sub

End Class
