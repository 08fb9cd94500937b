' Compares the holders of an imported role with the Tarsu subjects by fiscal code and exports the
' result as semicolon CSV files or landscape A4 PDF files. A button handler checks the inputs with
' ControllaScelta, sets the shared produciPdf flag, locks the form and packs the filters into an
' object array for bckPreparaReport. DoWork unpacks that array by position into PreparaReport,
' which calls one of eight exporters chosen by data filter, output format and role type letter.
' Each exporter loops over its subjects on the worker thread, reports progress through
' AggiornaTestoProgress, which marshals to the UI thread, and checks the shared annullaExport flag
' before each subject. RunWorkerCompleted then restores the form, clears both file names and
' reports a cancellation or an error that escaped the exporter.
Imports System.IO
Imports iTextSharp.text.pdf
Imports iTextSharp.text

Public Class frmReportConfronto
    ''' <summary>
    ''' Line limit per CSV file. An exporter starts a new file once the current one holds more than
    ''' this many lines. The test runs only between subjects, so a subject's lines never straddle
    ''' two files, and a file can pass 62000 by up to one subject's lines. For example, 61998 lines
    ''' plus a five-line subject gives 62003, and the next subject goes to the _2 file. A total of
    ''' exactly 62000 does not trigger a split, because the test is strictly greater than.
    ''' </summary>
    Private Const maxRecordExcel As Integer = 62000

    ''' <summary>
    ''' The values follow cmbFiltroDati.SelectedIndex. The index travels as a string in the worker
    ''' array and is converted to this type when DoWork passes it to PreparaReport, so index 2
    ''' arrives as EsistentiSoloSuLeggiRuolo. Index 0 is refused by ControllaScelta. Tutto,
    ''' EsistentiSoloSuLeggiRuolo and EsistentiLeggiRuoloLeggiTarsu lead to the exporters that walk
    ''' the role holders. Every other value, EsistentiSoloSuLeggiTarsu included, leads to the
    ''' exporters that walk the Tarsu subjects.
    ''' </summary>
    Public Enum TipoExport
        Tutto = 1
        EsistentiSoloSuLeggiRuolo = 2
        EsistentiSoloSuLeggiTarsu = 3
        EsistentiLeggiRuoloLeggiTarsu = 4
    End Enum

    ''' <summary>
    ''' Chosen output format. btnFileCSV_Click or btnFilePDF_Click sets it before ControllaScelta
    ''' runs, and ControllaScelta reads it to decide which file name is required. PreparaReport
    ''' later reads it on the worker thread to choose between the CSV and PDF exporters. It keeps
    ''' its last value between exports.
    ''' </summary>
    Private produciPdf As Boolean = False
    ''' <summary>
    ''' Cancel request shared between the UI thread and the worker. The cancel button sets it, and
    ''' DoWork clears it at the start of each run. Each of the eight exporters checks it at the top
    ''' of every subject and, when it is set, closes its output and returns. AggiornaTestoProgress
    ''' leaves the percentage label alone while it is set. RunWorkerCompleted shows the cancel
    ''' message when it finds it set and then clears it.
    ''' </summary>
    Private annullaExport As Boolean = False

    ''' <summary>
    ''' Read on the UI thread while the worker array is built, so the role letter reaches
    ''' PreparaReport as plain text in element 4.
    ''' </summary>
    Public Function OttieniTipoRuolo() As String

        ' Returns the first character of the selected value. PreparaReport acts only on "L" and
        ' "P". An empty value makes Substring throw; ControllaScelta refuses it first.
        Return Fn.ComboOttieniValore(cmbFiltroRuolo).ToString.Substring(0, 1)

    End Function


    ''' <summary>
    ''' Stores the Save As choice in txtNomeFileCSV; after Cancel the box keeps its previous text.
    ''' The path goes unchanged to the CSV exporters, and their split-file naming works on its last
    ''' four characters.
    ''' </summary>
    Private Sub btnSalvaNome_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSalvaNomeCSV.Click
        If dlgSalvaFileCSV.ShowDialog = DialogResult.OK Then
            txtNomeFileCSV.Text = dlgSalvaFileCSV.FileName
        End If
    End Sub

    ''' <summary>
    ''' Closing goes through frmEsportCSV_FormClosing, which refuses while an export is running.
    ''' </summary>
    Private Sub btnChiudi_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnChiudi.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' Only raises the flag, so the running exporter notices it at the start of its next subject
    ''' and the subject in progress finishes first. The call with 0 and 0 sets the bar's Maximum and
    ''' Value to zero. Because the flag is already True, the percentage label keeps its old text and
    ''' no 0 / 0 division is made.
    ''' </summary>
    Private Sub btnAnnullaExport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAnnullaExport.Click
        Me.annullaExport = True
        AggiornaTestoProgress(0, 0, "Annullamento in corso...")
    End Sub

    ''' <summary>
    ''' While the worker runs, the user must first cancel and wait for RunWorkerCompleted before the
    ''' form can close; the exporters keep updating its controls through Invoke until then.
    ''' </summary>
    Private Sub frmEsportCSV_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        If bckPreparaReport.IsBusy Then
            e.Cancel = True
            MessageBox.Show("Impossibile chiudere, terminare l'attività di export", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub


    ''' <summary>
    ''' Starts a CSV export. produciPdf must be set before ControllaScelta, which checks the file
    ''' name for the chosen format. Hiding both start buttons keeps the user from calling
    ''' RunWorkerAsync a second time, which throws while the worker is busy. RunWorkerCompleted
    ''' shows the buttons again.
    ''' </summary>
    Private Sub btnFileCSV_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFileCSV.Click
        produciPdf = False
        If ControllaScelta() Then

            btnAnnullaExport.Visible = True
            btnFileCSV.Visible = False
            btnFilePDF.Visible = False
            pnlPercorsoFileCsv.Visible = False
            pnlPercorsoFilePDF.Visible = False
            pbxCSV.Visible = False
            pbxPDF.Visible = False
            ' With pnlStep1 disabled the filters cannot change during the run, although the worker
            ' only reads the copies already put in the array.
            pnlStep1.Enabled = False

            Dim idImport, progMinuta As String
            ' The combo value is one letter followed by two parts separated by "ç". The part
            ' before the first "ç" is the import id and the part after it the progMinuta;
            ' text after a second "ç" is ignored. A value with no "ç" makes the index (1) below
            ' throw on the UI thread, before the worker starts.
            idImport = Fn.ComboOttieniValore(cmbFiltroRuolo).ToString.Substring(1).Split("ç"c)(0).ToString
            progMinuta = Fn.ComboOttieniValore(cmbFiltroRuolo).ToString.Substring(1).Split("ç"c)(1).ToString

            ' The array is read by position in DoWork and then by PreparaReport. Element 0 becomes
            ' filtroTipoDati, 1 filtroRuolo, 2 filtroCatDMTarsu, 3 nomeFileCSV, 4 tipoRuolo, 5
            ' nomeFilePDF and 6 progMinuta. So idImport arrives as filtroRuolo and the text box
            ' as filtroCatDMTarsu.
            ' Reordering this list or the parameter list shifts every filter. Both file names are
            ' sent; only the one for the chosen format is used.
            bckPreparaReport.RunWorkerAsync(New Object() {cmbFiltroDati.SelectedIndex.ToString, idImport, txtFiltroCategoriaDatiMetriciTARSU.Text, txtNomeFileCSV.Text, OttieniTipoRuolo(), txtNomeFilePDF.Text, progMinuta})

        End If
    End Sub

    ''' <summary>
    ''' Runs on the worker thread. Each array element is an Object and is converted to the matching
    ''' parameter type of PreparaReport; element 0, the index text such as "4", becomes
    ''' TipoExport.EsistentiLeggiRuoloLeggiTarsu. An exception that escapes PreparaReport is handed
    ''' to RunWorkerCompleted as e.Error.
    ''' </summary>
    Private Sub bckPreparaReport_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bckPreparaReport.DoWork
        ' Cleared at the start of every run. A click on the cancel button between here and the
        ' exporter's first check still stops the run before its first subject.
        Me.annullaExport = False
        PreparaReport(e.Argument(0), e.Argument(1), e.Argument(2), e.Argument(3), e.Argument(4), e.Argument(5), e.Argument(6))
    End Sub

    ''' <summary>
    ''' Runs on the UI thread after the export returns, whether it finished, was cancelled or failed.
    ''' Both paths are cleared, so every export needs a new Save As choice.
    ''' </summary>
    Private Sub bckPreparaReport_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bckPreparaReport.RunWorkerCompleted

        btnAnnullaExport.Visible = False
        btnFileCSV.Visible = True
        btnFilePDF.Visible = True
        pnlPercorsoFileCsv.Visible = True
        pnlPercorsoFilePDF.Visible = True
        pbxCSV.Visible = True
        pbxPDF.Visible = True
        pnlStep1.Enabled = True
        txtNomeFileCSV.Clear()
        lblStatoExport.Text = ""
        lblPercentuale.Text = ""
        txtNomeFileCSV.Text = ""
        txtNomeFilePDF.Text = ""

        ' The flag is still True after a cancelled run, because the exporters only read it. It is
        ' cleared here after the message. A cancelled CSV run returns before its own completion
        ' message, so this is the only message the user sees.
        If annullaExport Then
            MessageBox.Show("Esportazione annullata", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            annullaExport = False
        End If

        ' Only exceptions that escape an exporter arrive here: those from opening the output file,
        ' from the queries run before the subject loop, or from opening a split CSV file.
        ' Exceptions inside a subject's Try are only counted in that exporter's errori. A
        ' successful PDF run shows no message at all. A successful CSV run shows its completion
        ' box from the worker thread first, and this handler runs only after the user closes it.
        If e.Error IsNot Nothing Then
            MessageBox.Show("Esportazione non riuscita: " & e.Error.Message, "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    ''' <summary>
    ''' Checks the inputs in order and stops at the first failure with a message: a data filter,
    ''' then a role, then the file name for the format in produciPdf. Names made only of spaces
    ''' count as empty because of Trim.
    ''' </summary>
    Function ControllaScelta() As Boolean
        ' SelectedIndex is -1 with nothing selected and 0 for the first entry. Both are refused,
        ' which is why TipoExport starts at 1.
        If cmbFiltroDati.SelectedIndex < 1 Then
            MessageBox.Show("Selezionare i dati da esportare", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        ElseIf Fn.ComboOttieniValore(cmbFiltroRuolo) = "" Then
            ' With no flow imported the role list is empty.
            MessageBox.Show("Filtro ruolo è un campo obbligatorio", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        ElseIf txtNomeFileCSV.Text.Trim = "" And produciPdf = False Then
            MessageBox.Show("Selezionare il nome da dare al file CSV", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        ElseIf txtNomeFilePDF.Text.Trim = "" And produciPdf = True Then
            MessageBox.Show("Selezionare il nome da dare al file PDF", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        Else
            Return True
        End If
    End Function

#Region "PDF"

    ''' <summary>
    ''' Builds a PDF with one block per accepted L290 role holder. Each block has a nine-column
    ''' holder table and a tax table from DatiContabiliRicercaL290. For Tutto or
    ''' EsistentiLeggiRuoloLeggiTarsu, and only when the LeggiTarsu connection check passes, an
    ''' 18-column buildings table found by fiscal code follows. Holders are filtered against the
    ''' Tarsu fiscal codes in dtScarti with the same rules as CsvRuoloL290. Co-holders, which
    ''' CsvRuoloL290 writes, are not printed here.
    ''' </summary>
    Public Sub PdfRuoloL290(ByVal filtroTipoDati As TipoExport, ByVal filtroRuolo As String, ByVal filtroProgMinuta As String, ByVal filtroCatDMTarsu As String, ByVal nomeFile As String)

        Dim errori As Integer = 0
        Dim stato As String
        Dim ok As Boolean
        Dim ru As New RuoloEsplora
        Dim ta As New Tarsu
        Dim indice As Integer
        Dim dtScarti, dt, dtCartesianoPartiteETributi, dtFabbricati As DataTable
        dtScarti = Nothing
        indice = 1

        Dim pdfDoc As New iTextSharp.text.Document
        pdfDoc.SetMargins(10, 10, 10, 10)
        pdfDoc.SetPageSize(PageSize.A4.Rotate)
        ' FileMode.Create creates the file or truncates an existing one when the writer is
        ' attached. A bad or locked path throws here, outside any Try, and the run ends with the
        ' error shown by RunWorkerCompleted.
        PdfWriter.GetInstance(pdfDoc, New FileStream(nomeFile, FileMode.Create))
        pdfDoc.Open()
        ' Background colour for the holder caption cells. Tax and building captions are passed
        ' Nothing and get no background.
        Dim light As New iTextSharp.text.BaseColor(System.Drawing.Color.LightGray)

        ' dtScarti is loaded only for the two filters that compare fiscal codes. For Tutto it
        ' stays Nothing and no branch below reads it.
        If filtroTipoDati = TipoExport.EsistentiSoloSuLeggiRuolo Or filtroTipoDati = TipoExport.EsistentiLeggiRuoloLeggiTarsu Then
            dtScarti = ta.SoggettiOttieniCodiceFiscalePIVA()
        End If
        ' The holder list is read once, filtered only by the role id, progMinuta and category
        ' text; every other filter argument is blank. Each of its rows gives one pass of the loop
        ' below.
        dt = ru.IntestatarioRicercaL290("", "", "", "", "", "", "", "", "", "", "", filtroRuolo, filtroProgMinuta, "", filtroCatDMTarsu)

        For cont As Integer = 0 To dt.Rows.Count - 1

            ' Each holder runs in its own Try. Any exception, such as a missing column or a failed
            ' lookup, adds one to errori, which appears in the next progress text, and the loop
            ' moves on. Tables already added for that holder stay in the document, so a failure in
            ' the tax lookup leaves a holder table with no tax table after it.
            Try
                ' Cancellation is seen only here, before a holder is started. Close finishes the
                ' PDF with the holders added so far.
                If annullaExport Then
                    pdfDoc.Close()
                    Exit Sub
                End If
                ok = True
                ' The progress text counts holders read, not blocks written. With 200 rows the
                ' fifth holder shows "Analisi soggetto 5 di 200 con 0 errori : " followed by its
                ' denominazione, and the bar stands at 5 of 200, that is 2.50%.
                stato = "Analisi soggetto " & (cont + 1).ToString & " di " & dt.Rows.Count & " con " & errori & " errori : " & dt.Rows(cont)("Denominazione").ToString
                AggiornaTestoProgress(cont + 1, dt.Rows.Count, stato)

                ' Filter EsistentiSoloSuLeggiRuolo drops the holder when its fiscal code appears
                ' among the Tarsu codes. The comparison ignores case and surrounding spaces, so "
                ' ab12 " matches "AB12". A blank code on either side never matches, so a holder
                ' with no code is always kept. The whole of dtScarti is scanned for each holder
                ' until a match is found.
                If filtroTipoDati = TipoExport.EsistentiSoloSuLeggiRuolo Then

                    For k As Integer = 0 To dtScarti.Rows.Count - 1
                        If dt.Rows(cont)("CFIntestatarioRuolo").ToString.ToUpper.Trim = dtScarti.Rows(k)("CF").ToString.ToUpper.Trim And dt.Rows(cont)("CFIntestatarioRuolo").ToString.Trim <> "" And dtScarti.Rows(k)("CF").ToString.Trim <> "" Then
                            ok = False
                            Exit For
                        End If
                    Next

                ElseIf filtroTipoDati = TipoExport.EsistentiLeggiRuoloLeggiTarsu Then
                    ok = False
                    For k As Integer = 0 To dtScarti.Rows.Count - 1
                        If dt.Rows(cont)("CFIntestatarioRuolo").ToString.ToUpper.Trim = dtScarti.Rows(k)("CF").ToString.ToUpper.Trim And dt.Rows(cont)("CFIntestatarioRuolo").ToString.Trim <> "" And dtScarti.Rows(k)("CF").ToString.Trim <> "" Then
                            ok = True
                            Exit For
                        End If
                    Next
                End If

                If ok Then

                    ' Nine columns with no SetWidths call. Nine caption cells and then nine value
                    ' cells fill exactly two rows, so a field added to or removed from one list
                    ' needs the column count and the other list changed too.
                    Dim tableIntestatario As New iTextSharp.text.Table(9)
                    With tableIntestatario
                        .Width = 100
                        .Cellspacing = 0
                        .Cellpadding = 2
                        .BorderWidth = 0.5


                        .AddCell(NewCell("COD.FISCALE/P.IVA", 7, True, light))
                        .AddCell(NewCell("DENOMINAZIONE", 7, True, light))
                        .AddCell(NewCell("DATA NASCITA", 7, True, light))
                        .AddCell(NewCell("LUOGO NASCITA", 7, True, light))
                        .AddCell(NewCell("SESSO", 7, True, light))
                        .AddCell(NewCell("INDIRIZZO", 7, True, light))
                        .AddCell(NewCell("CIVICO", 7, True, light))
                        .AddCell(NewCell("CAP", 7, True, light))
                        .AddCell(NewCell("COMUNE", 7, True, light))

                    End With

                    With tableIntestatario

                        .AddCell(NewCell(dt.Rows(cont)("CFIntestatarioRuolo").ToString, 7, False, Nothing))
                        .AddCell(NewCell(dt.Rows(cont)("Denominazione").ToString, 7, False, Nothing))
                        .AddCell(NewCell(dt.Rows(cont)("DataNascita").ToString, 7, False, Nothing))
                        .AddCell(NewCell(dt.Rows(cont)("ComuneNascita").ToString, 7, False, Nothing))
                        .AddCell(NewCell(dt.Rows(cont)("Sesso").ToString, 7, False, Nothing))
                        .AddCell(NewCell(dt.Rows(cont)("Indirizzo").ToString, 7, False, Nothing))
                        .AddCell(NewCell(dt.Rows(cont)("Civico").ToString, 7, False, Nothing))
                        .AddCell(NewCell(dt.Rows(cont)("CAP").ToString, 7, False, Nothing))
                        .AddCell(NewCell(dt.Rows(cont)("RecapitoComune").ToString, 7, False, Nothing))

                    End With

                    pdfDoc.Add(tableIntestatario)
                    ' Tax rows are keyed by the holder row's fIDImport and codicePartita. The
                    ' table below is added even when no rows come back, and then shows only its
                    ' captions.
                    dtCartesianoPartiteETributi = ru.DatiContabiliRicercaL290(dt.Rows(cont)("fIDImport").ToString, dt.Rows(cont)("codicePartita").ToString)

                    Dim tableTributi As New iTextSharp.text.Table(6)
                    With tableTributi
                        .Width = 100
                        .Cellspacing = 0
                        .Cellpadding = 2
                        .BorderWidth = 0.5

                        ' Six relative widths summing to 100; the cartella information column
                        ' takes half of the row.
                        .SetWidths({10, 50, 10, 10, 10, 10})
                        .AddCell(NewCell("Anno", 6, True, Nothing))
                        ' This caption is right-aligned while its values are left-aligned.
                        ' Imponibile and Imposta are right-aligned in both the caption and the
                        ' values.
                        .AddCell(NewCell("Informazioni cartella", 6, True, Nothing, Element.ALIGN_RIGHT))
                        .AddCell(NewCell("Imponibile", 6, True, Nothing, Element.ALIGN_RIGHT))
                        .AddCell(NewCell("Imposta", 6, True, Nothing, Element.ALIGN_RIGHT))
                        .AddCell(NewCell("Cod.Tributo", 6, True, Nothing))
                        .AddCell(NewCell("Descrizione tributo", 6, True, Nothing))
                    End With

                    For y As Integer = 0 To dtCartesianoPartiteETributi.Rows.Count - 1
                        With tableTributi
                            .AddCell(NewCell(dtCartesianoPartiteETributi.Rows(y)("AnnoRiferimento").ToString, 6, False, Nothing))
                            .AddCell(NewCell(dtCartesianoPartiteETributi.Rows(y)("InformazioniCartella").ToString, 6, False, Nothing))
                            .AddCell(NewCell(dtCartesianoPartiteETributi.Rows(y)("Imponibile").ToString, 6, False, Nothing, Element.ALIGN_RIGHT))
                            .AddCell(NewCell(dtCartesianoPartiteETributi.Rows(y)("Imposta").ToString, 6, False, Nothing, Element.ALIGN_RIGHT))
                            .AddCell(NewCell(dtCartesianoPartiteETributi.Rows(y)("CodiceTributo").ToString, 6, False, Nothing))
                            .AddCell(NewCell(dtCartesianoPartiteETributi.Rows(y)("DescrizioneTributo").ToString, 6, False, Nothing))

                        End With
                    Next
                    pdfDoc.Add(tableTributi)

                    ' The buildings table is printed only for Tutto or
                    ' EsistentiLeggiRuoloLeggiTarsu when the LeggiTarsu connection check returns
                    ' True. Under EsistentiSoloSuLeggiRuolo the kept holders have no Tarsu match,
                    ' and the table is skipped. Because And evaluates both operands, the
                    ' connection check runs for every written holder, whatever the filter.
                    If (filtroTipoDati = TipoExport.Tutto Or filtroTipoDati = TipoExport.EsistentiLeggiRuoloLeggiTarsu) And LicenseManager.ProductConnection.ProductConnectionIsValid(LicenseManager.ProductInfo.ProductType.LeggiTarsu) Then

                        ' Buildings are looked up by the holder's fiscal code alone, through the
                        ' one-argument SoggettiFabbricatiRicerca.
                        dtFabbricati = ta.SoggettiFabbricatiRicerca(dt.Rows(cont)("CFIntestatarioRuolo").ToString)

                        Dim tableFabbricati As New iTextSharp.text.Table(18)
                        With tableFabbricati
                            .Width = 100
                            .Cellspacing = 0
                            .Cellpadding = 2
                            .BorderWidth = 0.5


                            ' Eighteen relative widths, one per caption below. They sum to 81, so
                            ' for example the indirizzo column gets 13/81 of the row.
                            .SetWidths({3, 10, 4, 4, 4, 4, 4, 4, 4, 3, 3, 3, 3, 6, 13, 3, 3, 3})
                            .AddCell(NewCell("Cat.", 6, True, Nothing))
                            .AddCell(NewCell("Descrizione categoria", 6, True, Nothing))
                            .AddCell(NewCell("Sup.Cat", 6, True, Nothing))
                            .AddCell(NewCell("Sup.Amb", 6, True, Nothing))
                            .AddCell(NewCell("Sez.", 6, True, Nothing))
                            .AddCell(NewCell("Foglio", 6, True, Nothing))
                            .AddCell(NewCell("Num.", 6, True, Nothing))
                            .AddCell(NewCell("Denom.", 6, True, Nothing))
                            .AddCell(NewCell("Sub.", 6, True, Nothing))
                            .AddCell(NewCell("Tot.A", 6, True, Nothing))
                            .AddCell(NewCell("Tot.B", 6, True, Nothing))
                            .AddCell(NewCell("Tot.C", 6, True, Nothing))
                            .AddCell(NewCell("Tot.H", 6, True, Nothing))
                            .AddCell(NewCell("Località", 6, True, Nothing))
                            .AddCell(NewCell("Indirizzo", 6, True, Nothing))
                            .AddCell(NewCell("Piano", 6, True, Nothing))
                            .AddCell(NewCell("Interno", 6, True, Nothing))
                            .AddCell(NewCell("Scala", 6, True, Nothing))

                        End With

                        ' With no buildings, one bold cell spanning all 18 columns states that no
                        ' fiscal-code match was found. The two empty argument slots skip the
                        ' alignment parameters to reach colspan.
                        If dtFabbricati.Rows.Count = 0 Then
                            tableFabbricati.AddCell(NewCell("-Nessun incrocio per codice fiscale trovato", 6, True, Nothing, , , 18))
                        End If

                        ' Eighteen cells per building, in caption order, so each building fills
                        ' exactly one row.
                        For Each row As DataRow In dtFabbricati.Rows
                            With tableFabbricati
                                .AddCell(NewCell(row("Categoria").ToString, 6, False, Nothing))
                                .AddCell(NewCell(row("DescrizioneCategoria").ToString, 6, False, Nothing))
                                .AddCell(NewCell(row("Superficie").ToString, 6, False, Nothing))
                                .AddCell(NewCell(row("TotAmb").ToString, 6, False, Nothing))
                                .AddCell(NewCell(row("SezUrb").ToString, 6, False, Nothing))
                                .AddCell(NewCell(row("Foglio").ToString, 6, False, Nothing))
                                .AddCell(NewCell(row("Numero").ToString, 6, False, Nothing))
                                .AddCell(NewCell(row("Denominatore").ToString, 6, False, Nothing))
                                .AddCell(NewCell(row("Sub").ToString, 6, False, Nothing))
                                .AddCell(NewCell(row("TotA").ToString, 6, False, Nothing))
                                .AddCell(NewCell(row("TotB").ToString, 6, False, Nothing))
                                .AddCell(NewCell(row("TotC").ToString, 6, False, Nothing))
                                .AddCell(NewCell(row("TotH").ToString, 6, False, Nothing))
                                .AddCell(NewCell(row("Localita").ToString, 6, False, Nothing))
                                .AddCell(NewCell(row("IndirizzoFabbricato").ToString, 6, False, Nothing))
                                .AddCell(NewCell(row("Piano").ToString, 6, False, Nothing))
                                .AddCell(NewCell(row("Interno").ToString, 6, False, Nothing))
                                .AddCell(NewCell(row("Scala").ToString, 6, False, Nothing))

                            End With
                        Next
                        pdfDoc.Add(tableFabbricati)

                    End If

                    indice = indice + 1


                End If


            Catch ex As Exception
                ' Swallowed here. errori only feeds the progress text and is not reported when the
                ' export ends.
                errori = errori + 1
            End Try

        Next

        ' Reached when the loop ends without cancellation. Close writes out the document, and no
        ' completion message follows.
        pdfDoc.Close()

    End Sub


    ''' <summary>
    ''' Prints the Tarsu subjects that have no matching holder in the selected L290 role. Every
    ''' subject returned by SoggettiRicerca with blank filters is compared by fiscal code with the
    ''' role holders, and it is printed only when none matches. Each printed subject gets a
    ''' five-column identity table and an 18-column buildings table from the eight-argument
    ''' SoggettiFabbricatiRicerca. The progress bar counts Tarsu subjects, not role holders.
    ''' </summary>
    Public Sub PdfTarsuL290(ByVal filtroRuolo As String, ByVal filtroProgrMinuta As String, ByVal filtroCatDMTarsu As String, ByVal nomeFile As String)

        Dim errori As Integer = 0
        Dim stato As String
        Dim ok As Boolean
        Dim indice As Integer = 1
        Dim ta As New Tarsu
        Dim ru As New RuoloEsplora

        Dim pdfDoc As New iTextSharp.text.Document
        pdfDoc.SetMargins(10, 10, 10, 10)
        pdfDoc.SetPageSize(PageSize.A4.Rotate)
        PdfWriter.GetInstance(pdfDoc, New FileStream(nomeFile, FileMode.Create))
        pdfDoc.Open()
        Dim light As New iTextSharp.text.BaseColor(System.Drawing.Color.LightGray)

        Dim dtFabbricati, dtSoggetto As DataTable
        ' Both lists are read before the loop. Every subject is then compared with every holder,
        ' so the work grows with the product of the two counts: 1,000 subjects and 2,000 holders
        ' give up to two million comparisons.
        dtSoggetto = ta.SoggettiRicerca("", "", "", "", "", "", "")

        Dim DtIntestatari As DataTable
        DtIntestatari = ru.IntestatarioRicercaL290("", "", "", "", "", "", "", "", "", "", "", filtroRuolo, filtroProgrMinuta, "", filtroCatDMTarsu)

        For cont As Integer = 0 To dtSoggetto.Rows.Count - 1

            Try
                If annullaExport Then
                    pdfDoc.Close()
                    Exit Sub
                End If
                ok = True

                stato = "Analisi soggetto " & (cont + 1).ToString & " di " & dtSoggetto.Rows.Count & " con " & errori & " errori : " & dtSoggetto.Rows(cont)("Denominazione").ToString & " " & dtSoggetto.Rows(cont)("Nome")
                AggiornaTestoProgress(cont + 1, dtSoggetto.Rows.Count, stato)

                ' Same comparison rules as the role exporters, seen from the other side. A subject
                ' with a blank fiscal code never matches, so it is always printed.
                For k As Integer = 0 To DtIntestatari.Rows.Count - 1
                    If dtSoggetto.Rows(cont)("CF").ToString.ToUpper.Trim = DtIntestatari.Rows(k)("CFIntestatarioRuolo").ToString.ToUpper.Trim And dtSoggetto.Rows(cont)("CF").ToString.Trim <> "" And DtIntestatari.Rows(k)("CFIntestatarioRuolo").ToString.Trim <> "" Then
                        ok = False
                        Exit For
                    End If

                Next

                If ok Then
                    Dim tableIntestatario As New iTextSharp.text.Table(5)
                    With tableIntestatario
                        .Width = 100
                        .Cellspacing = 0
                        .Cellpadding = 2
                        .BorderWidth = 0.5
                        ' Five relative widths summing to 100, with the denominazione column at
                        ' 45.
                        .SetWidths({25, 45, 5, 10, 15})
                        .AddCell(NewCell("COD.FISCALE/P.IVA", 8, True, light))
                        .AddCell(NewCell("DENOMINAZIONE", 8, True, light))
                        .AddCell(NewCell("SESSO", 8, True, light))
                        .AddCell(NewCell("DATA NASCITA", 8, True, light))
                        .AddCell(NewCell("LUOGO NASCITA", 8, True, light))
                    End With
                    With tableIntestatario
                        .AddCell(NewCell(dtSoggetto.Rows(cont)("CF").ToString, 7, False, Nothing))
                        .AddCell(NewCell(dtSoggetto.Rows(cont)("Denominazione").ToString & " " & dtSoggetto.Rows(cont)("Nome").ToString, 7, False, Nothing))
                        ' CodiceSesso "2" prints F; any other value, blank included, prints M.
                        .AddCell(NewCell(IIf(dtSoggetto.Rows(cont)("CodiceSesso").ToString = "2", "F", "M"), 7, False, Nothing))
                        .AddCell(NewCell(dtSoggetto.Rows(cont)("DataNascita").ToString, 7, False, Nothing))
                        .AddCell(NewCell(dtSoggetto.Rows(cont)("CodiceComune").ToString, 7, False, Nothing))
                    End With

                    pdfDoc.Add(tableIntestatario)

                    ' The first argument is True when FlagGiuridica is "1". The others pass the
                    ' subject's identity fields, and the last is always False.
                    dtFabbricati = ta.SoggettiFabbricatiRicerca(dtSoggetto.Rows(cont)("FlagGiuridica").ToString = "1", dtSoggetto.Rows(cont)("CF").ToString, dtSoggetto.Rows(cont)("Denominazione").ToString, dtSoggetto.Rows(cont)("Nome").ToString, dtSoggetto.Rows(cont)("CodiceSesso").ToString, dtSoggetto.Rows(cont)("DataNascita").ToString, dtSoggetto.Rows(cont)("CodiceComune").ToString, False)

                    ' Unlike the role exporters, this table is added even when there are no
                    ' buildings. It then shows only its caption row, without a no-match line.
                    Dim tableFabbricati As New iTextSharp.text.Table(18)
                    With tableFabbricati
                        .Width = 100
                        .Cellspacing = 0
                        .Cellpadding = 2
                        .BorderWidth = 0.5


                        .SetWidths({3, 10, 4, 4, 4, 4, 4, 4, 4, 3, 3, 3, 3, 6, 13, 3, 3, 3})
                        .AddCell(NewCell("Cat.", 7, True, Nothing))
                        .AddCell(NewCell("Descrizione categoria", 7, True, Nothing))
                        .AddCell(NewCell("Sup.Cat", 7, True, Nothing))
                        .AddCell(NewCell("Sup.Amb", 7, True, Nothing))
                        .AddCell(NewCell("Sez.", 7, True, Nothing))
                        .AddCell(NewCell("Foglio", 7, True, Nothing))
                        .AddCell(NewCell("Num.", 7, True, Nothing))
                        .AddCell(NewCell("Denom.", 7, True, Nothing))
                        .AddCell(NewCell("Sub.", 7, True, Nothing))
                        .AddCell(NewCell("Tot.A", 7, True, Nothing))
                        .AddCell(NewCell("Tot.B", 7, True, Nothing))
                        .AddCell(NewCell("Tot.C", 7, True, Nothing))
                        .AddCell(NewCell("Tot.H", 7, True, Nothing))
                        .AddCell(NewCell("Località", 7, True, Nothing))
                        .AddCell(NewCell("Indirizzo", 7, True, Nothing))
                        .AddCell(NewCell("Piano", 7, True, Nothing))
                        .AddCell(NewCell("Interno", 7, True, Nothing))
                        .AddCell(NewCell("Scala", 7, True, Nothing))

                    End With


                    For Each row As DataRow In dtFabbricati.Rows
                        With tableFabbricati
                            .AddCell(NewCell(row("Categoria").ToString, 7, False, Nothing))
                            .AddCell(NewCell(row("DescrizioneCategoria").ToString, 7, False, Nothing))
                            .AddCell(NewCell(row("Superficie").ToString, 7, False, Nothing))
                            .AddCell(NewCell(row("TotAmb").ToString, 7, False, Nothing))
                            .AddCell(NewCell(row("SezUrb").ToString, 7, False, Nothing))
                            .AddCell(NewCell(row("Foglio").ToString, 7, False, Nothing))
                            .AddCell(NewCell(row("Numero").ToString, 7, False, Nothing))
                            .AddCell(NewCell(row("Denominatore").ToString, 7, False, Nothing))
                            .AddCell(NewCell(row("Sub").ToString, 7, False, Nothing))
                            .AddCell(NewCell(row("TotA").ToString, 7, False, Nothing))
                            .AddCell(NewCell(row("TotB").ToString, 7, False, Nothing))
                            .AddCell(NewCell(row("TotC").ToString, 7, False, Nothing))
                            .AddCell(NewCell(row("TotH").ToString, 7, False, Nothing))
                            .AddCell(NewCell(row("Localita").ToString, 7, False, Nothing))
                            .AddCell(NewCell(row("IndirizzoFabbricato").ToString, 7, False, Nothing))
                            .AddCell(NewCell(row("Piano").ToString, 7, False, Nothing))
                            .AddCell(NewCell(row("Interno").ToString, 7, False, Nothing))
                            .AddCell(NewCell(row("Scala").ToString, 7, False, Nothing))

                        End With
                    Next

                    pdfDoc.Add(tableFabbricati)
                    indice = indice + 1

                End If

            Catch ex As Exception
                ' Counted and shown only in the next progress text; the subject's tables already
                ' added stay in the document.
                errori = errori + 1
            End Try

        Next

        ' Closed after the last subject, with no completion message.
        pdfDoc.Close()

    End Sub

    ''' <summary>
    ''' Same structure and filtering as PdfRuoloL290 for a Postel role. Holders come from
    ''' IntestatarioRicercaPostel and are matched on CODFISC, and the holder table has six columns.
    ''' Charge rows come from DatiContabiliRicercaPostel, keyed by fIDImport and IDRigaPoste. There
    ''' is no progMinuta filter for this role type.
    ''' </summary>
    Public Sub PdfRuoloPostel(ByVal filtroTipoDati As TipoExport, ByVal filtroRuolo As String, ByVal filtroCatDMTarsu As String, ByVal nomeFile As String)

        Dim errori As Integer = 0
        Dim stato As String
        Dim ok As Boolean
        Dim ru As New RuoloEsplora
        Dim ta As New Tarsu
        Dim indice As Integer
        Dim dtScarti, dt, dtCartesianoPartiteETributi, dtFabbricati As DataTable
        dtScarti = Nothing
        indice = 1

        Dim pdfDoc As New iTextSharp.text.Document
        pdfDoc.SetPageSize(PageSize.A4.Rotate)
        pdfDoc.SetMargins(10, 10, 10, 10)
        PdfWriter.GetInstance(pdfDoc, New FileStream(nomeFile, FileMode.Create))
        pdfDoc.Open()
        Dim light As New iTextSharp.text.BaseColor(System.Drawing.Color.LightGray)

        ' As in PdfRuoloL290, the Tarsu fiscal codes are loaded only when a filter compares them.
        If filtroTipoDati = TipoExport.EsistentiSoloSuLeggiRuolo Or filtroTipoDati = TipoExport.EsistentiLeggiRuoloLeggiTarsu Then
            dtScarti = ta.SoggettiOttieniCodiceFiscalePIVA()
        End If
        ' Postel holders for the chosen role id and category text, read once; every other filter
        ' argument is blank.
        dt = ru.IntestatarioRicercaPostel("", "", "", "", "", "", filtroRuolo, "", filtroCatDMTarsu)

        For cont As Integer = 0 To dt.Rows.Count - 1

            Try
                If annullaExport Then
                    pdfDoc.Close()
                    Exit Sub
                End If
                ok = True
                ' The progress text shows NOME1 where the L290 exporters show Denominazione.
                stato = "Analisi soggetto " & (cont + 1).ToString & " di " & dt.Rows.Count & " con " & errori & " errori : " & dt.Rows(cont)("NOME1").ToString
                AggiornaTestoProgress(cont + 1, dt.Rows.Count, stato)


                ' The two filter branches follow the rules of PdfRuoloL290, matching CODFISC
                ' against the Tarsu CF column.
                If filtroTipoDati = TipoExport.EsistentiSoloSuLeggiRuolo Then

                    For k As Integer = 0 To dtScarti.Rows.Count - 1
                        If dt.Rows(cont)("CODFISC").ToString.ToUpper.Trim = dtScarti.Rows(k)("CF").ToString.ToUpper.Trim And dt.Rows(cont)("CODFISC").ToString.Trim <> "" And dtScarti.Rows(k)("CF").ToString.Trim <> "" Then
                            ok = False
                            Exit For
                        End If
                    Next

                ElseIf filtroTipoDati = TipoExport.EsistentiLeggiRuoloLeggiTarsu Then
                    ok = False
                    For k As Integer = 0 To dtScarti.Rows.Count - 1
                        If dt.Rows(cont)("CODFISC").ToString.ToUpper.Trim = dtScarti.Rows(k)("CF").ToString.ToUpper.Trim And dt.Rows(cont)("CODFISC").ToString.Trim <> "" And dtScarti.Rows(k)("CF").ToString.Trim <> "" Then
                            ok = True
                            Exit For
                        End If
                    Next
                End If

                If ok Then

                    ' Six columns and no SetWidths call, so the six captions and six values fill
                    ' two rows.
                    Dim tableIntestatario As New iTextSharp.text.Table(6)
                    With tableIntestatario
                        .Width = 100
                        .Cellspacing = 0
                        .Cellpadding = 2
                        .BorderWidth = 0.5


                        .AddCell(NewCell("COD.FISCALE/P.IVA", 7, True, light))
                        .AddCell(NewCell("DENOMINAZIONE", 7, True, light))
                        .AddCell(NewCell("INDIRIZZO", 7, True, light))
                        .AddCell(NewCell("CIVICO", 7, True, light))
                        .AddCell(NewCell("CAP", 7, True, light))
                        .AddCell(NewCell("COMUNE", 7, True, light))

                    End With

                    With tableIntestatario
                        .AddCell(NewCell(dt.Rows(cont)("CODFISC").ToString, 7, False, Nothing))
                        .AddCell(NewCell(dt.Rows(cont)("NOME1").ToString, 7, False, Nothing))
                        .AddCell(NewCell(dt.Rows(cont)("IndirizzoDenominazione").ToString, 7, False, Nothing))
                        .AddCell(NewCell(dt.Rows(cont)("IndirizzoCivico").ToString, 7, False, Nothing))
                        .AddCell(NewCell(dt.Rows(cont)("CAP").ToString, 7, False, Nothing))
                        ' The trimmed PROV is appended in brackets when it is not blank: DEST "X"
                        ' with PROV " Y " prints "X(Y)", and with a blank PROV prints just "X".
                        .AddCell(NewCell(dt.Rows(cont)("DEST").ToString & IIf(dt.Rows(cont)("PROV").ToString.Trim <> "", "(" & dt.Rows(cont)("PROV").ToString.Trim & ")", ""), 7, False, Nothing))

                    End With

                    pdfDoc.Add(tableIntestatario)
                    ' Charge rows for this holder are keyed by fIDImport and IDRigaPoste instead
                    ' of a partita code.
                    dtCartesianoPartiteETributi = ru.DatiContabiliRicercaPostel(dt.Rows(cont)("fIDImport").ToString, dt.Rows(cont)("IDRigaPoste").ToString)

                    Dim tableTributi As New iTextSharp.text.Table(6)
                    With tableTributi
                        .Width = 100
                        .Cellspacing = 0
                        .Cellpadding = 2
                        .BorderWidth = 0.5

                        ' Six relative widths summing to 100: Causale gets 30, Ubicazione and Cat
                        ' 25 each.
                        .SetWidths({5, 30, 25, 10, 5, 25})
                        .AddCell(NewCell("Anno", 6, True, Nothing))
                        .AddCell(NewCell("Causale", 6, True, Nothing))
                        .AddCell(NewCell("Ubicazione", 6, True, Nothing))
                        .AddCell(NewCell("Importo", 6, True, Nothing))
                        .AddCell(NewCell("MQ", 6, True, Nothing))
                        .AddCell(NewCell("Cat", 6, True, Nothing))
                    End With

                    For y As Integer = 0 To dtCartesianoPartiteETributi.Rows.Count - 1
                        With tableTributi
                            .AddCell(NewCell(dtCartesianoPartiteETributi.Rows(y)("Anno").ToString, 6, False, Nothing))

                            .AddCell(NewCell(dtCartesianoPartiteETributi.Rows(y)("CAUSALE").ToString, 6, False, Nothing))
                            .AddCell(NewCell(dtCartesianoPartiteETributi.Rows(y)("UBIC").ToString, 6, False, Nothing))
                            .AddCell(NewCell(dtCartesianoPartiteETributi.Rows(y)("Importo").ToString, 6, False, Nothing))
                            .AddCell(NewCell(dtCartesianoPartiteETributi.Rows(y)("MQ").ToString, 6, False, Nothing))
                            .AddCell(NewCell(dtCartesianoPartiteETributi.Rows(y)("CAT").ToString, 6, False, Nothing))

                        End With
                    Next
                    pdfDoc.Add(tableTributi)

                    ' Same conditions as in PdfRuoloL290: filter Tutto or
                    ' EsistentiLeggiRuoloLeggiTarsu, plus a True connection check.
                    If (filtroTipoDati = TipoExport.Tutto Or filtroTipoDati = TipoExport.EsistentiLeggiRuoloLeggiTarsu) And LicenseManager.ProductConnection.ProductConnectionIsValid(LicenseManager.ProductInfo.ProductType.LeggiTarsu) Then

                        ' Buildings are looked up by CODFISC through the one-argument overload, as
                        ' for L290 holders.
                        dtFabbricati = ta.SoggettiFabbricatiRicerca(dt.Rows(cont)("CODFISC").ToString)

                        Dim tableFabbricati As New iTextSharp.text.Table(18)
                        With tableFabbricati
                            .Width = 100
                            .Cellspacing = 0
                            .Cellpadding = 2
                            .BorderWidth = 0.5


                            .SetWidths({3, 10, 4, 4, 4, 4, 4, 4, 4, 3, 3, 3, 3, 6, 13, 3, 3, 3})
                            .AddCell(NewCell("Cat.", 6, True, Nothing))
                            .AddCell(NewCell("Descrizione categoria", 6, True, Nothing))
                            .AddCell(NewCell("Sup.Cat", 6, True, Nothing))
                            .AddCell(NewCell("Sup.Amb", 6, True, Nothing))
                            .AddCell(NewCell("Sez.", 6, True, Nothing))
                            .AddCell(NewCell("Foglio", 6, True, Nothing))
                            .AddCell(NewCell("Num.", 6, True, Nothing))
                            .AddCell(NewCell("Denom.", 6, True, Nothing))
                            .AddCell(NewCell("Sub.", 6, True, Nothing))
                            .AddCell(NewCell("Tot.A", 6, True, Nothing))
                            .AddCell(NewCell("Tot.B", 6, True, Nothing))
                            .AddCell(NewCell("Tot.C", 6, True, Nothing))
                            .AddCell(NewCell("Tot.H", 6, True, Nothing))
                            .AddCell(NewCell("Località", 6, True, Nothing))
                            .AddCell(NewCell("Indirizzo", 6, True, Nothing))
                            .AddCell(NewCell("Piano", 6, True, Nothing))
                            .AddCell(NewCell("Interno", 6, True, Nothing))
                            .AddCell(NewCell("Scala", 6, True, Nothing))

                        End With

                        ' Same full-width no-match row as in PdfRuoloL290.
                        If dtFabbricati.Rows.Count = 0 Then
                            tableFabbricati.AddCell(NewCell("-Nessun incrocio per codice fiscale trovato", 6, True, Nothing, , , 18))
                        End If

                        For Each row As DataRow In dtFabbricati.Rows
                            With tableFabbricati
                                .AddCell(NewCell(row("Categoria").ToString, 6, False, Nothing))
                                .AddCell(NewCell(row("DescrizioneCategoria").ToString, 6, False, Nothing))
                                .AddCell(NewCell(row("Superficie").ToString, 6, False, Nothing))
                                .AddCell(NewCell(row("TotAmb").ToString, 6, False, Nothing))
                                .AddCell(NewCell(row("SezUrb").ToString, 6, False, Nothing))
                                .AddCell(NewCell(row("Foglio").ToString, 6, False, Nothing))
                                .AddCell(NewCell(row("Numero").ToString, 6, False, Nothing))
                                .AddCell(NewCell(row("Denominatore").ToString, 6, False, Nothing))
                                .AddCell(NewCell(row("Sub").ToString, 6, False, Nothing))
                                .AddCell(NewCell(row("TotA").ToString, 6, False, Nothing))
                                .AddCell(NewCell(row("TotB").ToString, 6, False, Nothing))
                                .AddCell(NewCell(row("TotC").ToString, 6, False, Nothing))
                                .AddCell(NewCell(row("TotH").ToString, 6, False, Nothing))
                                .AddCell(NewCell(row("Localita").ToString, 6, False, Nothing))
                                .AddCell(NewCell(row("IndirizzoFabbricato").ToString, 6, False, Nothing))
                                .AddCell(NewCell(row("Piano").ToString, 6, False, Nothing))
                                .AddCell(NewCell(row("Interno").ToString, 6, False, Nothing))
                                .AddCell(NewCell(row("Scala").ToString, 6, False, Nothing))

                            End With
                        Next
                        pdfDoc.Add(tableFabbricati)

                    End If

                    indice = indice + 1


                End If


            Catch ex As Exception
                ' Counted and shown only in the next progress text.
                errori = errori + 1
            End Try

        Next

        pdfDoc.Close()

    End Sub

    ''' <summary>
    ''' Counterpart of PdfTarsuL290 against a Postel role: Tarsu subjects are printed only when no
    ''' Postel holder shares their fiscal code, read from CODFISC. The layout matches PdfTarsuL290,
    ''' except that the identity table has no SetWidths call and the sex column prints CodiceSesso
    ''' as stored.
    ''' </summary>
    Public Sub PdfTarsuPostel(ByVal filtroRuolo As String, ByVal filtroCatDMTarsu As String, ByVal nomeFile As String)

        Dim errori As Integer = 0
        Dim stato As String
        Dim ok As Boolean
        Dim indice As Integer = 1
        Dim ta As New Tarsu
        Dim ru As New RuoloEsplora

        Dim pdfDoc As New iTextSharp.text.Document
        pdfDoc.SetMargins(10, 10, 10, 10)
        pdfDoc.SetPageSize(PageSize.A4.Rotate)
        PdfWriter.GetInstance(pdfDoc, New FileStream(nomeFile, FileMode.Create))
        pdfDoc.Open()
        Dim light As New iTextSharp.text.BaseColor(System.Drawing.Color.LightGray)

        Dim dtFabbricati, dtSoggetto As DataTable
        ' All Tarsu subjects are read with blank filters; each one drives one pass of the loop.
        dtSoggetto = ta.SoggettiRicerca("", "", "", "", "", "", "")

        Dim DtIntestatari As DataTable
        ' Postel holders for the role, read once with only the role id and category filters, then
        ' scanned in full for each subject.
        DtIntestatari = ru.IntestatarioRicercaPostel("", "", "", "", "", "", filtroRuolo, "", filtroCatDMTarsu)

        For cont As Integer = 0 To dtSoggetto.Rows.Count - 1

            Try
                If annullaExport Then
                    pdfDoc.Close()
                    Exit Sub
                End If
                ok = True

                stato = "Analisi soggetto " & (cont + 1).ToString & " di " & dtSoggetto.Rows.Count & " con " & errori & " errori : " & dtSoggetto.Rows(cont)("Denominazione").ToString & " " & dtSoggetto.Rows(cont)("Nome")
                AggiornaTestoProgress(cont + 1, dtSoggetto.Rows.Count, stato)

                ' A blank fiscal code on either side never matches, so a subject without a code is
                ' always printed.
                For k As Integer = 0 To DtIntestatari.Rows.Count - 1
                    If dtSoggetto.Rows(cont)("CF").ToString.ToUpper.Trim = DtIntestatari.Rows(k)("CODFISC").ToString.ToUpper.Trim And dtSoggetto.Rows(cont)("CF").ToString.Trim <> "" And DtIntestatari.Rows(k)("CODFISC").ToString.Trim <> "" Then
                        ok = False
                        Exit For
                    End If

                Next

                If ok Then
                    Dim tableIntestatario As New iTextSharp.text.Table(5)
                    With tableIntestatario
                        .Width = 100
                        .Cellspacing = 0
                        .Cellpadding = 2
                        .BorderWidth = 0.5
                        .AddCell(NewCell("COD.FISCALE/P.IVA", 8, True, light))
                        .AddCell(NewCell("DENOMINAZIONE", 8, True, light))
                        .AddCell(NewCell("SESSO", 8, True, light))
                        .AddCell(NewCell("DATA NASCITA", 8, True, light))
                        .AddCell(NewCell("LUOGO NASCITA", 8, True, light))
                    End With
                    With tableIntestatario
                        .AddCell(NewCell(dtSoggetto.Rows(cont)("CF").ToString, 7, False, Nothing))
                        .AddCell(NewCell(dtSoggetto.Rows(cont)("Denominazione").ToString & " " & dtSoggetto.Rows(cont)("Nome").ToString, 7, False, Nothing))
                        ' Prints the stored CodiceSesso value itself, where PdfTarsuL290 maps it
                        ' to F or M.
                        .AddCell(NewCell(dtSoggetto.Rows(cont)("CodiceSesso").ToString, 7, False, Nothing))
                        .AddCell(NewCell(dtSoggetto.Rows(cont)("DataNascita").ToString, 7, False, Nothing))
                        .AddCell(NewCell(dtSoggetto.Rows(cont)("CodiceComune").ToString, 7, False, Nothing))
                    End With

                    pdfDoc.Add(tableIntestatario)

                    ' Same eight-argument lookup as PdfTarsuL290, with FlagGiuridica "1" turned
                    ' into True.
                    dtFabbricati = ta.SoggettiFabbricatiRicerca(dtSoggetto.Rows(cont)("FlagGiuridica").ToString = "1", dtSoggetto.Rows(cont)("CF").ToString, dtSoggetto.Rows(cont)("Denominazione").ToString, dtSoggetto.Rows(cont)("Nome").ToString, dtSoggetto.Rows(cont)("CodiceSesso").ToString, dtSoggetto.Rows(cont)("DataNascita").ToString, dtSoggetto.Rows(cont)("CodiceComune").ToString, False)

                    Dim tableFabbricati As New iTextSharp.text.Table(18)
                    With tableFabbricati
                        .Width = 100
                        .Cellspacing = 0
                        .Cellpadding = 2
                        .BorderWidth = 0.5

                        .SetWidths({3, 10, 4, 4, 4, 4, 4, 4, 4, 3, 3, 3, 3, 6, 13, 3, 3, 3})
                        .AddCell(NewCell("Cat.", 7, True, Nothing))
                        .AddCell(NewCell("Descrizione categoria", 7, True, Nothing))
                        .AddCell(NewCell("Sup.Cat", 7, True, Nothing))
                        .AddCell(NewCell("Sup.Amb", 7, True, Nothing))
                        .AddCell(NewCell("Sez.", 7, True, Nothing))
                        .AddCell(NewCell("Foglio", 7, True, Nothing))
                        .AddCell(NewCell("Num.", 7, True, Nothing))
                        .AddCell(NewCell("Denom.", 7, True, Nothing))
                        .AddCell(NewCell("Sub.", 7, True, Nothing))
                        .AddCell(NewCell("Tot.A", 7, True, Nothing))
                        .AddCell(NewCell("Tot.B", 7, True, Nothing))
                        .AddCell(NewCell("Tot.C", 7, True, Nothing))
                        .AddCell(NewCell("Tot.H", 7, True, Nothing))
                        .AddCell(NewCell("Località", 7, True, Nothing))
                        .AddCell(NewCell("Indirizzo", 7, True, Nothing))
                        .AddCell(NewCell("Piano", 7, True, Nothing))
                        .AddCell(NewCell("Interno", 7, True, Nothing))
                        .AddCell(NewCell("Scala", 7, True, Nothing))

                    End With


                    ' No row is added when the subject has no buildings, so the table keeps only
                    ' its captions.
                    For Each row As DataRow In dtFabbricati.Rows
                        With tableFabbricati
                            .AddCell(NewCell(row("Categoria").ToString, 7, False, Nothing))
                            .AddCell(NewCell(row("DescrizioneCategoria").ToString, 7, False, Nothing))
                            .AddCell(NewCell(row("Superficie").ToString, 7, False, Nothing))
                            .AddCell(NewCell(row("TotAmb").ToString, 7, False, Nothing))
                            .AddCell(NewCell(row("SezUrb").ToString, 7, False, Nothing))
                            .AddCell(NewCell(row("Foglio").ToString, 7, False, Nothing))
                            .AddCell(NewCell(row("Numero").ToString, 7, False, Nothing))
                            .AddCell(NewCell(row("Denominatore").ToString, 7, False, Nothing))
                            .AddCell(NewCell(row("Sub").ToString, 7, False, Nothing))
                            .AddCell(NewCell(row("TotA").ToString, 7, False, Nothing))
                            .AddCell(NewCell(row("TotB").ToString, 7, False, Nothing))
                            .AddCell(NewCell(row("TotC").ToString, 7, False, Nothing))
                            .AddCell(NewCell(row("TotH").ToString, 7, False, Nothing))
                            .AddCell(NewCell(row("Localita").ToString, 7, False, Nothing))
                            .AddCell(NewCell(row("IndirizzoFabbricato").ToString, 7, False, Nothing))
                            .AddCell(NewCell(row("Piano").ToString, 7, False, Nothing))
                            .AddCell(NewCell(row("Interno").ToString, 7, False, Nothing))
                            .AddCell(NewCell(row("Scala").ToString, 7, False, Nothing))

                        End With
                    Next

                    pdfDoc.Add(tableFabbricati)
                    indice = indice + 1

                End If

            Catch ex As Exception
                ' Counted and shown only in the next progress text.
                errori = errori + 1
            End Try

        Next

        ' Closed after the last subject, with no completion message.
        pdfDoc.Close()

    End Sub

#End Region

    ''' <summary>
    ''' Calls one of the eight exporters, chosen by three inputs: the filter, produciPdf and the
    ''' role letter. Tutto, EsistentiSoloSuLeggiRuolo and EsistentiLeggiRuoloLeggiTarsu walk the
    ''' role holders and receive the filter. Any other filter walks the Tarsu subjects and does not
    ''' pass the filter on. Only L290 exporters receive progMinuta. A tipoRuolo other than "L" or
    ''' "P" matches no branch, so the run ends at once with no file and no message. For example,
    ''' filter 3 with produciPdf False and tipoRuolo "P" calls CsvTarsuPostel.
    ''' </summary>
    Sub PreparaReport(ByVal filtroTipoDati As TipoExport, ByVal filtroRuolo As String, ByVal filtroCatDMTarsu As String, ByVal nomeFileCSV As String, ByVal tipoRuolo As String, ByVal nomeFilePDF As String, ByVal progMinuta As String)

        If filtroTipoDati = TipoExport.EsistentiSoloSuLeggiRuolo Or filtroTipoDati = TipoExport.Tutto Or filtroTipoDati = TipoExport.EsistentiLeggiRuoloLeggiTarsu Then
            If produciPdf = False Then
                If tipoRuolo = "L" Then
                    CsvRuoloL290(filtroTipoDati, filtroRuolo, progMinuta, filtroCatDMTarsu, nomeFileCSV)
                ElseIf tipoRuolo = "P" Then
                    CsvRuoloPostel(filtroTipoDati, filtroRuolo, filtroCatDMTarsu, nomeFileCSV)
                End If
            Else
                If tipoRuolo = "L" Then
                    PdfRuoloL290(filtroTipoDati, filtroRuolo, progMinuta, filtroCatDMTarsu, nomeFilePDF)
                ElseIf tipoRuolo = "P" Then
                    PdfRuoloPostel(filtroTipoDati, filtroRuolo, filtroCatDMTarsu, nomeFilePDF)
                End If
            End If
        Else
            If produciPdf = False Then
                If tipoRuolo = "L" Then
                    CsvTarsuL290(filtroRuolo, progMinuta, filtroCatDMTarsu, nomeFileCSV)
                ElseIf tipoRuolo = "P" Then
                    CsvTarsuPostel(filtroRuolo, filtroCatDMTarsu, nomeFileCSV)
                End If

            Else
                If tipoRuolo = "L" Then
                    PdfTarsuL290(filtroRuolo, progMinuta, filtroCatDMTarsu, nomeFilePDF)
                ElseIf tipoRuolo = "P" Then
                    PdfTarsuPostel(filtroRuolo, filtroCatDMTarsu, nomeFilePDF)
                End If

            End If
        End If

    End Sub


    Public Sub CsvTarsuPostel(ByVal filtroRuolo As String, ByVal filtroCatDMTarsu As String, ByVal nomeFile As String)
        Dim stato As String = ""
        Dim errori As Integer = 0
        Dim ok As Boolean
        Dim testoRiga As String
        ' numeroRigheFile counts lines written to the current file. numeroFile numbers the files,
        ' starting at 1, so the first split file gets _2.
        Dim numeroFile, numeroRigheFile As Integer

        Dim numeroRiga As Integer
        Dim numeroFabbricati As String
        Dim sb As StreamWriter

        ' append False overwrites an existing file. Encoding.UTF8 makes the StreamWriter write a
        ' byte-order mark at the start of each file, split files included.
        sb = New StreamWriter(nomeFile, False, System.Text.Encoding.UTF8)

        numeroRiga = 1
        numeroFile = 1

        Dim ta As New Tarsu
        Dim ru As New RuoloEsplora

        Dim dtFabbricati2, dtSoggetto As DataTable
        ' Both lists are read before the loop; every Tarsu subject is then compared with every
        ' Postel holder, as in PdfTarsuPostel.
        dtSoggetto = ta.SoggettiRicerca("", "", "", "", "", "", "")

        Dim DtIntestatari As DataTable
        DtIntestatari = ru.IntestatarioRicercaPostel("", "", "", "", "", "", filtroRuolo, "", filtroCatDMTarsu)

        For cont As Integer = 0 To dtSoggetto.Rows.Count - 1

            Try
                If annullaExport Then
                    sb.Close()
                    Exit Sub
                End If
                ok = True

                ' The bar counts all Tarsu subjects, whether they are written or skipped.
                stato = "Analisi soggetto " & (cont + 1).ToString & " di " & dtSoggetto.Rows.Count & " con " & errori & " errori : " & dtSoggetto.Rows(cont)("Denominazione").ToString & " " & dtSoggetto.Rows(cont)("Nome")
                AggiornaTestoProgress(cont + 1, dtSoggetto.Rows.Count, stato)

                For k As Integer = 0 To DtIntestatari.Rows.Count - 1
                    If dtSoggetto.Rows(cont)("CF").ToString.ToUpper.Trim = DtIntestatari.Rows(k)("CODFISC").ToString.ToUpper.Trim And dtSoggetto.Rows(cont)("CF").ToString.Trim <> "" And DtIntestatari.Rows(k)("CODFISC").ToString.Trim <> "" Then
                        ok = False
                        Exit For
                    End If

                Next
                If ok Then
                    ' Looked up only for subjects that will be written. Its row count becomes
                    ' numeroFabbricati, a string repeated in the fourth field of every line of the
                    ' group.
                    dtFabbricati2 = ta.SoggettiFabbricatiRicerca(dtSoggetto.Rows(cont)("FlagGiuridica").ToString = "1", dtSoggetto.Rows(cont)("CF").ToString, dtSoggetto.Rows(cont)("Denominazione").ToString, dtSoggetto.Rows(cont)("Nome").ToString, dtSoggetto.Rows(cont)("CodiceSesso").ToString, dtSoggetto.Rows(cont)("DataNascita").ToString, dtSoggetto.Rows(cont)("CodiceComune").ToString, False)

                    numeroFabbricati = dtFabbricati2.Rows.Count.ToString

                    ' Caption line of the A section. For the third written subject with two
                    ' buildings it begins "3";A;D;"2"; the group number and count are quoted by
                    ' FormattaValoreCsv, while the letters and captions are not.
                    testoRiga = FormattaValoreCsv(numeroRiga) & _
                        ";A;D;" & _
                        FormattaValoreCsv(numeroFabbricati) & _
                        ";Cod.Fisc;Cognome/Denominazione e Nome;Data nasc.;Luogo nasc./ Sede;Sesso;"

                    sb.WriteLine(testoRiga)
                    numeroRigheFile = numeroRigheFile + 1

                    testoRiga = FormattaValoreCsv(numeroRiga) & _
                    ";A;I;"

                    testoRiga = testoRiga & _
                    FormattaValoreCsv(numeroFabbricati) & _
                    ";"
                    testoRiga = testoRiga & _
                    FormattaValoreCsv(dtSoggetto.Rows(cont)("CF").ToString) & _
                    ";"

                    ' Denominazione and Nome are quoted separately and joined by a space inside
                    ' one field, so the field holds two quoted values, such as "A" "B".
                    testoRiga = testoRiga & _
                    FormattaValoreCsv(dtSoggetto.Rows(cont)("Denominazione").ToString) & _
                    " " & _
                    FormattaValoreCsv(dtSoggetto.Rows(cont)("Nome").ToString) & _
                    ";"

                    testoRiga = testoRiga & _
                    FormattaValoreCsv(dtSoggetto.Rows(cont)("DataNascita").ToString) & _
                    ";"

                    ' Birthplace comes from the comune column and sex from Sesso, while the PDF
                    ' exporters print CodiceComune and CodiceSesso.
                    testoRiga = testoRiga & _
                    FormattaValoreCsv(dtSoggetto.Rows(cont)("comune").ToString) & _
                    ";"

                    testoRiga = testoRiga & _
                    FormattaValoreCsv(dtSoggetto.Rows(cont)("Sesso").ToString) & _
                    ";"

                    sb.WriteLine(testoRiga)
                    numeroRigheFile = numeroRigheFile + 1

                    ' The B caption line is written only when there is at least one building. Both
                    ' A lines are written for every written subject, with a count of 0 when it has
                    ' none.
                    If dtFabbricati2.Rows.Count > 0 Then

                        ' Seventeen B captions with no Denominatore field. The value line below
                        ' follows the same order, with SEZIONE before SUPERFICIE, which differs
                        ' from the PDF column order.
                        testoRiga = FormattaValoreCsv(numeroRiga) & _
                        ";B;D;" & _
                        FormattaValoreCsv(numeroFabbricati) & _
                        ";CAT.;" & _
                        "DESC. CAT.;" & _
                        "SEZIONE;" & _
                        "FOGLIO;" & _
                        "NUMERO;" & _
                        "SUBALTERNO;" & _
                        "SUPERFICIE CATASTALE;" & _
                        "TOTALE AMBIENTI;" & _
                        "TOTALE A;" & _
                        "TOTALE B;" & _
                        "TOTALE C;" & _
                        "TOTALE H;" & _
                        "INDIRIZZO;" & _
                        "LOCALITA;" & _
                        "PIANO;" & _
                        "INTERNO;" & _
                        "SCALA"

                        sb.WriteLine(testoRiga)
                        numeroRigheFile = numeroRigheFile + 1

                    End If

                    For Each row As DataRow In dtFabbricati2.Rows

                        testoRiga = FormattaValoreCsv(numeroRiga)
                        testoRiga = testoRiga & _
                                    ";B;I;"

                        testoRiga = testoRiga & _
                            FormattaValoreCsv(numeroFabbricati) & _
                            ";"

                        testoRiga = testoRiga & _
                            FormattaValoreCsv(row("Categoria").ToString) & _
                            ";"

                        testoRiga = testoRiga & _
                            FormattaValoreCsv(row("DescrizioneCategoria").ToString) & _
                            ";"

                        testoRiga = testoRiga & _
                            FormattaValoreCsv(row("SezUrb").ToString) & _
                            ";"

                        testoRiga = testoRiga & _
                            FormattaValoreCsv(row("Foglio").ToString) & _
                            ";"

                        testoRiga = testoRiga & _
                            FormattaValoreCsv(row("Numero").ToString) & _
                            ";"

                        testoRiga = testoRiga & _
                            FormattaValoreCsv(row("Sub").ToString) & _
                            ";"

                        testoRiga = testoRiga & _
                            FormattaValoreCsv(row("Superficie").ToString) & _
                            ";"

                        testoRiga = testoRiga & _
                            FormattaValoreCsv(row("TotAmb").ToString) & _
                            ";"

                        testoRiga = testoRiga & _
                            FormattaValoreCsv(row("TotA").ToString) & _
                            ";"

                        testoRiga = testoRiga & _
                            FormattaValoreCsv(row("TotB").ToString) & _
                            ";"

                        testoRiga = testoRiga & _
                            FormattaValoreCsv(row("TotC").ToString) & _
                            ";"

                        testoRiga = testoRiga & _
                            FormattaValoreCsv(row("TotH").ToString) & _
                            ";"

                        testoRiga = testoRiga & _
                            FormattaValoreCsv(row("IndirizzoFabbricato").ToString) & _
                            ";"

                        testoRiga = testoRiga & _
                            FormattaValoreCsv(row("Localita").ToString) & _
                            ";"

                        testoRiga = testoRiga & _
                            FormattaValoreCsv(row("Piano").ToString) & _
                            ";"

                        testoRiga = testoRiga & _
                            FormattaValoreCsv(row("Interno").ToString) & _
                            ";"

                        ' The last field has no trailing semicolon, so B value lines end without
                        ' the empty field that the A lines carry.
                        testoRiga = testoRiga & _
                            FormattaValoreCsv(row("Scala").ToString)

                        sb.WriteLine(testoRiga)
                        numeroRigheFile = numeroRigheFile + 1

                    Next

                    ' numeroRiga advances only after a complete written group, so skipped subjects
                    ' leave no gaps. If an exception stops a group part way, its lines stay in the
                    ' file and the number is not advanced, so the next written group uses the same
                    ' number.
                    numeroRiga = numeroRiga + 1

                End If

            Catch ex As Exception
                ' Counted and shown only in the next progress text.
                errori = errori + 1
            End Try
            ' This runs after every subject, whether written, skipped or failed. Group numbering
            ' carries on across files.
            If numeroRigheFile > maxRecordExcel Then
                numeroRigheFile = 0
                numeroFile = numeroFile + 1
                sb.Close()
                ' The new name is nomeFile with "_" and the file number inserted before its last
                ' four characters. For example, "C:\out\rep.csv" becomes "C:\out\rep_2.csv" for the
                ' second file. This needs a four-character extension such as ".csv".
                sb = New StreamWriter(nomeFile.Insert(nomeFile.Length - 4, "_" & numeroFile), False, System.Text.Encoding.UTF8)
            End If
        Next

        sb.Close()

        ' Shown from the worker thread once the loop completes. A cancelled run returns before
        ' this and gets the cancel message from RunWorkerCompleted instead.
        MessageBox.Show("Esportazione dati completata", "Processo terminato", MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

    ''' <summary>
    ''' Same output as CsvTarsuPostel, but the subjects are compared with the holders of an L290
    ''' role. Those holders are also filtered by progMinuta, and their fiscal code comes from
    ''' CFIntestatarioRuolo.
    ''' </summary>
    Public Sub CsvTarsuL290(ByVal filtroRuolo As String, ByVal filtroProgMinuta As String, ByVal filtroCatDMTarsu As String, ByVal nomeFile As String)
        Dim stato As String = ""
        Dim errori As Integer = 0
        Dim ok As Boolean
        Dim testoRiga As String
        ' numeroFile and numeroRigheFile work as in CsvTarsuPostel; numeroRigheFile starts at 0 as
        ' an unassigned Integer.
        Dim numeroFile, numeroRigheFile As Integer

        Dim numeroRiga As Integer
        Dim numeroFabbricati As String
        Dim sb As StreamWriter

        ' The first file uses the chosen name unchanged and overwrites any existing file.
        sb = New StreamWriter(nomeFile, False, System.Text.Encoding.UTF8)

        numeroRiga = 1
        numeroFile = 1

        Dim ta As New Tarsu
        Dim ru As New RuoloEsplora
        Dim dtFabbricati2, dtSoggetto As DataTable
        dtSoggetto = ta.SoggettiRicerca("", "", "", "", "", "", "")

        Dim DtIntestatari As DataTable
        ' Holders of the L290 role, read once with the role id, progMinuta and category filters,
        ' and scanned in full for each subject.
        DtIntestatari = ru.IntestatarioRicercaL290("", "", "", "", "", "", "", "", "", "", "", filtroRuolo, filtroProgMinuta, "", filtroCatDMTarsu)

        For cont As Integer = 0 To dtSoggetto.Rows.Count - 1

            Try
                If annullaExport Then
                    sb.Close()
                    Exit Sub
                End If
                ok = True

                stato = "Analisi soggetto " & (cont + 1).ToString & " di " & dtSoggetto.Rows.Count & " con " & errori & " errori : " & dtSoggetto.Rows(cont)("Denominazione").ToString & " " & dtSoggetto.Rows(cont)("Nome")
                AggiornaTestoProgress(cont + 1, dtSoggetto.Rows.Count, stato)

                For k As Integer = 0 To DtIntestatari.Rows.Count - 1
                    ' Case and surrounding spaces are ignored, and a blank code on either side
                    ' never matches, so subjects without a code are always written.
                    If dtSoggetto.Rows(cont)("CF").ToString.ToUpper.Trim = DtIntestatari.Rows(k)("CFIntestatarioRuolo").ToString.ToUpper.Trim And dtSoggetto.Rows(cont)("CF").ToString.Trim <> "" And DtIntestatari.Rows(k)("CFIntestatarioRuolo").ToString.Trim <> "" Then
                        ok = False
                        Exit For
                    End If

                Next
                If ok Then
                    ' Same eight-argument lookup as the PDF exporters, run only for subjects that
                    ' will be written.
                    dtFabbricati2 = ta.SoggettiFabbricatiRicerca(dtSoggetto.Rows(cont)("FlagGiuridica").ToString = "1", dtSoggetto.Rows(cont)("CF").ToString, dtSoggetto.Rows(cont)("Denominazione").ToString, dtSoggetto.Rows(cont)("Nome").ToString, dtSoggetto.Rows(cont)("CodiceSesso").ToString, dtSoggetto.Rows(cont)("DataNascita").ToString, dtSoggetto.Rows(cont)("CodiceComune").ToString, False)

                    numeroFabbricati = dtFabbricati2.Rows.Count.ToString

                    ' A caption line; its five captions match the five value fields written next.
                    testoRiga = FormattaValoreCsv(numeroRiga) & _
                        ";A;D;" & _
                        FormattaValoreCsv(numeroFabbricati) & _
                        ";Cod.Fisc;Cognome/Denominazione e Nome;Data nasc.;Luogo nasc./ Sede;Sesso;"

                    sb.WriteLine(testoRiga)
                    numeroRigheFile = numeroRigheFile + 1

                    testoRiga = FormattaValoreCsv(numeroRiga) & _
                    ";A;I;"

                    testoRiga = testoRiga & _
                    FormattaValoreCsv(numeroFabbricati) & _
                    ";"
                    testoRiga = testoRiga & _
                    FormattaValoreCsv(dtSoggetto.Rows(cont)("CF").ToString) & _
                    ";"

                    testoRiga = testoRiga & _
                    FormattaValoreCsv(dtSoggetto.Rows(cont)("Denominazione").ToString) & _
                    " " & _
                    FormattaValoreCsv(dtSoggetto.Rows(cont)("Nome").ToString) & _
                    ";"

                    testoRiga = testoRiga & _
                    FormattaValoreCsv(dtSoggetto.Rows(cont)("DataNascita").ToString) & _
                    ";"

                    testoRiga = testoRiga & _
                    FormattaValoreCsv(dtSoggetto.Rows(cont)("comune").ToString) & _
                    ";"

                    testoRiga = testoRiga & _
                    FormattaValoreCsv(dtSoggetto.Rows(cont)("Sesso").ToString) & _
                    ";"

                    sb.WriteLine(testoRiga)
                    numeroRigheFile = numeroRigheFile + 1

                    ' The B caption line appears only when the subject has buildings.
                    If dtFabbricati2.Rows.Count > 0 Then

                        testoRiga = FormattaValoreCsv(numeroRiga) & _
                        ";B;D;" & _
                        FormattaValoreCsv(numeroFabbricati) & _
                        ";CAT.;" & _
                        "DESC. CAT.;" & _
                        "SEZIONE;" & _
                        "FOGLIO;" & _
                        "NUMERO;" & _
                        "SUBALTERNO;" & _
                        "SUPERFICIE CATASTALE;" & _
                        "TOTALE AMBIENTI;" & _
                        "TOTALE A;" & _
                        "TOTALE B;" & _
                        "TOTALE C;" & _
                        "TOTALE H;" & _
                        "INDIRIZZO;" & _
                        "LOCALITA;" & _
                        "PIANO;" & _
                        "INTERNO;" & _
                        "SCALA"

                        sb.WriteLine(testoRiga)
                        numeroRigheFile = numeroRigheFile + 1

                    End If

                    For Each row As DataRow In dtFabbricati2.Rows

                        testoRiga = FormattaValoreCsv(numeroRiga)
                        testoRiga = testoRiga & _
                                            ";B;I;"

                        testoRiga = testoRiga & _
                            FormattaValoreCsv(numeroFabbricati) & _
                            ";"

                        testoRiga = testoRiga & _
                            FormattaValoreCsv(row("Categoria").ToString) & _
                            ";"

                        testoRiga = testoRiga & _
                            FormattaValoreCsv(row("DescrizioneCategoria").ToString) & _
                            ";"

                        testoRiga = testoRiga & _
                            FormattaValoreCsv(row("SezUrb").ToString) & _
                            ";"

                        testoRiga = testoRiga & _
                            FormattaValoreCsv(row("Foglio").ToString) & _
                            ";"

                        testoRiga = testoRiga & _
                            FormattaValoreCsv(row("Numero").ToString) & _
                            ";"

                        testoRiga = testoRiga & _
                            FormattaValoreCsv(row("Sub").ToString) & _
                            ";"

                        testoRiga = testoRiga & _
                            FormattaValoreCsv(row("Superficie").ToString) & _
                            ";"

                        testoRiga = testoRiga & _
                            FormattaValoreCsv(row("TotAmb").ToString) & _
                            ";"

                        testoRiga = testoRiga & _
                            FormattaValoreCsv(row("TotA").ToString) & _
                            ";"

                        testoRiga = testoRiga & _
                            FormattaValoreCsv(row("TotB").ToString) & _
                            ";"

                        testoRiga = testoRiga & _
                            FormattaValoreCsv(row("TotC").ToString) & _
                            ";"

                        testoRiga = testoRiga & _
                            FormattaValoreCsv(row("TotH").ToString) & _
                            ";"

                        testoRiga = testoRiga & _
                            FormattaValoreCsv(row("IndirizzoFabbricato").ToString) & _
                            ";"

                        testoRiga = testoRiga & _
                            FormattaValoreCsv(row("Localita").ToString) & _
                            ";"

                        testoRiga = testoRiga & _
                            FormattaValoreCsv(row("Piano").ToString) & _
                            ";"

                        testoRiga = testoRiga & _
                            FormattaValoreCsv(row("Interno").ToString) & _
                            ";"

                        testoRiga = testoRiga & _
                            FormattaValoreCsv(row("Scala").ToString)

                        sb.WriteLine(testoRiga)
                        numeroRigheFile = numeroRigheFile + 1

                    Next

                    ' numeroRiga counts written groups only; a group interrupted by an exception
                    ' keeps its lines and does not advance it.
                    numeroRiga = numeroRiga + 1

                End If

            Catch ex As Exception
                ' Counted and shown only in the next progress text.
                errori = errori + 1
            End Try
            ' The limit is tested outside the Try, so an exception while opening the next file
            ' ends the whole export and reaches RunWorkerCompleted as e.Error.
            If numeroRigheFile > maxRecordExcel Then
                numeroRigheFile = 0
                numeroFile = numeroFile + 1
                sb.Close()
                ' The first file keeps the plain name, and later ones are numbered from 2:
                ' "exp.csv" gives "exp_2.csv", then "exp_3.csv".
                sb = New StreamWriter(nomeFile.Insert(nomeFile.Length - 4, "_" & numeroFile), False, System.Text.Encoding.UTF8)
            End If
        Next

        sb.Close()

        ' Shown from the worker thread; RunWorkerCompleted runs only after the user closes it.
        MessageBox.Show("Esportazione dati completata", "Processo terminato", MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

    ''' <summary>
    ''' Writes the Postel role holders accepted by the data filter as CSV groups. The A section
    ''' holds the holder's fiscal code, name and address, and the B section the charge rows from
    ''' DatiContabiliRicercaPostel. For Tutto or EsistentiLeggiRuoloLeggiTarsu with a True
    ''' LeggiTarsu connection check, a D section lists the Tarsu buildings found for the same fiscal
    ''' code. Filtering against dtScarti follows the rules of PdfRuoloPostel, and file splitting
    ''' follows maxRecordExcel.
    ''' </summary>
    Public Sub CsvRuoloPostel(ByVal filtroTipoDati As TipoExport, ByVal filtroRuolo As String, ByVal filtroCatDMTarsu As String, ByVal nomeFile As String)
        Dim stato As String = ""
        Dim errori As Integer = 0
        Dim ok As Boolean
        Dim testoRiga As String
        Dim numeroRigheFile As Integer

        Dim numeroRiga, contatorePagina As Integer
        Dim numeroFabbricati As String


        Dim sb As StreamWriter
        sb = New StreamWriter(nomeFile, False, System.Text.Encoding.UTF8)

        Dim ru As New RuoloEsplora
        Dim ta As New Tarsu

        ' dtFabbricati supplies the count written in every line's fourth field. dtFabbricati2
        ' repeats the same lookup for the D section only when that section is allowed, so the
        ' count can be above zero even when no building lines are written.
        Dim dtScarti, dt, dtCartesianoPartiteETributi, dtFabbricati, dtFabbricati2 As DataTable
        dtScarti = Nothing

        ' contatorePagina numbers the output files; the first file is nomeFile itself.
        contatorePagina = 1
        numeroRiga = 1

        ' The Tarsu fiscal codes are loaded only for the two filters that compare them; for Tutto
        ' dtScarti stays Nothing and is never read.
        If filtroTipoDati = TipoExport.EsistentiSoloSuLeggiRuolo Or filtroTipoDati = TipoExport.EsistentiLeggiRuoloLeggiTarsu Then
            dtScarti = ta.SoggettiOttieniCodiceFiscalePIVA()
        End If

        dt = ru.IntestatarioRicercaPostel("", "", "", "", "", "", filtroRuolo, "", filtroCatDMTarsu)

        For cont As Integer = 0 To dt.Rows.Count - 1

            Try

                If annullaExport Then
                    sb.Close()
                    Exit Sub
                End If
                ok = True
                stato = "Analisi soggetto " & (cont + 1).ToString & " di " & dt.Rows.Count & " con " & errori & " errori : " & dt.Rows(cont)("NOME1").ToString
                AggiornaTestoProgress(cont + 1, dt.Rows.Count, stato)

                ' Same drop-on-match and keep-on-match rules as PdfRuoloPostel; a blank CODFISC
                ' never matches.
                If filtroTipoDati = TipoExport.EsistentiSoloSuLeggiRuolo Then

                    For k As Integer = 0 To dtScarti.Rows.Count - 1
                        If dt.Rows(cont)("CODFISC").ToString.ToUpper.Trim = dtScarti.Rows(k)("CF").ToString.ToUpper.Trim And dt.Rows(cont)("CODFISC").ToString.Trim <> "" And dtScarti.Rows(k)("CF").ToString.Trim <> "" Then
                            ok = False
                            Exit For
                        End If
                    Next

                ElseIf filtroTipoDati = TipoExport.EsistentiLeggiRuoloLeggiTarsu Then
                    ok = False
                    For k As Integer = 0 To dtScarti.Rows.Count - 1
                        If dt.Rows(cont)("CODFISC").ToString.ToUpper.Trim = dtScarti.Rows(k)("CF").ToString.ToUpper.Trim And dt.Rows(cont)("CODFISC").ToString.Trim <> "" And dtScarti.Rows(k)("CF").ToString.Trim <> "" Then
                            ok = True
                            Exit For
                        End If
                    Next
                End If

                If ok Then
                    ' Looked up for every written holder, whatever the filter or connection check,
                    ' because the count goes into every line.
                    dtFabbricati = ta.SoggettiFabbricatiRicerca(dt.Rows(cont)("CODFISC").ToString)

                    numeroFabbricati = dtFabbricati.Rows.Count.ToString

                    ' Six captions after the count, matching the six value fields of the next
                    ' line.
                    testoRiga = FormattaValoreCsv(numeroRiga) & _
                        ";A;D;" & _
                        FormattaValoreCsv(numeroFabbricati) & _
                        ";Cod.Fisc;Cognome/Denominazione e Nome;Indirizzo;Civico;Cap;Comune;"

                    sb.WriteLine(testoRiga)
                    numeroRigheFile = numeroRigheFile + 1

                    testoRiga = FormattaValoreCsv(numeroRiga) & _
                    ";A;I;"

                    testoRiga = testoRiga & _
                    FormattaValoreCsv(numeroFabbricati) & _
                    ";"
                    testoRiga = testoRiga & _
                    FormattaValoreCsv(dt.Rows(cont)("CODFISC").ToString) & _
                    ";"

                    testoRiga = testoRiga & _
                    FormattaValoreCsv(dt.Rows(cont)("NOME1").ToString) & _
                    ";"

                    testoRiga = testoRiga & _
                    FormattaValoreCsv(dt.Rows(cont)("IndirizzoDenominazione").ToString) & _
                    ";"

                    testoRiga = testoRiga & _
                 FormattaValoreCsv(dt.Rows(cont)("IndirizzoCivico").ToString) & _
                 ";"

                    testoRiga = testoRiga & _
                    FormattaValoreCsv(dt.Rows(cont)("CAP").ToString) & _
                    ";"

                    ' Same DEST plus bracketed PROV rule as the PDF holder table, quoted as one
                    ' field: DEST "X" with PROV "Y" gives "X(Y)".
                    testoRiga = testoRiga & _
                       FormattaValoreCsv(dt.Rows(cont)("DEST").ToString & IIf(dt.Rows(cont)("PROV").ToString.Trim <> "", "(" & dt.Rows(cont)("PROV").ToString.Trim & ")", "")) & _
                        ";"

                    sb.WriteLine(testoRiga)
                    numeroRigheFile = numeroRigheFile + 1

                    ' Keyed by fIDImport and IDRigaPoste, as in PdfRuoloPostel.
                    dtCartesianoPartiteETributi = ru.DatiContabiliRicercaPostel(dt.Rows(cont)("fIDImport").ToString, dt.Rows(cont)("IDRigaPoste").ToString)

                    ' The B caption line appears only when the holder has charge rows.
                    If dtCartesianoPartiteETributi.Rows.Count > 0 Then

                        ' Six captions matching the six value fields below. Each is followed by a
                        ' semicolon, so B lines end with an empty field.
                        testoRiga = FormattaValoreCsv(numeroRiga) & _
                            ";B;D;" & _
                            FormattaValoreCsv(numeroFabbricati) & _
                            ";Anno;" & _
                            "Causale;" & _
                            "Ubic.;" & _
                            "Importo;" & _
                            "MQ;" & _
                            "Cat.;"

                        sb.WriteLine(testoRiga)
                        numeroRigheFile = numeroRigheFile + 1

                    End If

                    For y As Integer = 0 To dtCartesianoPartiteETributi.Rows.Count - 1
                        testoRiga = FormattaValoreCsv(numeroRiga) & _
                                            ";B;I;"

                        testoRiga = testoRiga & _
                        FormattaValoreCsv(numeroFabbricati) & _
                        ";"

                        testoRiga = testoRiga & _
                        FormattaValoreCsv(dtCartesianoPartiteETributi.Rows(y)("Anno").ToString) & _
                        ";"


                        testoRiga = testoRiga & _
                        FormattaValoreCsv(dtCartesianoPartiteETributi.Rows(y)("CAUSALE").ToString) & _
                        ";"

                        testoRiga = testoRiga & _
                        FormattaValoreCsv(dtCartesianoPartiteETributi.Rows(y)("UBIC").ToString) & _
                        ";"

                        testoRiga = testoRiga & _
                        FormattaValoreCsv(dtCartesianoPartiteETributi.Rows(y)("Importo").ToString) & _
                        ";"

                        testoRiga = testoRiga & _
                        FormattaValoreCsv(dtCartesianoPartiteETributi.Rows(y)("MQ").ToString) & _
                        ";"

                        testoRiga = testoRiga & _
                        FormattaValoreCsv(dtCartesianoPartiteETributi.Rows(y)("CAT").ToString) & _
                        ";"

                        sb.WriteLine(testoRiga)
                        numeroRigheFile = numeroRigheFile + 1

                    Next

                    ' D section conditions: filter Tutto or EsistentiLeggiRuoloLeggiTarsu and a
                    ' True connection check. Both operands of And are evaluated, so the check runs
                    ' for every written holder. Postel holders get no C section.
                    If (filtroTipoDati = TipoExport.Tutto Or filtroTipoDati = TipoExport.EsistentiLeggiRuoloLeggiTarsu) And LicenseManager.ProductConnection.ProductConnectionIsValid(LicenseManager.ProductInfo.ProductType.LeggiTarsu) Then


                        dtFabbricati2 = ta.SoggettiFabbricatiRicerca(dt.Rows(cont)("CODFISC").ToString)

                        If dtFabbricati2.Rows.Count > 0 Then

                            ' D captions include Denominatore and follow the PDF column order,
                            ' unlike the B building captions of the Tarsu exports.
                            testoRiga = FormattaValoreCsv(numeroRiga) & _
                                ";D;D;" & _
                                FormattaValoreCsv(numeroFabbricati) & _
                                ";Cat.;" & _
                                "Descrizione Cat.;" & _
                                "Sup.Catastale;" & _
                                "Sup.Ambiente;" & _
                                "Sezione;" & _
                                "Foglio;" & _
                                "Numero;" & _
                                "Denominatore;" & _
                                "Subalterno;" & _
                                "Tot.A;" & _
                                "Tot.B;" & _
                                "Tot.C;" & _
                                "Tot.H;" & _
                                "Località;" & _
                                "Indirizzo;" & _
                                "Piano;" & _
                                "Interno;" & _
                                "Scala;"

                            sb.WriteLine(testoRiga)
                            numeroRigheFile = numeroRigheFile + 1

                        End If

                        For x As Integer = 0 To dtFabbricati2.Rows.Count - 1

                            testoRiga = FormattaValoreCsv(numeroRiga)
                            testoRiga = testoRiga & _
                                                ";D;I;"

                            testoRiga = testoRiga & _
                                FormattaValoreCsv(numeroFabbricati) & _
                                ";"

                            testoRiga = testoRiga & _
                                FormattaValoreCsv(dtFabbricati2.Rows(x)("Categoria").ToString) & _
                                ";"

                            testoRiga = testoRiga & _
                                FormattaValoreCsv(dtFabbricati2.Rows(x)("DescrizioneCategoria").ToString) & _
                                ";"

                            testoRiga = testoRiga & _
                                FormattaValoreCsv(dtFabbricati2.Rows(x)("Superficie").ToString) & _
                                ";"

                            testoRiga = testoRiga & _
                                FormattaValoreCsv(dtFabbricati2.Rows(x)("TotAmb").ToString) & _
                                ";"

                            testoRiga = testoRiga & _
                                FormattaValoreCsv(dtFabbricati2.Rows(x)("SezUrb").ToString) & _
                                ";"

                            testoRiga = testoRiga & _
                                FormattaValoreCsv(dtFabbricati2.Rows(x)("Foglio").ToString) & _
                                ";"

                            testoRiga = testoRiga & _
                                FormattaValoreCsv(dtFabbricati2.Rows(x)("Numero").ToString) & _
                                ";"

                            testoRiga = testoRiga & _
                                FormattaValoreCsv(dtFabbricati2.Rows(x)("Denominatore").ToString) & _
                                ";"

                            testoRiga = testoRiga & _
                                FormattaValoreCsv(dtFabbricati2.Rows(x)("Sub").ToString) & _
                                ";"

                            testoRiga = testoRiga & _
                                FormattaValoreCsv(dtFabbricati2.Rows(x)("TotA").ToString) & _
                                ";"

                            testoRiga = testoRiga & _
                                FormattaValoreCsv(dtFabbricati2.Rows(x)("TotB").ToString) & _
                                ";"

                            testoRiga = testoRiga & _
                                FormattaValoreCsv(dtFabbricati2.Rows(x)("TotC").ToString) & _
                                ";"

                            testoRiga = testoRiga & _
                                FormattaValoreCsv(dtFabbricati2.Rows(x)("TotH").ToString) & _
                                ";"

                            testoRiga = testoRiga & _
                                FormattaValoreCsv(dtFabbricati2.Rows(x)("Localita").ToString) & _
                                ";"

                            testoRiga = testoRiga & _
                                FormattaValoreCsv(dtFabbricati2.Rows(x)("IndirizzoFabbricato").ToString) & _
                                ";"

                            testoRiga = testoRiga & _
                                FormattaValoreCsv(dtFabbricati2.Rows(x)("Piano").ToString) & _
                                ";"

                            testoRiga = testoRiga & _
                                FormattaValoreCsv(dtFabbricati2.Rows(x)("Interno").ToString) & _
                                ";"

                            testoRiga = testoRiga & _
                                FormattaValoreCsv(dtFabbricati2.Rows(x)("Scala").ToString) & _
                                ";"

                            sb.WriteLine(testoRiga)
                            numeroRigheFile = numeroRigheFile + 1

                        Next

                    End If

                    ' Advanced only after the whole group is written, so group numbers stay
                    ' consecutive across split files.
                    numeroRiga = numeroRiga + 1


                End If

            Catch ex As Exception
                ' Counted and shown only in the next progress text.
                errori = errori + 1
            End Try

            ' Tested after every holder, outside the Try, so an error while opening the next file
            ' ends the run through e.Error.
            If numeroRigheFile > maxRecordExcel Then
                numeroRigheFile = 0
                contatorePagina = contatorePagina + 1
                sb.Close()
                ' The split name is built from nomeFile with "_" and contatorePagina
                ' before the last four characters, so "rep.csv" becomes "rep_2.csv".
                sb = New StreamWriter(nomeFile.Insert(nomeFile.Length - 4, "_" & contatorePagina), False, System.Text.Encoding.UTF8)
            End If

        Next

        sb.Close()

        ' Shown from the worker thread; cancelled runs return earlier and never reach it.
        MessageBox.Show("Esportazione dati completata", "Processo terminato", MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

    ''' <summary>
    ''' L290 counterpart of CsvRuoloPostel with an extra section. A holds the holder, B the tax rows
    ''' from DatiContabiliRicercaL290, C the co-holders from CointestatariRicercaL290, and D the
    ''' Tarsu buildings under the same conditions as in CsvRuoloPostel. A, B and C lines are padded
    ''' with empty fields, so the caption and value lines of a section put each field in the same
    ''' column.
    ''' </summary>
    Public Sub CsvRuoloL290(ByVal filtroTipoDati As TipoExport, ByVal filtroRuolo As String, ByVal filtroProgMinuta As String, ByVal filtroCatDMTarsu As String, ByVal nomeFile As String)
        Dim stato As String = ""
        Dim errori As Integer = 0
        Dim ok As Boolean
        Dim testoRiga As String
        Dim numeroRigheFile As Integer

        Dim numeroRiga, contatorePagina As Integer
        Dim numeroFabbricati As String


        Dim sb As StreamWriter
        sb = New StreamWriter(nomeFile, False, System.Text.Encoding.UTF8)

        Dim ru As New RuoloEsplora
        Dim ta As New Tarsu

        Dim dtScarti, dt, dtCartesianoPartiteETributi, dtCointestatari, dtFabbricati, dtFabbricati2 As DataTable
        dtScarti = Nothing

        contatorePagina = 1
        numeroRiga = 1

        ' Loaded only for the filters that compare fiscal codes; for Tutto dtScarti stays Nothing.
        If filtroTipoDati = TipoExport.EsistentiSoloSuLeggiRuolo Or filtroTipoDati = TipoExport.EsistentiLeggiRuoloLeggiTarsu Then
            dtScarti = ta.SoggettiOttieniCodiceFiscalePIVA()
        End If

        ' Read once with the role id, progMinuta and category text, as in PdfRuoloL290.
        dt = ru.IntestatarioRicercaL290("", "", "", "", "", "", "", "", "", "", "", filtroRuolo, filtroProgMinuta, "", filtroCatDMTarsu)

        For cont As Integer = 0 To dt.Rows.Count - 1

            Try

                If annullaExport Then
                    sb.Close()
                    Exit Sub
                End If
                ok = True
                stato = "Analisi soggetto " & (cont + 1).ToString & " di " & dt.Rows.Count & " con " & errori & " errori : " & dt.Rows(cont)("Denominazione").ToString
                AggiornaTestoProgress(cont + 1, dt.Rows.Count, stato)

                ' Same drop-on-match and keep-on-match rules as PdfRuoloL290, applied to
                ' CFIntestatarioRuolo.
                If filtroTipoDati = TipoExport.EsistentiSoloSuLeggiRuolo Then

                    For k As Integer = 0 To dtScarti.Rows.Count - 1
                        If dt.Rows(cont)("CFIntestatarioRuolo").ToString.ToUpper.Trim = dtScarti.Rows(k)("CF").ToString.ToUpper.Trim And dt.Rows(cont)("CFIntestatarioRuolo").ToString.Trim <> "" And dtScarti.Rows(k)("CF").ToString.Trim <> "" Then
                            ok = False
                            Exit For
                        End If
                    Next

                ElseIf filtroTipoDati = TipoExport.EsistentiLeggiRuoloLeggiTarsu Then
                    ok = False
                    For k As Integer = 0 To dtScarti.Rows.Count - 1
                        If dt.Rows(cont)("CFIntestatarioRuolo").ToString.ToUpper.Trim = dtScarti.Rows(k)("CF").ToString.ToUpper.Trim And dt.Rows(cont)("CFIntestatarioRuolo").ToString.Trim <> "" And dtScarti.Rows(k)("CF").ToString.Trim <> "" Then
                            ok = True
                            Exit For
                        End If
                    Next
                End If

                If ok Then
                    ' Looked up for every written holder; only its row count is used, and it goes
                    ' into every line of the group.
                    dtFabbricati = ta.SoggettiFabbricatiRicerca(dt.Rows(cont)("CFIntestatarioRuolo").ToString)

                    numeroFabbricati = dtFabbricati.Rows.Count.ToString

                    ' The caption line ends with ten semicolons after Sesso, the same padding as
                    ' the value line, so Indirizzo, Civico, Cap and Comune line up with their
                    ' values.
                    testoRiga = FormattaValoreCsv(numeroRiga) & _
                        ";A;D;" & _
                        FormattaValoreCsv(numeroFabbricati) & _
                        ";Cod.Fisc;Cognome/Denominazione e Nome;Data nasc.;Luogo nasc.;Sesso;;;;;;;;;;Indirizzo;Civico;Cap;Comune;"

                    sb.WriteLine(testoRiga)
                    numeroRigheFile = numeroRigheFile + 1

                    testoRiga = FormattaValoreCsv(numeroRiga) & _
                    ";A;I;"

                    testoRiga = testoRiga & _
                    FormattaValoreCsv(numeroFabbricati) & _
                    ";"
                    testoRiga = testoRiga & _
                    FormattaValoreCsv(dt.Rows(cont)("CFIntestatarioRuolo").ToString) & _
                    ";"

                    testoRiga = testoRiga & _
                    FormattaValoreCsv(dt.Rows(cont)("Denominazione").ToString) & _
                    ";"

                    testoRiga = testoRiga & _
                        FormattaValoreCsv(dt.Rows(cont)("DataNascita").ToString) & _
                        ";"

                    testoRiga = testoRiga & _
                        FormattaValoreCsv(dt.Rows(cont)("ComuneNascita").ToString) & _
                        ";"

                    ' Ten semicolons after Sesso: one ends the field and nine empty fields follow,
                    ' so Indirizzo lands in field 19, as on the caption line.
                    testoRiga = testoRiga & _
                        FormattaValoreCsv(dt.Rows(cont)("Sesso").ToString) & _
                        ";;;;;;;;;;"

                    testoRiga = testoRiga & _
                     FormattaValoreCsv(dt.Rows(cont)("Indirizzo").ToString) & _
                     ";"
                    testoRiga = testoRiga & _
                    FormattaValoreCsv(dt.Rows(cont)("Civico").ToString) & _
                    ";"

                    testoRiga = testoRiga & _
                    FormattaValoreCsv(dt.Rows(cont)("CAP").ToString) & _
                    ";"

                    testoRiga = testoRiga & _
                    FormattaValoreCsv(dt.Rows(cont)("RecapitoComune").ToString) & _
                    ";"


                    sb.WriteLine(testoRiga)
                    numeroRigheFile = numeroRigheFile + 1

                    ' Tax rows keyed by fIDImport and codicePartita, the same keys used for the
                    ' co-holders below.
                    dtCartesianoPartiteETributi = ru.DatiContabiliRicercaL290(dt.Rows(cont)("fIDImport").ToString, dt.Rows(cont)("codicePartita").ToString)


                    If dtCartesianoPartiteETributi.Rows.Count > 0 Then

                        ' The padding mirrors the value lines: nine empty fields after Imposta and
                        ' three after the description, so Cod.Tributo sits in field 18 on both
                        ' lines.
                        testoRiga = FormattaValoreCsv(numeroRiga) & _
                            ";B;D;" & _
                            FormattaValoreCsv(numeroFabbricati) & _
                            ";Anno;" & _
                            "Info Cartella;" & _
                            "Imponibile;" & _
                            "Imposta;;;;;;;;;;" & _
                            "Cod.Tributo;" & _
                            "Descrizione tributo;;;;"

                        sb.WriteLine(testoRiga)
                        numeroRigheFile = numeroRigheFile + 1

                    End If

                    ' One B value line per tax row, with the same padding as the caption.
                    For y As Integer = 0 To dtCartesianoPartiteETributi.Rows.Count - 1
                        testoRiga = FormattaValoreCsv(numeroRiga) & _
                                            ";B;I;"

                        testoRiga = testoRiga & _
                        FormattaValoreCsv(numeroFabbricati) & _
                        ";"

                        testoRiga = testoRiga & _
                        FormattaValoreCsv(dtCartesianoPartiteETributi.Rows(y)("AnnoRiferimento").ToString) & _
                        ";"

                        testoRiga = testoRiga & _
                        FormattaValoreCsv(dtCartesianoPartiteETributi.Rows(y)("InformazioniCartella").ToString) & _
                        ";"

                        testoRiga = testoRiga & _
                        FormattaValoreCsv(dtCartesianoPartiteETributi.Rows(y)("Imponibile").ToString) & _
                        ";"

                        testoRiga = testoRiga & _
                        FormattaValoreCsv(dtCartesianoPartiteETributi.Rows(y)("Imposta").ToString) & _
                        ";;;;;;;;;;"

                        testoRiga = testoRiga & _
                     FormattaValoreCsv(dtCartesianoPartiteETributi.Rows(y)("CodiceTributo").ToString) & _
                     ";"
                        testoRiga = testoRiga & _
                        FormattaValoreCsv(dtCartesianoPartiteETributi.Rows(y)("DescrizioneTributo").ToString) & _
                        ";;;;"

                        sb.WriteLine(testoRiga)
                        numeroRigheFile = numeroRigheFile + 1

                    Next

                    'ricerca CoINTESTATARI
                    dtCointestatari = ru.CointestatariRicercaL290(dt.Rows(cont)("fIDImport").ToString, dt.Rows(cont)("codicePartita").ToString)

                    ' The C caption line appears only when the partita has at least one co-holder.
                    If dtCointestatari.Rows.Count > 0 Then

                        ' Same captions and padding as the A caption line, so co-holder fields
                        ' fall in the holder's columns.
                        testoRiga = FormattaValoreCsv(numeroRiga) & _
                            ";C;D;" & _
                            FormattaValoreCsv(numeroFabbricati) & _
                            ";Cod.Fisc;Cognome/Denominazione e Nome;Data nasc.;Luogo nasc.;Sesso;;;;;;;;;;Indirizzo;Civico;Cap;Comune;"

                        sb.WriteLine(testoRiga)
                        numeroRigheFile = numeroRigheFile + 1

                    End If

                    For p As Integer = 0 To dtCointestatari.Rows.Count - 1

                        testoRiga = FormattaValoreCsv(numeroRiga) & _
                                             ";C;I;"

                        testoRiga = testoRiga & _
                        FormattaValoreCsv(numeroFabbricati) & _
                        ";"

                        testoRiga = testoRiga & _
                        FormattaValoreCsv(dtCointestatari.Rows(p)("CodiceFiscaleDebitore").ToString) & _
                        ";"

                        ' Cognome and Nome are quoted separately and joined by a space inside one
                        ' field, as in the Tarsu exports.
                        testoRiga = testoRiga & _
                        FormattaValoreCsv(dtCointestatari.Rows(p)("Cognome").ToString) & _
                        " " & _
                        FormattaValoreCsv(dtCointestatari.Rows(p)("Nome").ToString) & _
                        ";"

                        testoRiga = testoRiga & _
                        FormattaValoreCsv(dtCointestatari.Rows(p)("DataNascita").ToString) & _
                        ";"

                        testoRiga = testoRiga & _
                        FormattaValoreCsv(dtCointestatari.Rows(p)("ComuneNascita").ToString) & _
                        ";"

                        ' Same ten-semicolon padding as the holder's A line, so the address fields
                        ' of co-holders land in fields 19 to 22.
                        testoRiga = testoRiga & _
                        FormattaValoreCsv(dtCointestatari.Rows(p)("Sesso").ToString) & _
                        ";;;;;;;;;;"

                        testoRiga = testoRiga & _
                     FormattaValoreCsv(dtCointestatari.Rows(p)("Indirizzo").ToString) & _
                     ";"
                        testoRiga = testoRiga & _
                        FormattaValoreCsv(dtCointestatari.Rows(p)("Civico").ToString) & _
                        ";"

                        testoRiga = testoRiga & _
                        FormattaValoreCsv(dtCointestatari.Rows(p)("CAP").ToString) & _
                        ";"

                        testoRiga = testoRiga & _
                        FormattaValoreCsv(dtCointestatari.Rows(p)("RecapitoComune").ToString) & _
                        ";"

                        sb.WriteLine(testoRiga)
                        numeroRigheFile = numeroRigheFile + 1

                    Next

                    ' D section only for Tutto or EsistentiLeggiRuoloLeggiTarsu with a True
                    ' connection check; And evaluates both operands, so the check runs for every
                    ' written holder.
                    If (filtroTipoDati = TipoExport.Tutto Or filtroTipoDati = TipoExport.EsistentiLeggiRuoloLeggiTarsu) And LicenseManager.ProductConnection.ProductConnectionIsValid(LicenseManager.ProductInfo.ProductType.LeggiTarsu) Then


                        ' A second lookup with the same fiscal code as dtFabbricati, whose count
                        ' already fills the fourth field.
                        dtFabbricati2 = ta.SoggettiFabbricatiRicerca(dt.Rows(cont)("CFIntestatarioRuolo").ToString)

                        If dtFabbricati2.Rows.Count > 0 Then

                            ' D captions include Denominatore and end with a semicolon, like each
                            ' value field below.
                            testoRiga = FormattaValoreCsv(numeroRiga) & _
                                ";D;D;" & _
                                FormattaValoreCsv(numeroFabbricati) & _
                                ";Cat.;" & _
                                "Descrizione Cat.;" & _
                                "Sup.Catastale;" & _
                                "Sup.Ambiente;" & _
                                "Sezione;" & _
                                "Foglio;" & _
                                "Numero;" & _
                                "Denominatore;" & _
                                "Subalterno;" & _
                                "Tot.A;" & _
                                "Tot.B;" & _
                                "Tot.C;" & _
                                "Tot.H;" & _
                                "Località;" & _
                                "Indirizzo;" & _
                                "Piano;" & _
                                "Interno;" & _
                                "Scala;"

                            sb.WriteLine(testoRiga)
                            numeroRigheFile = numeroRigheFile + 1

                        End If

                        For x As Integer = 0 To dtFabbricati2.Rows.Count - 1

                            testoRiga = FormattaValoreCsv(numeroRiga)
                            testoRiga = testoRiga & _
                                                ";D;I;"

                            testoRiga = testoRiga & _
                                FormattaValoreCsv(numeroFabbricati) & _
                                ";"

                            testoRiga = testoRiga & _
                                FormattaValoreCsv(dtFabbricati2.Rows(x)("Categoria").ToString) & _
                                ";"

                            testoRiga = testoRiga & _
                                FormattaValoreCsv(dtFabbricati2.Rows(x)("DescrizioneCategoria").ToString) & _
                                ";"

                            testoRiga = testoRiga & _
                                FormattaValoreCsv(dtFabbricati2.Rows(x)("Superficie").ToString) & _
                                ";"

                            testoRiga = testoRiga & _
                                FormattaValoreCsv(dtFabbricati2.Rows(x)("TotAmb").ToString) & _
                                ";"

                            testoRiga = testoRiga & _
                                FormattaValoreCsv(dtFabbricati2.Rows(x)("SezUrb").ToString) & _
                                ";"

                            testoRiga = testoRiga & _
                                FormattaValoreCsv(dtFabbricati2.Rows(x)("Foglio").ToString) & _
                                ";"

                            testoRiga = testoRiga & _
                                FormattaValoreCsv(dtFabbricati2.Rows(x)("Numero").ToString) & _
                                ";"

                            testoRiga = testoRiga & _
                                FormattaValoreCsv(dtFabbricati2.Rows(x)("Denominatore").ToString) & _
                                ";"

                            testoRiga = testoRiga & _
                                FormattaValoreCsv(dtFabbricati2.Rows(x)("Sub").ToString) & _
                                ";"

                            testoRiga = testoRiga & _
                                FormattaValoreCsv(dtFabbricati2.Rows(x)("TotA").ToString) & _
                                ";"

                            testoRiga = testoRiga & _
                                FormattaValoreCsv(dtFabbricati2.Rows(x)("TotB").ToString) & _
                                ";"

                            testoRiga = testoRiga & _
                                FormattaValoreCsv(dtFabbricati2.Rows(x)("TotC").ToString) & _
                                ";"

                            testoRiga = testoRiga & _
                                FormattaValoreCsv(dtFabbricati2.Rows(x)("TotH").ToString) & _
                                ";"

                            testoRiga = testoRiga & _
                                FormattaValoreCsv(dtFabbricati2.Rows(x)("Localita").ToString) & _
                                ";"

                            testoRiga = testoRiga & _
                                FormattaValoreCsv(dtFabbricati2.Rows(x)("IndirizzoFabbricato").ToString) & _
                                ";"

                            testoRiga = testoRiga & _
                                FormattaValoreCsv(dtFabbricati2.Rows(x)("Piano").ToString) & _
                                ";"

                            testoRiga = testoRiga & _
                                FormattaValoreCsv(dtFabbricati2.Rows(x)("Interno").ToString) & _
                                ";"

                            testoRiga = testoRiga & _
                                FormattaValoreCsv(dtFabbricati2.Rows(x)("Scala").ToString) & _
                                ";"

                            sb.WriteLine(testoRiga)
                            numeroRigheFile = numeroRigheFile + 1

                        Next

                    End If

                    ' Advanced only after the whole group, including the optional D section, is
                    ' written.
                    numeroRiga = numeroRiga + 1

                End If

            Catch ex As Exception
                ' Counted and shown only in the next progress text; lines already written for the
                ' holder stay in the file.
                errori = errori + 1
            End Try

            ' Tested after every holder, outside the Try; a holder whose lines pass the limit
            ' still finishes in the current file.
            If numeroRigheFile > maxRecordExcel Then
                numeroRigheFile = 0
                contatorePagina = contatorePagina + 1
                sb.Close()
                ' The split name is built from nomeFile with "_" and contatorePagina
                ' before the last four characters, so "rep.csv" becomes "rep_2.csv".
                sb = New StreamWriter(nomeFile.Insert(nomeFile.Length - 4, "_" & contatorePagina), False, System.Text.Encoding.UTF8)
            End If

        Next

        sb.Close()

        ' Shown from the worker thread; a cancelled run returns before this line.
        MessageBox.Show("Esportazione dati completata", "Processo terminato", MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub


    ''' <summary>
    ''' Quotes a CSV field and doubles every embedded quote, so a;b"c becomes "a;b""c" and a
    ''' semicolon inside a value stays in one field. Nothing returns an empty string without quotes,
    ''' while an empty string returns two quotes. Integer arguments such as numeroRiga are converted
    ''' to text first, so 12 becomes "12" with quotes.
    ''' </summary>
    Public Function FormattaValoreCsv(ByVal valore As String) As String
        If valore Is Nothing Then
            Return ""
        End If
        Return """" & valore.Replace("""", """""") & """"
    End Function

    ''' <summary>
    ''' Same signature as AggiornaTestoProgress, so the method can hand itself to Invoke.
    ''' </summary>
    Delegate Sub AggiornaTestoProgressDelegato(ByVal valCorrente As Integer, ByVal totale As Integer, ByVal DescrizioneExpor As String)

    ''' <summary>
    ''' Called from the worker for each subject, and once from the cancel button on the UI thread.
    ''' Invoke is synchronous, so the worker waits until the controls have been updated.
    ''' </summary>
    Sub AggiornaTestoProgress(ByVal valCorrente As Integer, ByVal totale As Integer, ByVal DescrizioneExpor As String)
        If Me.InvokeRequired Then
            Me.Invoke(New AggiornaTestoProgressDelegato(AddressOf AggiornaTestoProgress), New Object() {valCorrente, totale, DescrizioneExpor})
        Else
            lblStatoExport.Text = DescrizioneExpor
            ' Maximum is set before Value because a Value outside the current range throws. A run
            ' that starts after a cancel has left Maximum at 0 would otherwise fail on its first
            ' update. valCorrente never exceeds totale, since it is the loop index plus one.
            pbxStatoExport.Maximum = totale
            pbxStatoExport.Value = valCorrente
            If annullaExport = False Then
                ' Subject 3 of 8 gives 3 / 8 * 100 = 37.5, shown as 37.50% with the current
                ' culture's decimal separator. In VB, / returns a Double, so no integer truncation
                ' occurs.
                lblPercentuale.Text = String.Format("{0:F2}%", Math.Round(valCorrente / totale * 100, 2))
            End If

        End If

    End Sub


    Private Sub frmExportCSV_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Fills the role list when the form loads, before any export can start.
        CaricaCombo()
    End Sub

    Sub CaricaCombo()

        Fn.ComboRiempi(cmbFiltroRuolo, Tipologiche.OttieniRuoli(), "DescrizioneRuolo", "CodiceFlussoRuolo", False, True)

        ' The first role is preselected when the list has items; with none, the role check in
        ' ControllaScelta stops any export.
        If cmbFiltroRuolo.Items.Count > 0 Then
            cmbFiltroRuolo.SelectedIndex = 0
        End If

    End Sub
    ''' <summary>
    ''' PDF counterpart of btnFileCSV_Click. It differs only in setting produciPdf to True first, so
    ''' ControllaScelta requires txtNomeFilePDF and PreparaReport picks a PDF exporter.
    ''' </summary>
    Private Sub btnFilePDF_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFilePDF.Click
        produciPdf = True
        If ControllaScelta() Then
            btnAnnullaExport.Visible = True
            btnFileCSV.Visible = False
            btnFilePDF.Visible = False
            pnlPercorsoFileCsv.Visible = False
            pnlPercorsoFilePDF.Visible = False
            pbxCSV.Visible = False
            pbxPDF.Visible = False
            pnlStep1.Enabled = False

            Dim idImport, progMinuta As String
            ' Same split of the combo value as the CSV handler; a value with no ç makes index 1 on
            ' the next line throw.
            idImport = Fn.ComboOttieniValore(cmbFiltroRuolo).ToString.Substring(1).Split("ç"c)(0).ToString
            progMinuta = Fn.ComboOttieniValore(cmbFiltroRuolo).ToString.Substring(1).Split("ç"c)(1).ToString


            ' The element order must match btnFileCSV_Click, because DoWork reads the array by
            ' position.
            bckPreparaReport.RunWorkerAsync(New Object() {cmbFiltroDati.SelectedIndex.ToString, idImport, txtFiltroCategoriaDatiMetriciTARSU.Text, txtNomeFileCSV.Text, OttieniTipoRuolo(), txtNomeFilePDF.Text, progMinuta})

        End If


    End Sub


    ''' <summary>
    ''' Builds an iTextSharp Cell that holds a Helvetica phrase from MyFont. A colspan or rowspan of
    ''' 0 leaves the cell's own default. With bCell at its default of 0, the overall border width is
    ''' 0 and each side takes its own width, also 0 by default. No call in this file passes border
    ''' widths, so every cell created here has zero-width borders. When borderColorBottom is True,
    ''' the top border colour is set to red.
    ''' </summary>
    Function NewCell(ByVal text As String, Optional ByVal size As Integer = 7, Optional ByVal bold As Boolean = False, Optional ByVal color As iTextSharp.text.BaseColor = Nothing, Optional ByVal OrzAlign As Integer = Element.ALIGN_LEFT, Optional ByVal VerAlign As Integer = Element.ALIGN_TOP, Optional ByVal colspan As Integer = 0, Optional ByVal rowspan As Integer = 0, Optional ByVal bCell As Integer = 0, Optional ByVal bTop As Integer = 0, Optional ByVal bLeft As Integer = 0, Optional ByVal bRight As Integer = 0, Optional ByVal bBottom As Integer = 0, Optional ByVal corsivo As Boolean = False, Optional ByVal borderColorBottom As Boolean = False) As Cell

        Dim cella As New Cell(MyFont(text, size, bold, corsivo))

        With cella
            .HorizontalAlignment = OrzAlign
            .VerticalAlignment = VerAlign
            If Not color Is Nothing Then .BackgroundColor = color
            If colspan <> 0 Then .Colspan = colspan
            If rowspan <> 0 Then .Rowspan = rowspan

            .BorderWidth = bCell

            If bCell = 0 Then
                .BorderWidthTop = bTop
                .BorderWidthLeft = bLeft
                .BorderWidthRight = bRight
                .BorderWidthBottom = bBottom
            End If

            If borderColorBottom Then
                .BorderColorTop = New iTextSharp.text.BaseColor(System.Drawing.Color.Red)
            End If

        End With

        Return cella

    End Function


    ''' <summary>
    ''' Combines the two flags into one style: bold with corsivo gives BOLDITALIC, bold alone BOLD,
    ''' corsivo alone ITALIC, and neither NORMAL. The font comes from FontFactory by the name
    ''' Helvetica at the requested size.
    ''' </summary>
    Private Function MyFont(ByVal text As String, ByVal size As Integer, Optional ByVal bold As Boolean = False, Optional ByVal corsivo As Boolean = False) As iTextSharp.text.Phrase

        Dim corsivoOBold As Integer

        If bold Then
            If corsivo Then
                corsivoOBold = iTextSharp.text.Font.BOLDITALIC
            Else
                corsivoOBold = iTextSharp.text.Font.BOLD
            End If
        Else
            If corsivo Then
                corsivoOBold = iTextSharp.text.Font.ITALIC
            Else
                corsivoOBold = iTextSharp.text.Font.NORMAL
            End If
        End If


        Return New Phrase(text, FontFactory.GetFont("Helvetica", size, corsivoOBold))

    End Function

    ''' <summary>
    ''' Stores the Save As choice for the PDF. Like the CSV name, RunWorkerCompleted clears it after
    ''' every export.
    ''' </summary>
    Private Sub btnSalvaNomePDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalvaNomePDF.Click
        If Me.dlgSalvaFilePDF.ShowDialog = Windows.Forms.DialogResult.OK Then
            Me.txtNomeFilePDF.Text = Me.dlgSalvaFilePDF.FileName
        End If

    End Sub
End Class
