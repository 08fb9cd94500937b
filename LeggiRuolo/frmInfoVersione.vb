''' <summary>
''' Shows the program's build, AggiornamentiVersione.BUILD, to which the database is brought, and
''' the name of the database that DB opens.
''' </summary>
Public Class frmInfoVersione

    Private Sub frmInfoVersione_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblInformazioni.Text = "Leggi Ruolo" & vbCrLf & "Versione 4.1 Build " & AggiornamentiVersione.BUILD & vbCrLf & vbCrLf &
                               "Database: " & Dichiarazioni.DB.DatabaseName
    End Sub

End Class
