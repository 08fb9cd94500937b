Public Class frmStampaGriglie

    Private mNomeFile As String
    Public Property NomeFile() As String
        Get
            Return mNomeFile
        End Get
        Set(ByVal value As String)
            mNomeFile = value
        End Set
    End Property

    Private Sub frmStampaGriglie_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Public Sub VisualizzaDocumento()
        ' An unset or empty name loads nothing. New Uri needs an absolute path or URI.
        If NomeFile <> "" Then
            webBrowser.Url = New Uri(NomeFile)
        End If
    End Sub

    Private Sub btnStampa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStampa.Click
        ' Prints whatever document the browser has loaded. Mono's WebBrowser prints nothing: there
        ' the page opens in the desktop's browser, which prints it.
        Try
            webBrowser.ShowPrintDialog()
        Catch ex As NotImplementedException
            Process.Start("xdg-open", """" & NomeFile & """")
        End Try
    End Sub

End Class
