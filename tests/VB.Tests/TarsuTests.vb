Imports System.IO
Imports System.Threading
Imports LeggiRuolo
Imports LicenseManager
Imports Microsoft.Win32
Imports Xunit

''' <summary>
''' Leggi Tarsu's data in Leggi Ruolo, after the licence check (Programma.Prepara), on copies of both
''' databases made by the build: a flow imported, listed and deleted, the synchronisation, the
''' holder's buildings in Esplora.
''' </summary>
<Collection("Licenza")>
Public Class TarsuTests
    Implements IDisposable

    Const CHIAVE As String = "Software\Misanor\VB.Tests"
    Const FLUSSO As String = "F;01/01/2024;1;1;ROMA;RM;00100
U;A2;Abitazioni di tipo civile;95;88,5;;12;345;;3;60;10;8,5;0;Centro;VIA ROMA 12;1;3;A
P;RSSMRA80A01H501U;ROSSI;MARIO;1;01/01/1980;H501;ROMA
P;BNCLCU82B41H501X;BIANCHI;LUCIA;2;01/02/1982;H501;ROMA
U;C6;Autorimesse;18;18;;12;346;;7;0;0;18;0;Centro;VIA ROMA 12;S1;;
P;RSSMRA80A01H501U;ROSSI;MARIO;1;01/01/1980;H501;ROMA
U;C1;Negozi e botteghe;40;40;;12;400;;1;0;0;40;0;Centro;VIA MILANO 3;T;;
N;01234567890;ALFA SRL;F205;MILANO"
    ' Beside Leggi Ruolo's database, where the product connection finds Leggi Tarsu's.
    ReadOnly cartellaDati As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString(), "Dati")
    ReadOnly aperte As New List(Of Form)

    Sub New()
        License.Init(ProductInfo.ProductType.LeggiRuolo)
        License.CurrentProductInfo.PathConfig = CHIAVE
        Directory.CreateDirectory(cartellaDati)
        For Each nome In {"LeggiRuolo.mdb", "LeggiTarsu.mdb"}
            File.Copy(Path.Combine(Path.GetDirectoryName(Avvio.Exe), nome), Path.Combine(cartellaDati, nome))
        Next
        Registry.CurrentUser.CreateSubKey(CHIAVE).SetValue("NomeDatabase", Path.Combine(cartellaDati, "LeggiRuolo.mdb"))
        Assert.True(Programma.Prepara())
        RisorseGlobali.frmLogIn = New frmLogIn
        Importa(FLUSSO)
    End Sub

    Sub Dispose() Implements IDisposable.Dispose
        For Each f In Application.OpenForms.Cast(Of Form).ToList
            f.Close()
        Next
        Registry.CurrentUser.DeleteSubKeyTree(CHIAVE, False)
        Directory.Delete(Path.GetDirectoryName(cartellaDati), True)
        ProductSettings.Init()
    End Sub

    Private Sub Importa(testo As String)
        Dim file = Path.Combine(cartellaDati, "flusso.txt")
        IO.File.WriteAllText(file, testo)
        Using frm As New frmImportTarsu
            frm.ImportaFile(file)
        End Using
    End Sub

    ''' <summary>
    ''' Runs azione answering with risposta each message box or dialog it opens (Leggi Ruolo's own
    ''' windows are left to close themselves); all go in aperte.
    ''' </summary>
    Private Sub Rispondendo(risposta As DialogResult, azione As Action)
        aperte.Clear()
        Using t As New System.Windows.Forms.Timer With {.Interval = 50}
            AddHandler t.Tick, Sub()
                                   For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal AndAlso Not aperte.Contains(x)).ToList
                                       aperte.Add(f)
                                       If Not TypeOf f Is LeggiRuoloForm Then f.DialogResult = risposta
                                   Next
                               End Sub
            t.Start()
            azione()
        End Using
    End Sub

    Private Shared Sub Attendi(condizione As Func(Of Boolean))
        Dim limite = Date.Now.AddSeconds(20)
        Do Until condizione() OrElse Date.Now > limite
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
    End Sub

    Private Shared Function Valori(riga As DataGridViewRow, ParamArray colonne() As String) As String
        Return String.Join("|", colonne.Select(Function(c) riga.Cells(c).Value))
    End Function

    <Fact>
    Sub FlussoImportatoElencatoEdEliminato()
        ' A record out of place, unknown, short of fields or with a bad number (or no F first) leaves nothing of its file.
        For Each errato In {"P;RSSMRA80A01H501U;ROSSI;MARIO;1;01/01/1980;H501;ROMA", "X;1", "U;A2;Abitazioni", "U;A2;;novantacinque" & New String(";"c, 16)}
            Assert.ThrowsAny(Of Exception)(Sub() Importa(FLUSSO.Split(vbLf)(0) & vbLf & errato))
        Next
        Assert.ThrowsAny(Of Exception)(Sub() Importa(FLUSSO.Split(vbLf)(1)))
        Using frm As New frmRiepilogoFlussi
            frm.Show()
            Dim grd = DirectCast(frm.Controls.Find("grdRiepilogoFlussoTarsu", True)(0), DataGridView)
            Assert.Equal("1|01/01/2024|1|1|ROMA|RM|00100", Valori(grd.Rows.Cast(Of DataGridViewRow).Single, "IDImport", "DataIniziale", "N_File", "N_File_Tot", "comune", "provincia", "cap"))
            grd.Rows(0).Selected = True
            Rispondendo(DialogResult.Yes, Sub() DirectCast(frm.Controls.Find("btnEliminaFlussoTarsu", True)(0), Button).PerformClick())
            Assert.Equal("0", frm.Controls.Find("lblNumeroFlussiImportatiTarsu", True)(0).Text)
        End Using
        ' Its buildings and subjects went with it.
        Assert.Equal(0, New Tarsu().FabbricatiConteggio())
        Assert.Equal(0, New Tarsu().SoggettiOttieniCodiceFiscalePIVA().Rows.Count)
    End Sub

    <Fact>
    Sub SincronizzazioneSegnaITitolariInTarsuEResta()
        Dichiarazioni.DB.ExecQry("INSERT INTO Intestatario (IDIntestatario,fIDImport,CFIntestatarioRuolo) VALUES (1,1,' rssmra80a01h501u')")
        Dichiarazioni.DB.ExecQry("INSERT INTO Intestatario (IDIntestatario,fIDImport,CFIntestatarioRuolo) VALUES (2,1,'VRDLGU70A01H501Z')")
        Dichiarazioni.DB.ExecQry("INSERT INTO PosteDati (IDRigaPoste,fIDimport,CODFISC) VALUES (1,1,'01234567890')")
        Dim principale As New frmMain
        principale.Show()
        Dim sincronizza = DirectCast(principale.Controls.Find("tlsMenu", True)(0), ToolStrip).Items("btnSync")
        Rispondendo(DialogResult.Yes, Sub() sincronizza.PerformClick())
        Assert.IsType(Of frmSincronizzaTarsuRuolo)(aperte(1))
        Dim tbl As DataTable = Nothing
        Dichiarazioni.DB.ExecQry("SELECT INCROCIOCODFISC & '/' & INCROCIO_CAT_DATI_METRICI FROM Intestatario ORDER BY IDIntestatario", tbl)
        Assert.Equal({"S/A2C6", "/"}, tbl.Rows.Cast(Of DataRow).Select(Function(r) r(0)))
        Dichiarazioni.DB.ExecQry("SELECT INCROCIOCODFISC & '/' & INCROCIO_CAT_DATI_METRICI FROM PosteDati", tbl)
        Assert.Equal("S/C1", tbl.Rows(0)(0))
        ' In step: no question; after a new Tarsu flow, out of step again.
        Rispondendo(DialogResult.OK, Sub() sincronizza.PerformClick())
        Assert.Equal("Completato", aperte.Single.Text)
        Importa(FLUSSO.Replace("01/01/2024", "01/01/2025"))
        Rispondendo(DialogResult.No, Sub() sincronizza.PerformClick())
        Assert.Equal("Attenzione", aperte.Single.Text)
    End Sub

    <Fact>
    Sub EsploraMostraIFabbricatiTarsuDelTitolare()
        Dichiarazioni.DB.ExecQry("INSERT INTO Testata (IDTestata,fIDImport) VALUES (1,1)")
        Dichiarazioni.DB.ExecQry("INSERT INTO InizioRuolo (IDInizioRuolo,fIDImport,ProgressivoMinuta) VALUES (1,1,1)")
        Dichiarazioni.DB.ExecQry("INSERT INTO Intestatario (IDIntestatario,fIDImport,ProgressivoMinuta,NaturaGiuridica,CFIntestatarioRuolo,Cognome,Nome,INCROCIOCODFISC) VALUES (1,1,1,1,'RSSMRA80A01H501U','ROSSI','MARIO','S')")
        Using frm As New frmEsplora
            frm.Show()
            ' The search waits, as a user would, for the check of the synchronisation (in the background).
            Dim controllo = frm.Controls.Find("lblSincronizzazioneControlloInCorso", True)(0)
            Attendi(Function() Not controllo.Visible)
            Assert.True(frm.Controls.Find("lblNonSincronizzato", True)(0).Visible)
            Dim trovati = frm.Controls.Find("lblNumeroIntestatari", True)(0)
            Dim testo = trovati.Text
            DirectCast(frm.Controls.Find("btnRicercaIntestatari", True)(0), Button).PerformClick()
            Attendi(Function() trovati.Text <> testo)
            Dim titolari = DirectCast(frm.Controls.Find("grdIntestatari", True)(0), DataGridView)
            Assert.Equal("RSSMRA80A01H501U|SI", Valori(titolari.Rows(0), "CFIntestatarioRuolo", "INCROCIOCF"))
            titolari.Rows(0).Selected = True
            Dim fabbricati = DirectCast(frm.Controls.Find("grdDatiMetriciTarsu", True)(0), DataGridView)
            Assert.Equal({"A2|95|VIA ROMA 12", "C6|18|VIA ROMA 12"}, fabbricati.Rows.Cast(Of DataGridViewRow).Select(Function(r) Valori(r, "Categoria", "Superficie", "IndirizzoFabbricato")))
        End Using
    End Sub
End Class
