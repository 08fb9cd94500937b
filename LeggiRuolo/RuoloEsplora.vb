' Lists, searches, deletes and reports on two kinds of imported flows kept in the database: L290
' flows (Testata, InizioRuolo, Intestatario, DatiContabili, Cointestatario and related tables) and
' POSTEL flows (PosteImport, PosteDati, PosteDettagli, PosteRate). OttieniRiepilogoFlussi returns
' one row per import, tagged with one of the two description constants; EliminaFlusso takes that
' same tag back to choose which tables to delete from. The search functions build SQL by appending
' AND clauses to a fixed SELECT, and the two SoggettoStampaDettaglio functions call them in turn
' to write an HTML summary into a Temp folder beside the entry assembly, returning its path.
' Sincronizzazione holds stored TARSU counts: EliminaFlusso zeroes them through
' CancellaSincronizzazione, and RuoloTarsuSincronizzati compares them with live counts from Tarsu.
Imports System.IO
Imports System.Reflection
Imports Orm.Data
Imports Updater

''' <summary>
''' Classe per la gestione di tutte le funzioni legate alla navigazione dei ruoli
''' </summary>
Public Class RuoloEsplora
    ''' <summary>
    ''' Written as the TipoImport literal of every POSTEL row in OttieniRiepilogoFlussi.
    ''' EliminaFlusso never compares against this constant: any tipoImport other than the L290 text
    ''' is handled as POSTEL.
    ''' </summary>
    Private Const DESCRIZIONE_FILE_POSTE As String = "File POSTEL"
    ''' <summary>
    ''' Serves both as a SQL string literal in the L290 summary query and as the value EliminaFlusso
    ''' tests to pick the L290 tables. Callers pass back the TipoImport text they got from the
    ''' summary, so the two uses must stay the same string.
    ''' </summary>
    Private Const DESCRIZIONE_FILE_L290 As String = "File L290"
    ''' <summary>
    ''' Restituisce i riepilogo dei flussi presenti sulla basi dati
    ''' </summary>
    Function OttieniRiepilogoFlussi() As DataTable
        ' Holds the fIDImport (as text) of the last output row added for L290. Consecutive query
        ' rows with the same value are merged into that output row instead of adding a new one.
        Dim d_fIDImportPrec As String
        Dim d_sql As String
        Dim d_riga As DataRow
        Dim d_rigaTemp As DataRow
        ' Output table built in memory. Every column is String, so counts and amounts come back as
        ' text, and merged L290 values can become comma-separated lists.
        Dim d_tabella As New DataTable
        ' Starts as Nothing and is read right after the ExecQry call, so the code relies on that
        ' call to assign it. The same holds for tabellaPostel.
        Dim tabellaL290 As DataTable = Nothing
        Dim tabellaPostel As DataTable = Nothing

        '--
        d_tabella.Columns.Add("TipoImport", GetType(String))
        ' Both Rows.Add calls below pass values by position, so the order of these columns must
        ' match the order of the arguments there.
        d_tabella.Columns.Add("IDImport", GetType(String))
        ' For L290 this starts at "1" and is raised by one for each extra role of the same import.
        ' POSTEL rows put ProgressivoMinuta here, which their query selects as NULL, so the cell
        ' holds its ToString text.
        d_tabella.Columns.Add("NumeroRuoli", GetType(String))
        d_tabella.Columns.Add("DescrizioneTipoRuolo", GetType(String))
        ' L290 rows take the expression DB.fDateR builds in the SQL for this value. POSTEL rows
        ' get NULL here and PosteImport.DataImport as stored in the DataImport column.
        d_tabella.Columns.Add("DataInvioFornitura", GetType(String))
        d_tabella.Columns.Add("CodiceEnteImpositore", GetType(String))
        d_tabella.Columns.Add("NumeroRate", GetType(String))
        d_tabella.Columns.Add("TotaleImposta", GetType(String))
        d_tabella.Columns.Add("TotaleRecords", GetType(String))
        d_tabella.Columns.Add("NomeFile", GetType(String))
        d_tabella.Columns.Add("DataImport", GetType(String))

        '-----------------
        '---- L290 ----

        d_sql = "  SELECT '" & DESCRIZIONE_FILE_L290 & "' AS TipoImport,Testata.fIDImport,InizioRuolo.ProgressivoMinuta,TipoRuolo.DescrizioneTipoRuolo," & DB.fDateR("Testata.DataInvioFornitura") & " AS DataInvioFornitura,Testata.CodiceEnteImpositore,NumeroRate,FineRuolo.TotaleImposta,FineRuolo.TotaleRecords,NULL AS NomeFile," & DB.fDateR("Testata.DataImport") & " AS DataImport "
        ' Testata joined to InizioRuolo gives one row per role (ProgressivoMinuta) of each import.
        ' Each further join wraps the previous ones in parentheses, the nested form this SQL uses
        ' throughout the file.
        d_sql += " FROM (((Testata "
        d_sql += "        INNER JOIN InizioRuolo ON Testata.fIDImport=InizioRuolo.fIDImport) "
        ' LEFT JOIN keeps a role whose TipoRuolo has no match in TipoRuolo, leaving its
        ' description empty.
        d_sql += "        LEFT JOIN  TipoRuolo ON InizioRuolo.TipoRuolo=TipoRuolo.IDTipoRuolo) "
        ' FineRuolo must match on both the import and the role number, so each role row pairs with
        ' its own totals, not with those of other roles in the same import.
        d_sql += "        INNER JOIN FineRuolo ON Testata.fIDImport=FineRuolo.fIDImport AND InizioRuolo.ProgressivoMinuta=FineRuolo.ProgressivoMinuta) "
        ' Imports with no FineFile row are left out of the summary. Each FineFile row of an import
        ' repeats that import's role rows, and the loop below then merges the repeats too.
        d_sql += "        INNER JOIN FineFile  ON Testata.fIDImport=FineFile.fIDImport "
        ' Sorts by TipoImport (the same constant on every row), then fIDImport, then
        ' ProgressivoMinuta. The grouping loop needs rows of one import to be adjacent, and this
        ' sort makes them so.
        d_sql += " ORDER BY 1,2,3"

        ' Runs on Dichiarazioni.DB. The search methods below call DB directly.
        Dichiarazioni.DB.ExecQry(d_sql, tabellaL290)
        ' Starts empty so that the first row with a non-empty fIDImport opens the first group.
        d_fIDImportPrec = ""


        ' Example: rows (import 7, role 1, type A, rates 2, tax 100) and (7, 2, type B, 4, 250)
        ' give one output row with NumeroRuoli "2", DescrizioneTipoRuolo "A, B", NumeroRate "2, 4"
        ' and TotaleImposta "100, 250". A following row for import 8 opens a new output row.
        For Each d_riga In tabellaL290.Rows
            ' Compares as text. Adjacent rows of one import always give equal strings, whatever
            ' the column's own type.
            If d_fIDImportPrec <> d_riga("fIDImport").ToString Then
                d_fIDImportPrec = d_riga("fIDImport").ToString
                ' Opens the group for a new import with NumeroRuoli "1". ProgressivoMinuta is not
                ' copied, and the third value is the role count, not a role number.
                d_tabella.Rows.Add(d_riga("TipoImport").ToString, _
                                   d_riga("fIDImport").ToString, _
                                   "1", _
                                   d_riga("DescrizioneTipoRuolo").ToString, _
                                   d_riga("DataInvioFornitura").ToString, _
                                   d_riga("CodiceEnteImpositore").ToString, _
                                   d_riga("NumeroRate").ToString, _
                                   d_riga("TotaleImposta").ToString, _
                                   d_riga("TotaleRecords").ToString, _
                                   d_riga("NomeFile").ToString, _
                                   d_riga("DataImport").ToString)
            Else
                ' The last row of d_tabella is always the current group's row, because in this
                ' loop rows are only added, in order, and no POSTEL rows exist yet.
                d_rigaTemp = d_tabella.Rows(d_tabella.Rows.Count - 1)
                ' Appends with ", " even when the joined description is empty, so a role with no
                ' TipoRuolo match still leaves a separator.
                d_rigaTemp("DescrizioneTipoRuolo") &= ", " & d_riga("DescrizioneTipoRuolo").ToString
                ' NumeroRuoli is stored as text: it is parsed with CInt, increased, and written
                ' back, where the String column stores the number as text ("1" becomes "2").
                d_tabella.Rows(d_tabella.Rows.Count - 1).Item("NumeroRuoli") = CInt(d_tabella.Rows(d_tabella.Rows.Count - 1).Item("NumeroRuoli").ToString) + 1
                d_rigaTemp = d_tabella.Rows(d_tabella.Rows.Count - 1)
                ' NumeroRate, TotaleRecords and TotaleImposta are joined as lists in role order,
                ' never summed. Once an import has two or more roles, these cells can no longer be
                ' read as a single number.
                d_rigaTemp("NumeroRate") &= ", " & d_riga("NumeroRate").ToString
                d_rigaTemp = d_tabella.Rows(d_tabella.Rows.Count - 1)
                d_rigaTemp("TotaleRecords") &= ", " & d_riga("TotaleRecords").ToString
                d_rigaTemp = d_tabella.Rows(d_tabella.Rows.Count - 1)
                d_rigaTemp("TotaleImposta") &= ", " & d_riga("TotaleImposta").ToString

            End If

        Next

        '------------------
        '-- POSTEL --
        d_sql = " SELECT '" & DESCRIZIONE_FILE_POSTE & "' AS TipoImport,PosteImport.IDImport,NULL AS ProgressivoMinuta,NULL AS DescrizioneTipoRuolo,NULL as DataInvioFornitura,NULL AS CodiceEnteImpositore,NULL AS NumeroRate,NULL AS TotaleImposta,NULL AS TotaleRecords,PosteImport.NomeFile,PosteImport.DataImport "
        ' Aliases the same column names as the L290 query, using NULL for fields POSTEL does not
        ' have, so the Rows.Add call below can read both result sets by the same names. Each
        ' PosteImport row is one flow, so nothing is grouped here.
        d_sql += " FROM  PosteImport "
        ' The third sort column is always NULL, so in effect the rows are sorted by IDImport.
        d_sql += " ORDER BY 1,2,3"

        ' Runs on the same connection object as the L290 query and fills tabellaPostel in the same
        ' way.
        Dichiarazioni.DB.ExecQry(d_sql, tabellaPostel)

        ' POSTEL rows are appended after all L290 rows, so the result lists every L290 import
        ' first, then every POSTEL import.
        For Each d_riga In tabellaPostel.Rows
            ' ProgressivoMinuta (NULL) lands in the NumeroRuoli position, so that cell is not a
            ' role count for POSTEL rows.
            d_tabella.Rows.Add(d_riga("TipoImport").ToString, _
                                d_riga("IDImport").ToString, _
                                d_riga("ProgressivoMinuta").ToString, _
                                d_riga("DescrizioneTipoRuolo").ToString, _
                                d_riga("DataInvioFornitura").ToString, _
                                d_riga("CodiceEnteImpositore").ToString, _
                                d_riga("NumeroRate").ToString, _
                                d_riga("TotaleImposta").ToString, _
                                d_riga("TotaleRecords").ToString, _
                                d_riga("NomeFile").ToString, _
                                d_riga("DataImport").ToString)

        Next

        ' With no imports of either kind, the table returned has all eleven columns and no rows.
        Return d_tabella

    End Function
    ''' <summary>
    ''' Implementa l'eliminazione dei flussi sull'anagrafico
    ''' </summary>
    ''' <param name="IDImport">Codice identificativo del flusso</param>
    ''' <param name="tipoImport">Se file POSTEL o L290</param>
    Public Sub EliminaFlusso(ByVal IDImport As String, ByVal tipoImport As String)

        ' An exact string match with the L290 description picks the L290 tables. Every other value
        ' falls through to the POSTEL branch.
        If tipoImport = DESCRIZIONE_FILE_L290 Then
            ' Each table is cleared by its own call, always keyed by fIDImport. Testata, the table
            ' the L290 summary starts from, is deleted last.
            Dichiarazioni.DB.ExecQry("DELETE FROM Cointestatario WHERE fIDImport=" + Dichiarazioni.DB.fNum(IDImport))
            Dichiarazioni.DB.ExecQry("DELETE FROM DatiContabili WHERE fIDImport=" + Dichiarazioni.DB.fNum(IDImport))
            Dichiarazioni.DB.ExecQry("DELETE FROM Intestatario WHERE fIDImport=" + Dichiarazioni.DB.fNum(IDImport))
            Dichiarazioni.DB.ExecQry("DELETE FROM FineFile WHERE fIDImport=" + Dichiarazioni.DB.fNum(IDImport))
            Dichiarazioni.DB.ExecQry("DELETE FROM FineRuolo WHERE fIDImport=" + Dichiarazioni.DB.fNum(IDImport))
            Dichiarazioni.DB.ExecQry("DELETE FROM InizioRuolo WHERE fIDImport=" + Dichiarazioni.DB.fNum(IDImport))
            Dichiarazioni.DB.ExecQry("DELETE FROM Testata WHERE fIDImport=" + Dichiarazioni.DB.fNum(IDImport))
        Else
            ' PosteDati and PosteDettagli rows are linked to the flow by fIDImport, the same value
            ' used as IDImport in PosteImport.
            Dichiarazioni.DB.ExecQry("DELETE FROM PosteDati WHERE fIDImport=" + Dichiarazioni.DB.fNum(IDImport))
            Dichiarazioni.DB.ExecQry("DELETE FROM PosteDettagli WHERE fIDImport=" + Dichiarazioni.DB.fNum(IDImport))
            ' In PosteImport the flow's own key column is IDImport, not fIDImport. PosteRate is
            ' cleared after the flow's PosteImport row.
            Dichiarazioni.DB.ExecQry("DELETE FROM PosteImport WHERE IDImport=" + Dichiarazioni.DB.fNum(IDImport))
            Dichiarazioni.DB.ExecQry("DELETE FROM PosteRate WHERE fIDImport=" + Dichiarazioni.DB.fNum(IDImport))
        End If
        ' Runs after either branch, so any deletion zeroes the stored TARSU counts and
        ' RuoloTarsuSincronizzati then sees a mismatch unless the live counts are zero too.
        CancellaSincronizzazione()
    End Sub

    ''' <summary>
    ''' Restituisce  l'intestatario fornito da POSTEL
    ''' </summary>
    ''' <param name="filtroCodiceFiscale">Codice fiscale</param>
    ''' <param name="filtroDenominazione">Denominazione</param>
    ''' <param name="filtroTipoPersona">Se 1 solo persone fisiche, se 2 solo persone giuridiche</param>
    ''' <param name="filtroRPIndirizzo">Indirizzo di recapito principale</param>
    ''' <param name="filtroRPCivico">Numero civico di recapito principale</param>
    ''' <param name="filtroRPComune">Comune di recapito principale</param>
    ''' <param name="filtroRuolo">Se valorizzato solo per il ruolo selezionato</param>
    ''' <param name="filtroIncrocio">Se = "1" solo record con incrocio valorizzato, se = "2" solo records senza incrocio valorizzato</param>
    ''' <param name="filtroCatDatiMetriciTARSU">Filtro sulla categoria (solo dai dati metrici TARSU, solo se modulo attivato)</param>
    Function IntestatarioRicercaPostel(ByVal filtroCodiceFiscale As String, _
                                       ByVal filtroDenominazione As String, _
                                       ByVal filtroTipoPersona As String, _
                                       ByVal filtroRPIndirizzo As String, _
                                       ByVal filtroRPCivico As String, _
                                       ByVal filtroRPComune As String, _
                                       ByVal filtroRuolo As String, _
                                       ByVal filtroIncrocio As String, _
                                       ByVal filtroCatDatiMetriciTARSU As String) As DataTable

        Dim d_tabella As DataTable = Nothing
        Dim d_sql As String

        Dim d_campi As String

        ' The two cross-check columns are added to the SELECT only when ProductConnectionIsValid
        ' returns True for LeggiTarsu. Callers must not expect INCROCIOCF or
        ' INCROCIOINDIRIZZO otherwise. The filtroIncrocio and filtroCatDatiMetriciTARSU conditions
        ' are still added to the WHERE in either case.
        If LicenseManager.ProductConnection.ProductConnectionIsValid(LicenseManager.ProductInfo.ProductType.LeggiTarsu) Then
            ' The text starts with a comma so it fits straight after IDRigaPoste in the SELECT.
            ' INCROCIOCF shows "SI" when INCROCIOCODFISC is 'S' and an empty string for any other
            ' value.
            d_campi = ",IIF(INCROCIOCODFISC='S','SI','') AS INCROCIOCF,INCROCIOINDIRIZZO"
        Else
            d_campi = ""
        End If

        '-- POSTEL --
        d_sql = "  SELECT fIDImport,IDRigaPoste" & d_campi & ",CODFISC,NOME1,LEFT(Indirizzo,IIF(INSTR(indirizzo,',')=0,LEN(indirizzo),IIF(INSTR(indirizzo,',')-1>0,INSTR(indirizzo,','),1)-1)) AS IndirizzoDenominazione,RIGHT(Indirizzo,IIF(INSTR(indirizzo,',')=0,0, IIF(LEN(Indirizzo)-INSTR(indirizzo,',') -1>0,LEN(Indirizzo)-INSTR(indirizzo,','),1) -1)) AS IndirizzoCivico,CAP,DEST,PROV "
        ' Indirizzo is split at its first comma. Example: "VIA ROMA, 12" has length 12 and the
        ' comma at 9, so IndirizzoDenominazione is LEFT(…, 9-1) = "VIA ROMA" and IndirizzoCivico
        ' is RIGHT(…, 12-9-1) = "12", the text after the comma minus its first character. With no
        ' comma, the whole string is the denominazione and the civico is empty. A leading comma
        ' gives an empty denominazione.
        d_sql += " FROM PosteDati "
        ' The always-true condition lets every optional filter below start with AND, whichever
        ' ones are present.
        d_sql += " WHERE 1=1 "

        '--

        Select Case filtroTipoPersona
            ' Person type is decided only by the length of the trimmed CODFISC: 16 characters
            ' count as "1", any other length as "2". A NULL CODFISC has a NULL length, so neither
            ' filter keeps it. Any other filtroTipoPersona value adds no condition.
            Case "1"
                d_sql += " AND LEN(LTRIM(RTRIM(CODFISC)))=16"
            Case "2"
                d_sql += " AND LEN(LTRIM(RTRIM(CODFISC)))<>16"
        End Select
        '
        If filtroCodiceFiscale.Trim <> "" Then d_sql += " AND CODFISC LIKE " & DB.fStr("%" & filtroCodiceFiscale & "%")
        ' A filter holding only spaces is ignored, but a filter that passes the Trim test goes
        ' into the pattern untrimmed, wrapped in % for a substring match. The same applies to the
        ' codice fiscale filter above.
        If filtroDenominazione.Trim <> "" Then d_sql += " AND NOME1 LIKE " & DB.fStr("%" & filtroDenominazione & "%")
        '
        If filtroRPIndirizzo.Trim <> "" Then d_sql += " AND LEFT(Indirizzo,IIF(INSTR(indirizzo,',')=0,LEN(indirizzo),IIF(INSTR(indirizzo,',')-1>0,INSTR(indirizzo,','),1)-1)) LIKE " & DB.fStr("%" & filtroRPIndirizzo & "%")
        ' Unlike the other address filters, the civico is matched with "=" against the same
        ' derived expression as IndirizzoCivico. So "12" matches "VIA ROMA, 12" but not "12A" or
        ' "112".
        If filtroRPCivico.Trim <> "" Then d_sql += " AND RIGHT(Indirizzo,IIF(INSTR(indirizzo,',')=0,0, IIF(LEN(Indirizzo)-INSTR(indirizzo,',') -1>0,LEN(Indirizzo)-INSTR(indirizzo,','),1) -1)) = " & DB.fStr(filtroRPCivico)
        ' The comune filter looks at DEST only. PROV is selected but cannot be filtered.
        If filtroRPComune.Trim <> "" Then d_sql += " AND DEST LIKE " & DB.fStr("%" & filtroRPComune & "%")
        '-
        If filtroRuolo.Trim <> "" Then d_sql += " AND  fIDImport=" & DB.fNum(filtroRuolo)
        '
        If filtroCatDatiMetriciTARSU.Trim <> "" Then d_sql += " AND INCROCIO_CAT_DATI_METRICI LIKE " & DB.fStr("%" & filtroCatDatiMetriciTARSU & "%")


        '-
        Select Case filtroIncrocio.Trim
            ' "1" keeps only rows with INCROCIOCODFISC = 'S'. "2" keeps rows where it is either an
            ' empty string or NULL, so a value other than 'S' that is not empty falls under
            ' neither case. Any other filter value, after Trim, adds no condition.
            Case "1"
                d_sql += " AND INCROCIOCODFISC='S' "
            Case "2"
                d_sql += " AND (INCROCIOCODFISC='' OR INCROCIOCODFISC IS NULL)"
        End Select

        ' The query has no ORDER BY, so rows come back in whatever order the database returns
        ' them.
        DB.ExecQry(d_sql, d_tabella)

        ' Holds the CODFISC, NOME1, address and province columns, plus INCROCIOCF and
        ' INCROCIOINDIRIZZO only when d_campi added them.
        Return d_tabella

    End Function
    ''' <summary>
    ''' Restituisce  l'intestatario fornito dai flussi L290
    ''' </summary>
    ''' <param name="filtroCodiceFiscale">Codice fiscale</param>
    ''' <param name="filtroDenominazione">Denominazione/cognome e nome</param>
    ''' <param name="filtroDataNascita">Data di nascita</param>
    ''' <param name="filtroComuneNascita">Comune di nascita</param>
    ''' <param name="filtroTipoPersone">Se ='1' solo persone fisiche, se 2 solo persone giuridiche</param>
    ''' <param name="filtroRPIndirizzo">Indirizzo di recapito principale</param>
    ''' <param name="filtroRPCivico">Numero civico di recapito principale</param>
    ''' <param name="filtroRPComune">Comune di recapito principale</param>
    ''' <param name="filtroRSIndirizzo">Indirizzo di recapito secondario</param>
    ''' <param name="filtroRSCivico">Numero civico di recapito secondario</param>
    ''' <param name="filtroRSComune">Comune di recapito secondario</param>
    ''' <param name="filtroRuolo">Se valorizzato solo per il ruolo selezionato</param>
    ''' <param name="filtroProgressivoMinuta">Se valorizzato solo dello specifico progressivo minuta</param>
    ''' <param name="filtroIncrocio">Se = "1" solo record con incrocio valorizzato, se = "2" solo records senza incrocio valorizzato</param>
    ''' <param name="filtroCatDatiMetriciTARSU">Filtro sulla categoria (solo dai dati metrici TARSU, solo se modulo attivato)</param>
    Function IntestatarioRicercaL290(ByVal filtroCodiceFiscale As String, _
                                     ByVal filtroDenominazione As String, _
                                     ByVal filtroDataNascita As String, _
                                     ByVal filtroComuneNascita As String, _
                                     ByVal filtroTipoPersone As String, _
                                     ByVal filtroRPIndirizzo As String, _
                                     ByVal filtroRPCivico As String, _
                                     ByVal filtroRPComune As String, _
                                     ByVal filtroRSIndirizzo As String, _
                                     ByVal filtroRSCivico As String, _
                                     ByVal filtroRSComune As String, _
                                     ByVal filtroRuolo As String, _
                                     ByVal filtroProgressivoMinuta As String, _
                                     ByVal filtroIncrocio As String, _
                                     ByVal filtroCatDatiMetriciTARSU As String) _
                                     As DataTable

        ' The result is the UNION of two SELECTs. Natural persons (NaturaGiuridica = 1) get
        ' "Cognome Nome" and a birthplace. Legal persons (NaturaGiuridica = 2) get
        ' DenominazioneSocieta and an empty ComuneNascita. Both lists must keep the same number
        ' and order of columns. UNION also drops rows that are identical in every column.
        Dim d_tabella As DataTable = Nothing
        Dim d_sql As String

        Dim d_campi As String

        ' The same d_campi text is inserted into both halves of the UNION, which keeps their
        ' column counts equal whatever the license check returns.
        If LicenseManager.ProductConnection.ProductConnectionIsValid(LicenseManager.ProductInfo.ProductType.LeggiTarsu) Then
            d_campi = ",IIF(INCROCIOCODFISC='S','SI','') AS INCROCIOCF,INCROCIOINDIRIZZO"
        Else
            d_campi = ""
        End If

        '-- Persone fisiche --
        d_sql = "  SELECT Intestatario.fIDImport,Intestatario.CodicePartita" & d_campi & ",Intestatario.CFIntestatarioRuolo,Intestatario.Cognome & ' ' & Intestatario.Nome AS Denominazione,Intestatario.Sesso,Format(Intestatario.DataNascita,'dd/mm/yyyy') AS DataNascita,comNas.comune AS ComuneNascita,Intestatario.Indirizzo,IIF(Intestatario.NumeroCivico IS NULL,'',CStr(Intestatario.NumeroCivico)) & IIf(Intestatario.LetteraCivico IS NULL OR Intestatario.LetteraCivico='','','\' & Intestatario.LetteraCivico) AS Civico, "
        ' Civico joins NumeroCivico as text with "\" and LetteraCivico when the letter is present:
        ' 12 and "B" give "12\B", 12 with no letter gives "12". RecapitoComune adds " (provincia)"
        ' only when the province is not NULL, e.g. "Pisa (PI)".
        d_sql += "        Intestatario.CAP,Comuni.comune & IIF(Comuni.provincia IS NOT NULL,' (','') & Comuni.provincia & IIF(Comuni.provincia IS NOT NULL,')','') AS RecapitoComune,Localita,AltroRecapitoIndirizzo,IIF(Intestatario.AltroRecapitoNumeroCivico IS NULL,'',CStr(Intestatario.AltroRecapitoNumeroCivico)) & IIf(Intestatario.AltroRecapitoLetteraCivico IS NULL OR Intestatario.AltroRecapitoLetteraCivico='','','\' & Intestatario.AltroRecapitoLetteraCivico) AS AltroRecapitoCivico,AltroRecapitoCAP,comAltroRec.comune & IIF(comAltroRec.provincia IS NOT NULL,' (','') & comAltroRec.provincia & IIF(comAltroRec.provincia IS NOT NULL,')','')  AS AltroRecapitoComune,AltroRecapitoLocalita "
        ' Comuni is joined three times under different aliases, for the main address, the
        ' birthplace and the other address. All three are LEFT joins, so a code with no match
        ' keeps the row with an empty name.
        d_sql += " FROM ((Intestatario "
        d_sql += "        LEFT JOIN Comuni ON Intestatario.CodiceBelfiore=Comuni.codice_catastale) "
        ' Only this half joins the birthplace. The legal-person half selects an empty
        ' ComuneNascita in its place.
        d_sql += "        LEFT JOIN Comuni comNas ON Intestatario.CodiceBelfioreComuneNascita=comNas.codice_catastale) "
        d_sql += "        LEFT JOIN Comuni comAltroRec ON Intestatario.AltroRecapitoCodiceBelfiore=comAltroRec.codice_catastale "
        ' Only NaturaGiuridica 1 and 2 are read. Rows with any other value appear in neither half.
        d_sql += " WHERE Intestatario.NaturaGiuridica = 1 "
        '--

        If filtroCodiceFiscale.Trim <> "" Then d_sql += " AND Intestatario.CFIntestatarioRuolo LIKE  " & DB.fStr("%" & filtroCodiceFiscale & "%")
        ' Matches against the built "Cognome Nome" text, so a pattern that spans the space between
        ' surname and first name also matches.
        If filtroDenominazione.Trim <> "" Then d_sql += " AND Intestatario.Cognome & ' ' & Intestatario.Nome  LIKE  " & DB.fStr("%" & filtroDenominazione & "%")
        '
        If Fn.MaskDataRimuovi(filtroDataNascita) <> "" Then d_sql &= " AND DataNascita= " & DB.fDateCmp(filtroDataNascita)
        '
        If filtroTipoPersone <> "1" And filtroTipoPersone <> "" Then
            ' Empties only this half when the caller wants something other than natural persons. A
            ' value that is neither "1", "2" nor empty empties both halves, so the result has no
            ' rows.
            d_sql += " AND 1=0 "
        End If
        '
        If filtroComuneNascita.Trim <> "" Then d_sql += " AND comNas.comune LIKE " & DB.fStr("%" & filtroComuneNascita & "%")
        '
        If filtroRPIndirizzo.Trim <> "" Then d_sql += " AND  Intestatario.Indirizzo LIKE " & DB.fStr("%" & filtroRPIndirizzo & "%")
        ' Uses LIKE on the formatted civico, so "12" also matches "112" and "12\B". The POSTEL
        ' search instead requires an exact match.
        If filtroRPCivico.Trim <> "" Then d_sql += " AND IIF(Intestatario.NumeroCivico IS NULL,'',CStr(Intestatario.NumeroCivico)) & IIf(Intestatario.LetteraCivico IS NULL OR Intestatario.LetteraCivico='','','\' & Intestatario.LetteraCivico) LIKE " & DB.fStr("%" & filtroRPCivico & "%")
        ' Matches the bare comune name. The secondary-address filter below matches the text with "
        ' (provincia)" added, so a province code like "(PI)" is found only there.
        If filtroRPComune.Trim <> "" Then d_sql += " AND Comuni.comune  LIKE " & DB.fStr("%" & filtroRPComune & "%")
        '
        If filtroRSIndirizzo.Trim <> "" Then d_sql += " AND  AltroRecapitoIndirizzo LIKE " & DB.fStr("%" & filtroRSIndirizzo & "%")
        ' Same formatting as AltroRecapitoCivico in the SELECT, so the filter matches what the
        ' caller sees in that column.
        If filtroRSCivico.Trim <> "" Then d_sql += " AND IIF(Intestatario.AltroRecapitoNumeroCivico IS NULL,'',CStr(Intestatario.AltroRecapitoNumeroCivico)) & IIf(Intestatario.AltroRecapitoLetteraCivico IS NULL OR Intestatario.AltroRecapitoLetteraCivico='','','\' & Intestatario.AltroRecapitoLetteraCivico)  LIKE " & DB.fStr("%" & filtroRSCivico & "%")
        If filtroRSComune.Trim <> "" Then d_sql += " AND  comAltroRec.comune & IIF(comAltroRec.provincia IS NOT NULL,' (','') & comAltroRec.provincia & IIF(comAltroRec.provincia IS NOT NULL,')','') LIKE " & DB.fStr("%" & filtroRSComune & "%")
        ' filtroRuolo holds an import id. It is compared with fIDImport as a number built by
        ' DB.fNum, while the text filters go through DB.fStr.
        If filtroRuolo.Trim <> "" Then d_sql += " AND Intestatario.fIDImport=" & DB.fNum(filtroRuolo)
        ' ProgressivoMinuta narrows the search to one role within the import. Both halves apply it
        ' the same way.
        If filtroProgressivoMinuta.Trim <> "" Then d_sql += " AND Intestatario.ProgressivoMinuta=" & DB.fNum(filtroProgressivoMinuta)
        '
        If filtroCatDatiMetriciTARSU.Trim <> "" Then d_sql += " AND INCROCIO_CAT_DATI_METRICI LIKE " & DB.fStr("%" & filtroCatDatiMetriciTARSU & "%")
        '-
        Select Case filtroIncrocio.Trim
            ' Same "1"/"2" cross-check rule as in IntestatarioRicercaPostel. It is repeated in
            ' each half because every WHERE clause of a UNION stands alone.
            Case "1"
                d_sql += " AND INCROCIOCODFISC='S' "
            Case "2"
                d_sql += " AND (INCROCIOCODFISC='' OR INCROCIOCODFISC IS NULL)"
        End Select

        '-- Persone giuridiche --
        d_sql += " UNION "
        ' Must list the same columns in the same order as the first SELECT. Denominazione comes
        ' from DenominazioneSocieta, and ComuneNascita is an empty literal.
        d_sql += " SELECT Intestatario.fIDImport,Intestatario.CodicePartita" & d_campi & ",Intestatario.CFIntestatarioRuolo,Intestatario.DenominazioneSocieta AS Denominazione,Intestatario.Sesso,Format(Intestatario.DataNascita,'dd/mm/yyyy') AS DataNascita,'' AS ComuneNascita,Intestatario.Indirizzo,IIF(Intestatario.NumeroCivico IS NULL,'',CStr(Intestatario.NumeroCivico)) & IIf(Intestatario.LetteraCivico IS NULL OR Intestatario.LetteraCivico='','','\' & Intestatario.LetteraCivico) AS Civico, "
        d_sql += "        Intestatario.CAP,Comuni.comune & IIF(Comuni.provincia IS NOT NULL,' (','') & Comuni.provincia & IIF(Comuni.provincia IS NOT NULL,')','') AS RecapitoComune,Localita,AltroRecapitoIndirizzo,IIF(Intestatario.AltroRecapitoNumeroCivico IS NULL,'',CStr(Intestatario.AltroRecapitoNumeroCivico)) & IIf(Intestatario.AltroRecapitoLetteraCivico IS NULL OR Intestatario.AltroRecapitoLetteraCivico='','','\' & Intestatario.AltroRecapitoLetteraCivico) AS AltroRecapitoCivico,AltroRecapitoCAP,comAltroRec.comune & IIF(comAltroRec.provincia IS NOT NULL,' (','') & comAltroRec.provincia & IIF(comAltroRec.provincia IS NOT NULL,')','')  AS AltroRecapitoComune,AltroRecapitoLocalita "
        ' Two joins only, as no birthplace is looked up for legal persons.
        d_sql += " FROM (Intestatario "
        d_sql += "        LEFT JOIN Comuni ON Intestatario.CodiceBelfiore=Comuni.codice_catastale) "
        d_sql += "        LEFT JOIN Comuni comAltroRec ON Intestatario.AltroRecapitoCodiceBelfiore=comAltroRec.codice_catastale "
        ' Legal persons are read from the same Intestatario table; only the NaturaGiuridica value
        ' tells the halves apart.
        d_sql += " WHERE Intestatario.NaturaGiuridica = 2 "
        '--

        If filtroCodiceFiscale.Trim <> "" Then d_sql += " AND Intestatario.CFIntestatarioRuolo LIKE  " & DB.fStr("%" & filtroCodiceFiscale & "%")
        ' Matches the company name alone, while the first half matches "Cognome Nome".
        If filtroDenominazione.Trim <> "" Then d_sql += " AND Intestatario.DenominazioneSocieta LIKE  " & DB.fStr("%" & filtroDenominazione & "%")
        '
        If Fn.MaskDataRimuovi(filtroDataNascita) <> "" Then
            ' A birth-date filter empties this half, so searching by birth date returns natural
            ' persons only.
            d_sql += " AND 1=0 "
        End If
        '
        If filtroTipoPersone <> "2" And filtroTipoPersone <> "" Then
            ' Mirrors the check in the first half: this half stays only for type "2" or no type
            ' filter.
            d_sql += " AND 1=0 "
        End If
        '
        If filtroComuneNascita.Trim <> "" Then
            ' A birthplace filter empties this half too, since there is no birthplace to compare.
            d_sql += " AND 1=0 "
        End If
        '
        If filtroRPIndirizzo.Trim <> "" Then d_sql += " AND  Intestatario.Indirizzo LIKE " & DB.fStr("%" & filtroRPIndirizzo & "%")
        If filtroRPCivico.Trim <> "" Then d_sql += " AND IIF(Intestatario.NumeroCivico IS NULL,'',CStr(Intestatario.NumeroCivico)) & IIf(Intestatario.LetteraCivico IS NULL OR Intestatario.LetteraCivico='','','\' & Intestatario.LetteraCivico) LIKE " & DB.fStr("%" & filtroRPCivico & "%")
        If filtroRPComune.Trim <> "" Then d_sql += " AND Comuni.comune  LIKE " & DB.fStr("%" & filtroRPComune & "%")
        '
        If filtroRSIndirizzo.Trim <> "" Then d_sql += " AND  AltroRecapitoIndirizzo LIKE " & DB.fStr("%" & filtroRSIndirizzo & "%")
        If filtroRSCivico.Trim <> "" Then d_sql += " AND IIF(Intestatario.AltroRecapitoNumeroCivico IS NULL,'',CStr(Intestatario.AltroRecapitoNumeroCivico)) & IIf(Intestatario.AltroRecapitoLetteraCivico IS NULL OR Intestatario.AltroRecapitoLetteraCivico='','','\' & Intestatario.AltroRecapitoLetteraCivico)  LIKE " & DB.fStr("%" & filtroRSCivico & "%")
        If filtroRSComune.Trim <> "" Then d_sql += " AND  comAltroRec.comune & IIF(comAltroRec.provincia IS NOT NULL,' (','') & comAltroRec.provincia & IIF(comAltroRec.provincia IS NOT NULL,')','') LIKE " & DB.fStr("%" & filtroRSComune & "%")
        If filtroRuolo.Trim <> "" Then d_sql += " AND Intestatario.fIDImport=" & DB.fNum(filtroRuolo)
        ' Every filter has to be added to both halves. A filter added to one half only would let
        ' rows of the other half through unfiltered.
        If filtroProgressivoMinuta.Trim <> "" Then d_sql += " AND Intestatario.ProgressivoMinuta=" & DB.fNum(filtroProgressivoMinuta)
        '
        If filtroCatDatiMetriciTARSU.Trim <> "" Then d_sql += " AND INCROCIO_CAT_DATI_METRICI LIKE " & DB.fStr("%" & filtroCatDatiMetriciTARSU & "%")
        '-
        Select Case filtroIncrocio.Trim
            ' Same cross-check rule as the first half, so both halves keep or drop rows alike.
            Case "1"
                d_sql += " AND INCROCIOCODFISC='S' "
            Case "2"
                d_sql += " AND (INCROCIOCODFISC='' OR INCROCIOCODFISC IS NULL)"
        End Select

        ' ORDER BY applies to the whole UNION and names the sort column by its alias, which
        ' stays right when the cross-check columns come ahead of Denominazione.
        d_sql += " ORDER BY Denominazione"

        ' A single query runs both halves, with the ORDER BY applied to the combined rows.
        DB.ExecQry(d_sql, d_tabella)

        ' Sorted by Denominazione. The SoggettoStampaDettaglioL290 report prints only its first
        ' row.
        Return d_tabella

    End Function
    ''' <summary>
    ''' Restituisce i dati contabili del flusso L290
    ''' </summary>
    ''' <param name="fIDImport">Identificativo del flusso</param>
    ''' <param name="codicePartita">Codice partita del singolo intestatario</param>
    Function DatiContabiliRicercaL290(ByVal fIDImport As String, _
                                      ByVal codicePartita As String) _
                                     As DataTable

        Dim d_tabella As DataTable = Nothing
        Dim d_sql As String

        '-- L290 --
        d_sql = "  SELECT fIDImport,IDDatiContabili,AnnoRiferimento,DatiContabili.CodiceTributo,TipoTributi.DescrizioneTributo,Imponibile,Imposta,NumeroSemestriCalcoloInteressi,DataDecorrenzaInteressi,CodiceReparto,InformazioniCartella "
        ' LEFT JOIN keeps accounting lines whose CodiceTributo is missing from TipoTributi, with
        ' an empty DescrizioneTributo.
        d_sql += " FROM DatiContabili "
        d_sql += "       LEFT JOIN TipoTributi ON DatiContabili.CodiceTributo=TipoTributi.CodiceTributo "
        ' The import id is compared with fIDImport and the partita code as a string, so both
        ' together pick the lines of one holder in one flow.
        d_sql += " WHERE fIDImport=" & DB.fNum(fIDImport)
        ' There is no ORDER BY, so line order is whatever the database returns.
        d_sql += "         AND CodicePartita=" & DB.fStr(codicePartita)


        '--
        DB.ExecQry(d_sql, d_tabella)

        ' The report reads AnnoRiferimento, InformazioniCartella, Imponibile, Imposta,
        ' CodiceTributo and DescrizioneTributo from this table, so those aliases must stay.
        Return d_tabella

    End Function
    ''' <summary>
    ''' Restituisce i dati contabili del flusso POSTEL
    ''' </summary>
    ''' <param name="fIDImport">Identificativo del flusso</param>
    ''' <param name="fIDRigaPoste">Identificativo della riga del flusso contabile</param>
    Function DatiContabiliRicercaPostel(ByVal fIDImport As String, _
                                        ByVal fIDRigaPoste As String) _
                                      As DataTable

        Dim d_tabella As DataTable = Nothing
        Dim d_sql As String

        '-- POSTEL --
        d_sql = "  SELECT fIDImport,IDDettaglio,Anno,Importo,CAUSALE,UBIC,CAT,MQ "
        ' Detail lines of one POSTEL record, linked to PosteDati through fIDImport and
        ' fIDRigaPoste.
        d_sql += " FROM PosteDettagli "
        d_sql += " WHERE fIDImport=" & DB.fNum(fIDImport)
        ' SoggettoStampaDettaglioPostel passes its codicePartita argument here, so for POSTEL that
        ' argument must hold an IDRigaPoste value.
        d_sql += "         AND fIDRigaPoste=" & DB.fNum(fIDRigaPoste)
        ' Lines with year 0 or no year are left out of the result.
        d_sql += "         AND Anno<>0 AND Anno IS NOT NULL "
        ' Sorts by NumeroOrdine, which is not among the selected columns.
        d_sql += " ORDER BY NumeroOrdine "

        '--
        DB.ExecQry(d_sql, d_tabella)

        Return d_tabella

    End Function
    ''' <summary>
    ''' Restituisce i cointestatari del singolo soggetto principale (flusso L290)
    ''' </summary>
    ''' <param name="fIDImport">Identificativo del flusso</param>
    ''' <param name="codicePartita">Codice partita dell'intestatario principale </param>
    Function CointestatariRicercaL290(ByVal fIDImport As String, _
                                      ByVal codicePartita As String) _
                                     As DataTable

        Dim d_tabella As DataTable = Nothing
        Dim d_sql As String

        '-- L290 --
        d_sql = "  SELECT fIDImport,IDCointestatario,Cointestatario.CodiceFiscaleDebitore,Cointestatario.Cognome,Cointestatario.Nome,Cointestatario.Sesso,Cointestatario.DataNascita,comNas.comune AS ComuneNascita "
        ' Civico is built the same way as in IntestatarioRicercaL290, e.g. 12 and "B" give "12\B".
        d_sql += "        ,Cointestatario.Indirizzo,IIF(Cointestatario.NumeroCivico IS NULL,'',CStr(Cointestatario.NumeroCivico)) & IIf(Cointestatario.LetteraCivico IS NULL OR Cointestatario.LetteraCivico='','','\' & Cointestatario.LetteraCivico) AS Civico, "
        ' RecapitoComune and AltroRecapitoComune add " (provincia)" only when the province is not
        ' NULL, matching the holder query.
        d_sql += "        Cointestatario.CAP,Comuni.comune & IIF(Comuni.provincia IS NOT NULL,' (','') & Comuni.provincia & IIF(Comuni.provincia IS NOT NULL,')','') AS RecapitoComune,Localita,AltroRecapitoIndirizzo,IIF(Cointestatario.AltroRecapitoNumeroCivico IS NULL,'',CStr(Cointestatario.AltroRecapitoNumeroCivico)) & IIf(Cointestatario.AltroRecapitoLetteraCivico IS NULL OR Cointestatario.AltroRecapitoLetteraCivico='','','\' & Cointestatario.AltroRecapitoLetteraCivico) AS AltroRecapitoCivico,AltroRecapitoCAP,comAltroRec.comune & IIF(comAltroRec.provincia IS NOT NULL,' (','') & comAltroRec.provincia & IIF(comAltroRec.provincia IS NOT NULL,')','')  AS AltroRecapitoComune,AltroRecapitoLocalita"
        ' Three LEFT joins to Comuni by cadastral code, so co-holders with unknown codes are still
        ' listed.
        d_sql += " FROM ((Cointestatario "
        d_sql += "        LEFT JOIN Comuni ON Cointestatario.CodiceBelfiore=Comuni.codice_catastale) "
        d_sql += "        LEFT JOIN Comuni comNas ON Cointestatario.CodiceBelfioreComuneNascita=comNas.codice_catastale) "
        d_sql += "        LEFT JOIN Comuni comAltroRec ON Cointestatario.AltroRecapitoCodiceBelfiore=comAltroRec.codice_catastale "
        ' Selected by the same fIDImport and CodicePartita pair as DatiContabiliRicercaL290, so
        ' both return data for the same holder.
        d_sql += " WHERE fIDImport=" & DB.fNum(fIDImport)
        ' DataNascita is returned as stored, without the Format used for holders, so the report
        ' shows the value's default text.
        d_sql += "       AND CodicePartita=" & DB.fStr(codicePartita)


        '--
        DB.ExecQry(d_sql, d_tabella)

        Return d_tabella

    End Function

    ''' <summary>
    ''' Writes an HTML summary of one L290 holder and returns the file's path. It calls
    ''' IntestatarioRicercaL290, then DatiContabiliRicercaL290 and CointestatariRicercaL290 with
    ''' codiceRuolo as the import id, and finally, when the LeggiTarsu check passes,
    ''' Tarsu.SoggettiFabbricatiRicerca. The holder is looked up by codFisc as a LIKE pattern plus
    ''' the import. codicePartita is used only for the accounting and co-holder sections.
    ''' </summary>
    Function SoggettoStampaDettaglioL290(ByVal codFisc As String, _
                                         ByVal codiceRuolo As String, _
                                         ByVal codicePartita As String) As String

        ' The writer stays open across all sections and is closed only at the end, so every
        ' section is written to the same file.
        Dim txt As IO.StreamWriter
        Dim d_tabella As New DataTable
        Dim i, c As Integer
        Dim objTarsu As Tarsu

        ' The folder sits beside the entry assembly and is created on first use.
        If Not IO.Directory.Exists(Path.GetDirectoryName([Assembly].GetEntryAssembly.Location) & "\Temp\") Then
            IO.Directory.CreateDirectory(Path.GetDirectoryName([Assembly].GetEntryAssembly.Location) & "\Temp\")
        End If
        ' File.CreateText replaces any earlier file of the same name, so each call overwrites the
        ' previous L290 report.
        txt = IO.File.CreateText(Path.GetDirectoryName([Assembly].GetEntryAssembly.Location) & "\Temp\riepsogg.html")

        '--
        'Inizio
        txt.WriteLine("<html>")
        ' File.CreateText writes UTF-8, which matches the charset declared here.
        txt.WriteLine("<head><meta http-equiv='Content-Type' content='text/html;charset=utf-8' /> ")
        txt.WriteLine("<style>")
        txt.WriteLine(".testo{font-size:13px;width:720px;}")
        txt.WriteLine("</style>")
        txt.WriteLine("</head>")
        txt.WriteLine("<body>")


        'Primi dati (dati soggetto singolo)
        d_tabella = IntestatarioRicercaL290(codFisc, "", "", "", "", "", "", "", "", "", "", codiceRuolo, "", "", "")

        '----------------
        'Dati anagrafici 
        '----------------

        If d_tabella.Rows.Count > 0 Then
            ' When no holder matches, only the html and body wrapper is written, and the path is
            ' still returned.
            txt.WriteLine("<table align=""center"" class=""testo"" style=""width:720;"">")
            txt.WriteLine("<tr><td>")
            ' Heading of the holder section. The following sections are written inside this outer
            ' table.
            txt.WriteLine("<div style=""font-size:14px;"" align=""center""><b>RIEPILOGO SOGGETTO</b></div><br><b>-DATI SOGGETTO:</b>")

            ' Header cells must stay in the same order as the value cells written below.
            txt.WriteLine("<table width=""100%"" class=""testo"">")
            txt.WriteLine("<tr>")
            txt.WriteLine("<td>")
            txt.WriteLine("<b>Cod.Fisc</b>")
            txt.WriteLine("</td>")
            txt.WriteLine("<td>")
            txt.WriteLine("<b>Cognome/Denominazione e Nome</b>")
            txt.WriteLine("</td>")
            txt.WriteLine("<td>")
            txt.WriteLine("<b>Data nasc.</b>")
            txt.WriteLine("</td>")
            txt.WriteLine("<td>")
            txt.WriteLine("<b>Luogo nasc.</b>")
            txt.WriteLine("</td>")
            txt.WriteLine("<td>")
            txt.WriteLine("<b>Sesso</b>")
            txt.WriteLine("</td>")
            txt.WriteLine("<td>")
            txt.WriteLine("<b>Indirizzo</b>")
            txt.WriteLine("</td>")
            txt.WriteLine("<td>")
            txt.WriteLine("<b>Civico</b>")
            txt.WriteLine("</td>")
            txt.WriteLine("<td>")
            txt.WriteLine("<b>Cap</b>")
            txt.WriteLine("</td>")
            txt.WriteLine("<td>")
            txt.WriteLine("<b>Comune</b>")
            txt.WriteLine("</td>")
            txt.WriteLine("</tr>")

            txt.WriteLine("<tr>")
            txt.WriteLine("<td>")
            ' Only the first row is printed. With a partial codFisc, that is the first match
            ' sorted by Denominazione.
            txt.WriteLine(d_tabella.Rows(0).Item("CFIntestatarioRuolo").ToString)
            txt.WriteLine("</td>")
            txt.WriteLine("<td>")
            txt.WriteLine(d_tabella.Rows(0).Item("Denominazione").ToString)
            txt.WriteLine("</td>")
            txt.WriteLine("<td>")
            txt.WriteLine(d_tabella.Rows(0).Item("DataNascita").ToString)
            txt.WriteLine("</td>")
            txt.WriteLine("<td>")
            txt.WriteLine(d_tabella.Rows(0).Item("ComuneNascita").ToString)
            txt.WriteLine("</td>")
            txt.WriteLine("<td>")
            txt.WriteLine(d_tabella.Rows(0).Item("Sesso").ToString)
            txt.WriteLine("</td>")
            txt.WriteLine("<td>")
            txt.WriteLine(d_tabella.Rows(0).Item("Indirizzo").ToString)
            txt.WriteLine("</td>")
            txt.WriteLine("<td>")
            txt.WriteLine(d_tabella.Rows(0).Item("Civico").ToString)
            txt.WriteLine("</td>")
            txt.WriteLine("<td>")
            txt.WriteLine(d_tabella.Rows(0).Item("CAP").ToString)
            txt.WriteLine("</td>")
            txt.WriteLine("<td>")
            txt.WriteLine(d_tabella.Rows(0).Item("RecapitoComune").ToString)
            txt.WriteLine("</td>")

            txt.WriteLine("</tr>")
            ' Closes the holder's inner table before the accounting section begins.
            txt.WriteLine("</table>")

            '----------------
            'Dati contabili 
            '----------------
            txt.WriteLine("<hr align='center' height='1'>")
            ' Each section heading is written even when the section then reports no data.
            txt.WriteLine("<br><b>-DATI CONTABILI:</b><br>")

            ' The variable is reused for each section, so the holder row is no longer available
            ' after this call.
            d_tabella = DatiContabiliRicercaL290(codiceRuolo, codicePartita)
            ' With no rows, the message replaces the table. The row loop then runs zero times and
            ' the closing tag below is skipped.
            If d_tabella.Rows.Count = 0 Then
                txt.WriteLine("<b>Nessun dato presente</b><br>")
            Else
                txt.WriteLine("<table width=""100%"" class=""testo"">")
                txt.WriteLine("<tr>")
                txt.WriteLine("<td>")
                txt.WriteLine("<b>Anno riferimento</b>")
                txt.WriteLine("</td>")
                txt.WriteLine("<td>")
                txt.WriteLine("<b>Informazioni cartella</b>")
                txt.WriteLine("</td>")
                txt.WriteLine("<td>")
                txt.WriteLine("<b>Imponibile</b>")
                txt.WriteLine("</td>")
                txt.WriteLine("<td>")
                txt.WriteLine("<b>Imposta</b>")
                txt.WriteLine("</td>")
                txt.WriteLine("<td>")
                txt.WriteLine("<b>Cod.Tributo</b>")
                txt.WriteLine("</td>")
                txt.WriteLine("<td>")
                txt.WriteLine("<b>Descrizione tributo</b>")
                txt.WriteLine("</td>")
                txt.WriteLine("</tr>")
            End If


            ' One HTML row per accounting line, in the order the query returned them.
            For i = 0 To d_tabella.Rows.Count - 1
                txt.WriteLine("<tr>")
                txt.WriteLine("<td>")
                txt.WriteLine(d_tabella.Rows(i).Item("AnnoRiferimento").ToString)
                txt.WriteLine("</td>")
                txt.WriteLine("<td>")
                txt.WriteLine(d_tabella.Rows(i).Item("InformazioniCartella").ToString)
                txt.WriteLine("</td>")
                txt.WriteLine("<td>")
                txt.WriteLine(d_tabella.Rows(i).Item("Imponibile").ToString)
                txt.WriteLine("</td>")
                txt.WriteLine("<td>")
                txt.WriteLine(d_tabella.Rows(i).Item("Imposta").ToString)
                txt.WriteLine("</td>")
                txt.WriteLine("<td>")
                txt.WriteLine(d_tabella.Rows(i).Item("CodiceTributo").ToString)
                txt.WriteLine("</td>")
                txt.WriteLine("<td>")
                txt.WriteLine(d_tabella.Rows(i).Item("DescrizioneTributo").ToString)
                txt.WriteLine("</td>")
                txt.WriteLine("</tr>")
            Next
            ' The closing tag is written only when the header branch opened a table.
            If d_tabella.Rows.Count > 0 Then
                txt.WriteLine("</table>")
            End If

            '------------
            'Cointestatari
            '------------
            d_tabella = CointestatariRicercaL290(codiceRuolo, codicePartita)

            ' The co-holder section is always written, whatever the accounting section found.
            txt.WriteLine("<br><b>-DATI COINTESTATARI:</b><br>")
            ' Same empty-section rule as the accounting block: message only, no table.
            If d_tabella.Rows.Count = 0 Then
                txt.WriteLine("<b>Nessun dato presente</b><br>")
            Else

                txt.WriteLine("<table width=""100%"" class=""testo"">")
                txt.WriteLine("<tr>")
                txt.WriteLine("<td>")
                txt.WriteLine("<b>Cod.Fisc</b>")
                txt.WriteLine("</td>")
                txt.WriteLine("<td>")
                txt.WriteLine("<b>Cognome/Denominazione e Nome</b>")
                txt.WriteLine("</td>")
                txt.WriteLine("<td>")
                txt.WriteLine("<b>Data nasc.</b>")
                txt.WriteLine("</td>")
                txt.WriteLine("<td>")
                txt.WriteLine("<b>Luogo nasc.</b>")
                txt.WriteLine("</td>")
                txt.WriteLine("<td>")
                txt.WriteLine("<b>Sesso</b>")
                txt.WriteLine("</td>")
                txt.WriteLine("<td>")
                txt.WriteLine("<b>Indirizzo</b>")
                txt.WriteLine("</td>")
                txt.WriteLine("<td>")
                txt.WriteLine("<b>Civico</b>")
                txt.WriteLine("</td>")
                txt.WriteLine("<td>")
                txt.WriteLine("<b>Cap</b>")
                txt.WriteLine("</td>")
                txt.WriteLine("<td>")
                txt.WriteLine("<b>Comune</b>")
                txt.WriteLine("</td>")
                txt.WriteLine("</tr>")
            End If

            ' One row per co-holder, with the same columns as the holder table.
            For i = 0 To d_tabella.Rows.Count - 1
                txt.WriteLine("<tr>")
                txt.WriteLine("<td>")
                txt.WriteLine(d_tabella.Rows(i).Item("CodiceFiscaleDebitore").ToString)
                txt.WriteLine("</td>")
                txt.WriteLine("<td>")
                ' The name cell joins Cognome and Nome with a space, as the holder query does in
                ' SQL.
                txt.WriteLine(d_tabella.Rows(i).Item("Cognome").ToString & " " & d_tabella.Rows(i).Item("Nome").ToString)
                txt.WriteLine("</td>")
                txt.WriteLine("<td>")
                txt.WriteLine(d_tabella.Rows(i).Item("DataNascita").ToString)
                txt.WriteLine("</td>")
                txt.WriteLine("<td>")
                txt.WriteLine(d_tabella.Rows(i).Item("ComuneNascita").ToString)
                txt.WriteLine("</td>")
                txt.WriteLine("<td>")
                txt.WriteLine(d_tabella.Rows(i).Item("Sesso").ToString)
                txt.WriteLine("</td>")
                txt.WriteLine("<td>")
                txt.WriteLine(d_tabella.Rows(i).Item("Indirizzo").ToString)
                txt.WriteLine("</td>")
                txt.WriteLine("<td>")
                txt.WriteLine(d_tabella.Rows(i).Item("Civico").ToString)
                txt.WriteLine("</td>")
                txt.WriteLine("<td>")
                txt.WriteLine(d_tabella.Rows(i).Item("CAP").ToString)
                txt.WriteLine("</td>")
                txt.WriteLine("<td>")
                txt.WriteLine(d_tabella.Rows(i).Item("RecapitoComune").ToString)
                txt.WriteLine("</td>")
                txt.WriteLine("</tr>")
            Next
            ' Closes the co-holder table only when one was opened.
            If d_tabella.Rows.Count > 0 Then
                txt.WriteLine("</table>")
            End If

            '------------------------
            'Metrici TARSU (se presenti)
            '------------------------
            If LicenseManager.ProductConnection.ProductConnectionIsValid(LicenseManager.ProductInfo.ProductType.LeggiTarsu) Then
                ' The TARSU section appears only when ProductConnectionIsValid returns True for
                ' LeggiTarsu. It is searched by codFisc alone, across all imports.
                objTarsu = New Tarsu

                ' Looked up by codFisc alone, so the result does not depend on codiceRuolo.
                txt.WriteLine("<br><b>-DATI METRICI TARSU:</b><br>")
                ' The loop below reads fixed column names, so the table returned by Tarsu must
                ' contain all of them.
                d_tabella = objTarsu.SoggettiFabbricatiRicerca(codFisc)

                ' The header row is written only when there are rows to show.
                If d_tabella.Rows.Count = 0 Then
                    txt.WriteLine("<b>Nessun dato presente</b><br>")
                Else
                    txt.WriteLine("<table width=""100%"" class=""testo"">")
                    txt.WriteLine("<tr>")
                    txt.WriteLine("<td>")
                    txt.WriteLine("<b>Cat.</b>")
                    txt.WriteLine("</td>")
                    txt.WriteLine("<td>")
                    txt.WriteLine("<b>Descrizione Cat.</b>")
                    txt.WriteLine("</td>")
                    txt.WriteLine("<td>")
                    txt.WriteLine("<b>Sup.Catastale</b>")
                    txt.WriteLine("</td>")
                    txt.WriteLine("<td>")
                    txt.WriteLine("<b>Sup.Ambiente</b>")
                    txt.WriteLine("</td>")
                    txt.WriteLine("<td>")
                    txt.WriteLine("<b>Sezione</b>")
                    txt.WriteLine("</td>")
                    txt.WriteLine("<td>")
                    txt.WriteLine("<b>Foglio</b>")
                    txt.WriteLine("</td>")
                    txt.WriteLine("<td>")
                    txt.WriteLine("<b>Numero</b>")
                    txt.WriteLine("</td>")
                    txt.WriteLine("<td>")
                    txt.WriteLine("<b>Denominatore</b>")
                    txt.WriteLine("</td>")
                    txt.WriteLine("<td>")
                    txt.WriteLine("<b>Subalterno</b>")
                    txt.WriteLine("</td>")
                    txt.WriteLine("<td>")
                    txt.WriteLine("<b>Tot.A</b>")
                    txt.WriteLine("</td>")
                    txt.WriteLine("<td>")
                    txt.WriteLine("<b>Tot.B</b>")
                    txt.WriteLine("</td>")
                    txt.WriteLine("<td>")
                    txt.WriteLine("<b>Tot.C</b>")
                    txt.WriteLine("</td>")
                    txt.WriteLine("<td>")
                    txt.WriteLine("<b>Tot.H</b>")
                    txt.WriteLine("</td>")
                    txt.WriteLine("<td>")
                    txt.WriteLine("<b>Localita</b>")
                    txt.WriteLine("</td>")
                    txt.WriteLine("<td>")
                    txt.WriteLine("<b>Indirizzo</b>")
                    txt.WriteLine("</td>")
                    txt.WriteLine("<td>")
                    txt.WriteLine("<b>Piano</b>")
                    txt.WriteLine("</td>")
                    txt.WriteLine("<td>")
                    txt.WriteLine("<b>Interno</b>")
                    txt.WriteLine("</td>")
                    txt.WriteLine("<td>")
                    txt.WriteLine("<b>Scala</b>")
                    txt.WriteLine("</td>")
                    txt.WriteLine("</tr>")
                End If
                ' Uses its own counter variable, c, while the earlier sections use i.
                For c = 0 To d_tabella.Rows.Count - 1
                    txt.WriteLine("<tr>")
                    txt.WriteLine("<td>")
                    ' Categoria and DescrizioneCategoria head the row, matching the first two
                    ' header cells.
                    txt.WriteLine(d_tabella.Rows(c).Item("Categoria").ToString)
                    txt.WriteLine("</td>")
                    txt.WriteLine("<td>")
                    txt.WriteLine(d_tabella.Rows(c).Item("DescrizioneCategoria").ToString)
                    txt.WriteLine("</td>")
                    txt.WriteLine("<td>")
                    txt.WriteLine(d_tabella.Rows(c).Item("Superficie").ToString)
                    txt.WriteLine("</td>")
                    txt.WriteLine("<td>")
                    ' TotAmb goes under "Sup.Ambiente" and Superficie under "Sup.Catastale".
                    txt.WriteLine(d_tabella.Rows(c).Item("TotAmb").ToString)
                    txt.WriteLine("</td>")
                    txt.WriteLine("<td>")
                    txt.WriteLine(d_tabella.Rows(c).Item("SezUrb").ToString)
                    txt.WriteLine("</td>")
                    txt.WriteLine("<td>")
                    txt.WriteLine(d_tabella.Rows(c).Item("Foglio").ToString)
                    txt.WriteLine("</td>")
                    txt.WriteLine("<td>")
                    txt.WriteLine(d_tabella.Rows(c).Item("Numero").ToString)
                    txt.WriteLine("</td>")
                    txt.WriteLine("<td>")
                    txt.WriteLine(d_tabella.Rows(c).Item("Denominatore").ToString)
                    txt.WriteLine("</td>")
                    txt.WriteLine("<td>")
                    ' The column is named Sub and is shown under "Subalterno".
                    txt.WriteLine(d_tabella.Rows(c).Item("Sub").ToString)
                    txt.WriteLine("</td>")
                    txt.WriteLine("<td>")
                    txt.WriteLine(d_tabella.Rows(c).Item("TotA").ToString)
                    txt.WriteLine("</td>")
                    txt.WriteLine("<td>")
                    txt.WriteLine(d_tabella.Rows(c).Item("TotB").ToString)
                    txt.WriteLine("</td>")
                    txt.WriteLine("<td>")
                    txt.WriteLine(d_tabella.Rows(c).Item("TotC").ToString)
                    txt.WriteLine("</td>")
                    txt.WriteLine("<td>")
                    txt.WriteLine(d_tabella.Rows(c).Item("TotH").ToString)
                    txt.WriteLine("</td>")
                    txt.WriteLine("<td>")
                    txt.WriteLine(d_tabella.Rows(c).Item("Localita").ToString)
                    txt.WriteLine("</td>")
                    txt.WriteLine("<td>")
                    ' IndirizzoFabbricato fills the Indirizzo header.
                    txt.WriteLine(d_tabella.Rows(c).Item("IndirizzoFabbricato").ToString)
                    txt.WriteLine("</td>")
                    txt.WriteLine("<td>")
                    txt.WriteLine(d_tabella.Rows(c).Item("Piano").ToString)
                    txt.WriteLine("</td>")
                    txt.WriteLine("<td>")
                    txt.WriteLine(d_tabella.Rows(c).Item("Interno").ToString)
                    txt.WriteLine("</td>")
                    txt.WriteLine("<td>")
                    txt.WriteLine(d_tabella.Rows(c).Item("Scala").ToString)
                    txt.WriteLine("</td>")
                    txt.WriteLine("</tr>")
                Next
                ' Same rule as the other sections: the closing tag is written only when a table
                ' was opened.
                If d_tabella.Rows.Count > 0 Then
                    txt.WriteLine("</table>")
                End If
            End If


        End If


        '--
        'Fine
        txt.WriteLine("</body>")
        ' Written on every path, including when no holder was found.
        txt.WriteLine("</html>")
        ' Closing flushes and releases the file before its path is returned.
        txt.Close()

        ' Builds the same path as the one used for writing, with Path.Combine in place of "\Temp\"
        ' concatenation.
        Return Path.Combine(Path.GetDirectoryName([Assembly].GetEntryAssembly.Location), "Temp", "riepsogg.html")

    End Function
    ''' <summary>
    ''' Writes the POSTEL version of the holder summary and returns its path. The holder comes from
    ''' IntestatarioRicercaPostel (codFisc as a LIKE pattern, codiceRuolo as the import), the detail
    ''' lines from DatiContabiliRicercaPostel with codicePartita as the IDRigaPoste, then the
    ''' optional TARSU block. There is no co-holder section. It writes to its own file name, so it
    ''' does not overwrite the L290 report.
    ''' </summary>
    Function SoggettoStampaDettaglioPostel(ByVal codFisc As String, _
                                           ByVal codiceRuolo As String, _
                                           ByVal codicePartita As String) As String

        Dim txt As IO.StreamWriter
        Dim d_tabella As New DataTable
        Dim i, c As Integer
        Dim objTarsu As Tarsu

        ' Uses the same Temp folder beside the entry assembly as the L290 report.
        If Not IO.Directory.Exists(Path.GetDirectoryName([Assembly].GetEntryAssembly.Location) & "\Temp\") Then
            IO.Directory.CreateDirectory(Path.GetDirectoryName([Assembly].GetEntryAssembly.Location) & "\Temp\")
        End If
        ' Fixed file name, replaced on each call.
        txt = IO.File.CreateText(Path.GetDirectoryName([Assembly].GetEntryAssembly.Location) & "\Temp\riepsoggpostel.html")

        '--
        'Inizio
        txt.WriteLine("<html>")
        ' Same UTF-8 header as the L290 report.
        txt.WriteLine("<head><meta http-equiv='Content-Type' content='text/html;charset=utf-8' /> ")
        txt.WriteLine("<style>")
        txt.WriteLine(".testo{font-size:13px;width:720px;}")
        txt.WriteLine("</style>")
        txt.WriteLine("</head>")
        txt.WriteLine("<body>")

        '--
        'Primi dati (dati soggetto singolo)
        d_tabella = IntestatarioRicercaPostel(codFisc, "", "", "", "", "", codiceRuolo, "", "")

        '----------------
        'Dati anagrafici 
        '----------------

        If d_tabella.Rows.Count > 0 Then
            ' No holder row means only the html and body wrapper is written. The POSTEL search has
            ' no ORDER BY, so with several matches Rows(0) is whichever row comes back first.
            txt.WriteLine("<table align=""center"" class=""testo"" style=""width:720;"">")
            txt.WriteLine("<tr><td>")
            txt.WriteLine("<div style=""font-size:14px;"" align=""center""><b>RIEPILOGO SOGGETTO</b></div><br><b>-DATI SOGGETTO:</b>")

            txt.WriteLine("<table width=""100%"" class=""testo"">")
            txt.WriteLine("<tr>")
            txt.WriteLine("<td>")
            txt.WriteLine("<b>Cod.Fisc</b>")
            txt.WriteLine("</td>")
            txt.WriteLine("<td>")
            txt.WriteLine("<b>Cognome/Denominazione e Nome</b>")
            txt.WriteLine("</td>")
            txt.WriteLine("<td>")
            txt.WriteLine("<b>Indirizzo</b>")
            txt.WriteLine("</td>")
            txt.WriteLine("<td>")
            txt.WriteLine("<b>Civico</b>")
            txt.WriteLine("</td>")
            txt.WriteLine("<td>")
            txt.WriteLine("<b>Cap</b>")
            txt.WriteLine("</td>")
            txt.WriteLine("<td>")
            txt.WriteLine("<b>Comune</b>")
            txt.WriteLine("</td>")
            txt.WriteLine("</tr>")

            txt.WriteLine("<tr>")
            txt.WriteLine("<td>")
            ' These names are the upper-case columns selected in IntestatarioRicercaPostel.
            txt.WriteLine(d_tabella.Rows(0).Item("CODFISC").ToString)
            txt.WriteLine("</td>")
            txt.WriteLine("<td>")
            txt.WriteLine(d_tabella.Rows(0).Item("NOME1").ToString)
            txt.WriteLine("</td>")
            txt.WriteLine("<td>")
            ' The two address cells are the parts of Indirizzo split at the first comma by the
            ' search query.
            txt.WriteLine(d_tabella.Rows(0).Item("IndirizzoDenominazione").ToString)
            txt.WriteLine("</td>")
            txt.WriteLine("<td>")
            txt.WriteLine(d_tabella.Rows(0).Item("IndirizzoCivico").ToString)
            txt.WriteLine("</td>")
            txt.WriteLine("<td>")
            txt.WriteLine(d_tabella.Rows(0).Item("CAP").ToString)
            txt.WriteLine("</td>")
            txt.WriteLine("<td>")
            ' Adds the province in brackets with no space before it when PROV is not blank, e.g.
            ' "Pisa" and "PI" give "Pisa(PI)". The L290 report writes "Pisa (PI)".
            txt.WriteLine(d_tabella.Rows(0).Item("DEST").ToString & IIf(d_tabella.Rows(0).Item("PROV").ToString.Trim <> "", "(" & d_tabella.Rows(0).Item("PROV").ToString.Trim & ")", ""))
            txt.WriteLine("</td>")
            txt.WriteLine("</tr>")
            txt.WriteLine("</table>")

            '----------------
            'Dati contabili 
            '----------------
            txt.WriteLine("<hr align='center' height='1'>")
            txt.WriteLine("<br><b>-DATI CONTABILI:</b><br>")

            ' codiceRuolo is the import and codicePartita the IDRigaPoste. Lines with year 0 or no
            ' year are already left out.
            d_tabella = DatiContabiliRicercaPostel(codiceRuolo, codicePartita)
            ' With no detail lines, the message is written and no table is opened.
            If d_tabella.Rows.Count = 0 Then
                txt.WriteLine("<b>Nessun dato presente</b><br>")
            Else
                txt.WriteLine("<table width=""100%"" class=""testo"">")
                txt.WriteLine("<tr>")
                txt.WriteLine("<td>")
                txt.WriteLine("<b>Anno riferimento</b>")
                txt.WriteLine("</td>")
                txt.WriteLine("<td>")
                txt.WriteLine("<b>Importo</b>")
                txt.WriteLine("</td>")
                txt.WriteLine("<td>")
                txt.WriteLine("<b>Causale</b>")
                txt.WriteLine("</td>")
                txt.WriteLine("<td>")
                txt.WriteLine("<b>Ubicazione</b>")
                txt.WriteLine("</td>")
                txt.WriteLine("<td>")
                txt.WriteLine("<b>Cat</b>")
                txt.WriteLine("</td>")
                txt.WriteLine("<td>")
                txt.WriteLine("<b>MQ</b>")
                txt.WriteLine("</td>")
                txt.WriteLine("</tr>")
            End If

            '--
            'Dati contabili
            For i = 0 To d_tabella.Rows.Count - 1
                ' One HTML row per detail line, ordered by NumeroOrdine.
                txt.WriteLine("<tr>")
                txt.WriteLine("<td>")
                txt.WriteLine(d_tabella.Rows(i).Item("Anno").ToString)
                txt.WriteLine("</td>")
                txt.WriteLine("<td>")
                txt.WriteLine(d_tabella.Rows(i).Item("Importo").ToString)
                txt.WriteLine("</td>")
                txt.WriteLine("<td>")
                ' The query selects CAUSALE in upper case. DataTable column lookup by name falls
                ' back to a case-insensitive match, so "Causale" finds it.
                txt.WriteLine(d_tabella.Rows(i).Item("Causale").ToString)
                txt.WriteLine("</td>")
                txt.WriteLine("<td>")
                txt.WriteLine(d_tabella.Rows(i).Item("UBIC").ToString)
                txt.WriteLine("</td>")
                txt.WriteLine("<td>")
                txt.WriteLine(d_tabella.Rows(i).Item("CAT").ToString)
                txt.WriteLine("</td>")
                txt.WriteLine("<td>")
                txt.WriteLine(d_tabella.Rows(i).Item("MQ").ToString)
                txt.WriteLine("</td>")
                txt.WriteLine("</tr>")
            Next
            ' Closing tag only when the header opened a table.
            If d_tabella.Rows.Count > 0 Then
                txt.WriteLine("</table>")
            End If

            '------------------------
            'Metrici TARSU (se presenti)
            '------------------------
            If LicenseManager.ProductConnection.ProductConnectionIsValid(LicenseManager.ProductInfo.ProductType.LeggiTarsu) Then
                ' Same TARSU block as the L290 report, placed straight after the detail lines
                ' since this report has no co-holder section.
                objTarsu = New Tarsu

                txt.WriteLine("<br><b>-DATI METRICI TARSU:</b><br>")
                ' Searched by codFisc only, as in the L290 report.
                d_tabella = objTarsu.SoggettiFabbricatiRicerca(codFisc)

                ' An empty TARSU result writes the message and no table.
                If d_tabella.Rows.Count = 0 Then
                    txt.WriteLine("<b>Nessun dato presente</b><br>")
                Else
                    txt.WriteLine("<table width=""100%"" class=""testo"">")
                    txt.WriteLine("<tr>")
                    txt.WriteLine("<td>")
                    txt.WriteLine("<b>Cat.</b>")
                    txt.WriteLine("</td>")
                    txt.WriteLine("<td>")
                    txt.WriteLine("<b>Descrizione Cat.</b>")
                    txt.WriteLine("</td>")
                    txt.WriteLine("<td>")
                    txt.WriteLine("<b>Sup.Catastale</b>")
                    txt.WriteLine("</td>")
                    txt.WriteLine("<td>")
                    txt.WriteLine("<b>Sup.Ambiente</b>")
                    txt.WriteLine("</td>")
                    txt.WriteLine("<td>")
                    txt.WriteLine("<b>Sezione</b>")
                    txt.WriteLine("</td>")
                    txt.WriteLine("<td>")
                    txt.WriteLine("<b>Foglio</b>")
                    txt.WriteLine("</td>")
                    txt.WriteLine("<td>")
                    txt.WriteLine("<b>Numero</b>")
                    txt.WriteLine("</td>")
                    txt.WriteLine("<td>")
                    txt.WriteLine("<b>Denominatore</b>")
                    txt.WriteLine("</td>")
                    txt.WriteLine("<td>")
                    txt.WriteLine("<b>Subalterno</b>")
                    txt.WriteLine("</td>")
                    txt.WriteLine("<td>")
                    txt.WriteLine("<b>Tot.A</b>")
                    txt.WriteLine("</td>")
                    txt.WriteLine("<td>")
                    txt.WriteLine("<b>Tot.B</b>")
                    txt.WriteLine("</td>")
                    txt.WriteLine("<td>")
                    txt.WriteLine("<b>Tot.C</b>")
                    txt.WriteLine("</td>")
                    txt.WriteLine("<td>")
                    txt.WriteLine("<b>Tot.H</b>")
                    txt.WriteLine("</td>")
                    txt.WriteLine("<td>")
                    txt.WriteLine("<b>Localita</b>")
                    txt.WriteLine("</td>")
                    txt.WriteLine("<td>")
                    txt.WriteLine("<b>Indirizzo</b>")
                    txt.WriteLine("</td>")
                    txt.WriteLine("<td>")
                    txt.WriteLine("<b>Piano</b>")
                    txt.WriteLine("</td>")
                    txt.WriteLine("<td>")
                    txt.WriteLine("<b>Interno</b>")
                    txt.WriteLine("</td>")
                    txt.WriteLine("<td>")
                    txt.WriteLine("<b>Scala</b>")
                    txt.WriteLine("</td>")
                    txt.WriteLine("</tr>")
                End If
                ' Reads the same fixed columns as the L290 report's TARSU loop.
                For c = 0 To d_tabella.Rows.Count - 1
                    txt.WriteLine("<tr>")
                    txt.WriteLine("<td>")
                    txt.WriteLine(d_tabella.Rows(c).Item("Categoria").ToString)
                    txt.WriteLine("</td>")
                    txt.WriteLine("<td>")
                    txt.WriteLine(d_tabella.Rows(c).Item("DescrizioneCategoria").ToString)
                    txt.WriteLine("</td>")
                    txt.WriteLine("<td>")
                    txt.WriteLine(d_tabella.Rows(c).Item("Superficie").ToString)
                    txt.WriteLine("</td>")
                    txt.WriteLine("<td>")
                    txt.WriteLine(d_tabella.Rows(c).Item("TotAmb").ToString)
                    txt.WriteLine("</td>")
                    txt.WriteLine("<td>")
                    txt.WriteLine(d_tabella.Rows(c).Item("SezUrb").ToString)
                    txt.WriteLine("</td>")
                    txt.WriteLine("<td>")
                    txt.WriteLine(d_tabella.Rows(c).Item("Foglio").ToString)
                    txt.WriteLine("</td>")
                    txt.WriteLine("<td>")
                    txt.WriteLine(d_tabella.Rows(c).Item("Numero").ToString)
                    txt.WriteLine("</td>")
                    txt.WriteLine("<td>")
                    txt.WriteLine(d_tabella.Rows(c).Item("Denominatore").ToString)
                    txt.WriteLine("</td>")
                    txt.WriteLine("<td>")
                    txt.WriteLine(d_tabella.Rows(c).Item("Sub").ToString)
                    txt.WriteLine("</td>")
                    txt.WriteLine("<td>")
                    txt.WriteLine(d_tabella.Rows(c).Item("TotA").ToString)
                    txt.WriteLine("</td>")
                    txt.WriteLine("<td>")
                    txt.WriteLine(d_tabella.Rows(c).Item("TotB").ToString)
                    txt.WriteLine("</td>")
                    txt.WriteLine("<td>")
                    txt.WriteLine(d_tabella.Rows(c).Item("TotC").ToString)
                    txt.WriteLine("</td>")
                    txt.WriteLine("<td>")
                    txt.WriteLine(d_tabella.Rows(c).Item("TotH").ToString)
                    txt.WriteLine("</td>")
                    txt.WriteLine("<td>")
                    txt.WriteLine(d_tabella.Rows(c).Item("Localita").ToString)
                    txt.WriteLine("</td>")
                    txt.WriteLine("<td>")
                    txt.WriteLine(d_tabella.Rows(c).Item("IndirizzoFabbricato").ToString)
                    txt.WriteLine("</td>")
                    txt.WriteLine("<td>")
                    txt.WriteLine(d_tabella.Rows(c).Item("Piano").ToString)
                    txt.WriteLine("</td>")
                    txt.WriteLine("<td>")
                    txt.WriteLine(d_tabella.Rows(c).Item("Interno").ToString)
                    txt.WriteLine("</td>")
                    txt.WriteLine("<td>")
                    txt.WriteLine(d_tabella.Rows(c).Item("Scala").ToString)
                    txt.WriteLine("</td>")
                    txt.WriteLine("</tr>")
                Next
                ' Closes the TARSU table only when one was opened.
                If d_tabella.Rows.Count > 0 Then
                    txt.WriteLine("</table>")
                End If
            End If


        End If


        '--
        'Fine
        txt.WriteLine("</body>")
        txt.WriteLine("</html>")
        ' Closing flushes the file before the caller opens it from the returned path.
        txt.Close()

        ' Same location as the file written above.
        Return Path.Combine(Path.GetDirectoryName([Assembly].GetEntryAssembly.Location), "Temp", "riepsoggpostel.html")

    End Function

    ''' <summary>
    ''' Cancella tutti i valori della tabella di sincronizzazione tra il tarsu e il ruolo
    ''' vengono contati di nuovo perchè è cambiato i dati del ruolo (inserimento o cancellazione di un
    ''' flusso)
    ''' </summary>
    Public Shared Sub CancellaSincronizzazione()
        ' No WHERE clause, so every row of Sincronizzazione is set to zero.
        ' RuoloTarsuSincronizzati then reports a mismatch until the stored counts equal the live
        ' ones again.
        Dichiarazioni.DB.ExecQry("UPDATE Sincronizzazione SET NumeroRecordSoggettiTarsu=0,NumeroRecordFabbricatiTarsu=0")
    End Sub

    ''' <summary>
    ''' Controlla il numero dei records della tabella soggetto e la tabella fabbricato.
    ''' Se uguali ritorna che le due tabelle (ruolo e tarsu) sono sincronizzati e ritorna
    ''' il valore True. Altrimenti il valore è False
    ''' </summary>
    Public Shared Function RuoloTarsuSincronizzati() As Boolean
        ' Shared: the Tarsu instance is created locally, so no RuoloEsplora instance is needed.
        Dim objTarsu As Tarsu
        Dim numeroSoggetti As Integer
        Dim numerofabbricati As Integer
        Dim NumeroSoggettiTarsu As Integer
        Dim NumeroFabbricatiTarsu As Integer
        Dim d_sql As String
        Dim d_tabella As DataTable = Nothing

        objTarsu = New Tarsu
        ' The subject count is the number of rows that SoggettiOttieniCodiceFiscalePIVA returns.
        ' The building count comes from FabbricatiConteggio.
        numeroSoggetti = objTarsu.SoggettiOttieniCodiceFiscalePIVA().Rows.Count
        numerofabbricati = objTarsu.FabbricatiConteggio()

        ' Only the first row is read, so the table is expected to hold at least one row.
        d_sql = "SELECT * FROM Sincronizzazione"
        Dichiarazioni.DB.ExecQry(d_sql, d_tabella)

        ' A NULL cell gives an empty string through ToString and is read as 0, like a zeroed
        ' count.
        If d_tabella.Rows(0).Item("NumeroRecordSoggettiTarsu").ToString = "" Then
            NumeroSoggettiTarsu = 0
        Else
            ' Any other text is parsed as an Integer, and text that is not a whole number raises a
            ' FormatException.
            NumeroSoggettiTarsu = Integer.Parse(d_tabella.Rows(0).Item("NumeroRecordSoggettiTarsu").ToString)
        End If
        If d_tabella.Rows(0).Item("NumeroRecordFabbricatiTarsu").ToString = "" Then
            NumeroFabbricatiTarsu = 0
        Else
            NumeroFabbricatiTarsu = Integer.Parse(d_tabella.Rows(0).Item("NumeroRecordFabbricatiTarsu").ToString)
        End If

        ' True only when both stored counts equal the live counts. Example: just after
        ' CancellaSincronizzazione both stored counts are 0, so with 120 live subjects the result
        ' is False. If both live counts are 0, it is True.
        Return (NumeroSoggettiTarsu = numeroSoggetti And NumeroFabbricatiTarsu = numerofabbricati)


    End Function

End Class
