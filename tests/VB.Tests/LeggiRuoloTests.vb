Imports System.IO
Imports LeggiRuolo
Imports LicenseManager
Imports Xunit

''' <summary>
''' Leggi Ruolo from the code after the licence check (Programma.Prepara) on a copy of the database
''' made by the build: login, Logout, close, commands from Comandi.dat, the report with no flow, version updates.
''' </summary>
<Collection("Licenza")>
Public Class LeggiRuoloTests
    Inherits AmbienteLeggiRuolo

    ''' <summary>
    ''' Each test starts from the login: the base class gets the database file name, and the login
    ''' form is kept in RisorseGlobali.frmLogIn and shown, so that Accedi and the checks on Visible
    ''' use that same instance.
    ''' </summary>
    Sub New()
        MyBase.New("LeggiRuolo.mdb")
        RisorseGlobali.frmLogIn = New frmLogIn
        RisorseGlobali.frmLogIn.Show()
    End Sub

    ''' <summary>
    ''' The main window is found among the open forms, not kept in a field; SingleOrDefault gives
    ''' Nothing when no frmMain is open, which is how the tests see that login failed or logout
    ''' closed it.
    ''' </summary>
    Private Function Principale() As Form
        Return Application.OpenForms.Cast(Of Form).SingleOrDefault(Function(f) TypeOf f Is frmMain)
    End Function

    ''' <summary>
    ''' The username is always admin; the click is answered with OK, so a message box raised by a
    ''' failed login is closed and the test goes on.
    ''' </summary>
    Private Sub Accedi(password As String)
        Trova(RisorseGlobali.frmLogIn, "txtUsername").Text = "admin"
        Trova(RisorseGlobali.frmLogIn, "txtPassword").Text = password
        Rispondendo(DialogResult.OK, Sub() Clic(RisorseGlobali.frmLogIn, "btnAccedi"))
    End Sub

    <Fact>
    Sub AccessoSoloConLaPasswordDellUtente()
        ' With a wrong password the only window that opens is the "Accesso negato" message, no
        ' main window appears and the login form stays visible.
        Accedi("sbagliata")
        Assert.Equal("Accesso negato", aperte.Single.Text)
        Assert.Null(Principale())
        Assert.True(RisorseGlobali.frmLogIn.Visible)
        ' On this database copy the admin password is "admin": the main window opens, the login
        ' hides and Sicurezza keeps the username.
        Accedi("admin")
        Assert.NotNull(Principale())
        Assert.False(RisorseGlobali.frmLogIn.Visible)
        Assert.Equal("admin", Sicurezza.Username)
    End Sub

    <Fact>
    Sub CambioPasswordChiedeQuellaAttuale()
        Accedi("admin")
        Using frm As New frmModificaPassword
            frm.Show()
            Dim titoli As New List(Of String)
            ' The same new password is tried first with a wrong current one and then with the
            ' right one, so the titles come in that order: "Attenzione" for the refusal, then
            ' "Cambio password" for the change.
            For Each attuale In {"sbagliata", "admin"}
                Trova(frm, "txtPasswordAttuale").Text = attuale
                Trova(frm, "txtNuovaPassword").Text = "nuova"
                Trova(frm, "txtConferma").Text = "nuova"
                titoli.AddRange(Rispondendo(DialogResult.OK, Sub() Clic(frm, "btnConferma")).Select(Function(f) f.Text))
            Next
            Assert.Equal({"Attenzione", "Cambio password"}, titoli)
        End Using
        ' Only the new password is accepted afterwards, which shows the change was saved and not
        ' just confirmed.
        Assert.False(Sicurezza.Accedi("admin", "admin"))
        Assert.True(Sicurezza.Accedi("admin", "nuova"))
    End Sub

    <Fact>
    Sub LogoutMostraLAccessoEChiudereTermina()
        Accedi("admin")
        ' Logout is the btnEsci item of the tlsMenu tool strip of the main window.
        Dim logout = Trova(Of ToolStrip)(Principale(), "tlsMenu").Items("btnEsci")
        ' Answering No to the logout question leaves the main window open; Yes closes it and shows
        ' the login again.
        Rispondendo(DialogResult.No, Sub() logout.PerformClick())
        Assert.NotNull(Principale())
        Rispondendo(DialogResult.Yes, Sub() logout.PerformClick())
        Assert.Null(Principale())
        Assert.True(RisorseGlobali.frmLogIn.Visible)
        ' Closing the window (not Logout) closes the login form too, which ends the program.
        Accedi("admin")
        ' Closing the main window disposes the login form.
        Principale().Close()
        Assert.True(RisorseGlobali.frmLogIn.IsDisposed)
    End Sub

    <Fact>
    Sub ComandoEsploraDatiCFApreEsploraSulCodiceEChiudeQuellaPrima()
        Accedi("admin")
        ' The command file sits in the program folder; the finally block deletes it so it cannot
        ' reach the other tests of the collection.
        Dim comandi = Path.Combine(cartella, ProductLink.FILE_COMANDI)
        Try
            ' A command line is the command code, a comma, the parameter and CRLF.
            File.WriteAllText(comandi, ProductLink.RUOLO_CMD_ESPLORA_DATI_CF & ",RSSMRA80A01H501U" & vbCrLf)
            Rispondendo(DialogResult.Cancel, Sub() Attendi(Function() aperte.Count > 0), ancheLeggiRuolo:=True)
            Dim esplora = DirectCast(aperte.Single, frmEsplora)
            Assert.Equal("RSSMRA80A01H501U", Trova(esplora, "txtFiltroIntestatarioCodiceFiscale").Text)
            Assert.Same(Principale(), esplora.Owner)
            ' Once the command has been carried out the file starts with "*", the mark of a
            ' command already read.
            Assert.StartsWith("*", File.ReadAllText(comandi))
            ' A second command while the first Esplora is open closes it; the main window is usable after the second.
            File.WriteAllText(comandi, ProductLink.RUOLO_CMD_ESPLORA_DATI_CF & ",RSSMRA80A01H501U" & vbCrLf)
            ' viste keeps each frmEsplora the first time it is seen visible; primaAperta records
            ' whether the first one was still visible when the second appeared.
            Dim viste As New List(Of frmEsplora), primaAperta As Boolean
            Using t As New Timer With {.Interval = 50}
                ' A timer polls every 50 ms; setting DialogResult is what closes a form shown with
                ' ShowDialog.
                AddHandler t.Tick, Sub()
                                       For Each f In Application.OpenForms.OfType(Of frmEsplora).Where(Function(x) x.Visible AndAlso Not viste.Contains(x)).ToList
                                           viste.Add(f)
                                           If viste.Count = 1 Then
                                               ' Seeing the first window writes the second command,
                                               ' by name this time, while the first is still open.
                                               File.WriteAllText(comandi, ProductLink.RUOLO_CMD_ESPLORA_DATI_DENOMINAZIONE & ",ROSSI MARIO" & vbCrLf)
                                           Else
                                               ' On the second window: note whether the first is
                                               ' still shown, then close the second.
                                               primaAperta = viste(0).Visible
                                               f.DialogResult = DialogResult.Cancel
                                               ' A first one left open is closed too, so that the test ends.
                                               If primaAperta Then viste(0).DialogResult = DialogResult.Cancel
                                           End If
                                       Next
                                   End Sub
                t.Start()
                ' Waits until both windows have been seen and the second has closed.
                Attendi(Function() viste.Count = 2 AndAlso Not viste(1).Visible)
            End Using
            ' The first window was already closed when the second appeared.
            Assert.False(primaAperta)
            Assert.Equal("ROSSI MARIO", Trova(viste(1), "txtFiltroIntestatarioDenominazione").Text)
            Assert.True(Principale().Enabled)
        Finally
            File.Delete(comandi)
        End Try
    End Sub

    <Fact>
    Sub ReportDiConfrontoSenzaFlussiChiedeIlRuolo()
        ' No flow has been imported, so asking for the CSV of the whole report (Tutto) gives a
        ' single "Attenzione" message.
        Using frm As New frmReportConfronto
            frm.Show()
            Trova(Of ComboBox)(frm, "cmbFiltroDati").SelectedIndex = frmReportConfronto.TipoExport.Tutto
            Trova(frm, "txtNomeFileCSV").Text = Path.Combine(cartellaDati, "report.CSV")
            Assert.Equal("Attenzione", Rispondendo(DialogResult.OK, Sub() Clic(frm, "btnFileCSV")).Single.Text)
        End Using
    End Sub

    <Fact>
    Sub AggiornamentiPortanoIlDatabaseAllaBuildDelProgramma()
        ' The database is put back to build 22 with no Sincronizzazione row, and is then updated.
        Dichiarazioni.DB.ExecQry("UPDATE Versione SET Build=22")
        Dichiarazioni.DB.ExecQry("DELETE FROM Sincronizzazione")
        ' Running Applica twice gives the same result, build 24 and one Sincronizzazione row, so
        ' applying it again adds nothing.
        For i = 1 To 2
            AggiornamentiVersione.Applica()
            Assert.Equal("24|1", Tabella("SELECT Build,(SELECT COUNT(*) FROM Sincronizzazione) AS Righe FROM Versione"))
        Next
        ' A database build above 24 makes Applica throw.
        Dichiarazioni.DB.ExecQry("UPDATE Versione SET Build=25")
        Assert.Throws(Of Exception)(Sub() AggiornamentiVersione.Applica())
    End Sub
End Class
