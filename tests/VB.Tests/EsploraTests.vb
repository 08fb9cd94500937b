Imports System.IO
Imports LeggiRuolo
Imports Xunit
Imports VB.Tests.TarsuTests

''' <summary>
''' Esplora dati and the comparison report, after the licence check (Programma.Prepara), on the L290
''' file of the tests (Data\Ruolo.txt) imported as frmImport does and on the Leggi Tarsu flow of the
''' Tarsu tests: holders found with their details, the subject summary page and its print, the
''' commands to GE.DA.T, the report's CSV and PDF.
''' </summary>
<Collection("Licenza")>
Public Class EsploraTests
    Inherits AmbienteLeggiRuolo

    Sub New()
        MyBase.New("LeggiRuolo.mdb", "LeggiTarsu.mdb")
        Call New RuoloImport().EseguiImport(Path.Combine(cartella, "Data", "Ruolo.txt"))
        ImportaTarsu(FLUSSO)
    End Sub

    ''' <summary>
    ''' Opens Esplora and, once the synchronisation check is over, searches (CERCA) with one filter.
    ''' </summary>
    Private Shared Function Cerca(filtro As String, valore As String, Optional frm As frmEsplora = Nothing) As frmEsplora
        If frm Is Nothing Then
            frm = New frmEsplora
            frm.Show()
            Attendi(Function() Not Trova(frm, "lblSincronizzazioneControlloInCorso").Visible)
        End If
        Clic(frm, "btnSvuotaFiltri")
        Trova(frm, filtro).Text = valore
        Dim trovati = Trova(frm, "lblNumeroIntestatari")
        trovati.Text = ""
        Rispondendo(DialogResult.OK, Sub()
                                         Clic(frm, "btnRicercaIntestatari")
                                         Attendi(Function() trovati.Text <> "")
                                     End Sub)
        Return frm
    End Function

    <Fact>
    Sub EsploraTrovaIlTitolarePerCodiceEPerNomeConIDettagliEIlRiepilogo()
        Dim frm As frmEsplora = Nothing
        For Each filtro In {"txtFiltroIntestatarioCodiceFiscale|RSSMRA80A01H501U", "txtFiltroIntestatarioDenominazione|ROSSI MARIO"}
            frm = Cerca(filtro.Split("|"c)(0), filtro.Split("|"c)(1), frm)
            Dim titolari = Trova(Of DataGridView)(frm, "grdIntestatari")
            Assert.Equal("RSSMRA80A01H501U|ROSSI MARIO|01/01/1980|ROMA|VIA ROMA|12\B|ROMA (RM)", Valori(titolari.Rows.Cast(Of DataGridViewRow).Single, "CFIntestatarioRuolo", "Denominazione", "DataNascita", "ComuneNascita", "Indirizzo", "Civico", "RecapitoComune"))
            titolari.Rows(0).Selected = True
            Assert.Equal("2023|3944|150|123,45|TARI 2023 ACCONTO", Valori(Trova(Of DataGridView)(frm, "grdDatiContabili").Rows.Cast(Of DataGridViewRow).Single, "AnnoRiferimento", "CodiceTributo", "Imponibile", "Imposta", "InformazioniCartella"))
            Assert.Equal("BNCLCU82B41H501X|BIANCHI|LUCIA", Valori(Trova(Of DataGridView)(frm, "grdCointestatari").Rows.Cast(Of DataGridViewRow).Single, "CodiceFiscaleDebitore", "Cognome", "Nome"))
        Next

        ' The summary page is written and shown; with no engine in Mono's WebBrowser, STAMPA hands the
        ' page to the desktop's opener (here one that keeps a copy).
        Dim stampata = Path.Combine(cartellaDati, "stampata.html")
        Dim opener = Path.Combine(cartellaDati, "xdg-open")
        File.WriteAllText(opener, "#!/bin/sh" & vbLf & "cp ""$1"" '" & stampata & "'" & vbLf)
        Process.Start("chmod", "+x " & opener).WaitForExit()
        Dim percorso = Environment.GetEnvironmentVariable("PATH")
        Environment.SetEnvironmentVariable("PATH", cartellaDati & ":" & percorso)
        Dim pagina As String = Nothing
        Using t As New System.Windows.Forms.Timer With {.Interval = 50}
            AddHandler t.Tick, Sub()
                                   For Each f In Application.OpenForms.OfType(Of frmStampaGriglie).ToList
                                       pagina = f.NomeFile
                                       Clic(f, "btnStampa")
                                       f.Close()
                                   Next
                               End Sub
            t.Start()
            Clic(frm, "btnRiepilogoSoggetto")
        End Using
        Attendi(Function() File.Exists(stampata))
        Environment.SetEnvironmentVariable("PATH", percorso)
        Assert.Equal(Path.Combine(cartella, "Temp", "riepsogg.html"), pagina)
        Dim testo = File.ReadAllText(pagina)
        For Each valore In {"ROSSI MARIO", "TARI 2023 ACCONTO", "BIANCHI LUCIA", "Abitazioni di tipo civile", "Autorimesse"}
            Assert.Contains(valore, testo)
        Next
        Assert.Equal(testo, File.ReadAllText(stampata))
        frm.Close()
    End Sub

    <Fact>
    Sub EsploraElencaITitolariPerNome()
        ' Leggi Tarsu is connected: its two columns come before the name, and the holders are still sorted by name.
        Dim frm = Cerca("txtFiltroIntestatarioDenominazione", "")
        Assert.Equal({"ALFA SRL", "ROSSI MARIO"}, Trova(Of DataGridView)(frm, "grdIntestatari").Rows.Cast(Of DataGridViewRow).Select(Function(r) Valori(r, "Denominazione")))
        frm.Close()
    End Sub

    <Fact>
    Sub ComandiAGedatDalMenuDelTitolare()
        Dim frm = Cerca("txtFiltroIntestatarioCodiceFiscale", "RSSMRA80A01H501U")
        Dim titolari = Trova(Of DataGridView)(frm, "grdIntestatari")
        titolari.Rows(0).Selected = True
        Dim menu = titolari.ContextMenuStrip
        ' The right click on a row puts it in the menu's Tag (Opening); then the item is chosen.
        Dim scegli = Sub(voce As String)
                         menu.Tag = titolari.Rows(0)
                         Rispondendo(DialogResult.OK, Sub() menu.GetType().GetMethod("OnItemClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(menu, {New ToolStripItemClickedEventArgs(menu.Items(voce))}))
                     End Sub
        ' Without GE.DA.T: a warning, nothing else.
        scegli("btnGEDATRicercaIncrociata")
        Assert.Equal("Attenzione", aperte.Single.Text)
        ' With it: each command goes first in Comandi.dat beside its exe, which is started.
        Dim gedat = Path.Combine(cartellaDati, "Gedat", "Gedat.exe")
        Directory.CreateDirectory(Path.GetDirectoryName(gedat))
        File.Copy(Avvio.Exe, gedat)
        ScriviChiave("LinkGedat", gedat)
        scegli("btnGEDATRicercaIncrociata")
        Assert.Empty(aperte)
        Trova(Of DataGridView)(frm, "grdDatiMetriciTarsu").Rows(1).Selected = True
        scegli("btnGEDATCruscottoAccertamenti")
        Assert.Empty(aperte)
        Assert.Equal({"Accertamento,7,RSSMRA80A01H501U,ROSSI MARIO,,,,12,346,,7,VIA ROMA 12,,C6,", "RicercaIncrociata_CF,RSSMRA80A01H501U"}, File.ReadAllLines(Path.Combine(Path.GetDirectoryName(gedat), "Comandi.dat")))
        frm.Close()
    End Sub

    <Fact>
    Sub DopoUnaRicercaAnnullataEUnCambioDiRuoloLaRigaSceltaMostraISuoiDettagli()
        Call New RuoloImport().EseguiImportPostel(Path.Combine(cartella, "Data", "Postel.xls"), "*", "#")
        Dim frm = Cerca("txtFiltroIntestatarioDenominazione", "")
        Dim titolari = Trova(Of DataGridView)(frm, "grdIntestatari")
        titolari.Rows(0).Selected = True
        ' A second search, cancelled, while the user picks the POSTEL flow in the role filter.
        Clic(frm, "btnRicercaIntestatari")
        Trova(Of ComboBox)(frm, "cmbFiltroRuolo").SelectedIndex = 1
        Clic(frm, "btnAnnullaRicercaFabbricati")
        Attendi(Function() Trova(frm, "btnRicercaIntestatari").Enabled)
        ' The two L290 holders stay; choosing the other one, ROSSI MARIO, shows his co-holder.
        titolari.Rows(1).Selected = True
        Assert.Equal(1, Trova(Of DataGridView)(frm, "grdCointestatari").Rows.Count)
        frm.Close()
    End Sub

    <Fact>
    Sub EsploraConLeggiTarsuIlleggibileSegnaNonSincronizzato()
        File.WriteAllText(Path.Combine(cartellaDati, "LeggiTarsu.mdb"), "non un database")
        Using frm As New frmEsplora
            frm.Show()
            Attendi(Function() Not Trova(frm, "lblSincronizzazioneControlloInCorso").Visible)
            Assert.True(Trova(frm, "lblNonSincronizzato").Visible)
        End Using
    End Sub

    <Fact>
    Sub ReportSuUnFileCheNonSiPuoCreareMostraLErrore()
        Using frm As New frmReportConfronto
            frm.Show()
            Trova(Of ComboBox)(frm, "cmbFiltroDati").SelectedIndex = frmReportConfronto.TipoExport.Tutto
            ' The chosen name is a folder's.
            Trova(frm, "txtNomeFileCSV").Text = cartellaDati
            Dim esporta = Trova(Of Button)(frm, "btnFileCSV")
            Rispondendo(DialogResult.OK, Sub()
                                             esporta.PerformClick()
                                             Attendi(Function() esporta.Visible)
                                         End Sub)
        End Using
        Assert.Equal("Errore", aperte.Single.Text)
    End Sub

    <Fact>
    Sub ReportTuttoInCsvEPdf()
        Using frm As New frmReportConfronto
            frm.Show()
            Trova(Of ComboBox)(frm, "cmbFiltroDati").SelectedIndex = frmReportConfronto.TipoExport.Tutto
            For Each formato In {"CSV", "PDF"}
                Trova(frm, "txtNomeFile" & formato).Text = Path.Combine(cartellaDati, "report." & formato)
                Dim esporta = Trova(Of Button)(frm, "btnFile" & formato)
                Rispondendo(DialogResult.OK, Sub()
                                                 esporta.PerformClick()
                                                 Attendi(Function() esporta.Visible)
                                             End Sub)
            Next
        End Using
        ' CSV: for each holder, by name, its data (A), accounting rows (B), co-holders (C), Tarsu buildings (D).
        Dim righe = File.ReadAllLines(Path.Combine(cartellaDati, "report.CSV"))
        Dim csv = righe.Where(Function(l) l.Contains(";I;"))
        Assert.Equal({"1;A;I;1;01234567890;ALFA SRL", "1;B;I;1;2024;TARI 2024 SANZIONE", "1;D;I;1;C1;Negozi e botteghe",
                      "2;A;I;2;RSSMRA80A01H501U;ROSSI MARIO", "2;B;I;2;2023;TARI 2023 ACCONTO", "2;C;I;2;BNCLCU82B41H501X;BIANCHI LUCIA",
                      "2;D;I;2;A2;Abitazioni di tipo civile", "2;D;I;2;C6;Autorimesse"},
                     csv.Select(Function(l) String.Join(";", l.Replace("""", "").Split(";"c).Take(6))))
        Assert.Contains(";""150"";""123,45"";", csv(4))
        ' Each building's locality and address stand under their own titles.
        Dim titoli = righe.First(Function(l) l.Contains(";D;D;")).Split(";"c).ToList
        Dim fabbricato = csv(6).Replace("""", "").Split(";"c)
        Assert.Equal("Centro|VIA ROMA 12", fabbricato(titoli.IndexOf("Località")) & "|" & fabbricato(titoli.IndexOf("Indirizzo")))
        ' PDF: the same holders, accounting rows and buildings.
        Dim p = Process.Start(New ProcessStartInfo("pdftotext", """" & Path.Combine(cartellaDati, "report.PDF") & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim pdf = p.StandardOutput.ReadToEnd()
        For Each valore In {"RSSMRA80A01H501U", "ROSSI MARIO", "TARI 2023 ACCONTO", "123,45", "Autorimesse", "01234567890", "ALFA SRL", "Negozi e botteghe"}
            Assert.Contains(valore, pdf)
        Next
    End Sub
End Class
