Imports System.IO

''' <summary>
''' Import of ruolo flows: the files picked (L290 text files, POSTEL spreadsheets) are listed with
''' the result of RuoloImport.ControllaFile, and the ready ones are imported on bwkImport while
''' each row shows RuoloImport's messages.
''' </summary>
Public Class frmImport

    ''' <summary>
    ''' Column indexes of lstFileImport. The ID column (width 0) holds the import of a file already
    ''' imported, "-" for a file that cannot be imported, and is empty only for ready files.
    ''' </summary>
    Private Const COL_FILENAME As Integer = 0
    ''' <summary>
    ''' The folder and the file name are kept in separate columns; Percorso joins them again, and
    ''' that joined path is the key by which every lookup in this form finds a row.
    ''' </summary>
    Private Const COL_PATH As Integer = 1
    Private Const COL_STATE As Integer = 2
    Private Const COL_ID_IMPORT As Integer = 3

    ''' <summary>
    ''' Used both by the checks in AggiungiFile and by the imports in bwkImport_DoWork; its
    ''' MessaggioImport events reach importRuolo_MessaggioImport on the thread that raises them.
    ''' </summary>
    Private WithEvents importRuolo As New RuoloImport
    ''' <summary>
    ''' True from the start of bwkImport until RunWorkerCompleted; while it is True, FormClosing
    ''' refuses to close the form.
    ''' </summary>
    Private importInCorso As Boolean = False

    Private Sub btnAggiungi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAggiungi.Click
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            AggiungiFile(OpenFileDialog1.FileNames)
        End If
    End Sub

    ''' <summary>
    ''' Adds each file not yet listed, with the result of its check. After an import the list
    ''' starts again.
    ''' </summary>
    Public Sub AggiungiFile(ByVal files() As String)
        ' RunWorkerCompleted re-enables the other buttons but not this one, so a disabled button
        ' marks a finished run, and its rows are cleared before the new files go in.
        If Not btnAvviaImport.Enabled Then
            lstFileImport.Items.Clear()
            btnAvviaImport.Enabled = True
        End If
        For Each file As String In files
            ' A file counts as listed when its path equals, as a plain string, the path Percorso
            ' rebuilds from a row.
            If lstFileImport.Items.Cast(Of ListViewItem).Any(Function(l) Percorso(l) = file) Then
                Continue For
            End If
            ' Starts empty, so a file that checks Ok keeps an empty ID column; the Importato case
            ' shows the value ControllaFile leaves here.
            Dim idImport As String = ""
            Dim stato As String
            Dim colore As Color
            Select Case importRuolo.ControllaFile(idImport, file)
                Case RuoloImport.StatoControllo.Ok
                    stato = "Non importato"
                    colore = Color.Blue
                Case RuoloImport.StatoControllo.Importato
                    stato = "File già importato (import " & idImport & "), impossibile importare"
                    colore = Color.Orange
                Case Else
                    stato = "Impossibile importare il file: tracciato non riconosciuto"
                    colore = Color.Red
                    ' A non-empty ID keeps this row out of the files btnAvviaImport_Click
                    ' collects.
                    idImport = "-"
            End Select
            ' The array order matches the COL_ constants: name, folder, state, ID.
            Dim riga As ListViewItem = lstFileImport.Items.Add(New ListViewItem(New String() {Path.GetFileName(file), Path.GetDirectoryName(file), stato, idImport}))
            ' Without this, the row's style overrides the sub-item colour and the state would not
            ' show in its own colour.
            riga.UseItemStyleForSubItems = False
            riga.SubItems(COL_STATE).ForeColor = colore
        Next
    End Sub

    Private Function Percorso(ByVal riga As ListViewItem) As String
        Return Path.Combine(riga.SubItems(COL_PATH).Text, riga.SubItems(COL_FILENAME).Text)
    End Function

    Private Sub btnRimuovi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRimuovi.Click
        If lstFileImport.SelectedItems.Count > 0 AndAlso MessageBox.Show("Rimuovere gli elementi selezionati?", "Attenzione", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            For Each riga As ListViewItem In lstFileImport.SelectedItems
                lstFileImport.Items.Remove(riga)
            Next
        End If
    End Sub

    Private Sub btnAvviaImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAvviaImport.Click
        ' Only rows with an empty ID column are imported, so files already imported or
        ' unrecognised are skipped.
        Dim files As List(Of String) = (From riga In lstFileImport.Items.Cast(Of ListViewItem)() Where riga.SubItems(COL_ID_IMPORT).Text = "" Select Percorso(riga)).ToList
        If files.Count = 0 Then
            MessageBox.Show("Non sono presenti file importabili in lista", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Exit Sub
        End If
        If MessageBox.Show("Avviare l'import dei dati?", "Attenzione", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
            Exit Sub
        End If

        importInCorso = True
        btnAvviaImport.Enabled = False
        btnAggiungi.Enabled = False
        btnRimuovi.Enabled = False
        ' The POSTEL prefix and suffix are read once here and passed to the worker, so they are
        ' locked for the whole run.
        gbpParametriPostel.Enabled = False
        ProgressBar1.Style = ProgressBarStyle.Marquee
        ' The worker reads these three values by position: e.Argument(0) the files, 1 the prefix,
        ' 2 the suffix.
        bwkImport.RunWorkerAsync(New Object() {files, txtCarPrefisso.Text, txtCarPostFisso.Text})
    End Sub

    ''' <summary>
    ''' Each file in its own try: a failed one is marked and the next ones still run.
    ''' </summary>
    Private Sub bwkImport_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwkImport.DoWork
        For Each file As String In e.Argument(0)
            Try
                AggiornaStato(file, "Import in corso...", Color.DimGray)
                ' The same test as ControllaFile: spreadsheets are POSTEL files.
                If file.Trim.EndsWith(".xls") Or file.Trim.EndsWith(".xlsx") Then
                    ' Only POSTEL imports use the prefix and suffix.
                    importRuolo.EseguiImportPostel(file, e.Argument(1), e.Argument(2))
                Else
                    importRuolo.EseguiImport(file)
                End If
                ' A new flow changes the ruolo data: the Tarsu crossings must be counted again.
                RuoloEsplora.CancellaSincronizzazione()
                AggiornaStato(file, "Import completato con successo", Color.Green)
            Catch ex As Exception
                ' The exception is caught here, so the worker itself completes without an error
                ' and the next file still runs.
                AggiornaStato(file, "Import non riuscito: " & ex.Message, Color.Red)
            End Try
        Next
    End Sub

    ''' <summary>
    ''' The row is found by pathFile; a message whose path matches no listed row changes nothing.
    ''' </summary>
    Private Sub importRuolo_MessaggioImport(ByVal messaggio As String, ByVal pathFile As String) Handles importRuolo.MessaggioImport
        AggiornaStato(pathFile, messaggio, Color.DimGray)
    End Sub

    ''' <summary>
    ''' Called from the worker's thread and from the import events; the row update goes as a lambda
    ''' to Fn.EseguiThreadForm together with the form, and it updates every row whose rebuilt path
    ''' equals file.
    ''' </summary>
    Private Sub AggiornaStato(ByVal file As String, ByVal stato As String, ByVal colore As Color)
        Fn.EseguiThreadForm(Me, Sub()
                                    For Each riga As ListViewItem In lstFileImport.Items
                                        If Percorso(riga) = file Then
                                            riga.SubItems(COL_STATE).Text = stato
                                            riga.SubItems(COL_STATE).ForeColor = colore
                                        End If
                                    Next
                                End Sub)
    End Sub

    Private Sub bwkImport_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwkImport.RunWorkerCompleted
        ' btnAvviaImport stays disabled, which makes the next AggiungiFile start a new list.
        ProgressBar1.Style = ProgressBarStyle.Blocks
        btnAggiungi.Enabled = True
        btnRimuovi.Enabled = True
        gbpParametriPostel.Enabled = True
        importInCorso = False
        ' Shown even when some files failed; each row's state holds the outcome for that file.
        MessageBox.Show("Procedura di import terminata", "Import avvenuto", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
    End Sub

    Private Sub btnChiudi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChiudi.Click
        Me.Close()
    End Sub

    Private Sub frmImport_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        If importInCorso Then
            ' The form cannot close while bwkImport is still importing.
            e.Cancel = True
            MessageBox.Show("Attendere la fine dell'import", "Import in corso", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End If
    End Sub

End Class
