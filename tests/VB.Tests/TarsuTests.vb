Imports LeggiRuolo
Imports Xunit

''' <summary>
''' Leggi Tarsu's data in Leggi Ruolo, after the licence check (Programma.Prepara), on copies of both
''' databases made by the build: a flow imported, listed and deleted, the synchronisation, the
''' holder's buildings in Esplora.
''' </summary>
<Collection("Licenza")>
Public Class TarsuTests
    Inherits AmbienteLeggiRuolo

    ''' <summary>
    ''' A Tarsu flow: semicolon fields, lines split on LF, an F header first, then U buildings each
    ''' followed by their P (person) or N (company) subjects; the header's date, file numbers and
    ''' place appear again in the summary grid.
    ''' </summary>
    Friend Const FLUSSO As String = "F;01/01/2024;1;1;ROMA;RM;00100
U;A2;Abitazioni di tipo civile;95;88,5;;12;345;;3;60;10;8,5;0;Centro;VIA ROMA 12;1;3;A
P;RSSMRA80A01H501U;ROSSI;MARIO;1;01/01/1980;H501;ROMA
P;BNCLCU82B41H501X;BIANCHI;LUCIA;2;01/02/1982;H501;ROMA
U;C6;Autorimesse;18;18;;12;346;;7;0;0;18;0;Centro;VIA ROMA 12;S1;;
P;RSSMRA80A01H501U;ROSSI;MARIO;1;01/01/1980;H501;ROMA
U;C1;Negozi e botteghe;40;40;;12;400;;1;0;0;40;0;Centro;VIA MILANO 3;T;;
N;01234567890;ALFA SRL;F205;MILANO"

    ''' <summary>
    ''' Both databases are copied; the login form is only created, and the flow is imported again
    ''' for each test.
    ''' </summary>
    Sub New()
        MyBase.New("LeggiRuolo.mdb", "LeggiTarsu.mdb")
        RisorseGlobali.frmLogIn = New frmLogIn
        ImportaTarsu(FLUSSO)
    End Sub

    <Fact>
    Sub FlussoImportatoElencatoEdEliminato()
        ' A record out of place, unknown, short of fields or with a bad number (or no F first) leaves nothing of its file.
        For Each errato In {"P;RSSMRA80A01H501U;ROSSI;MARIO;1;01/01/1980;H501;ROMA", "X;1", "U;A2;Abitazioni", "U;A2;;novantacinque" & New String(";"c, 16)}
            ' Each bad line after a good header makes the import throw.
            Assert.ThrowsAny(Of Exception)(Sub() ImportaTarsu(FLUSSO.Split(vbLf)(0) & vbLf & errato))
        Next
        ' A file that starts with a U line, with no F first, throws too.
        Assert.ThrowsAny(Of Exception)(Sub() ImportaTarsu(FLUSSO.Split(vbLf)(1)))
        Using frm As New frmRiepilogoFlussi
            frm.Show()
            Dim grd = Trova(Of DataGridView)(frm, "grdRiepilogoFlussoTarsu")
            ' The single row shows the header: 01/01/2024, file 1 of 1, ROMA, RM, 00100.
            Assert.Equal("1|01/01/2024|1|1|ROMA|RM|00100", Valori(grd.Rows.Cast(Of DataGridViewRow).Single, "IDImport", "DataIniziale", "N_File", "N_File_Tot", "comune", "provincia", "cap"))
            grd.Rows(0).Selected = True
            ' The deletion question is answered Yes; the flow count then reads 0.
            Rispondendo(DialogResult.Yes, Sub() Clic(frm, "btnEliminaFlussoTarsu"))
            Assert.Equal("0", Trova(frm, "lblNumeroFlussiImportatiTarsu").Text)
        End Using
        ' Its buildings and subjects went with it.
        Assert.Equal(0, New Tarsu().FabbricatiConteggio())
        Assert.Equal(0, New Tarsu().SoggettiOttieniCodiceFiscalePIVA().Rows.Count)
    End Sub

    <Fact>
    Sub SincronizzazioneSegnaITitolariInTarsuEResta()
        ' A lower-case code with a leading space: after synchronisation it matches ROSSI, so the
        ' match ignores case and outer spaces.
        Dichiarazioni.DB.ExecQry("INSERT INTO Intestatario (IDIntestatario,fIDImport,CFIntestatarioRuolo) VALUES (1,1,' rssmra80a01h501u')")
        ' This code is not in the flow, so its columns stay empty.
        Dichiarazioni.DB.ExecQry("INSERT INTO Intestatario (IDIntestatario,fIDImport,CFIntestatarioRuolo) VALUES (2,1,'VRDLGU70A01H501Z')")
        ' The company's VAT number matches the N subject, whose building is C1.
        Dichiarazioni.DB.ExecQry("INSERT INTO PosteDati (IDRigaPoste,fIDimport,CODFISC) VALUES (1,1,'01234567890')")
        Dim principale As New frmMain
        principale.Show()
        Dim sincronizza = Trova(Of ToolStrip)(principale, "tlsMenu").Items("btnSync")
        ' Yes to the question opens frmSincronizzaTarsuRuolo as the second window.
        Rispondendo(DialogResult.Yes, Sub() sincronizza.PerformClick())
        Assert.IsType(Of frmSincronizzaTarsuRuolo)(aperte(1))
        ' ROSSI is marked S with the categories of both his buildings, A2 and C6; the unknown
        ' holder gets nothing.
        Assert.Equal("S/A2C6 / /", Tabella("SELECT INCROCIOCODFISC & '/' & INCROCIO_CAT_DATI_METRICI FROM Intestatario ORDER BY IDIntestatario"))
        Assert.Equal("S/C1", Tabella("SELECT INCROCIOCODFISC & '/' & INCROCIO_CAT_DATI_METRICI FROM PosteDati"))
        ' In step: no question; after a new Tarsu flow, out of step again.
        Rispondendo(DialogResult.OK, Sub() sincronizza.PerformClick())
        Assert.Equal("Completato", aperte.Single.Text)
        ' A flow with a new date puts the data out of step again, and the question "Attenzione"
        ' comes back.
        ImportaTarsu(FLUSSO.Replace("01/01/2024", "01/01/2025"))
        Rispondendo(DialogResult.No, Sub() sincronizza.PerformClick())
        Assert.Equal("Attenzione", aperte.Single.Text)
    End Sub

    <Fact>
    Sub EsploraMostraIFabbricatiTarsuDelTitolare()
        ' Only the rows the search needs: a holder already marked S, on role 1 of import 1.
        Dichiarazioni.DB.ExecQry("INSERT INTO Testata (IDTestata,fIDImport) VALUES (1,1)")
        Dichiarazioni.DB.ExecQry("INSERT INTO InizioRuolo (IDInizioRuolo,fIDImport,ProgressivoMinuta) VALUES (1,1,1)")
        Dichiarazioni.DB.ExecQry("INSERT INTO Intestatario (IDIntestatario,fIDImport,ProgressivoMinuta,NaturaGiuridica,CFIntestatarioRuolo,Cognome,Nome,INCROCIOCODFISC) VALUES (1,1,1,1,'RSSMRA80A01H501U','ROSSI','MARIO','S')")
        Using frm As New frmEsplora
            frm.Show()
            ' The search waits, as a user would, for the check of the synchronisation (in the background).
            Dim controllo = Trova(frm, "lblSincronizzazioneControlloInCorso")
            ' The check label hides when the background check ends; no synchronisation has run in
            ' this test, so the out-of-step label shows.
            Attendi(Function() Not controllo.Visible)
            Assert.True(Trova(frm, "lblNonSincronizzato").Visible)
            Dim trovati = Trova(frm, "lblNumeroIntestatari")
            Dim testo = trovati.Text
            Clic(frm, "btnRicercaIntestatari")
            ' The search is over when the count label changes.
            Attendi(Function() trovati.Text <> testo)
            Dim titolari = Trova(Of DataGridView)(frm, "grdIntestatari")
            ' The holder's S is shown as SI.
            Assert.Equal("RSSMRA80A01H501U|SI", Valori(titolari.Rows(0), "CFIntestatarioRuolo", "INCROCIOCF"))
            titolari.Rows(0).Selected = True
            Dim fabbricati = Trova(Of DataGridView)(frm, "grdDatiMetriciTarsu")
            ' Only ROSSI's two buildings from the flow, A2 of 95 and C6 of 18, both in VIA ROMA
            ' 12; ALFA SRL's C1 is not listed.
            Assert.Equal({"A2|95|VIA ROMA 12", "C6|18|VIA ROMA 12"}, fabbricati.Rows.Cast(Of DataGridViewRow).Select(Function(r) Valori(r, "Categoria", "Superficie", "IndirizzoFabbricato")))
        End Using
    End Sub
End Class
