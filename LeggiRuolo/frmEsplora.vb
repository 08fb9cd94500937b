Public Class frmEsplora

    ''' <summary>
    ''' True from the search click until bckRicerca completes or the start fails; FormClosing
    ''' refuses to close the form while it is set.
    ''' </summary>
    Private ricercaCorso As Boolean = False
    ''' <summary>
    ''' Set only by the cancel button and cleared at each search start. The TARSU cross loops return
    ''' at their next check when it is set, and the completion handler then leaves the grid with its
    ''' old contents.
    ''' </summary>
    Private ricercaAnnullata As Boolean = False
    ''' <summary>
    ''' Held True while a search runs and its result is bound, so grdIntestatari_SelectionChanged
    ''' skips ScaricaDati for the selection changes the refill fires; the completion handler loads
    ''' the details once itself and then clears it.
    ''' </summary>
    Private eventoIndesideratoRicercaIntestatari As Boolean = False
    ''' <summary>
    ''' Written by bckRicerca_DoWork on the worker thread and read by the completion handler on the
    ''' UI thread. When the query throws, the assignment is skipped and the table keeps its previous
    ''' value.
    ''' </summary>
    Private tblRicercaIntestatari As DataTable

    ''' <summary>
    ''' Overloads the base ShowDialog(owner) so a caller can prefill the tax code and name filters;
    ''' the values are only placed in the text boxes and no search starts until the user clicks.
    ''' Activating the owner and bringing it to the front first makes the modal dialog open over it.
    ''' </summary>
    Overloads Function ShowDialog(ByVal own As Form, Optional ByVal cfPiva As String = "", Optional ByVal denominazione As String = "") As DialogResult

        txtFiltroIntestatarioCodiceFiscale.Text = cfPiva
        txtFiltroIntestatarioDenominazione.Text = denominazione

        ' The owner must be a live form: a Nothing owner fails here before the dialog opens.
        own.Activate()
        own.BringToFront()
        Return MyBase.ShowDialog(own)

    End Function

    ''' <summary>
    ''' Switches the UI into search mode. The search button and holders grid are locked, and the
    ''' cancel button is enabled again, since the cancel click disables it. Refresh and Update
    ''' repaint the loading panel at once, before the click handler goes on to start the worker.
    ''' </summary>
    Public Sub CaricamentoMostra()
        btnRicercaIntestatari.Enabled = False
        btnAnnullaRicercaFabbricati.Enabled = True
        grdIntestatari.Enabled = False
        pnlCaricamento.Visible = True
        pnlCaricamento.Refresh()
        pnlCaricamento.Update()
    End Sub

    ''' <summary>
    ''' Undoes CaricamentoMostra and resets the progress bar to zero. The cancel button is left as
    ''' it is, because CaricamentoMostra sets it again at the next search.
    ''' </summary>
    Public Sub CaricamentoNascondi()
        btnRicercaIntestatari.Enabled = True
        pbarFabbricatiRicerca.Value = 0
        grdIntestatari.Enabled = True
        pnlCaricamento.Visible = False
    End Sub

#Region "Gestione"

    Private Sub btnChiudi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChiudi.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Passes the legal-nature and role lists from Tipologiche to Fn.ComboRiempi, each with its
    ''' display and value column names. It then preselects the first role when the role combo has
    ''' items, so a search can run without the user picking one.
    ''' </summary>
    Public Sub CaricaCombo()
        Fn.ComboRiempi(cmbFiltroIntestatarioTipoPersona, Tipologiche.OttieniNaturaGiuridica, "DescrizioneNaturaGiuridica", "IDNaturaGiuridica", True, True)
        Fn.ComboRiempi(cmbFiltroRuolo, Tipologiche.OttieniRuoli, "DescrizioneRuolo", "CodiceFlussoRuolo", False, True)
        If cmbFiltroRuolo.Items.Count > 0 Then
            cmbFiltroRuolo.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' The combos are loaded synchronously before the form shows. The TARSU sync check runs on a
    ''' background worker, so the form stays responsive while it runs.
    ''' </summary>
    Private Sub frmEsplora_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CaricaCombo()
        bckControlloSincronizzazione.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Runs on the UI thread. It validates first, then sets the search flags and locks the UI, and
    ''' only then reads the filters and starts the worker. On a validation failure nothing is locked
    ''' and no flag changes.
    ''' </summary>
    Private Sub btnRicercaIntestatari_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRicercaIntestatari.Click

        Try

            'Verifica che tutti i filtri siano stati correttamente validati
            If Not ValidaFiltriRicercaIntestatario() Then
                Return
            End If

            ' ricercaCorso and eventoIndesideratoRicercaIntestatari are raised before the worker
            ' starts, so a close request or a selection event during the run is already handled.
            ' If anything below throws, the Catch lowers both again.
            ricercaCorso = True
            eventoIndesideratoRicercaIntestatari = True
            ' Clears a cancel left over from the previous search; otherwise the completion handler
            ' would discard this search's results.
            ricercaAnnullata = False

            CaricamentoMostra()

            ' The role combo value packs three fields: the first character is the role type, and
            ' the rest splits on "ç" into import id and progMinuta. For example, "L12ç3" gives tipo
            ' "L", import "12" and minuta "3". A value without "ç" makes index 1 throw, and the Catch
            ' below reports it and ends the search state set above.
            Dim tipoRuolo As String = Fn.ComboOttieniValore(cmbFiltroRuolo).ToString.Substring(0, 1)
            Dim idImport As String = Fn.ComboOttieniValore(cmbFiltroRuolo).ToString.Substring(1).Split("ç")(0).ToString
            Dim progMinuta As String = Fn.ComboOttieniValore(cmbFiltroRuolo).ToString.Substring(1).Split("ç")(1).ToString

            ' The array is positional and must stay in step with the indexes read in
            ' bckRicerca_DoWork. Index 0 is the role type, 1 to 11 are the holder filters (tax
            ' code, name, birth date, birth town, person type, then residence and
            ' registered-office address, civic number and town), 12 and 13 are the import id and
            ' progMinuta, 14 is the cross-filter index as text, and 15 is the TARSU category
            ' filter.
            bckRicerca.RunWorkerAsync(
                        New Object() {
                         tipoRuolo,
                         txtFiltroIntestatarioCodiceFiscale.Text,
                         txtFiltroIntestatarioDenominazione.Text,
                         txtFiltroIntestatarioDataNascita.Text,
                         txtFiltroIntestatarioComune.Text,
                         Fn.ComboOttieniValore(cmbFiltroIntestatarioTipoPersona),
                         txtFiltroIntestatarioRPIndirizzo.Text,
                         txtFiltroIntestatarioRPCivico.Text,
                         txtFiltroIntestatarioRPComune.Text,
                         txtFiltroIntestatarioRSIndirizzo.Text,
                         txtFiltroIntestatarioRSCivico.Text,
                         txtFiltroIntestatarioRSComune.Text,
                         idImport,
                         progMinuta,
                         cmbFiltroIncrocio.SelectedIndex.ToString,
                         txtFiltroCategoriaDatiMetriciTARSU.Text
                         }
            )

        Catch ex As Exception
            ricercaCorso = False
            eventoIndesideratoRicercaIntestatari = False
            CaricamentoNascondi()
            MessageBox.Show(ex.Message, "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Shows at most one of the two sync labels. The argument picks the synced or the not-synced
    ''' label, and with no valid TARSU product connection both are hidden, whatever the argument
    ''' says.
    ''' </summary>
    Public Sub SettaSincronizzazione(ByVal ruoloTarsuSincronizzati As Boolean)

        If (LicenseManager.ProductConnection.ProductConnectionIsValid(LicenseManager.ProductInfo.ProductType.LeggiTarsu)) Then

            If (ruoloTarsuSincronizzati) Then

                lblNonSincronizzato.Visible() = False

                lblSincronizzato.Visible() = True

            Else

                lblNonSincronizzato.Visible() = True

                lblSincronizzato.Visible() = False

            End If

        Else

            lblNonSincronizzato.Visible() = False

            lblSincronizzato.Visible() = False

        End If

    End Sub


    ''' <summary>
    ''' Runs on a worker thread, so it touches no control and takes every filter value from the
    ''' argument array. Type L passes indexes 1 to 15 to the L290 query. Type P passes only indexes
    ''' 1, 2, 5, 6, 7, 8, 12, 14 and 15, so birth date, birth town, registered-office fields and
    ''' progMinuta do not affect a P search.
    ''' </summary>
    Private Sub bckRicerca_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bckRicerca.DoWork
        Try

            Dim ruolo = New RuoloEsplora()

            ' e.Argument is typed Object, so the element lookups and the comparison with "L" or
            ' "P" are late bound and resolved at run time.
            If (e.Argument(0) = "L") Then
                'LISTA DI CARICO L290/92
                tblRicercaIntestatari = ruolo.IntestatarioRicercaL290(e.Argument(1), e.Argument(2), e.Argument(3), _
                                                                    e.Argument(4), e.Argument(5), e.Argument(6), _
                                                                    e.Argument(7), e.Argument(8), e.Argument(9), _
                                                                    e.Argument(10), e.Argument(11), e.Argument(12), _
                                                                    e.Argument(13), e.Argument(14), e.Argument(15))
            ElseIf (e.Argument(0) = "P") Then
                'RUOLO POSTEL
                tblRicercaIntestatari = ruolo.IntestatarioRicercaPostel(e.Argument(1), e.Argument(2), e.Argument(5), _
                                                                    e.Argument(6), e.Argument(7), e.Argument(8), _
                                                                    e.Argument(12), e.Argument(14), e.Argument(15))
            End If

            ' The result is a pair {error flag, message} that the completion handler reads by
            ' index: 0 for the flag and 1 for the text shown in the error box.
            e.Result = New Object() {False, ""}

        Catch ex As Exception
            ' The exception is caught and turned into the pair, so the worker completes normally
            ' and the completion handler reads the message from e.Result.
            e.Result = New Object() {True, ex.Message}
        End Try
    End Sub

    ''' <summary>
    ''' Runs back on the UI thread. The search state ends and the UI is unlocked before the result
    ''' is examined, so an error or a cancel still leaves the form usable and closable.
    ''' </summary>
    Private Sub bckRicerca_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bckRicerca.RunWorkerCompleted
        ricercaCorso = False

        CaricamentoNascondi()

        ' On error the message box shows the worker's text, and the grid keeps the rows of the
        ' previous search.
        If e.Result(0) Then
            'Si è verificato un errore
            MessageBox.Show("Errore durante la ricerca:" & e.Result(1), "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else

            'Controlla se l'utente ha richiesto l'interruzione della ricerca
            If ricercaAnnullata Then
                ' After a cancel, the grid keeps the previous results and the new table is not
                ' shown; selecting a row loads its details again.
                eventoIndesideratoRicercaIntestatari = False
                Return
            End If

            'Riempie la griglia
            Fn.GrigliaRiempi(grdIntestatari, tblRicercaIntestatari)

            lblNumeroIntestatari.Text = tblRicercaIntestatari.Rows.Count.ToString & " intestatari visualizzati"

            ' SettaGrigliaIntestatari addresses columns by name, which exist only once
            ' grdIntestatari has a DataSource, so the layout is applied only in that case.
            If (Not (grdIntestatari.DataSource Is Nothing)) Then
                SettaGrigliaIntestatari()
            End If

            ' The selection changes fired by the refill were muted by
            ' eventoIndesideratoRicercaIntestatari, so the details of the row selected after the
            ' refill are loaded here once. With no selected row, ScaricaDati leaves the detail
            ' grids empty.
            ScaricaDati()

            'Se la ricerca è stata effettuata per Codice Fiscale o Partita IVA e non ci sono risultati, mostra comunque i dati TARSU
            If (txtFiltroIntestatarioCodiceFiscale.Text.Length = 11 Or txtFiltroIntestatarioCodiceFiscale.Text.Length = 16) And grdIntestatari.SelectedRows.Count = 0 Then
                ScaricaDatiTarsu(txtFiltroIntestatarioCodiceFiscale.Text.Trim)
            End If
        End If

        ' Cleared last, after the grid fill and the detail load, so only later selections by the
        ' user trigger ScaricaDati.
        eventoIndesideratoRicercaIntestatari = False

    End Sub

    Public Function OttieniTipoRuolo() As String
        ' The role type of the holders shown decides the column set of every grid: "L" when the
        ' grid holds the L290 columns, else "P". The role combo may have changed since that search.
        Return If(grdIntestatari.Columns.Contains("CFIntestatarioRuolo"), "L", "P")
    End Function

    ''' <summary>
    ''' Writes "SI" into IncrocioTarsu for each holder row whose CFIntestatarioRuolo equals,
    ''' ignoring case, the CF of a TARSU subject; unmatched rows keep their value. The scan is
    ''' nested, up to holder rows times subjects comparisons, and the inner loop exits at the first
    ''' match. The rows are changed in place on the passed table.
    ''' </summary>
    Public Sub SettaIncrocioTarsuL290(ByRef tblDatiIntestatari As DataTable)

        Dim tarsu As New Tarsu
        Dim tblSoggettiTarsu As DataTable = tarsu.SoggettiOttieniCodiceFiscalePIVA
        Dim i As Integer

        ' Progress is reported once per holder row with the row index and the row count, so on the
        ' last row the bar stands at count minus one. CaricamentoSettaProgress marshals to the UI
        ' thread, so this loop can run on a worker.
        For i = 0 To tblDatiIntestatari.Rows.Count - 1
            'Aggiorna la progressbar
            CaricamentoSettaProgress(i, tblDatiIntestatari.Rows.Count)
            Dim j As Integer
            For j = 0 To tblSoggettiTarsu.Rows.Count - 1

                ' The cancel flag is polled inside the inner loop, so a cancel stops the marking
                ' within one comparison and leaves rows already marked as they are.
                If ricercaAnnullata Then
                    Return
                End If

                ' And, not AndAlso, evaluates all three terms. A match needs equal upper-cased
                ' codes that are both non-blank after trimming: "abc" matches "ABC", but two empty
                ' codes or two codes of spaces do not.
                If tblDatiIntestatari.Rows(i).Item("CFIntestatarioRuolo").ToString.ToUpper() = tblSoggettiTarsu.Rows(j).Item("CF").ToString.ToUpper() And _
                    tblDatiIntestatari.Rows(i).Item("CFIntestatarioRuolo").ToString.Trim() <> "" And _
                    tblSoggettiTarsu.Rows(j).Item("CF").ToString.Trim() <> "" Then
                    tblDatiIntestatari.Rows(i).Item("IncrocioTarsu") = "SI"
                    Exit For
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Same scan as SettaIncrocioTarsuL290, except that the holder code is read from CODFISC, the
    ''' code column of the P layout.
    ''' </summary>
    Public Sub SettaIncrocioTarsuPostel(ByRef tblDatiIntestatari As DataTable)

        Dim tarsu As New Tarsu
        Dim tblSoggettiTarsu As DataTable = tarsu.SoggettiOttieniCodiceFiscalePIVA
        Dim i As Integer

        For i = 0 To tblDatiIntestatari.Rows.Count - 1
            'Aggiorna la progressbar
            CaricamentoSettaProgress(i, tblDatiIntestatari.Rows.Count)
            Dim j As Integer
            For j = 0 To tblSoggettiTarsu.Rows.Count - 1

                If ricercaAnnullata Then
                    Return
                End If

                If tblDatiIntestatari.Rows(i).Item("CODFISC").ToString.ToUpper() = tblSoggettiTarsu.Rows(j).Item("CF").ToString.ToUpper() And _
                    tblDatiIntestatari.Rows(i).Item("CODFISC").ToString.Trim() <> "" And _
                    tblSoggettiTarsu.Rows(j).Item("CF").ToString.Trim() <> "" Then
                    tblDatiIntestatari.Rows(i).Item("IncrocioTarsu") = "SI"
                    Exit For
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Callable from any thread. Off the UI thread it calls itself again through Invoke, which
    ''' blocks the caller until the UI thread has applied the values. Maximum is assigned before
    ''' Value because a ProgressBar rejects a Value above its current Maximum.
    ''' </summary>
    Public Sub CaricamentoSettaProgress(ByVal corr As Integer, ByVal mass As Integer)
        If Me.InvokeRequired Then
            Dim d As New CaricamentoSettaProgressDelegato(AddressOf CaricamentoSettaProgress)
            Me.Invoke(d, New Object() {corr, mass})
        Else

            pbarFabbricatiRicerca.Maximum = mass
            pbarFabbricatiRicerca.Value = corr
        End If
    End Sub

    ''' <summary>
    ''' Has the same signature as CaricamentoSettaProgress, so Invoke can pass corr and mass through
    ''' to it on the UI thread.
    ''' </summary>
    Delegate Sub CaricamentoSettaProgressDelegato(ByVal corr As Integer, ByVal mass As Integer)

    ''' <summary>
    ''' Sets headers, widths and visibility of the holders grid by column name for the layout
    ''' OttieniTipoRuolo reports. Columns addressed directly must exist in the bound table, while
    ''' the two TARSU cross columns are checked for Nothing first because the table may not carry
    ''' them. INCROCIOCF is shown in bold red under the TARSU header, and INCROCIOINDIRIZZO is
    ''' styled but hidden.
    ''' </summary>
    Public Sub SettaGrigliaIntestatari()

        If OttieniTipoRuolo() = "L" Then

            With grdIntestatari
                ' CodicePartita and fIDImport are hidden but must stay bound, because ScaricaDati
                ' and btnRiepilogoSoggetto_Click read them from the selected row as keys of their
                ' queries.
                .Columns("CodicePartita").Visible = False
                .Columns("fIDImport").Visible = False

                If Not .Columns("INCROCIOCF") Is Nothing Then
                    .Columns("INCROCIOCF").Width = 50
                    .Columns("INCROCIOCF").HeaderText = "TARSU"
                    .Columns("INCROCIOCF").DefaultCellStyle.Font = New Font("Verdana", 7.0!, FontStyle.Bold)
                    .Columns("INCROCIOCF").DefaultCellStyle.ForeColor = Color.Red
                End If

                If Not .Columns("INCROCIOINDIRIZZO") Is Nothing Then
                    .Columns("INCROCIOINDIRIZZO").Visible = False
                    .Columns("INCROCIOINDIRIZZO").Width = 72
                    .Columns("INCROCIOINDIRIZZO").HeaderText = "TARSU(Ind.)"
                    .Columns("INCROCIOINDIRIZZO").DefaultCellStyle.Font = New Font("Verdana", 7.0!, FontStyle.Bold)
                    .Columns("INCROCIOINDIRIZZO").DefaultCellStyle.ForeColor = Color.Red
                End If

                .Columns("CFIntestatarioRuolo").HeaderText = "Cod.Fisc/P.Iva"
                .Columns("CFIntestatarioRuolo").Width = 120
                .Columns("Denominazione").HeaderText = "Cognome/Denominazione"
                .Columns("Denominazione").Width = 272
                .Columns("Sesso").HeaderText = "Sesso"
                .Columns("Sesso").Width = 45
                .Columns("DataNascita").HeaderText = "Data nasc."
                .Columns("DataNascita").Width = 87
                .Columns("ComuneNascita").HeaderText = "Luogo nasc."
                .Columns("ComuneNascita").Width = 105
                .Columns("Indirizzo").HeaderText = "Rec.Indirizzo"
                .Columns("Indirizzo").Width = 90
                .Columns("Civico").HeaderText = "Civico"
                .Columns("Civico").Width = 50
                .Columns("CAP").HeaderText = "CAP"
                .Columns("CAP").Width = 45
                .Columns("RecapitoComune").HeaderText = "Rec.Comune"
                .Columns("RecapitoComune").Width = 75
                .Columns("Localita").Visible = False
                .Columns("Localita").HeaderText = "Rec.Località"
                .Columns("Localita").Width = 80
                .Columns("AltroRecapitoIndirizzo").Visible = False
                .Columns("AltroRecapitoIndirizzo").HeaderText = "Altr.Rec.Indirizzo"
                .Columns("AltroRecapitoIndirizzo").Width = 90
                .Columns("AltroRecapitoCivico").Visible = False
                .Columns("AltroRecapitoCivico").HeaderText = "Altr.Rec.Civico"
                .Columns("AltroRecapitoCivico").Width = 85
                .Columns("AltroRecapitoCAP").Visible = False
                .Columns("AltroRecapitoCAP").HeaderText = "Altr.Rec.CAP"
                .Columns("AltroRecapitoCAP").Width = 80
                .Columns("AltroRecapitoComune").Visible = False
                .Columns("AltroRecapitoComune").HeaderText = "Altr.Rec.Comune"
                .Columns("AltroRecapitoComune").Width = 90
                .Columns("AltroRecapitoLocalita").Visible = False
                .Columns("AltroRecapitoLocalita").HeaderText = "Altr.Rec.Località"
                .Columns("AltroRecapitoLocalita").Width = 90
            End With

        Else

            ' Else is the P layout, the only other value OttieniTipoRuolo returns.
            With grdIntestatari
                ' IDRigaPoste and fIDImport stay bound though hidden, because the P detail query
                ' and the summary print read them from the selected row.
                .Columns("IDRigaPoste").Visible = False
                .Columns("fIDImport").Visible = False

                If Not .Columns("INCROCIOCF") Is Nothing Then
                    .Columns("INCROCIOCF").Width = 50
                    .Columns("INCROCIOCF").HeaderText = "TARSU"
                    .Columns("INCROCIOCF").DefaultCellStyle.Font = New Font("Verdana", 7.0!, FontStyle.Bold)
                    .Columns("INCROCIOCF").DefaultCellStyle.ForeColor = Color.Red
                End If

                If Not .Columns("INCROCIOINDIRIZZO") Is Nothing Then
                    .Columns("INCROCIOINDIRIZZO").Visible = False
                    .Columns("INCROCIOINDIRIZZO").Width = 72
                    .Columns("INCROCIOINDIRIZZO").HeaderText = "TARSU(Ind.)"
                    .Columns("INCROCIOINDIRIZZO").DefaultCellStyle.Font = New Font("Verdana", 7.0!, FontStyle.Bold)
                    .Columns("INCROCIOINDIRIZZO").DefaultCellStyle.ForeColor = Color.Red
                End If

                .Columns("CODFISC").HeaderText = "Cod.Fisc/P.Iva"
                .Columns("CODFISC").Width = 120
                .Columns("NOME1").HeaderText = "Cognome/Denominazione"
                .Columns("NOME1").Width = 250
                .Columns("IndirizzoDenominazione").HeaderText = "Indirizzo"
                .Columns("IndirizzoDenominazione").Width = 175
                .Columns("IndirizzoCivico").HeaderText = "Civico"
                .Columns("IndirizzoCivico").Width = 50
                .Columns("CAP").HeaderText = "CAP"
                .Columns("CAP").Width = 60
                .Columns("DEST").HeaderText = "Comune"
                .Columns("DEST").Width = 175
                .Columns("PROV").HeaderText = "Provincia"
                .Columns("PROV").Width = 60
            End With

        End If

    End Sub

    ''' <summary>
    ''' Returns False after a warning for the first rule that fails, so at most one message appears
    ''' per click. The role filter must have a non-empty value. A birth date whose
    ''' Fn.MaskDataRimuovi result is empty is taken as no filter and skips the date check; any other
    ''' text must pass Fn.IsDate with the full format.
    ''' </summary>
    Public Function ValidaFiltriRicercaIntestatario() As Boolean

        'Il filtro di ricerca del ruolo è obbligatorio
        If Fn.ComboOttieniValore(cmbFiltroRuolo) = "" Then
            MessageBox.Show("Filtro ruolo è un campo obbligatorio", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End If

        'La data nascita deve avere un formato corretto
        If Fn.MaskDataRimuovi(txtFiltroIntestatarioDataNascita.Text) <> "" And Not Fn.IsDate(txtFiltroIntestatarioDataNascita.Text, Fn.FormatoData.Completo) Then
            MessageBox.Show("Filtro data nascita non valido", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Skipped while a search refills the grid. Otherwise each selection change reruns ScaricaDati,
    ''' whose queries run synchronously on the UI thread.
    ''' </summary>
    Private Sub grdIntestatari_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdIntestatari.SelectionChanged
        If eventoIndesideratoRicercaIntestatari Then Return
        ScaricaDati()
    End Sub

    ''' <summary>
    ''' Resets the three detail grids and their labels first, so with no selected row they stay
    ''' empty and show the prompt text. With a row selected it queries the accounting rows and, for
    ''' type L only, the co-holders. These are keyed by the row's fIDImport plus CodicePartita (L)
    ''' or IDRigaPoste (P), and the TARSU data is then read by the row's trimmed tax code.
    ''' </summary>
    Public Sub ScaricaDati()
        lblNumeroCointestatari.Text = "Selezionare un intestatario"
        grdCointestatari.DataSource = Nothing
        lblNumeroDatiContabili.Text = "Selezionare un intestatario"
        grdDatiContabili.DataSource = Nothing
        If LicenseManager.ProductConnection.ProductConnectionIsValid(LicenseManager.ProductInfo.ProductType.LeggiTarsu) Then
            lblNumeroDatiMetriciTarsu.Text = "Selezionare un intestatario"
        Else
            lblNumeroDatiMetriciTarsu.Text = "Leggi Tarsu non connesso"
        End If
        grdDatiMetriciTarsu.DataSource = Nothing

        If grdIntestatari.SelectedRows.Count > 0 Then

            'LISTA DI CARICO L290/92
            If OttieniTipoRuolo() = "L" Then

                Dim ruolo = New RuoloEsplora()

                Dim tblDatiContabili As DataTable
                tblDatiContabili = ruolo.DatiContabiliRicercaL290(grdIntestatari.SelectedRows(0).Cells("fIDImport").Value.ToString, grdIntestatari.SelectedRows(0).Cells("CodicePartita").Value.ToString)
                Fn.GrigliaRiempi(grdDatiContabili, tblDatiContabili)
                lblNumeroDatiContabili.Text = tblDatiContabili.Rows.Count.ToString & " dettagli contabili visualizzati"
                SettaGrigliaDatiContabili()

                Dim tblDatiCointestatari As DataTable
                tblDatiCointestatari = ruolo.CointestatariRicercaL290(grdIntestatari.SelectedRows(0).Cells("fIDImport").Value.ToString, grdIntestatari.SelectedRows(0).Cells("CodicePartita").Value.ToString)
                Fn.GrigliaRiempi(grdCointestatari, tblDatiCointestatari)
                lblNumeroCointestatari.Text = tblDatiCointestatari.Rows.Count.ToString & " cointestatari visualizzati"
                SettaGrigliaCointestatari()

                ' TARSU data is looked up for the holder's own code only; the co-holders' codes
                ' are not queried.
                ScaricaDatiTarsu(grdIntestatari.SelectedRows(0).Cells("CFIntestatarioRuolo").Value.ToString.Trim)

                'RUOLO POSTEL
            ElseIf OttieniTipoRuolo() = "P" Then

                Dim ruolo = New RuoloEsplora()

                Dim tblDatiContabili As DataTable
                tblDatiContabili = ruolo.DatiContabiliRicercaPostel(grdIntestatari.SelectedRows(0).Cells("fIDImport").Value.ToString, _
                                                                    grdIntestatari.SelectedRows(0).Cells("IDRigaPoste").Value.ToString)
                Fn.GrigliaRiempi(grdDatiContabili, tblDatiContabili)
                lblNumeroDatiContabili.Text = tblDatiContabili.Rows.Count.ToString & " dettagli contabili visualizzati"
                SettaGrigliaDatiContabili()

                ' Type P has no co-holder query, so the co-holder grid cleared above stays empty
                ' and only its label changes.
                lblNumeroCointestatari.Text = "Cointestatari inesistenti nel ruolo POSTEL"

                ScaricaDatiTarsu(grdIntestatari.SelectedRows(0).Cells("CODFISC").Value.ToString.Trim)

            End If

        End If

    End Sub

    ''' <summary>
    ''' Without a valid TARSU connection it only sets the label and leaves the grid as the caller
    ''' left it; ScaricaDati clears it before calling. An empty code shows a message instead of
    ''' querying. Callers trim the code before passing it, so a code of spaces also lands here.
    ''' </summary>
    Public Sub ScaricaDatiTarsu(ByVal codfisc As String)

        If LicenseManager.ProductConnection.ProductConnectionIsValid(LicenseManager.ProductInfo.ProductType.LeggiTarsu) Then

            ' An empty code gives the explanatory message here, and the grid is not filled.
            If codfisc = "" Then

                lblNumeroDatiMetriciTarsu.Text = "Codice fiscale o Partita IVA non presente per il soggetto selezionato"

            Else

                Dim tarsu As New Tarsu
                Dim tblDatiMetrici As DataTable = tarsu.SoggettiFabbricatiRicerca(codfisc)
                Fn.GrigliaRiempi(grdDatiMetriciTarsu, tblDatiMetrici)
                lblNumeroDatiMetriciTarsu.Text = tblDatiMetrici.Rows.Count.ToString & " dati metrici"
                SettaGrigliaDatiMetrici()

            End If

        Else
            lblNumeroDatiMetriciTarsu.Text = "Leggi Tarsu non connesso"
        End If

    End Sub

    ''' <summary>
    ''' Picks the accounting layout from the holders grid's type. It expects grdDatiContabili to
    ''' have just been bound to the matching table in ScaricaDati, since each branch addresses that
    ''' type's columns by name.
    ''' </summary>
    Public Sub SettaGrigliaDatiContabili()
        If OttieniTipoRuolo() = "L" Then
            'LISTA DI CARICO L290/92
            With grdDatiContabili
                .Columns("fIDImport").Visible = False
                .Columns("IDDatiContabili").Visible = False
                .Columns("AnnoRiferimento").HeaderText = "Anno"
                .Columns("AnnoRiferimento").Width = 50
                .Columns("CodiceTributo").HeaderText = "Cod.Tributo"
                .Columns("CodiceTributo").Width = 75
                .Columns("DescrizioneTributo").HeaderText = "Desc.Tributo"
                .Columns("DescrizioneTributo").Width = 125
                .Columns("Imponibile").HeaderText = "Imponibile"
                .Columns("Imponibile").Width = 70
                .Columns("Imposta").HeaderText = "Imposta"
                .Columns("Imposta").Width = 70
                .Columns("NumeroSemestriCalcoloInteressi").Visible = False
                .Columns("NumeroSemestriCalcoloInteressi").HeaderText = "Num.Semestri Calc.Interessi"
                .Columns("NumeroSemestriCalcoloInteressi").Width = 165
                .Columns("DataDecorrenzaInteressi").Visible = False
                .Columns("DataDecorrenzaInteressi").HeaderText = "Data Decorr.Interessi"
                .Columns("DataDecorrenzaInteressi").Width = 130
                .Columns("CodiceReparto").HeaderText = "Cod.Reparto"
                .Columns("CodiceReparto").Width = 70
                .Columns("InformazioniCartella").HeaderText = "Info Cartella"
                .Columns("InformazioniCartella").Width = 428
            End With
        ElseIf OttieniTipoRuolo() = "P" Then
            'RUOLO POSTEL
            With grdDatiContabili
                .Columns("fIDImport").Visible = False
                .Columns("IDDettaglio").Visible = False
                .Columns("Anno").HeaderText = "Anno"
                .Columns("Anno").Width = 50
                .Columns("Importo").HeaderText = "Importo"
                .Columns("Importo").Width = 75
                .Columns("CAUSALE").HeaderText = "Causale"
                .Columns("CAUSALE").Width = 240
                .Columns("UBIC").HeaderText = "Ubicazione"
                .Columns("UBIC").Width = 240
                .Columns("CAT").HeaderText = "Cat"
                .Columns("CAT").Width = 240
                .Columns("MQ").HeaderText = "MQ"
                .Columns("MQ").Width = 40
            End With
        End If

    End Sub

    ''' <summary>
    ''' Has no L/P branch because ScaricaDati calls it only on the L path. The co-holder table is
    ''' expected to carry the same address column names as the L holders layout.
    ''' </summary>
    Public Sub SettaGrigliaCointestatari()
        With grdCointestatari
            .Columns("fIDImport").Visible = False
            .Columns("IDCointestatario").Visible = False
            .Columns("CodiceFiscaleDebitore").HeaderText = "Cod.Fiscale"
            .Columns("CodiceFiscaleDebitore").Width = 120
            .Columns("Cognome").HeaderText = "Cognome/Denominazione"
            .Columns("Cognome").Width = 172
            .Columns("Nome").HeaderText = "Nome"
            .Columns("Nome").Width = 100
            .Columns("Sesso").HeaderText = "Sesso"
            .Columns("Sesso").Width = 45
            .Columns("DataNascita").HeaderText = "Data nasc."
            .Columns("DataNascita").Width = 87
            .Columns("ComuneNascita").HeaderText = "Luogo nasc"
            .Columns("ComuneNascita").Width = 105
            .Columns("Indirizzo").HeaderText = "Rec.Indirizzo"
            .Columns("Indirizzo").Width = 90
            .Columns("Civico").HeaderText = "Civico"
            .Columns("Civico").Width = 50
            .Columns("CAP").HeaderText = "CAP"
            .Columns("CAP").Width = 45
            .Columns("RecapitoComune").HeaderText = "Rec.Comune"
            .Columns("RecapitoComune").Width = 75
            .Columns("Localita").Visible = False
            .Columns("Localita").HeaderText = "Rec.Località"
            .Columns("Localita").Width = 80
            .Columns("AltroRecapitoIndirizzo").Visible = False
            .Columns("AltroRecapitoIndirizzo").HeaderText = "Altr.Rec.Indirizzo"
            .Columns("AltroRecapitoIndirizzo").Width = 90
            .Columns("AltroRecapitoCivico").Visible = False
            .Columns("AltroRecapitoCivico").HeaderText = "Altr.Rec.Civico"
            .Columns("AltroRecapitoCivico").Width = 85
            .Columns("AltroRecapitoCAP").Visible = False
            .Columns("AltroRecapitoCAP").HeaderText = "Altr.Rec.CAP"
            .Columns("AltroRecapitoCAP").Width = 80
            .Columns("AltroRecapitoComune").Visible = False
            .Columns("AltroRecapitoComune").HeaderText = "Altr.Rec.Comune"
            .Columns("AltroRecapitoComune").Width = 90
            .Columns("AltroRecapitoLocalita").Visible = False
            .Columns("AltroRecapitoLocalita").HeaderText = "Altr.Rec.Località"
            .Columns("AltroRecapitoLocalita").Width = 90
        End With
    End Sub

    ''' <summary>
    ''' One layout for both role types, because the TARSU rows come from
    ''' Tarsu.SoggettiFabbricatiRicerca whatever the role. The context menu reads SezUrb, Foglio,
    ''' Numero, Denominatore, Sub, IndirizzoFabbricato and Categoria by name, so renaming any of
    ''' them breaks the action it sends.
    ''' </summary>
    Public Sub SettaGrigliaDatiMetrici()
        With grdDatiMetriciTarsu
            .Columns("Uiu_Id").Visible = False
            .Columns("IDImport").Visible = False
            .Columns("Categoria").Width = 30
            .Columns("Categoria").HeaderText = "Cat."
            .Columns("DescrizioneCategoria").Width = 160
            .Columns("DescrizioneCategoria").HeaderText = "Descrizione Cat."
            .Columns("SezUrb").Width = 48
            .Columns("SezUrb").HeaderText = "Sezione"
            .Columns("Foglio").Width = 40
            .Columns("Foglio").HeaderText = "Foglio"
            .Columns("Numero").Width = 45
            .Columns("Numero").HeaderText = "Numero"
            .Columns("Denominatore").Width = 60
            .Columns("Denominatore").HeaderText = "Denominatore"
            .Columns("Sub").Width = 60
            .Columns("Sub").HeaderText = "Subalterno"
            .Columns("Superficie").Width = 50
            .Columns("Superficie").HeaderText = "Superficie"
            .Columns("TotAmb").Width = 50
            .Columns("TotAmb").HeaderText = "Tot.Amb."
            .Columns("TotA").Width = 40
            .Columns("TotA").HeaderText = "Tot.A"
            .Columns("TotB").Width = 40
            .Columns("TotB").HeaderText = "Tot.B"
            .Columns("TotC").Width = 40
            .Columns("TotC").HeaderText = "Tot.C"
            .Columns("TotH").Width = 40
            .Columns("TotH").HeaderText = "Tot.H"
            .Columns("IndirizzoFabbricato").Width = 125
            .Columns("IndirizzoFabbricato").HeaderText = "Indirizzo"
            .Columns("Localita").Width = 90
            .Columns("Localita").HeaderText = "Località"
            .Columns("Piano").Width = 50
            .Columns("Piano").HeaderText = "Piano"
            .Columns("Interno").Width = 50
            .Columns("Interno").HeaderText = "Interno"
            .Columns("Scala").Width = 45
            .Columns("Scala").HeaderText = "Scala"
        End With
    End Sub

    ''' <summary>
    ''' Only records the request. The TARSU cross loops poll the flag, and the completion handler
    ''' uses it to discard the new table. Disabling the button limits it to one press per search
    ''' until CaricamentoMostra enables it again.
    ''' </summary>
    Private Sub btnAnnullaRicercaFabbricati_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnnullaRicercaFabbricati.Click
        ricercaAnnullata = True
        btnAnnullaRicercaFabbricati.Enabled = False
    End Sub

    ''' <summary>
    ''' ricercaCorso is cleared by both the completion handler and the start-failure Catch, so the
    ''' block lifts as soon as the worker ends or fails to start.
    ''' </summary>
    Private Sub frmEsplora_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        'Non consente la chisura della form se è in corso una ricerca: rischierebbe di rompere la connessione con il db 
        If ricercaCorso Then
            MessageBox.Show("E' in corso una ricerca, annullare l'operazione prima di uscire", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            e.Cancel = True
        End If

    End Sub

    ''' <summary>
    ''' Requests a detail document for the selected holder from RuoloEsplora, keyed by tax code,
    ''' fIDImport and the type's row key (CodicePartita or IDRigaPoste). The returned value goes
    ''' into frmStampaGriglie.NomeFile before the form shows it modally.
    ''' </summary>
    Private Sub btnRiepilogoSoggetto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRiepilogoSoggetto.Click
        If grdIntestatari.SelectedRows.Count > 0 Then
            Dim frm As New frmStampaGriglie
            Dim ruolo As New RuoloEsplora()

            If OttieniTipoRuolo() = "L" Then
                'RUOLO L290
                frm.NomeFile = ruolo.SoggettoStampaDettaglioL290(grdIntestatari.SelectedRows(0).Cells("CFIntestatarioRuolo").Value.ToString, _
                                                             grdIntestatari.SelectedRows(0).Cells("fIDImport").Value.ToString, _
                                                             grdIntestatari.SelectedRows(0).Cells("CodicePartita").Value.ToString)
            ElseIf OttieniTipoRuolo() = "P" Then
                'RUOLI POSTEL
                frm.NomeFile = ruolo.SoggettoStampaDettaglioPostel(grdIntestatari.SelectedRows(0).Cells("CODFISC").Value.ToString, _
                                                         grdIntestatari.SelectedRows(0).Cells("fIDImport").Value.ToString, _
                                                         grdIntestatari.SelectedRows(0).Cells("IDRigaPoste").Value.ToString)
            End If

            frm.VisualizzaDocumento()
            frm.ShowDialog()
        Else
            MessageBox.Show("Selezionare il soggetto per cui si desidera ottenere il riepilogo", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub btnSvuotaFiltri_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSvuotaFiltri.Click
        SvuotaFiltri()
    End Sub


    ''' <summary>
    ''' Resets the role, cross and person-type combos to their first entry and clears the holder
    ''' text filters. The TARSU category text box is left as it is.
    ''' </summary>
    Public Sub SvuotaFiltri()

        If (cmbFiltroRuolo.Items.Count > 0) Then
            cmbFiltroRuolo.SelectedIndex = 0
        End If
        cmbFiltroIncrocio.SelectedIndex = 0
        txtFiltroIntestatarioCodiceFiscale.Clear()

        txtFiltroIntestatarioDenominazione.Clear()
        txtFiltroIntestatarioDataNascita.Clear()
        txtFiltroIntestatarioComune.Clear()
        cmbFiltroIntestatarioTipoPersona.SelectedIndex = 0
        txtFiltroIntestatarioRPIndirizzo.Clear()
        txtFiltroIntestatarioRPCivico.Clear()
        txtFiltroIntestatarioRPComune.Clear()
        txtFiltroIntestatarioRSIndirizzo.Clear()
        txtFiltroIntestatarioRSCivico.Clear()
        txtFiltroIntestatarioRSComune.Clear()

    End Sub

    ''' <summary>
    ''' Runs before the menu appears. It cancels the menu when the pointer is outside a cell, and
    ''' otherwise records the row under the pointer for the item handler.
    ''' </summary>
    Private Sub ctxMenuIntestatari_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ctxMenuIntestatari.Opening

        'Individua su quale riga è stato premuto il click del mouse e imposta il tag della ctxmenustrip (sarà necessario quando si cliccherà su una voce
        'di menu per comprendere su quale soggetto si è scelto di operare)
        Dim clientPoint As System.Drawing.Point = Me.grdIntestatari.PointToClient(MousePosition)
        Dim hti As DataGridView.HitTestInfo = Me.grdIntestatari.HitTest(clientPoint.X, clientPoint.Y)
        If hti.ColumnIndex = -1 Or hti.RowIndex = -1 Then
            e.Cancel = True
            Return
        End If
        ' The row under the pointer is stored, not the selected row, so the menu acts on the
        ' holder that was right-clicked. The item handler reads it back through the late-bound
        ' Tag.
        Me.ctxMenuIntestatari.Tag = Me.grdIntestatari.Rows(hti.RowIndex)
    End Sub

    ''' <summary>
    ''' Builds an action for another product from the row stored in the menu's Tag and sends it with
    ''' the credentials in Sicurezza. Any failure, such as a missing column or a send error, hides
    ''' the menu and shows the message as a warning.
    ''' </summary>
    Private Sub ctxMenuIntestatari_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ctxMenuIntestatari.ItemClicked

        Try

            Dim azione = New LicenseManager.ProductLink.Azione()

            Select Case e.ClickedItem.Name
                Case btnGEDATRicercaIncrociata.Name

                    ' The cross search takes a single parameter, the holder's tax code, read from
                    ' the code column of the current layout.
                    azione.Comando = "RicercaIncrociata_CF"
                    If OttieniTipoRuolo() = "L" Then
                        'Ruolo L290
                        azione.Parametri.Add(ctxMenuIntestatari.Tag.Cells("CFIntestatarioRuolo").Value.ToString)
                    Else
                        'Ruolo POSTEL
                        azione.Parametri.Add(ctxMenuIntestatari.Tag.Cells("CODFISC").Value.ToString)
                    End If

                Case btnGEDATCruscottoAccertamenti.Name
                    'Invia i dati a GE.DA.T. per un Accertamento

                    'Parametri da considerare dalla griglia dei soggetti

                    ' * Codice Fiscale / Partita IVA / Codice Soggetto
                    ' * Denominazione

                    'Parametri da considerare dalla griglia dei dati metrici
                    ' * Sezione Urbana
                    ' * Foglio
                    ' * Particella / Numero
                    ' * Sub Particella
                    ' * Indirizzo
                    ' * Subalterno / UIU

                    Dim CodFisc = String.Empty
                    Dim Sezione = String.Empty
                    Dim Foglio = String.Empty
                    Dim Particella = String.Empty
                    Dim SubParticella = String.Empty
                    Dim Ubicazione = String.Empty
                    Dim SubSoggetto = String.Empty
                    Dim Categoria = String.Empty

                    'Ruolo L290
                    If OttieniTipoRuolo() = "L" Then
                        CodFisc = ctxMenuIntestatari.Tag.Cells("CFIntestatarioRuolo").Value.ToString
                    Else
                        'Ruolo POSTEL
                        CodFisc = ctxMenuIntestatari.Tag.Cells("CODFISC").Value.ToString
                    End If


                    ' Property data comes from the selected TARSU row only when that grid is bound
                    ' and has a selection. Otherwise those fields stay empty strings, and the
                    ' action is still sent with the holder data alone.
                    If grdDatiMetriciTarsu.DataSource IsNot Nothing AndAlso grdDatiMetriciTarsu.SelectedRows.Count > 0 Then

                        Sezione = grdDatiMetriciTarsu.SelectedRows(0).Cells("SezUrb").Value.ToString
                        Foglio = grdDatiMetriciTarsu.SelectedRows(0).Cells("Foglio").Value.ToString
                        Particella = grdDatiMetriciTarsu.SelectedRows(0).Cells("Numero").Value.ToString
                        SubParticella = grdDatiMetriciTarsu.SelectedRows(0).Cells("Denominatore").Value.ToString
                        SubSoggetto = grdDatiMetriciTarsu.SelectedRows(0).Cells("Sub").Value.ToString
                        Ubicazione = grdDatiMetriciTarsu.SelectedRows(0).Cells("IndirizzoFabbricato").Value.ToString
                        Categoria = grdDatiMetriciTarsu.SelectedRows(0).Cells("Categoria").Value.ToString


                    End If

                    ' The parameters form a positional list of 14: the literal "7", tax code,
                    ' name, two blanks, section, sheet, parcel, subparcel, sub, address, blank,
                    ' category, blank. Inserting or removing one shifts the position of every
                    ' later value.
                    azione.Comando = "Accertamento"
                    azione.Parametri.Add("7")
                    azione.Parametri.Add(CodFisc)
                    ' The name column follows the layout: Denominazione for L and NOME1 for P.
                    azione.Parametri.Add(ctxMenuIntestatari.Tag.Cells(If(OttieniTipoRuolo() = "L", "Denominazione", "NOME1")).Value.ToString)
                    azione.Parametri.Add("")
                    azione.Parametri.Add("")

                    azione.Parametri.Add(Sezione)
                    azione.Parametri.Add(Foglio)
                    azione.Parametri.Add(Particella)
                    azione.Parametri.Add(SubParticella)
                    azione.Parametri.Add(SubSoggetto)

                    azione.Parametri.Add(Ubicazione)
                    azione.Parametri.Add("")
                    azione.Parametri.Add(Categoria)
                    azione.Parametri.Add("")


            End Select

            ' Sent after the Select for either menu item, using the product type, the built action
            ' and the current username and password.
            LicenseManager.ProductLink.SendAction(LicenseManager.ProductInfo.ProductType.Gedat, azione, Sicurezza.Username, Sicurezza.Password)

        Catch ex As Exception
            Me.ctxMenuIntestatari.Hide()
            MessageBox.Show(ex.Message, "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Sub

    ''' <summary>
    ''' Defaults to False, so a missing connection reads as not synchronised. The sync query runs
    ''' off the UI thread and only when the TARSU connection is valid.
    ''' </summary>
    Private Sub bckControlloSincronizzazione_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bckControlloSincronizzazione.DoWork

        e.Result = False

        If (LicenseManager.ProductConnection.ProductConnectionIsValid(LicenseManager.ProductInfo.ProductType.LeggiTarsu)) Then

            e.Result = RuoloEsplora.RuoloTarsuSincronizzati()

        End If

    End Sub

    ''' <summary>
    ''' Runs on the UI thread once the load-time check ends. The connection is tested again here
    ''' rather than taken from the worker, and the connection labels follow this second test.
    ''' </summary>
    Private Sub bckControlloSincronizzazione_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bckControlloSincronizzazione.RunWorkerCompleted

        If (LicenseManager.ProductConnection.ProductConnectionIsValid(LicenseManager.ProductInfo.ProductType.LeggiTarsu)) Then

            lblTarsuConnesso.Visible() = True
            lblTarsuNonConnesso.Visible() = False

            lblNumeroDatiMetriciTarsu.Text = "Selezionare un intestatario"

        Else

            lblTarsuConnesso.Visible() = False
            lblTarsuNonConnesso.Visible() = True

            lblNumeroDatiMetriciTarsu.Text = "Leggi Tarsu non connesso"

        End If

        ' SettaSincronizzazione checks the connection again and hides both sync labels when it is
        ' not valid. A check that failed counts as not synchronised.
        SettaSincronizzazione(e.Error Is Nothing AndAlso e.Result)

        ' The in-progress label is hidden last, after both label sets show the outcome.
        lblSincronizzazioneControlloInCorso.Visible() = False
    End Sub

#End Region

End Class
