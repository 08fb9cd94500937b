' Activation dialog where the user types an email address and a serial. The serial is decrypted
' through License.CurrentSerialInfo. It is accepted only if its email matches the typed one and
' its product IDs include the current product. It is then saved and the form closes with OK. On
' load, the form fills in support contacts from ProductSettings and puts the product name in the
' title. Cancel asks for confirmation first.
Imports SharedUtils

Public Class frmMailSeriale

  Private Sub frmMailSeriale_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    Me.Icon = Icon.ExtractAssociatedIcon(System.Diagnostics.Process.GetCurrentProcess.MainModule.FileName)

    ' Appends to the label's existing text, so the phone, name and mail complete its sentence.
    ' This may be the first access to ProductSettings.Current, which loads the XML file.
    lblMessaggioAssistenza.Text += ProductSettings.Current.AssistenzaTelefono + " o contattare " + ProductSettings.Current.AssistenzaNome + " all'indirizzo di posta elettronica " + ProductSettings.Current.AssistenzaMail

    Me.Text = License.CurrentProductInfo.Name & " - Attivazione prodotto"

  End Sub

  Private Sub btnAnnulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnnulla.Click

    If MessageBox.Show("Si è sicuri di voler uscire dalla procedura?", "Attenzione", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

      ' Setting DialogResult closes a modal form. Answering No leaves the dialog open.
      DialogResult = Windows.Forms.DialogResult.Cancel

    End If

  End Sub


  ''' <summary>
  ''' Checks the email before the serial. It stops at the first field that is empty or whitespace
  ''' only, shows a message and focuses that box.
  ''' </summary>
  Function ControllaDati() As Boolean

    'controllo mail
    If txtMail.Text.Trim = "" Then
      MessageBox.Show("Inserire l'indirizzo E-Mail", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Information)
      txtMail.Focus()
      Return False
    End If

    If txtSeriale.Text.Trim = "" Then
      MessageBox.Show("Inserire il seriale", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Information)
      txtSeriale.Focus()
      Return False
    End If

    Return True

  End Function

  Private Sub btnConferma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConferma.Click

    If ControllaDati() Then

      Try

        LicenseManager.License.CurrentSerialInfo.Serial = txtSeriale.Text.Trim

        ' Decripta runs after Serial is set and fills the Mail and ProductIDs values read just
        ' below.
        LicenseManager.License.CurrentSerialInfo.Decripta()

        'controllo mail
        If txtMail.Text.Trim.ToLower <> LicenseManager.License.CurrentSerialInfo.Mail.Trim.ToLower Or LicenseManager.License.CurrentSerialInfo.ProductIDs.Contains(LicenseManager.License.CurrentProductInfo.ProductID) = False Then

          ' Reached when the typed email differs from the serial's email, ignoring case and
          ' surrounding spaces, or when the serial's product IDs omit the current product.
          MessageBox.Show("Seriale non valido", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Error)
          txtSeriale.Focus()
          Exit Sub

        End If

        ' Runs only after both checks pass, just before the dialog closes with OK.
        License.SaveSerial()

        MessageBox.Show("Grazie per aver scelto un prodotto Misanor", LicenseManager.License.CurrentProductInfo.Name, MessageBoxButtons.OK, MessageBoxIcon.Information)

        DialogResult = Windows.Forms.DialogResult.OK

      Catch ex As Exception
        ' Any exception from decrypting or saving is shown here, and the dialog stays open for
        ' another attempt.
        MessageBox.Show(ex.Message, "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Error)
      End Try

    End If

  End Sub

End Class
