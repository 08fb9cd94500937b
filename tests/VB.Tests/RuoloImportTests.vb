Imports System.IO
Imports LeggiRuolo
Imports Xunit

''' <summary>
''' Import flussi Ruolo (frmImport) and Riepilogo flussi (frmRiepilogoFlussi), after the licence check
''' (Programma.Prepara), on a copy of the database made by the build, with the L290 file Data\Ruolo.txt and the
''' POSTEL sheet Data\Postel.xls made for the tests.
''' </summary>
<Collection("Licenza")>
Public Class RuoloImportTests
    Inherits AmbienteLeggiRuolo

    Sub New()
        MyBase.New("LeggiRuolo.mdb", Path.Combine("Data", "Ruolo.txt"), Path.Combine("Data", "Postel.xls"))
        ' Counters of a past synchronisation with Tarsu, which a new or deleted flow must clear.
        Dichiarazioni.DB.ExecQry("UPDATE Sincronizzazione SET NumeroRecordSoggettiTarsu=3,NumeroRecordFabbricatiTarsu=4")
    End Sub

    Private Shared Function Conteggi(ParamArray tabelle() As String) As String
        Return Tabella("SELECT " & String.Join(",", tabelle.Select(Function(t) "(SELECT COUNT(*) FROM " & t & ")")) & " FROM Sincronizzazione")
    End Function

    Private Sub Scegli(frm As Form, ParamArray nomi() As String)
        digitare.Enqueue(cartellaDati)
        digitare.Enqueue(String.Join(" ", nomi.Select(Function(n) """" & n & """")))
        Clic(frm, "btnAggiungi")
    End Sub

    Private Shared Function Elenco(frm As Form) As String()
        Return Trova(Of ListView)(frm, "lstFileImport").Items.Cast(Of ListViewItem).Select(Function(l) l.Text & " " & l.SubItems(2).Text).ToArray
    End Function

    <Fact>
    Sub ImportFlussiRuoloDaFrmImport()
        ' A copy of the L290 file with a letter in a holder's Km (it passes the check, its import fails at line 3
        ' and leaves nothing), and a one-line file that is no L290 flow.
        Dim righe = File.ReadAllLines(Path.Combine(cartellaDati, "Ruolo.txt"))
        righe(2) = righe(2).Remove(93, 6).Insert(93, "00001X")
        File.WriteAllLines(Path.Combine(cartellaDati, "Errato.txt"), righe)
        File.WriteAllText(Path.Combine(cartellaDati, "Vuoto.txt"), righe(0))
        Dim frm As New frmImport
        Dim importati As String() = Nothing
        Dim titoli = Usa(frm, Function() Trova(frm, "btnAggiungi").Enabled,
                         Sub()
                             Trova(frm, "txtCarPrefisso").Text = "*"
                             Trova(frm, "txtCarPostFisso").Text = "#"
                         End Sub,
                         Sub() Scegli(frm, "Ruolo.txt", "Postel.xls", "Errato.txt", "Vuoto.txt"),
                         Sub() Clic(frm, "btnAvviaImport"),
                         Sub() importati = Elenco(frm),
                         Sub() Scegli(frm, "Ruolo.txt"),
                         Sub() Clic(frm, "btnAvviaImport"))

        Assert.Equal({"Attenzione", "Import avvenuto", "Attenzione"}, titoli)
        Assert.Equal({"Ruolo.txt Import completato con successo", "Postel.xls Import completato con successo",
                      "Errato.txt Import non riuscito: Riga 3: Valore numerico non valido: 00001.X",
                      "Vuoto.txt Impossibile importare il file: tracciato non riconosciuto"}, importati)
        Assert.Equal({"Ruolo.txt File già importato (import 1), impossibile importare"}, Elenco(frm))
        ' L290: each record in its table under import 1; N2 takes the person's or the company's fields, N3 all;
        ' an N4 DataOrdinanza that is no date ("ISO") is left out, the fields after it kept; one that is (ddmmyy) stored.
        Dim fData = Function(c As String) "Format(" & c & ",'dd/mm/yyyy')"
        Assert.Equal("1|1|12345|15/03/2024|" & Date.Today.ToString("dd/MM/yyyy"), Tabella("SELECT IDTestata,fIDImport,CodiceEnteImpositore," & fData("DataInvioFornitura") & "," & fData("DataImport") & " FROM Testata"))
        Assert.Equal("1|1|1234|1|1|2024|4|0|1|0|N|1|0", Tabella("SELECT * FROM InizioRuolo"))
        Assert.Equal("1|1|1|00000000000001|RSSMRA80A01H501U|100|VIA ROMA|12|B|0|100|H501|ROMA|1|ROSSI|MARIO|M|01/01/1980|H501||" &
                     " / 2|1|1|00000000000002|01234567890||VIA MILANO|3|||20100|F205|MILANO|2||||||ALFA SRL|N",
                     Tabella("SELECT IDIntestatario,fIDImport,ProgressivoMinuta,CodicePartita,CFIntestatarioRuolo,CodiceIndirizzo,Indirizzo,NumeroCivico,LetteraCivico,Km,CAP,CodiceBelfiore,Localita,NaturaGiuridica,Cognome,Nome,Sesso," & fData("DataNascita") & ",CodiceBelfioreComuneNascita,DenominazioneSocieta,IndicatorePartitaCointestata FROM Intestatario ORDER BY IDIntestatario"))
        Assert.Equal("1|1|00000000000001|BNCLCU82B41H501X|VIA ROMA|12|100|1|BIANCHI|LUCIA|F|01/02/1982|H501|BIANCHI                 LUCIA               F01021982H501",
                     Tabella("SELECT IDCointestatario,fIDImport,CodicePartita,CodiceFiscaleDebitore,Indirizzo,NumeroCivico,CAP,NaturaGiuridica,Cognome,Nome,Sesso," & fData("DataNascita") & ",CodiceBelfioreComuneNascita,DenominazioneSocieta FROM Cointestatario"))
        Assert.Equal("1|1|00000000000001|2023|3944|150|123,45|0|01/01/2024|01|TARI 2023 ACCONTO|100000000001AVVISO|1|00000000001|AVVISO|00|000000001AVV|||1" &
                     " / 2|1|00000000000002|2024|3944|100|30|0|01/01/2024|01|TARI 2024 SANZIONE|201000000000123150324AB123CD|2|01000000000|123150324AB123C|01|000000000123|15/03/2024|AB123CD|2",
                     Tabella("SELECT IDDatiContabili,fIDImport,CodicePartita,AnnoRiferimento,CodiceTributo,Imponibile,Imposta,NumeroSemestriCalcoloInteressi," & fData("DataDecorrenzaInteressi") & ",CodiceReparto,InformazioniCartella,InformazioniRuolo,DatiIscrizioneRuolo,NumeroAvviso,DescrizioneTitolo,TipoIscrizione,NumeroOrdinanza," & fData("DataOrdinanza") & ",TargaAutomobilistica,DatiMatricola FROM DatiContabili ORDER BY IDDatiContabili"))
        Assert.Equal("1|1|1234|1|6|2|1|1|12345", Tabella("SELECT * FROM FineRuolo"))
        Assert.Equal("1|1|12345|8|1|2|1|1|1", Tabella("SELECT * FROM FineFile"))
        ' POSTEL: one PosteDati row per filled line (the blank one skipped), CODFISC without the form's "*" and "#",
        ' Italian amounts; a detail and a rate row for each numbered heading even when blank, the total rate apart.
        Assert.Equal("1|Postel.xls|" & Date.Today.ToString("dd/MM/yyyy"), Tabella("SELECT IDImport,NomeFile," & fData("DataImport") & " FROM PosteImport"))
        Assert.Equal("1|1|SIG. ROSSI MARIO|ROSSI MARIO|VIA ROMA, 12|00100|ROMA|RM|RSSMRA80A01H501U|1180,5|1234,56 / 2|1|ALFA SRL|ALFA SRL|VIA MILANO, 3|20100|MILANO|MI|01234567890|300|312",
                     Tabella("SELECT IDRigaPoste,fIDimport,RigaDestinatario1,NOME1,INDIRIZZO,CAP,DEST,PROV,CODFISC,TOT_NETTO,TOTALE FROM PosteDati ORDER BY IDRigaPoste"))
        Assert.Equal("1|1|1|2024|VIA ROMA 12|A2|95|2|1180,5 / 2|2|1|2024|VIA MILANO 3|C1|40||300",
                     Tabella("SELECT IDDettaglio,fIDRigaPoste,NumeroOrdine,Anno,UBIC,CAT,MQ,TARIFFA,IMPORTO FROM PosteDettagli ORDER BY IDDettaglio"))
        Assert.Equal("1|1|1|617,28|16/04/2024|N / 1|2|2|617,28|16/09/2024|N / 1|0|0|1234,56|16/04/2024|S / 2|1|1|312|16/04/2024|N / 2|2||||N / 2|0|0|312|16/04/2024|S",
                     Tabella("SELECT fIDRigaPoste,NumeroOrdine,VCAMPO,XRATA," & fData("SCADE") & ",FlagRataTotale FROM PosteRate ORDER BY IDPosteRate"))
        Assert.Equal("0|0", Tabella("SELECT * FROM Sincronizzazione"))
        ' The searches' lists: one role per L290 role, one per POSTEL import; the holders' NaturaGiuridica.
        Assert.Equal({"L1ç1", "P1ç"}, Tipologiche.OttieniRuoli().Rows.Cast(Of DataRow).Select(Function(r) r("CodiceFlussoRuolo")))
        Dim natura = Tipologiche.OttieniNaturaGiuridica().Rows.Cast(Of DataRow).ToDictionary(Function(r) r("IDNaturaGiuridica").ToString, Function(r) r("DescrizioneNaturaGiuridica"))
        Assert.Equal({"Persone fisiche", "Persone giuridiche"}, Tabella("SELECT NaturaGiuridica FROM Intestatario ORDER BY IDIntestatario").Split({" / "}, StringSplitOptions.None).Select(Function(n) natura(n)))
    End Sub

    <Fact>
    Sub CampiConDataAZeroOImportoDiUnaCifra()
        ' An all-zero yyyymmdd date is no date; a one-digit amount in cents is read by column and by value.
        Assert.Equal("NULL", New InfoField("Data", InfoField.Tipo.DataAAAAMMGG, 0, 8).OttieniValoreDB("00000000"))
        Dim importo As New InfoField("Importo", InfoField.Tipo.NumericoIIIIIIIDD, 1)
        Assert.Equal("0.05", importo.OttieniValorePosizionaleDB("N4|5"))
        Assert.Equal("0.05", importo.FormattaValoreDB("5"))
    End Sub

    <Fact>
    Sub RiepilogoFlussiEdEliminazione()
        Dim imp As New RuoloImport
        imp.EseguiImport(Path.Combine(cartellaDati, "Ruolo.txt"))
        imp.EseguiImportPostel(Path.Combine(cartellaDati, "Postel.xls"), "", "")
        Dim frm As New frmRiepilogoFlussi
        Dim grd = Trova(Of DataGridView)(frm, "grdRiepilogoFlussiRuolo")
        Dim righe = Function() Trova(frm, "lblNumeroFlussiImportatiRuolo").Text & ": " & String.Join(" / ", grd.Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Join("|", r.Cells.Cast(Of DataGridViewCell).Select(Function(c) c.Value))))
        Dim viste As New List(Of String)
        Dim elimina = Sub(riga As Integer)
                          viste.Add(righe())
                          grd.Rows(riga).Selected = True
                          Clic(frm, "btnEliminaFlussoRuolo")
                      End Sub
        ' The L290 flow first (with all its rows; the synchronisation counters cleared), then the POSTEL one.
        Dim titoli = Usa(frm, Function() True, Sub() elimina(0),
                         Sub() viste.Add(Conteggi("Testata", "InizioRuolo", "Intestatario", "Cointestatario", "DatiContabili", "FineRuolo", "FineFile", "PosteImport", "PosteDati") & " " & Tabella("SELECT * FROM Sincronizzazione")),
                         Sub() elimina(0))

        Dim oggi = Date.Today.ToString("dd/MM/yyyy")
        Assert.Equal("Tipo,Cod.Flusso,N°Ruoli,Tipo ruolo,DataInvio,Cod.EnteImpos.,N°Rate,Tot.Imposta,Tot.Records,File,DataImport", String.Join(",", grd.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.HeaderText)))
        Assert.Equal({"2: File L290|1|1|Ordinario|15/03/2024|12345|4|12345|6||" & oggi & " / File POSTEL|1||||||||Postel.xls|" & oggi & " 00:00:00",
                      "0|0|0|0|0|0|0|1|2 0|0",
                      "1: File POSTEL|1||||||||Postel.xls|" & oggi & " 00:00:00"}, viste)
        Assert.Equal({"Attenzione", "Attenzione"}, titoli)
        Assert.Equal("0: ", righe())
        Assert.Equal("0|0|0|0", Conteggi("PosteImport", "PosteDati", "PosteDettagli", "PosteRate"))
        Assert.Empty(Tipologiche.OttieniRuoli().Rows)
    End Sub
End Class
