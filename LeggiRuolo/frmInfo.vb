Imports LicenseManager

Public Class frmInfo

    Private Sub frmInfo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The text is built from licence data: the product name and the licensed municipality from
        ' License, then the support name, phone and mail from ProductSettings.Current, with a
        ' blank line before support.
        lblInformazioni.Text = License.CurrentProductInfo.Name & vbCrLf &
                               "Prodotto concesso in licenza a: " & License.CurrentSerialInfo.Comune & vbCrLf & vbCrLf &
                               "Assistenza: " & ProductSettings.Current.AssistenzaNome & vbCrLf &
                               "Telefono: " & ProductSettings.Current.AssistenzaTelefono & vbCrLf &
                               "E-mail: " & ProductSettings.Current.AssistenzaMail
    End Sub

End Class
