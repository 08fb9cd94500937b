Imports System.Data.Common
Imports System.Data.Odbc

''' <summary>
''' Importa i flussi Tarsu (file di testo, tracciato nel README) nella base dati di Leggi Tarsu: ogni file
''' in una transazione, un flusso per file.
''' </summary>
Public Class frmImportTarsu

    ''' <summary>
    ''' Tipo record -> tabella. F: il flusso; U: un fabbricato; P/N: un soggetto (persona fisica / non
    ''' fisica) del fabbricato U che lo precede.
    ''' </summary>
    Private ReadOnly tabelle As New Dictionary(Of String, String) From {{"F", "Flussi"}, {"U", "Uiu"}, {"P", "Pf"}, {"N", "Pnf"}}

    ''' <summary>
    ''' Le colonne (nome e tipo) di ogni tabella, lette alla prima riga che la riguarda.
    ''' </summary>
    Private ReadOnly strutture As New Dictionary(Of String, DataTable)

    Private Sub btnImporta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImporta.Click
        If ofdFlussi.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
        Dim importati As Integer = 0
        For Each file As String In ofdFlussi.FileNames
            Try
                ImportaFile(file)
                lstEsito.Items.Add(IO.Path.GetFileName(file) & ": importato")
                importati += 1
            Catch ex As Exception
                lstEsito.Items.Add(IO.Path.GetFileName(file) & ": non importato - " & ex.Message)
            End Try
        Next
        MessageBox.Show(importati & " flussi Tarsu importati su " & ofdFlussi.FileNames.Length, "Import flussi Tarsu", MessageBoxButtons.OK,
                        If(importati = ofdFlussi.FileNames.Length, MessageBoxIcon.Information, MessageBoxIcon.Warning))
    End Sub

    Private Sub btnChiudi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChiudi.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Importa un file: la prima riga è il flusso (F), poi i fabbricati (U), ognuno seguito dai suoi
    ''' soggetti (P/N). Un errore annulla tutto il file.
    ''' </summary>
    Public Sub ImportaFile(ByVal pathFile As String)
        Using cn As DbConnection = DBTarsu.GetNewConnection()
            Dim tr As DbTransaction = cn.BeginTransaction
            Dim IDImport As Integer = CInt(DBTarsu.ProssimoID("IDImport", "Flussi", cn, tr))
            Dim idUiu As Integer = CInt(DBTarsu.ProssimoID("Uiu_Id", "Uiu", cn, tr)) - 1
            Dim idSoggetto As Integer = CInt(DBTarsu.ProssimoID("Soggetti_Id", "Soggetti", cn, tr)) - 1
            Dim uiuCorrente As Integer = 0
            Dim numeroRiga As Integer = 0

            For Each riga As String In IO.File.ReadAllLines(pathFile)
                numeroRiga += 1
                If riga.Trim = "" Then Continue For
                Dim campi As New List(Of Object)(riga.Split(";"c))
                Dim tipo As String = campi(0).ToString
                campi.RemoveAt(0)
                If Not tabelle.ContainsKey(tipo) Or (tipo = "F") <> (numeroRiga = 1) Or ("PN".Contains(tipo) And uiuCorrente = 0) Then
                    Throw New Exception("riga " & numeroRiga & ": record '" & tipo & "' non atteso")
                End If
                Select Case tipo
                    Case "F"
                        campi.Insert(0, IDImport)
                    Case "U"
                        idUiu += 1
                        uiuCorrente = idUiu
                        campi.InsertRange(0, {idUiu, IDImport})
                    Case Else
                        idSoggetto += 1
                        Inserisci(cn, tr, "Soggetti", New List(Of Object) From {idSoggetto, uiuCorrente}, numeroRiga)
                        campi.Insert(0, idSoggetto)
                End Select
                Inserisci(cn, tr, tabelle(tipo), campi, numeroRiga)
            Next
            If numeroRiga = 0 Then Throw New Exception("file vuoto")
            tr.Commit()
        End Using
    End Sub

    ''' <summary>
    ''' Inserisce una riga con i valori nell'ordine delle colonne della tabella, come parametri convertiti
    ''' al tipo della colonna (numeri e date gg/mm/aaaa come li scrive la cultura italiana); testo vuoto
    ''' resta testo vuoto, numero o data vuoti NULL.
    ''' </summary>
    Private Sub Inserisci(ByVal cn As DbConnection, ByVal tr As DbTransaction, ByVal tabella As String, ByVal valori As List(Of Object), ByVal numeroRiga As Integer)
        If Not strutture.ContainsKey(tabella) Then
            Dim struttura As DataTable = Nothing
            DBTarsu.ExecQry("SELECT * FROM " & tabella & " WHERE 1=0", struttura, cn, tr)
            strutture(tabella) = struttura
        End If
        Dim colonne As DataTable = strutture(tabella)
        If valori.Count <> colonne.Columns.Count Then
            Throw New Exception("riga " & numeroRiga & ": numero di campi errato per " & tabella)
        End If
        Dim cmd As New OdbcCommand("INSERT INTO " & tabella & " VALUES (" & String.Join(",", Enumerable.Repeat("?", valori.Count)) & ")", cn, tr)
        For i As Integer = 0 To valori.Count - 1
            Dim valore As String = valori(i).ToString.Trim
            Dim tipo As Type = colonne.Columns(i).DataType
            Try
                cmd.Parameters.AddWithValue("?", If(tipo Is GetType(String), valore, If(valore = "", DBNull.Value, Convert.ChangeType(valore, tipo))))
                If tipo Is GetType(Date) Then cmd.Parameters(i).OdbcType = OdbcType.Date
            Catch ex As FormatException
                Throw New Exception("riga " & numeroRiga & ": valore '" & valore & "' non valido per " & colonne.Columns(i).ColumnName)
            End Try
        Next
        cmd.ExecuteNonQuery()
    End Sub

End Class
