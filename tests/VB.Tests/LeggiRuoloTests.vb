Imports System.IO
Imports System.Threading
Imports LeggiRuolo
Imports LicenseManager
Imports Microsoft.Win32
Imports Xunit

''' <summary>
''' Leggi Ruolo from the code after the licence check (Programma.Prepara) on a copy of the database
''' made by the build: login, Logout, close, commands from Comandi.dat, version updates.
''' </summary>
<Collection("Licenza")>
Public Class LeggiRuoloTests
    Implements IDisposable

    Const CHIAVE As String = "Software\Misanor\VB.Tests"
    Shared ReadOnly cartella As String = Path.GetDirectoryName(Avvio.Exe)
    ' A folder of its own: the search for Leggi Tarsu's database looks in it and in the one above.
    ReadOnly cartellaDati As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString(), "Dati")
    ReadOnly aperte As New List(Of Form)

    Sub New()
        License.Init(ProductInfo.ProductType.LeggiRuolo)
        License.CurrentProductInfo.PathConfig = CHIAVE
        Directory.CreateDirectory(cartellaDati)
        File.Copy(Path.Combine(cartella, "LeggiRuolo.mdb"), Path.Combine(cartellaDati, "LeggiRuolo.mdb"))
        Registry.CurrentUser.CreateSubKey(CHIAVE).SetValue("NomeDatabase", Path.Combine(cartellaDati, "LeggiRuolo.mdb"))
        Assert.True(Programma.Prepara())
        RisorseGlobali.frmLogIn = New frmLogIn
        RisorseGlobali.frmLogIn.Show()
    End Sub

    Sub Dispose() Implements IDisposable.Dispose
        For Each f In Application.OpenForms.Cast(Of Form).ToList
            f.Close()
        Next
        Registry.CurrentUser.DeleteSubKeyTree(CHIAVE, False)
        Directory.Delete(Path.GetDirectoryName(cartellaDati), True)
        ProductSettings.Init()
    End Sub

    ''' <summary>
    ''' Runs azione answering each modal window it opens with risposta; the windows go in aperte.
    ''' </summary>
    Private Sub Rispondendo(risposta As DialogResult, azione As Action)
        Using t As New System.Windows.Forms.Timer With {.Interval = 50}
            AddHandler t.Tick, Sub()
                                   For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal AndAlso Not aperte.Contains(x)).ToList
                                       aperte.Add(f)
                                       f.DialogResult = risposta
                                   Next
                               End Sub
            t.Start()
            azione()
        End Using
    End Sub

    Private Function Controllo(frm As Form, nome As String) As Control
        Return frm.Controls.Find(nome, True)(0)
    End Function

    Private Function Principale() As Form
        Return Application.OpenForms.Cast(Of Form).SingleOrDefault(Function(f) TypeOf f Is frmMain)
    End Function

    Private Sub Accedi(password As String)
        Controllo(RisorseGlobali.frmLogIn, "txtUsername").Text = "admin"
        Controllo(RisorseGlobali.frmLogIn, "txtPassword").Text = password
        Rispondendo(DialogResult.OK, Sub() DirectCast(Controllo(RisorseGlobali.frmLogIn, "btnAccedi"), Button).PerformClick())
    End Sub

    <Fact>
    Sub AccessoSoloConLaPasswordDellUtente()
        Accedi("sbagliata")
        Assert.Equal("Accesso negato", aperte.Single.Text)
        Assert.Null(Principale())
        Assert.True(RisorseGlobali.frmLogIn.Visible)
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
            For Each attuale In {"sbagliata", "admin"}
                Controllo(frm, "txtPasswordAttuale").Text = attuale
                Controllo(frm, "txtNuovaPassword").Text = "nuova"
                Controllo(frm, "txtConferma").Text = "nuova"
                Rispondendo(DialogResult.OK, Sub() DirectCast(Controllo(frm, "btnConferma"), Button).PerformClick())
            Next
            Assert.Equal({"Attenzione", "Cambio password"}, aperte.Select(Function(f) f.Text))
        End Using
        Assert.False(Sicurezza.Accedi("admin", "admin"))
        Assert.True(Sicurezza.Accedi("admin", "nuova"))
    End Sub

    <Fact>
    Sub LogoutMostraLAccessoEChiudereTermina()
        Accedi("admin")
        Dim logout = DirectCast(Controllo(Principale(), "tlsMenu"), ToolStrip).Items("btnEsci")
        Rispondendo(DialogResult.No, Sub() logout.PerformClick())
        Assert.NotNull(Principale())
        Rispondendo(DialogResult.Yes, Sub() logout.PerformClick())
        Assert.Null(Principale())
        Assert.True(RisorseGlobali.frmLogIn.Visible)
        ' Closing the window (not Logout) closes the login form too, which ends the program.
        Accedi("admin")
        Principale().Close()
        Assert.True(RisorseGlobali.frmLogIn.IsDisposed)
    End Sub

    <Fact>
    Sub ComandoEsploraDatiCFApreEsploraSulCodice()
        Accedi("admin")
        Dim comandi = Path.Combine(cartella, ProductLink.FILE_COMANDI)
        Try
            File.WriteAllText(comandi, ProductLink.RUOLO_CMD_ESPLORA_DATI_CF & ",RSSMRA80A01H501U" & vbCrLf)
            Rispondendo(DialogResult.Cancel, Sub()
                                                 Dim limite = Date.Now.AddSeconds(20)
                                                 Do Until aperte.Count > 0 OrElse Date.Now > limite
                                                     Application.DoEvents()
                                                     Thread.Sleep(20)
                                                 Loop
                                             End Sub)
            Dim esplora = DirectCast(aperte.Single, frmEsplora)
            Assert.Equal("RSSMRA80A01H501U", Controllo(esplora, "txtFiltroIntestatarioCodiceFiscale").Text)
            Assert.Same(Principale(), esplora.Owner)
            Assert.StartsWith("*", File.ReadAllText(comandi))
        Finally
            File.Delete(comandi)
        End Try
    End Sub

    <Fact>
    Sub AggiornamentiPortanoIlDatabaseAllaBuildDelProgramma()
        Dim tbl As DataTable = Nothing
        Dichiarazioni.DB.ExecQry("UPDATE Versione SET Build=22")
        Dichiarazioni.DB.ExecQry("DELETE FROM Sincronizzazione")
        For i = 1 To 2
            AggiornamentiVersione.Applica()
            Dichiarazioni.DB.ExecQry("SELECT Build,(SELECT COUNT(*) FROM Sincronizzazione) AS Righe FROM Versione", tbl)
            Assert.Equal("24|1", String.Join("|", tbl.Rows(0).ItemArray))
        Next
        Dichiarazioni.DB.ExecQry("UPDATE Versione SET Build=25")
        Assert.Throws(Of Exception)(Sub() AggiornamentiVersione.Applica())
    End Sub
End Class
