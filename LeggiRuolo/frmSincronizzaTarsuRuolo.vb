Imports System.Data.Common
''' <summary>
''' Runs the matching on a background worker as soon as the form loads, and closes itself when the
''' worker finishes.
''' </summary>
Public Class frmSincronizzaTarsuRuolo

#Region " Private variables "
    ''' <summary>
    ''' Variabile per gestire l'annullamento
    ''' </summary>
    Private annullaOperazione As Boolean
#End Region

#Region " Stato sincronizzazione "
    Public Delegate Sub SettaProgressoDelegato(ByVal corrente As Integer, ByVal max As Integer, ByVal descrizione As String)
    ''' <summary>
    ''' Lets SettaProgresso call itself back on the UI thread when the worker calls it.
    ''' </summary>
    Private mySettaProgressoDelegato As SettaProgressoDelegato = New SettaProgressoDelegato(AddressOf SettaProgresso)
#End Region

    Private pausaOperazione As Boolean

#Region " Eventi della form "

    ''' <summary>
    ''' The pause flag holds the worker before its next record while the question is open. Yes only
    ''' sets the cancel flag, which the worker checks at the start of the next record.
    ''' </summary>
    Private Sub btnAnnullaOperazione_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnnullaOperazione.Click
        'metto in pausa l'operazione
        pausaOperazione = True
        If MessageBox.Show("Annullare l'operazione?", "Attenzione", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            Me.annullaOperazione = True
        End If
        pausaOperazione = False
    End Sub

    ''' <summary>
    ''' Impedisce la chiusura della form durante la sincronizzazione
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmSincronizzaTarsuRuolo_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' While the worker runs, closing is refused. ANNULLA ends the worker, and
        ' RunWorkerCompleted then closes the form.
        If bckSincronizzaRuoloTarsu.IsBusy Then
            MessageBox.Show("E' in corso la procedura di sincronizzazione." + vbCrLf + _
                                "Fare click sul pulsante ANNULLA per terminare", _
                                "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            e.Cancel = True
        End If
    End Sub

#End Region

#Region " Thread that perform the synchronize "

    ''' <summary>
    ''' Esegue in background la sincronizzazione del record
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub bckSincronizzaRuoloTarsu_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bckSincronizzaRuoloTarsu.DoWork

        ' Every path out of this method sets e.Result, which RunWorkerCompleted reads without
        ' checking. Updates written before an error or a cancel stay in place.
        Try
            Dim tabIncroci As New Tarsu
            Dim dtIncroci As DataTable = tabIncroci.SoggettiOttieniCodiceFiscalePIVA
            Dim fabbTotali As Integer = tabIncroci.FabbricatiConteggio()
            Dim CNDB As DbConnection = DB.GetNewConnection()
            Dim CNDBT As DbConnection = DBTarsu.GetNewConnection()

            'svuoto i valori presenti 
            Dim sqlStr As String = " UPDATE Intestatario SET INCROCIOCODFISC=NULL,INCROCIO_CAT_DATI_METRICI=NULL"
            ' Both tables are cleared first, so each run rebuilds the flags from nothing. A roll
            ' record whose code no longer matches ends with NULL, and a cancelled run leaves the
            ' flags partly rebuilt.
            DB.ExecQry(sqlStr, CNDB)
            sqlStr = " UPDATE PosteDati SET INCROCIOCODFISC=NULL,INCROCIO_CAT_DATI_METRICI=NULL"
            DB.ExecQry(sqlStr, CNDB)


            'per ogni soggetto tarsu verifico se esiste un corrispettivo codice fiscale/pi nel ruolo
            For i As Integer = 0 To dtIncroci.Rows.Count - 1
                'setto il progresso
                SettaProgresso(i + 1, dtIncroci.Rows.Count, "Incrocio in croso")

                'interrompo la procedura
                If Me.annullaOperazione Then
                    ' Result is {error flag, message}. False with a non-empty message is read as a
                    ' cancel.
                    e.Result = New Object() {False, "annullato"}
                    Return
                End If

                'metto in pausa l'operazione
                While (Me.pausaOperazione = True)
                    'pausa
                End While

                ' Blank codes are skipped, so their roll records keep the NULL set above.
                If dtIncroci.Rows(i)("CF").ToString().Trim().ToUpper <> "" Then
                    Dim dtDimVani As DataTable = Nothing
                    Dim vanicat As String = ""

                    'Procedo con la ricerca solo se il codice fiscale è != null
                    sqlStr = "  SELECT Categoria"
                    sqlStr &= " FROM ((Uiu"
                    sqlStr &= "    INNER JOIN Soggetti ON Uiu.Uiu_Id = Soggetti.Uiu_Id) "
                    sqlStr &= "    INNER JOIN Pf ON Soggetti.Soggetti_Id = Pf.Soggetti_Id) "
                    ' Both sides are trimmed and uppercased, so " abc " matches "ABC".
                    sqlStr &= " WHERE Ucase(Trim(CF))=" & DB.fStr(dtIncroci.Rows(i)("CF").ToString().Trim().ToUpper)
                    ' UNION drops duplicate rows, so a category found through both joins is listed
                    ' once.
                    sqlStr &= " UNION "
                    sqlStr &= "  SELECT Categoria"
                    sqlStr &= " FROM ((Uiu"
                    sqlStr &= "    INNER JOIN Soggetti ON Uiu.Uiu_Id = Soggetti.Uiu_Id) "
                    sqlStr &= "    INNER JOIN Pnf ON Soggetti.Soggetti_Id = Pnf.Soggetti_Id) "
                    sqlStr &= " WHERE Ucase(Trim(CF))=" & DB.fStr(dtIncroci.Rows(i)("CF").ToString().Trim().ToUpper)
                    DBTarsu.ExecQry(sqlStr, dtDimVani, CNDBT)

                    'Preparo le categorie, concatenate, su cui verificare l'incrocio
                    For Each dr As DataRow In dtDimVani.Rows
                        ' Categories are joined with no separator: rows "A2" and "C6" give "A2C6".
                        ' With no rows the roll record still gets "S", and the category is an
                        ' empty string, not NULL.
                        vanicat &= dr("Categoria").ToString()
                    Next

                    'Caso incrocio su Intestatario
                    sqlStr = "  UPDATE Intestatario "
                    sqlStr &= "   SET INCROCIOCODFISC=" & DB.fStr("S")
                    sqlStr &= "   , INCROCIO_CAT_DATI_METRICI=" & DB.fStr(vanicat)
                    sqlStr &= " WHERE Ucase(Trim(CFIntestatarioRuolo))=" & DB.fStr(dtIncroci.Rows(i)("CF").ToString().Trim().ToUpper)
                    DB.ExecQry(sqlStr, CNDB)

                    'Caso incrocio su PosteDati
                    sqlStr = " UPDATE PosteDati "
                    sqlStr &= "   SET INCROCIOCODFISC=" & DB.fStr("S")
                    sqlStr &= "   , INCROCIO_CAT_DATI_METRICI=" & DB.fStr(vanicat)
                    sqlStr &= " WHERE Ucase(Trim(CODFISC))=" & DB.fStr(dtIncroci.Rows(i)("CF").ToString().Trim().ToUpper)
                    DB.ExecQry(sqlStr, CNDB)
                End If
            Next


            'Aggiorno l'informazione sui soggetti TARSU
            sqlStr = "  UPDATE Sincronizzazione SET "
            ' The count includes rows with a blank code.
            sqlStr &= " NumeroRecordSoggettiTarsu=" & DB.fNum(dtIncroci.Rows.Count.ToString())
            sqlStr &= ",NumeroRecordFabbricatiTarsu=" & DB.fNum(fabbTotali)
            DB.ExecQry(sqlStr, CNDB)

            'Segnalo il completamento ed esco
            e.Result = New Object() {False, ""}

        Catch ex As Exception
            e.Result = New Object() {True, ex.Message}
        End Try
    End Sub
#End Region

#Region " Aggiornamento grafico dello stato della sincronizzazione "
    ''' <summary>
    ''' Settafa il progresso della sincronizzazione
    ''' </summary>
    ''' <param name="corrente"></param>
    ''' <param name="max"></param>
    ''' <param name="descrizione"></param>
    ''' <remarks></remarks>
    Public Sub SettaProgresso(ByVal corrente As Integer, ByVal max As Integer, ByVal descrizione As String)
        ' Invoke blocks the worker until the controls are updated.
        If Me.InvokeRequired Then
            'I am executing on another thread
            Me.Invoke(Me.mySettaProgressoDelegato, New Object() {corrente, max, descrizione})
        Else
            'I am executing on my original creator thread
            pbarStatoIncroci.Maximum = max
            ' Maximum is set before Value, so Value never exceeds it.
            pbarStatoIncroci.Value = corrente
            pbarStatoIncroci.Refresh()
            ' corrente starts at 1, so the last record shows 100. For example, 37 of 200 gives
            ' 18.5.
            lblPercentuale.Text = Fn.FormattaVirgola(Math.Round(corrente / max * 100, 2).ToString) & " %"
            lblDescrizione.Text = descrizione
            lblDescrizione.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Gestisce gli errori durante la sincronizzazione
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub bckSincronizzaRuoloTarsu_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bckSincronizzaRuoloTarsu.RunWorkerCompleted

        If e.Result(0) Then
            'Errore durante la procedura di incrocio
            MessageBox.Show("Si è verificato il seguente errore durante l'incrocio dei dati:" & e.Result(1), "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else

            'Segnalo il completamento
            If e.Result(1).ToString.Trim = "" Then
                MessageBox.Show("Sincronizzazione avvenuta con successo", "Completato", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                'Segnalo l'annullamento
                MessageBox.Show("Sincronizzazione annullata", "Completato", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End If

        ' By the time this handler runs, IsBusy is false, so FormClosing lets the form close.
        Me.Close()

    End Sub

    ''' <summary>
    ''' Both flags are reset before the worker starts.
    ''' </summary>
    Private Sub frmSincronizzaTarsuRuolo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'inizializzo le variabili di flusso del thread in background
        Me.annullaOperazione = False
        pausaOperazione = False

        'Avvio la sincronizzazione in background
        Me.bckSincronizzaRuoloTarsu.RunWorkerAsync()

    End Sub
#End Region

End Class
