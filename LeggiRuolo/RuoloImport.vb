''' <summary>
''' Imports either a fixed-width text file of "ruolo" records or a spreadsheet of postal data into
''' database tables, each import inside one transaction. The constructor builds one field layout (a
''' list of InfoField) per record type. For text files, SettaTracciato picks the layout, table and
''' ID column from the two-character code at the start of each line, and EseguiImport turns every
''' recognised line into one INSERT. ControllaFile is meant to run first: it compares the first two
''' and last two lines of a text file with earlier imports and returns the matching import's ID if
''' there is one. EseguiImportPostel matches layout field names against the header row of the first
''' sheet through AggiungiCampoSeEsiste, writing a main row plus indexed detail and instalment rows
''' per data row, and both imports report progress through MessaggioImport.
''' </summary>
Public Class RuoloImport

    ''' <summary>
    ''' Signature of MessaggioImport handlers: a progress text and the path of the file being
    ''' imported.
    ''' </summary>
    Public Delegate Sub MessaggioImportDelegato(ByVal messaggio As String, ByVal pathFile As String)

    ''' <summary>
    ''' Result of ControllaFile: Ok means the file may be imported, Importato means a matching
    ''' earlier import was found and its ID returned, FileNonImportabile means the check itself
    ''' threw.
    ''' </summary>
    Public Enum StatoControllo
        Ok
        Importato
        FileNonImportabile
    End Enum

    ''' <summary>
    ''' Zero-based offset of the two-character record code (N0 to N9) read by EseguiImport; the text
    ''' layouts' field positions start at 2, right after it.
    ''' </summary>
    Public Const INDICE_CARETTERE_ID_TRACCIATO = 0

    ''' <summary>
    ''' Table and column whose value, read from an N2 line, becomes CodiceTipoPersona for the fields
    ''' that follow it on the same line.
    ''' </summary>
    Public Const RECORD_N2_TIPO_PERSONA_TABELLA = "Intestatario"
    Public Const RECORD_N2_TIPO_PERSONA_CAMPO = "NaturaGiuridica"

    ''' <summary>
    ''' Table and field that get an extra date check in EseguiImport before they are added to the
    ''' INSERT.
    ''' </summary>
    Public Const RECORD_N4_DATI_CONTABILI_TABELLA = "DatiContabili"
    Public Const RECORD_N4_DATA_ORDINANZA_CAMPO = "DataOrdinanza"

    ''' <summary>
    ''' Highest index suffix tried on spreadsheet headers for detail and instalment columns, so Anno
    ''' is looked up as ANNO1 through ANNO20.
    ''' </summary>
    Public Const TRACCIATO_POSTEL_MAX_DETTAGLI = 20
    Public Const TRACCIATO_POSTEL_MAX_RATE = 20
    ''' <summary>
    ''' Every text line is right-padded to this length before use, so the record-code Substring
    ''' works on short or blank lines; the farthest field end in the layouts, 285 + 1 = 286, stays
    ''' inside it.
    ''' </summary>
    Public Const LUNGHEZZA_L290 = 290
    ''' <summary>
    ''' Spreadsheet files (.xls/.xlsx) skip the duplicate check and always return Ok. For text files
    ''' IDImport is written only when a duplicate is found. Any exception from reading the file or
    ''' running the query, including a file with fewer than two lines, is reported as
    ''' FileNonImportabile instead of reaching the caller.
    ''' </summary>
    Public Function ControllaFile(ByRef IDImport As String, ByVal fileName As String) As StatoControllo
        Try
            If fileName.Trim.EndsWith(".xls") Or fileName.Trim.EndsWith(".xlsx") Then
                Return StatoControllo.Ok
            End If

            ' ControllaFileNonImportato returns False when a matching import exists, which maps to
            ' Importato here.
            If ControllaFileNonImportato(fileName, IDImport) = False Then
                Return StatoControllo.Importato
            End If

            Return StatoControllo.Ok
        Catch ex As Exception
            Return StatoControllo.FileNonImportabile
        End Try

    End Function

    ''' <summary>
    ''' Returns True when no earlier import matches this text file, and False when one does, writing
    ''' its fIDImport into IDImport. It takes the file to start with its N0 and N1 lines and end
    ''' with an N5 line followed by an N9 line, and compares every field of those four layouts with
    ''' the stored rows.
    ''' </summary>
    Public Function ControllaFileNonImportato(ByVal fileName As String, ByRef IDImport As String) As Boolean
        Dim recordN0_Testata As String
        Dim recordN1_InizioRuolo As String
        Dim recordN5_FineRuolo As String
        Dim RecordN9_FineFile As String

        Dim Righe() As String
        Dim SQL As String
        Dim tbPerControllo As DataTable = Nothing

        Righe = System.IO.File.ReadAllLines(fileName)

        ' Padded the same way EseguiImport pads its lines, so fields are cut at the same positions
        ' they were stored from.
        recordN0_Testata = Righe(0).PadRight(LUNGHEZZA_L290)
        recordN1_InizioRuolo = Righe(1).PadRight(LUNGHEZZA_L290)
        ' N5 is read from the second-to-last line and N9 from the last; a file with several N1/N5
        ' blocks is compared only on its first N1 and its final N5.
        recordN5_FineRuolo = Righe(Righe.Length - 2).PadRight(LUNGHEZZA_L290)
        RecordN9_FineFile = Righe(Righe.Length - 1).PadRight(LUNGHEZZA_L290)

        ' The four tables are joined on fIDImport so a single import must match all four records
        ' at once; "WHERE 1=1" lets every condition added below begin with AND.
        SQL = "  SELECT Testata.fIDImport "
        SQL &= " FROM ((Testata "
        SQL &= "        INNER JOIN InizioRuolo ON Testata.fIDImport=InizioRuolo.fIDImport)"
        SQL &= "        INNER JOIN FineRuolo ON Testata.fIDImport=FineRuolo.fIDImport)"
        SQL &= "        INNER JOIN FineFile ON Testata.fIDImport=FineFile.fIDImport "
        SQL &= " WHERE 1=1 "

        ' valoreDB is already in SQL literal form; when it is the text NULL the condition is
        ' written as "IS NULL", because "= NULL" never matches a row in SQL.
        Dim valoreDB As String
        For Each Campo As InfoField In Me.Tracciato_RECORD_N0_TESTATA
            valoreDB = Campo.OttieniValoreDB(recordN0_Testata, True)
            SQL &= " AND Testata." & Campo.Nome & IIf(valoreDB = "NULL", " IS ", "=") & valoreDB
        Next

        For Each Campo As InfoField In Me.Tracciato_RECORD_N1_INIZIO_RUOLO
            valoreDB = Campo.OttieniValoreDB(recordN1_InizioRuolo, True)
            SQL &= " AND InizioRuolo." & Campo.Nome & IIf(valoreDB = "NULL", " IS ", "=") & valoreDB
        Next

        For Each Campo As InfoField In Me.Tracciato_RECORD_N5_FINE_RUOLO
            valoreDB = Campo.OttieniValoreDB(recordN5_FineRuolo, True)
            SQL &= " AND FineRuolo." & Campo.Nome & IIf(valoreDB = "NULL", " IS ", "=") & valoreDB
        Next

        For Each Campo As InfoField In Me.Tracciato_RECORD_N9_FINE_FILE
            valoreDB = Campo.OttieniValoreDB(RecordN9_FineFile, True)
            SQL &= " AND FineFile." & Campo.Nome & IIf(valoreDB = "NULL", " IS ", "=") & valoreDB
        Next

        ' ExecQry fills tbPerControllo with the fIDImport of every import whose four records
        ' match.
        DB.ExecQry(SQL, tbPerControllo)

        ' One matching row is enough to count as a duplicate; if there are several, the first
        ' row's ID is returned.
        If tbPerControllo.Rows.Count > 0 Then
            IDImport = tbPerControllo.Rows(0).Item("fIDImport").ToString
            Return False
        End If

        Return True
    End Function


    ''' <summary>
    ''' Raised once per spreadsheet row, and for text files once at the start and once per line.
    ''' With no handlers attached RaiseEvent does nothing; handlers run synchronously, so their time
    ''' adds to the import's.
    ''' </summary>
    Public Event MessaggioImport As MessaggioImportDelegato


    ''' <summary>
    ''' A row counts as empty when the trimmed content of every column is an empty string; getCell
    ''' takes the column first and the row second, as in AggiungiCampoSeEsiste.
    ''' </summary>
    Public Function RigaVuota(ByVal foglio As NExcel.Sheet, ByVal rigaIndex As Integer) As Boolean
        For X = 0 To foglio.Columns - 1
            If foglio.getCell(X, rigaIndex).Contents.Trim <> "" Then
                Return False
            End If
        Next

        Return True
    End Function



    ''' <summary>
    ''' Imports the first sheet of a workbook: row 0 holds the column headers and every later
    ''' non-empty row becomes one PosteDati row plus its PosteDettagli and PosteRate rows, all tied
    ''' to a new PosteImport row. Every insert and ID allocation goes through the same connection
    ''' and transaction; on any exception the transaction is rolled back and the exception rethrown,
    ''' and the connection is closed either way.
    ''' </summary>
    Public Sub EseguiImportPostel(ByVal pathFile As String, ByVal carPrefisso As String, ByVal carPostFisso As String)

        Dim DBC As Common.DbConnection = DB.GetNewConnection
        Dim Wb As NExcel.Workbook
        Dim T As Common.DbTransaction = DBC.BeginTransaction
        Dim IDImport As String
        Dim idPoste As String

        Dim Sql As String
        Dim IDDettaglio As String
        Dim IDPosteRate As String


        Try
            ' ProssimoID is given the same connection and transaction as the inserts.
            IDImport = DB.ProssimoID("IDImport", "PosteImport", DBC, T)
            Wb = NExcel.Workbook.getWorkbook(pathFile)

            Dim conta As Integer
            Sql = "  INSERT INTO PosteImport(IDImport,NomeFile,DataImport) "
            ' One PosteImport row per workbook, storing the file name without its folder and
            ' today's date.
            Sql &= " VALUES (" & DB.fNum(IDImport) & "," & DB.fStr(System.IO.Path.GetFileName(pathFile)) & "," & DB.fDate(Date.Now.ToShortDateString) & ")"
            DB.ExecQry(Sql, DBC, T)

            conta = 0
            ' X starts at 1 because row 0 holds the headers. Example: a sheet with 11 rows imports
            ' rows 1 to 10 and reports "Importazione riga 1 di 11" through "Importazione riga 10
            ' di 11".
            For X = 1 To Wb.Sheets(0).Rows - 1
                conta += 1
                RaiseEvent MessaggioImport("Importazione riga " & conta.ToString & " di " & Wb.Sheets(0).Rows, pathFile)


                ' Blank rows are skipped before any ID is allocated, while conta has already
                ' advanced so the progress count still matches the row.
                If RigaVuota(Wb.Sheets(0), X) Then
                    Continue For
                End If

                ' Allocated before it is known whether a PosteDati row will be written, because
                ' the detail and instalment rows below reference idPoste.
                idPoste = DB.ProssimoID("IDRigaPoste", "PosteDati", DBC, T)

                'CAMPI TABELLA POSTA DATi
                Dim CampiAgg As String = ""
                ' CampiAgg gathers ",Column" pieces and ValoriCampi the matching ",value" pieces,
                ' appended after the fixed columns of each INSERT.
                Dim ValoriCampi As String = ""
                ' Becomes True as soon as one layout field has a matching header on the sheet.
                Dim CampiExtraSuFoglio As Boolean = False


                For Each Campo As InfoField In Tracciato_Postel_Dati
                    ' VB's Or evaluates both sides, so AggiungiCampoSeEsiste runs for every field
                    ' even after an earlier match; OrElse would stop adding columns after the
                    ' first one found. The empty argument slot leaves postFissoCampo as "", so
                    ' these headers must equal the plain field names, such as NOME1 or CODFISC.
                    CampiExtraSuFoglio = CampiExtraSuFoglio Or AggiungiCampoSeEsiste(Wb.Sheets(0), X, Campo, CampiAgg, ValoriCampi, , carPrefisso, carPostFisso)
                Next

                ' A header that exists over an empty cell still counts, so the row is written
                ' whenever any matching header is on the sheet.
                If CampiExtraSuFoglio Then
                    Sql = "  INSERT INTO PosteDati(IDRigaPoste                               ,fIDimport" & CampiAgg & ")    "
                    Sql &= " VALUES               (" & DB.fNum(idPoste) & "," & DB.fNum(IDImport) & ValoriCampi & ")"

                    DB.ExecQry(Sql, DBC, T)
                End If

                'CAMPI TABELLA POSTA dettagli
                For Conta_Dettagli As Integer = 1 To TRACCIATO_POSTEL_MAX_DETTAGLI

                    ' Reset for each index so a detail row carries only its own indexed columns.
                    ' Example: for index 3, headers ANNO3, UBIC3 through IMPORTO3 are looked up,
                    ' and their values are stored under the plain names Anno, UBIC and so on.
                    CampiAgg = ""
                    ValoriCampi = ""
                    CampiExtraSuFoglio = False

                    For Each Campo As InfoField In Tracciato_Postel_Dettagli
                        CampiExtraSuFoglio = CampiExtraSuFoglio Or AggiungiCampoSeEsiste(Wb.Sheets(0), X, Campo, CampiAgg, ValoriCampi, Conta_Dettagli.ToString)
                    Next

                    If CampiExtraSuFoglio Then

                        ' A detail ID is taken only when at least one header with this index
                        ' exists.
                        IDDettaglio = DB.ProssimoID("IDDettaglio", "PosteDettagli", DBC, T)

                        ' NumeroOrdine records the index whose suffixed columns filled this row.
                        Sql = "  INSERT INTO PosteDettagli(IDDettaglio                               ,fIDimport                              ,fIDRigaPoste                              ,NumeroOrdine" & CampiAgg & ") "
                        Sql &= " VALUES                   (" & DB.fNum(IDDettaglio) & "," & DB.fNum(IDImport) & "," & DB.fNum(idPoste) & "," & DB.fNum(Conta_Dettagli) & ValoriCampi & ")"
                        DB.ExecQry(Sql, DBC, T)


                    End If
                Next

                'CAMPI TABELLA POSTA RATE

                For Conta_Rate As Integer = 1 To TRACCIATO_POSTEL_MAX_RATE

                    ' Same matching for instalments: for index 2 the headers VCAMPO2, XRATA2 and
                    ' SCADE2.
                    CampiAgg = ""
                    ValoriCampi = ""
                    CampiExtraSuFoglio = False

                    For Each Campo As InfoField In Tracciato_Postel_Rate
                        CampiExtraSuFoglio = CampiExtraSuFoglio Or AggiungiCampoSeEsiste(Wb.Sheets(0), X, Campo, CampiAgg, ValoriCampi, Conta_Rate.ToString)
                    Next

                    If CampiExtraSuFoglio Then

                        IDPosteRate = DB.ProssimoID("IDPosteRate", "PosteRate", DBC, T)
                        Sql = "  INSERT INTO PosteRate(IDPosteRate                               ,fIDimport                              ,fIDRigaPoste                              ,NumeroOrdine" & CampiAgg & ",FlagRataTotale) "
                        ' FlagRataTotale 'N' marks an ordinary numbered instalment.
                        Sql &= " VALUES               (" & DB.fNum(IDPosteRate) & "," & DB.fNum(IDImport) & "," & DB.fNum(idPoste) & "," & DB.fNum(Conta_Rate) & ValoriCampi & ",'N')"
                        DB.ExecQry(Sql, DBC, T)
                    End If

                Next

                'RATA TOTALE

                CampiAgg = ""
                ' The total instalment uses the suffix "T" (VCAMPOT, XRATAT, SCADET) and is stored
                ' in PosteRate with NumeroOrdine 0 and FlagRataTotale 'S', which keeps it apart
                ' from instalments 1 to 20.
                ValoriCampi = ""
                CampiExtraSuFoglio = False

                For Each Campo As InfoField In Tracciato_Postel_RataTotale
                    CampiExtraSuFoglio = CampiExtraSuFoglio Or AggiungiCampoSeEsiste(Wb.Sheets(0), X, Campo, CampiAgg, ValoriCampi, "T")
                Next

                If CampiExtraSuFoglio Then
                    IDPosteRate = DB.ProssimoID("IDPosteRate", "PosteRate", DBC, T)
                    Sql = "  INSERT INTO PosteRate(IDPosteRate                               ,fIDimport                              ,fIDRigaPoste                              ,NumeroOrdine" & CampiAgg & ",FlagRataTotale) "
                    Sql &= " VALUES               (" & DB.fNum(IDPosteRate) & "," & DB.fNum(IDImport) & "," & DB.fNum(idPoste) & "," & DB.fNum("0") & ValoriCampi & ",'S')"
                    DB.ExecQry(Sql, DBC, T)
                End If

            Next

            ' Committed only after every row, so one failing row discards the whole workbook, the
            ' PosteImport row included.
            T.Commit()

        Catch ex As Exception
            ' The rollback comes before the rethrow so nothing from a failed workbook remains once
            ' the caller sees the exception.
            T.Rollback()
            Throw ex
        Finally
            ' Runs on success and on failure alike.
            DBC.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Searches header row 0 for the first column whose trimmed, upper-cased text equals the
    ''' upper-cased field name followed by postFissoCampo. On a match it appends the field name to
    ''' sqlCampi and the formatted cell of rigacorrente to sqlValori, then returns True; otherwise
    ''' it appends nothing and returns False. The suffix itself is not upper-cased, which makes no
    ''' difference for digits or "T". The column is named after campoTracciato.Nome, not after the
    ''' header text.
    ''' </summary>
    Public Function AggiungiCampoSeEsiste(ByVal sheet As NExcel.Sheet, ByVal rigacorrente As Integer, ByVal campoTracciato As InfoField, ByRef sqlCampi As String, ByRef sqlValori As String, Optional ByVal postFissoCampo As String = "", Optional ByVal carPrefisso As String = "", Optional ByVal carPostFisso As String = "") As Boolean

        Dim valore As String
        For X = 0 To sheet.Columns - 1
            ' Header cells with no content are passed over.
            If sheet.getCell(X, 0).Contents IsNot Nothing Then

                If sheet.getCell(X, 0).Contents.Trim.ToUpper = campoTracciato.Nome.Trim.ToUpper & postFissoCampo Then
                    ' An empty data cell becomes "" and is still formatted and appended, so the
                    ' column is written even when the cell is blank.
                    If sheet.getCell(X, rigacorrente).Contents Is Nothing Then
                        valore = ""
                    Else
                        valore = sheet.getCell(X, rigacorrente).Contents.Trim
                    End If

                    sqlCampi &= "," & campoTracciato.Nome
                    sqlValori &= "," & campoTracciato.FormattaValoreDB(valore, , carPrefisso, carPostFisso)

                    ' Only the first matching column is used; a later column with the same header
                    ' is ignored.
                    Return True
                End If
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' Imports a fixed-width text file: each line is padded, its first two characters choose a
    ''' layout through SettaTracciato, and one INSERT is built from the layout's fields. Every
    ''' record of the file shares one import ID in fIDImport. All inserts run in one transaction; on
    ''' failure it is rolled back and a new exception "Riga n: message" is thrown, where n is the
    ''' number of lines read so far.
    ''' </summary>
    Public Sub EseguiImport(ByVal pathFile As String)

        Dim DBC As Common.DbConnection = DB.GetNewConnection
        Dim T As Common.DbTransaction = DBC.BeginTransaction
        Dim IDImport As String

        Dim NomeTabella As String = String.Empty
        Dim NomeID As String = String.Empty
        Dim Tracciato As List(Of InfoField) = Nothing

        Dim Sql As String
        Dim TotRighe As Integer
        Dim ConRighe As Integer = 0

        Dim Righe() As String
        Dim Riga As String
        Dim SqlCampi As String
        Dim SqlValori As String

        Dim CodiceTipoPersona As String = ""

        Dim sr As System.IO.StreamReader = Nothing

        Try

            ' The lines read here only give the total for progress messages; the records
            ' themselves are read again, line by line, by the reader below.
            Righe = System.IO.File.ReadAllLines(pathFile)
            TotRighe = Righe.Length

            sr = New System.IO.StreamReader(pathFile, System.Text.Encoding.ASCII)
            RaiseEvent MessaggioImport("Inizio importazione file", pathFile)

            ' One import ID for the whole file, taken from Testata; this call is not given the
            ' connection and transaction used for the inserts.
            IDImport = DB.ProssimoID("fIDImport", "Testata")

            Do While sr.EndOfStream = False

                Riga = sr.ReadLine.PadRight(RuoloImport.LUNGHEZZA_L290)
                ' Counted before the record code is checked, so skipped lines still advance
                ' ConRighe and the line number in error messages matches the file.
                ConRighe += 1
                ' Reset for every line so a person type from an earlier N2 line cannot affect a
                ' later record.
                CodiceTipoPersona = ""
                RaiseEvent MessaggioImport("Importazione riga " & ConRighe.ToString & " di " & TotRighe.ToString, pathFile)

                ' Lines with an unknown code, a blank line padded to spaces among them, are
                ' skipped without any insert.
                If Not SettaTracciato(Riga.Substring(INDICE_CARETTERE_ID_TRACCIATO, 2), Tracciato, NomeTabella, NomeID) Then
                    Continue Do
                End If

                SqlCampi = "  INSERT INTO " & NomeTabella & "(" & NomeID & ",fIDImport"
                ' Each record gets its own ID from its table, next to the import ID shared by the
                ' whole file.
                SqlValori = " VALUES (" & DB.fNum(DB.ProssimoID(NomeID, NomeTabella, DBC, T)) & "," & DB.fNum(IDImport)

                ' Only the N0 header record gets the import date.
                If NomeTabella = "Testata" Then
                    SqlCampi &= ",DataImport"
                    SqlValori &= "," & DB.fDate(Date.Now.ToShortDateString)
                End If

                For Each Campo As InfoField In Tracciato
                    ' CampoAttivo receives the CodiceTipoPersona found so far on this line, so on
                    ' N2 lines the fields listed after NaturaGiuridica see its value while the
                    ' ones before see "". Moving NaturaGiuridica later in the N2 layout changes
                    ' which fields are written.
                    If Campo.CampoAttivo(CodiceTipoPersona) Then

                        ' VALIDAZIONI Campi particolari
                        If NomeTabella = RuoloImport.RECORD_N4_DATI_CONTABILI_TABELLA And Campo.Nome = RuoloImport.RECORD_N4_DATA_ORDINANZA_CAMPO Then
                            ' DataOrdinanza is left out of the INSERT when it is non-empty and not
                            ' a date in the Fn.FormatoData.GGMMAA20 format; a blank value passes
                            ' and is written as usual.
                            If Fn.IsDate(Campo.OttieniValore(Riga), Fn.FormatoData.GGMMAA20) = False And Campo.OttieniValore(Riga).Trim <> "" Then
                                Continue For
                            End If
                        End If

                        '-----------------------------------------------------------
                        ' Calcolo Sql
                        '-----------------------------------------------------------
                        SqlCampi &= "," & Campo.Nome
                        ' OttieniValoreDB returns text already in SQL literal form, appended
                        ' directly after the comma.
                        SqlValori &= "," & Campo.OttieniValoreDB(Riga)
                        '-----------------------------------------------------------

                        If NomeTabella = RuoloImport.RECORD_N2_TIPO_PERSONA_TABELLA And Campo.Nome = RECORD_N2_TIPO_PERSONA_CAMPO Then
                            ' The raw value, not the SQL form, is kept because it is what
                            ' CampoAttivo receives for the following fields.
                            CodiceTipoPersona = Campo.OttieniValore(Riga)
                        End If
                    End If
                Next

                ' Both parentheses are closed here, joining the column list and the value list
                ' into one statement.
                Sql = SqlCampi & ")" & SqlValori & ")"

                DB.ExecQry(Sql, DBC, T)

            Loop

            ' The reader is closed before the commit, so the file is released once all lines are
            ' in the transaction.
            sr.Close()

            T.Commit()



        Catch ex As Exception

            ' sr is still Nothing if the failure came before the reader was opened.
            If sr IsNot Nothing Then
                sr.Close()
            End If

            T.Rollback()
            ' Example: a failure on the fifth line reads "Riga 5: ..."; a failure before the first
            ' line is read reports "Riga 0". Only the original message is carried into the new
            ' exception.
            Throw New Exception("Riga " & ConRighe & ": " & ex.Message)

        End Try
    End Sub

    ''' <summary>
    ''' Maps a record code to its table, ID column and layout; for example "N4" gives DatiContabili,
    ''' IDDatiContabili and the N4 layout. An unknown code returns False and leaves the ByRef
    ''' arguments as they were.
    ''' </summary>
    Public Function SettaTracciato(ByVal carIDTracciato As String, ByRef tracciatoUtilizzare As List(Of InfoField), ByRef nomeTabellaUtilizzare As String, ByRef nomeIDTabella As String) As Boolean
        Select Case carIDTracciato
            Case "N0"
                nomeTabellaUtilizzare = "Testata"
                nomeIDTabella = "IDTestata"
                tracciatoUtilizzare = Me.Tracciato_RECORD_N0_TESTATA
            Case "N1"
                nomeTabellaUtilizzare = "InizioRuolo"
                nomeIDTabella = "IDInizioRuolo"
                tracciatoUtilizzare = Me.Tracciato_RECORD_N1_INIZIO_RUOLO
            Case "N2"
                nomeTabellaUtilizzare = RuoloImport.RECORD_N2_TIPO_PERSONA_TABELLA
                nomeIDTabella = "IDIntestatario"
                tracciatoUtilizzare = Me.Tracciato_RECORD_N2_INTESTATARIO
            Case "N3"
                nomeTabellaUtilizzare = "Cointestatario"
                nomeIDTabella = "IDCointestatario"
                tracciatoUtilizzare = Me.Tracciato_RECORD_N3_CONINTESTATARIO
            Case "N4"
                nomeTabellaUtilizzare = RuoloImport.RECORD_N4_DATI_CONTABILI_TABELLA
                nomeIDTabella = "IDDatiContabili"
                tracciatoUtilizzare = Me.Tracciato_RECORD_N4_DATI_CONTABILI
            Case "N5"
                nomeTabellaUtilizzare = "FineRuolo"
                nomeIDTabella = "IDFineRuolo"
                tracciatoUtilizzare = Me.Tracciato_RECORD_N5_FINE_RUOLO
            Case "N9"
                nomeTabellaUtilizzare = "FineFile"
                nomeIDTabella = "IDFineFile"
                tracciatoUtilizzare = Me.Tracciato_RECORD_N9_FINE_FILE
            Case Else
                Return False
        End Select

        Return True
    End Function

#Region "Tracciato"

    ''' <summary>
    ''' Layouts of the text records, one per code, filled once by the constructor and afterwards
    ''' only read by the checks and imports.
    ''' </summary>
    Dim Tracciato_RECORD_N0_TESTATA As New List(Of InfoField)
    Dim Tracciato_RECORD_N9_FINE_FILE As New List(Of InfoField)
    Dim Tracciato_RECORD_N1_INIZIO_RUOLO As New List(Of InfoField)
    Dim Tracciato_RECORD_N5_FINE_RUOLO As New List(Of InfoField)

    Dim Tracciato_RECORD_N2_INTESTATARIO As New List(Of InfoField)
    Dim Tracciato_RECORD_N3_CONINTESTATARIO As New List(Of InfoField)
    Dim Tracciato_RECORD_N4_DATI_CONTABILI As New List(Of InfoField)

    ''' <summary>
    ''' Spreadsheet layouts: their fields are found by header name through AggiungiCampoSeEsiste,
    ''' not by position.
    ''' </summary>
    Dim Tracciato_Postel_Dati As New List(Of InfoField)
    Dim Tracciato_Postel_Dettagli As New List(Of InfoField)
    Dim Tracciato_Postel_Rate As New List(Of InfoField)
    Dim Tracciato_Postel_RataTotale As New List(Of InfoField)

    ''' <summary>
    ''' Builds every layout, so each check and import works on a complete set of field lists.
    ''' </summary>
    Public Sub New()
        InizializzaTracciati()
    End Sub

    ''' <summary>
    ''' Each initialiser fills only its own list, so the order of these calls does not matter.
    ''' </summary>
    Sub InizializzaTracciati()
        InizializzaTracciato_N0()
        InizializzaTracciato_N9()

        InizializzaTracciato_N1()
        InizializzaTracciato_N5()

        InizializzaTracciato_N2()
        InizializzaTracciato_N3()
        InizializzaTracciato_N4()

        InizializzaTracciato_Postel_Dati()
        InizializzaTracciato_Postel_Dettagli()
        InizializzaTracciato_Postel_Rate()
        InizializzaTracciato_Postel_RataTotale()


    End Sub

    Sub InizializzaTracciato_Postel_Dati()
        ' Clearing first lets the layout be rebuilt without duplicate fields.
        Tracciato_Postel_Dati.Clear()

        ' Start and length of -1: spreadsheet fields have no position and are matched by name.
        Tracciato_Postel_Dati.Add(New InfoField("RigaDestinatario1", InfoField.Tipo.Alfanumerico, -1, -1, , ""))
        Tracciato_Postel_Dati.Add(New InfoField("RigaDestinatario2", InfoField.Tipo.Alfanumerico, -1, -1, , ""))
        Tracciato_Postel_Dati.Add(New InfoField("RigaDestinatario3", InfoField.Tipo.Alfanumerico, -1, -1, , ""))
        Tracciato_Postel_Dati.Add(New InfoField("RigaDestinatario4", InfoField.Tipo.Alfanumerico, -1, -1, , ""))
        Tracciato_Postel_Dati.Add(New InfoField("Estero", InfoField.Tipo.Alfanumerico, -1, -1, , ""))

        Tracciato_Postel_Dati.Add(New InfoField("NOME1", InfoField.Tipo.Alfanumerico, -1, -1, , ""))
        Tracciato_Postel_Dati.Add(New InfoField("INDIRIZZO", InfoField.Tipo.Alfanumerico, -1, -1, , ""))
        Tracciato_Postel_Dati.Add(New InfoField("CAP", InfoField.Tipo.Alfanumerico, -1, -1, , ""))
        Tracciato_Postel_Dati.Add(New InfoField("DEST", InfoField.Tipo.Alfanumerico, -1, -1, , ""))
        Tracciato_Postel_Dati.Add(New InfoField("PROV", InfoField.Tipo.Alfanumerico, -1, -1, , ""))

        Tracciato_Postel_Dati.Add(New InfoField("IBAN", InfoField.Tipo.Alfanumerico, -1, -1, , ""))
        Tracciato_Postel_Dati.Add(New InfoField("DOM", InfoField.Tipo.Alfanumerico, -1, -1, , ""))
        Tracciato_Postel_Dati.Add(New InfoField("PERC_ECA", InfoField.Tipo.NumericoVirgola, -1, -1, , ""))
        Tracciato_Postel_Dati.Add(New InfoField("ADD_ECA", InfoField.Tipo.NumericoVirgola, -1, -1, , ""))
        Tracciato_Postel_Dati.Add(New InfoField("PERC_MAGG_MECA", InfoField.Tipo.NumericoVirgola, -1, -1, , ""))

        Tracciato_Postel_Dati.Add(New InfoField("MAGG_ECA", InfoField.Tipo.NumericoVirgola, -1, -1, , ""))
        Tracciato_Postel_Dati.Add(New InfoField("PERC_TRIB_PROV", InfoField.Tipo.NumericoVirgola, -1, -1, , ""))
        Tracciato_Postel_Dati.Add(New InfoField("TRIB_PROV", InfoField.Tipo.NumericoVirgola, -1, -1, , ""))
        Tracciato_Postel_Dati.Add(New InfoField("TOT_NETTO", InfoField.Tipo.NumericoVirgola, -1, -1, , ""))
        Tracciato_Postel_Dati.Add(New InfoField("SPPOST", InfoField.Tipo.NumericoVirgola, -1, -1, , ""))

        Tracciato_Postel_Dati.Add(New InfoField("TOTALE", InfoField.Tipo.NumericoVirgola, -1, -1, , ""))
        ' The only field of this type; this list is also the only one given carPrefisso and
        ' carPostFisso by EseguiImportPostel.
        Tracciato_Postel_Dati.Add(New InfoField("CODFISC", InfoField.Tipo.AlfanumericoRimuoviPrefissoSuffisso, -1, -1, , ""))

    End Sub

    Sub InizializzaTracciato_Postel_Dettagli()
        Tracciato_Postel_Dettagli.Clear()

        ' Each name here is searched with suffixes 1 to 20, for example Anno as ANNO1.
        Tracciato_Postel_Dettagli.Add(New InfoField("Anno", InfoField.Tipo.Numerico, -1, -1, , ""))
        Tracciato_Postel_Dettagli.Add(New InfoField("UBIC", InfoField.Tipo.Alfanumerico, -1, -1, , ""))
        Tracciato_Postel_Dettagli.Add(New InfoField("CAT", InfoField.Tipo.Alfanumerico, -1, -1, , ""))
        Tracciato_Postel_Dettagli.Add(New InfoField("MQ", InfoField.Tipo.Numerico, -1, -1, , ""))
        Tracciato_Postel_Dettagli.Add(New InfoField("TARIFFA", InfoField.Tipo.Numerico, -1, -1, , ""))
        Tracciato_Postel_Dettagli.Add(New InfoField("RIDUZIONE", InfoField.Tipo.Numerico, -1, -1, , ""))
        Tracciato_Postel_Dettagli.Add(New InfoField("MAGGIORAZIONE", InfoField.Tipo.Numerico, -1, -1, , ""))
        Tracciato_Postel_Dettagli.Add(New InfoField("CAUSALE", InfoField.Tipo.Alfanumerico, -1, -1, , ""))
        Tracciato_Postel_Dettagli.Add(New InfoField("IMPORTO", InfoField.Tipo.NumericoVirgola, -1, -1, , ""))


    End Sub

    Sub InizializzaTracciato_Postel_Rate()
        Tracciato_Postel_Rate.Clear()
        ' Looked up with index suffixes 1 to 20 and stored with FlagRataTotale 'N'.
        Tracciato_Postel_Rate.Add(New InfoField("VCAMPO", InfoField.Tipo.Numerico, -1, -1, , ""))
        Tracciato_Postel_Rate.Add(New InfoField("XRATA", InfoField.Tipo.NumericoVirgola, -1, -1, , ""))
        Tracciato_Postel_Rate.Add(New InfoField("SCADE", InfoField.Tipo.Data, -1, -1, , ""))

    End Sub

    Sub InizializzaTracciato_Postel_RataTotale()
        Tracciato_Postel_RataTotale.Clear()
        ' Same names as the instalment layout, but looked up with the suffix "T".
        Tracciato_Postel_RataTotale.Add(New InfoField("VCAMPO", InfoField.Tipo.Numerico, -1, -1, , ""))
        Tracciato_Postel_RataTotale.Add(New InfoField("XRATA", InfoField.Tipo.NumericoVirgola, -1, -1, , ""))
        Tracciato_Postel_RataTotale.Add(New InfoField("SCADE", InfoField.Tipo.Data, -1, -1, , ""))


    End Sub
    'N.B. Inserire delle informazioni come se la sinifiyi del campo perchè è molto utile ai programmatori.
    Sub InizializzaTracciato_N0()
        ' CodiceEnteImpositore spans 5 characters from 2, ending at 7 where DataInvioFornitura
        ' begins; both fields also take part in the duplicate check.
        Tracciato_RECORD_N0_TESTATA.Clear()

        Tracciato_RECORD_N0_TESTATA.Add(New InfoField("CodiceEnteImpositore", InfoField.Tipo.Numerico, 2, 5, , ""))
        Tracciato_RECORD_N0_TESTATA.Add(New InfoField("DataInvioFornitura", InfoField.Tipo.DataAAAAMMGG, 7, 8, , ""))
    End Sub
    Sub InizializzaTracciato_N1()
        Tracciato_RECORD_N1_INIZIO_RUOLO.Clear()

        ' Positions run on back to back from 2 (2 + 6 = 8, 8 + 2 = 10 up to 22 + 1 = 23), then
        ' skip to 41. Every N1 field is also compared in the duplicate check.
        Tracciato_RECORD_N1_INIZIO_RUOLO.Add(New InfoField("CodiceComune", InfoField.Tipo.Numerico, 2, 6, , ""))
        Tracciato_RECORD_N1_INIZIO_RUOLO.Add(New InfoField("ProgressivoMinuta", InfoField.Tipo.Numerico, 8, 2, , ""))
        Tracciato_RECORD_N1_INIZIO_RUOLO.Add(New InfoField("TipoRuolo", InfoField.Tipo.Numerico, 10, 1, , ""))
        Tracciato_RECORD_N1_INIZIO_RUOLO.Add(New InfoField("NumeroRuolo", InfoField.Tipo.Numerico, 11, 4, , ""))
        Tracciato_RECORD_N1_INIZIO_RUOLO.Add(New InfoField("NumeroRate", InfoField.Tipo.Numerico, 15, 2, , ""))
        Tracciato_RECORD_N1_INIZIO_RUOLO.Add(New InfoField("TipoNormaleCoattivo", InfoField.Tipo.Numerico, 17, 1, , ""))
        Tracciato_RECORD_N1_INIZIO_RUOLO.Add(New InfoField("CodiceSede", InfoField.Tipo.Numerico, 18, 4, , ""))
        Tracciato_RECORD_N1_INIZIO_RUOLO.Add(New InfoField("TipoCompenso", InfoField.Tipo.Numerico, 22, 1, , ""))
        Tracciato_RECORD_N1_INIZIO_RUOLO.Add(New InfoField("RuoloICIAP", InfoField.Tipo.Alfanumerico, 41, 1, , ""))
        Tracciato_RECORD_N1_INIZIO_RUOLO.Add(New InfoField("NumeroConvenzione", InfoField.Tipo.Numerico, 42, 2, , ""))
        Tracciato_RECORD_N1_INIZIO_RUOLO.Add(New InfoField("FlagArticolo896465", InfoField.Tipo.Numerico, 44, 1, , ""))
    End Sub
    Sub InizializzaTracciato_N2()
        Tracciato_RECORD_N2_INTESTATARIO.Clear()

        ' CodiceComune, ProgressivoMinuta and CodicePartita sit at the same positions in N2, N3
        ' and N4 records.
        Tracciato_RECORD_N2_INTESTATARIO.Add(New InfoField("CodiceComune", InfoField.Tipo.Numerico, 2, 6, , ""))
        Tracciato_RECORD_N2_INTESTATARIO.Add(New InfoField("ProgressivoMinuta", InfoField.Tipo.Numerico, 8, 2, , ""))
        Tracciato_RECORD_N2_INTESTATARIO.Add(New InfoField("CodicePartita", InfoField.Tipo.Alfanumerico, 10, 14, , ""))
        Tracciato_RECORD_N2_INTESTATARIO.Add(New InfoField("CFIntestatarioRuolo", InfoField.Tipo.Alfanumerico, 24, 16, , ""))
        Tracciato_RECORD_N2_INTESTATARIO.Add(New InfoField("NumeroContribuente", InfoField.Tipo.Numerico, 40, 8, , ""))
        Tracciato_RECORD_N2_INTESTATARIO.Add(New InfoField("CodiceControlloNumeroContribuente", InfoField.Tipo.Numerico, 48, 2, , ""))
        ' DomicilioFiscale starts at 50, like CodiceIndirizzo, so both the whole address block and
        ' its parts (CodiceIndirizzo 50 to 55, Indirizzo 56 to 85 and onward) are stored.
        Tracciato_RECORD_N2_INTESTATARIO.Add(New InfoField("DomicilioFiscale", InfoField.Tipo.Alfanumerico, 50, 78, , ""))
        Tracciato_RECORD_N2_INTESTATARIO.Add(New InfoField("CodiceIndirizzo", InfoField.Tipo.Numerico, 50, 6, , ""))
        Tracciato_RECORD_N2_INTESTATARIO.Add(New InfoField("Indirizzo", InfoField.Tipo.Alfanumerico, 56, 30, , ""))
        Tracciato_RECORD_N2_INTESTATARIO.Add(New InfoField("NumeroCivico", InfoField.Tipo.Numerico, 86, 5, True, ""))
        Tracciato_RECORD_N2_INTESTATARIO.Add(New InfoField("LetteraCivico", InfoField.Tipo.Alfanumerico, 91, 2, , ""))
        Tracciato_RECORD_N2_INTESTATARIO.Add(New InfoField("Km", InfoField.Tipo.NumericoIIIIIIID, 93, 6, , ""))
        Tracciato_RECORD_N2_INTESTATARIO.Add(New InfoField("CAP", InfoField.Tipo.Numerico, 99, 5, True, ""))
        Tracciato_RECORD_N2_INTESTATARIO.Add(New InfoField("CodiceBelfiore", InfoField.Tipo.Alfanumerico, 104, 4, , ""))
        Tracciato_RECORD_N2_INTESTATARIO.Add(New InfoField("Localita", InfoField.Tipo.Alfanumerico, 108, 21, , ""))
        ' AltroRecapito likewise overlaps the AltroRecapito parts that start at 129.
        Tracciato_RECORD_N2_INTESTATARIO.Add(New InfoField("AltroRecapito", InfoField.Tipo.Alfanumerico, 129, 78, , ""))
        Tracciato_RECORD_N2_INTESTATARIO.Add(New InfoField("AltroRecapitoCodiceIndirizzo", InfoField.Tipo.Numerico, 129, 6, , ""))
        Tracciato_RECORD_N2_INTESTATARIO.Add(New InfoField("AltroRecapitoIndirizzo", InfoField.Tipo.Alfanumerico, 135, 30, , ""))
        Tracciato_RECORD_N2_INTESTATARIO.Add(New InfoField("AltroRecapitoNumeroCivico", InfoField.Tipo.Numerico, 165, 5, True, ""))
        Tracciato_RECORD_N2_INTESTATARIO.Add(New InfoField("AltroRecapitoLetteraCivico", InfoField.Tipo.Alfanumerico, 170, 2, , ""))
        Tracciato_RECORD_N2_INTESTATARIO.Add(New InfoField("AltroRecapitoKm", InfoField.Tipo.NumericoIIIIIIID, 172, 6, , ""))
        Tracciato_RECORD_N2_INTESTATARIO.Add(New InfoField("AltroRecapitoCAP", InfoField.Tipo.Numerico, 178, 5, True, ""))
        Tracciato_RECORD_N2_INTESTATARIO.Add(New InfoField("AltroRecapitoCodiceBelfiore", InfoField.Tipo.Alfanumerico, 183, 4, , ""))
        Tracciato_RECORD_N2_INTESTATARIO.Add(New InfoField("AltroRecapitoLocalita", InfoField.Tipo.Alfanumerico, 187, 21, , ""))
        ' Placed before the person and company fields so its value is already in CodiceTipoPersona
        ' when CampoAttivo checks them.
        Tracciato_RECORD_N2_INTESTATARIO.Add(New InfoField(RECORD_N2_TIPO_PERSONA_CAMPO, InfoField.Tipo.Numerico, 208, 1, , ""))


        'Tracciato Persona fisica/medica
        Tracciato_RECORD_N2_INTESTATARIO.Add(New InfoField("Cognome", InfoField.Tipo.Alfanumerico, 209, 24, True, "1"))
        ' Person fields, tagged "1", run on from 209: Cognome 209 + 24 = 233, Nome 233 + 20 = 253,
        ' then Sesso, DataNascita and the birthplace code up to 266.
        Tracciato_RECORD_N2_INTESTATARIO.Add(New InfoField("Nome", InfoField.Tipo.Alfanumerico, 233, 20, True, "1"))
        Tracciato_RECORD_N2_INTESTATARIO.Add(New InfoField("Sesso", InfoField.Tipo.Alfanumerico, 253, 1, True, "1"))
        Tracciato_RECORD_N2_INTESTATARIO.Add(New InfoField("DataNascita", InfoField.Tipo.DataGGMMAAAA, 254, 8, True, "1"))
        Tracciato_RECORD_N2_INTESTATARIO.Add(New InfoField("CodiceBelfioreComuneNascita", InfoField.Tipo.Alfanumerico, 262, 4, True, "1"))

        'tracciato sodietà
        Tracciato_RECORD_N2_INTESTATARIO.Add(New InfoField("DenominazioneSocieta", InfoField.Tipo.Alfanumerico, 209, 76, True, "2"))
        ' Company fields, tagged "2", reuse the positions from 209: DenominazioneSocieta 209 + 76
        ' = 285, then IndicatorePartitaCointestata at 285.
        Tracciato_RECORD_N2_INTESTATARIO.Add(New InfoField("IndicatorePartitaCointestata", InfoField.Tipo.Alfanumerico, 285, 1, True, "2"))
    End Sub

    Sub InizializzaTracciato_N3()
        Tracciato_RECORD_N3_CONINTESTATARIO.Clear()

        ' Same shape as N2 but without NumeroContribuente (8) and its check code (2), so
        ' DomicilioFiscale and the fields after it start 10 positions earlier, at 40 instead of
        ' 50.
        Tracciato_RECORD_N3_CONINTESTATARIO.Add(New InfoField("CodiceComune", InfoField.Tipo.Numerico, 2, 6, , ""))
        Tracciato_RECORD_N3_CONINTESTATARIO.Add(New InfoField("ProgressivoMinuta", InfoField.Tipo.Numerico, 8, 2, , ""))
        Tracciato_RECORD_N3_CONINTESTATARIO.Add(New InfoField("CodicePartita", InfoField.Tipo.Alfanumerico, 10, 14, , ""))
        Tracciato_RECORD_N3_CONINTESTATARIO.Add(New InfoField("CodiceFiscaleDebitore", InfoField.Tipo.Alfanumerico, 24, 16, , ""))
        Tracciato_RECORD_N3_CONINTESTATARIO.Add(New InfoField("DomicilioFiscale", InfoField.Tipo.Alfanumerico, 40, 78, , ""))
        Tracciato_RECORD_N3_CONINTESTATARIO.Add(New InfoField("CodiceIndirizzo", InfoField.Tipo.Numerico, 40, 6, , ""))
        Tracciato_RECORD_N3_CONINTESTATARIO.Add(New InfoField("Indirizzo", InfoField.Tipo.Alfanumerico, 46, 30, , ""))
        Tracciato_RECORD_N3_CONINTESTATARIO.Add(New InfoField("NumeroCivico", InfoField.Tipo.Numerico, 76, 5, , ""))
        Tracciato_RECORD_N3_CONINTESTATARIO.Add(New InfoField("LetteraCivico", InfoField.Tipo.Alfanumerico, 81, 2, , ""))
        Tracciato_RECORD_N3_CONINTESTATARIO.Add(New InfoField("Km", InfoField.Tipo.NumericoIIIDDD, 83, 6, , ""))
        Tracciato_RECORD_N3_CONINTESTATARIO.Add(New InfoField("CAP", InfoField.Tipo.Numerico, 89, 5, , ""))
        Tracciato_RECORD_N3_CONINTESTATARIO.Add(New InfoField("CodiceBelfiore", InfoField.Tipo.Alfanumerico, 94, 4, , ""))
        Tracciato_RECORD_N3_CONINTESTATARIO.Add(New InfoField("Localita", InfoField.Tipo.Alfanumerico, 98, 21, , ""))
        Tracciato_RECORD_N3_CONINTESTATARIO.Add(New InfoField("AltroRecapito", InfoField.Tipo.Alfanumerico, 119, 78, , ""))
        Tracciato_RECORD_N3_CONINTESTATARIO.Add(New InfoField("AltroRecapitoCodiceIndirizzo", InfoField.Tipo.Numerico, 119, 6, , ""))
        Tracciato_RECORD_N3_CONINTESTATARIO.Add(New InfoField("AltroRecapitoIndirizzo", InfoField.Tipo.Alfanumerico, 125, 30, , ""))
        Tracciato_RECORD_N3_CONINTESTATARIO.Add(New InfoField("AltroRecapitoNumeroCivico", InfoField.Tipo.Numerico, 155, 5, , ""))
        Tracciato_RECORD_N3_CONINTESTATARIO.Add(New InfoField("AltroRecapitoLetteraCivico", InfoField.Tipo.Alfanumerico, 160, 2, , ""))
        Tracciato_RECORD_N3_CONINTESTATARIO.Add(New InfoField("AltroRecapitoKm", InfoField.Tipo.NumericoIIIDDD, 162, 6, , ""))
        Tracciato_RECORD_N3_CONINTESTATARIO.Add(New InfoField("AltroRecapitoCAP", InfoField.Tipo.Numerico, 168, 5, , ""))
        Tracciato_RECORD_N3_CONINTESTATARIO.Add(New InfoField("AltroRecapitoCodiceBelfiore", InfoField.Tipo.Alfanumerico, 173, 4, , ""))
        Tracciato_RECORD_N3_CONINTESTATARIO.Add(New InfoField("AltroRecapitoLocalita", InfoField.Tipo.Alfanumerico, 177, 21, , ""))
        Tracciato_RECORD_N3_CONINTESTATARIO.Add(New InfoField(RECORD_N2_TIPO_PERSONA_CAMPO, InfoField.Tipo.Numerico, 198, 1, , ""))


        'Tracciato Persona fisica/medica
        Tracciato_RECORD_N3_CONINTESTATARIO.Add(New InfoField("Cognome", InfoField.Tipo.Alfanumerico, 199, 24, , ""))
        ' Unlike N2, the person and company fields here, from 199, are created with "" as the last
        ' argument and with the fifth argument left at its default.
        Tracciato_RECORD_N3_CONINTESTATARIO.Add(New InfoField("Nome", InfoField.Tipo.Alfanumerico, 223, 20, , ""))
        Tracciato_RECORD_N3_CONINTESTATARIO.Add(New InfoField("Sesso", InfoField.Tipo.Alfanumerico, 243, 1, , ""))
        Tracciato_RECORD_N3_CONINTESTATARIO.Add(New InfoField("DataNascita", InfoField.Tipo.DataGGMMAAAA, 244, 8, , ""))
        Tracciato_RECORD_N3_CONINTESTATARIO.Add(New InfoField("CodiceBelfioreComuneNascita", InfoField.Tipo.Alfanumerico, 252, 4, , ""))

        'tracciato sodietà
        Tracciato_RECORD_N3_CONINTESTATARIO.Add(New InfoField("DenominazioneSocieta", InfoField.Tipo.Alfanumerico, 199, 76, , ""))
    End Sub

    Sub InizializzaTracciato_N4()
        Tracciato_RECORD_N4_DATI_CONTABILI.Clear()

        ' The first three fields match the N2 positions, linking an accounting line to the same
        ' partita.
        Tracciato_RECORD_N4_DATI_CONTABILI.Add(New InfoField("CodiceComune", InfoField.Tipo.Numerico, 2, 6, , ""))
        Tracciato_RECORD_N4_DATI_CONTABILI.Add(New InfoField("ProgressivoMinuta", InfoField.Tipo.Numerico, 8, 2, , ""))
        Tracciato_RECORD_N4_DATI_CONTABILI.Add(New InfoField("CodicePartita", InfoField.Tipo.Alfanumerico, 10, 14, , ""))
        Tracciato_RECORD_N4_DATI_CONTABILI.Add(New InfoField("AnnoRiferimento", InfoField.Tipo.Numerico, 24, 4, , ""))
        Tracciato_RECORD_N4_DATI_CONTABILI.Add(New InfoField("CodiceTributo", InfoField.Tipo.Alfanumerico, 28, 4, , ""))
        Tracciato_RECORD_N4_DATI_CONTABILI.Add(New InfoField("Imponibile", InfoField.Tipo.NumericoIIIIIIIDD, 32, 13, True, ""))
        Tracciato_RECORD_N4_DATI_CONTABILI.Add(New InfoField("Imposta", InfoField.Tipo.NumericoIIIIIIIDD, 45, 13, True, ""))
        Tracciato_RECORD_N4_DATI_CONTABILI.Add(New InfoField("NumeroSemestriCalcoloInteressi", InfoField.Tipo.Numerico, 58, 2, , ""))
        Tracciato_RECORD_N4_DATI_CONTABILI.Add(New InfoField("DataDecorrenzaInteressi", InfoField.Tipo.DataGGMMAAAA, 60, 8, , ""))
        Tracciato_RECORD_N4_DATI_CONTABILI.Add(New InfoField("CodiceReparto", InfoField.Tipo.Alfanumerico, 68, 2, , ""))

        '------------------------------------------------------------------------------------------ 
        Tracciato_RECORD_N4_DATI_CONTABILI.Add(New InfoField("InformazioniCartella", InfoField.Tipo.Alfanumerico, 70, 75, , ""))

        '------------------------------------------------------------------------------------------     
        Tracciato_RECORD_N4_DATI_CONTABILI.Add(New InfoField("InformazioniRuolo", InfoField.Tipo.Alfanumerico, 145, 33, , ""))

        '------------------------------------------------------------------------------------------     
        Tracciato_RECORD_N4_DATI_CONTABILI.Add(New InfoField("DatiIscrizioneRuolo", InfoField.Tipo.Alfanumerico, 145, 1, , ""))
        ' Positions 145 to 177 are described by several overlapping breakdowns, all without a tag,
        ' so each N4 line stores every one of them: InformazioniRuolo 145 + 33 = 178,
        ' DatiIscrizioneRuolo at 145, NumeroAvviso 146 to 156 and DescrizioneTitolo 157 to 171.
        Tracciato_RECORD_N4_DATI_CONTABILI.Add(New InfoField("NumeroAvviso", InfoField.Tipo.Alfanumerico, 146, 11, , ""))
        Tracciato_RECORD_N4_DATI_CONTABILI.Add(New InfoField("DescrizioneTitolo", InfoField.Tipo.Alfanumerico, 157, 15, , ""))

        '------------------------------------------------------------------------------------------     
        Tracciato_RECORD_N4_DATI_CONTABILI.Add(New InfoField("TipoIscrizione", InfoField.Tipo.Alfanumerico, 146, 2, , ""))
        ' A further breakdown of the same span: TipoIscrizione 146 to 147, NumeroOrdinanza 148 to
        ' 159, DataOrdinanza 160 to 165.
        Tracciato_RECORD_N4_DATI_CONTABILI.Add(New InfoField("NumeroOrdinanza", InfoField.Tipo.Alfanumerico, 148, 12, , ""))
        ' The field given the date check in EseguiImport; when these six characters hold text from
        ' another breakdown that is not a date, the check drops it from the INSERT.
        Tracciato_RECORD_N4_DATI_CONTABILI.Add(New InfoField(RECORD_N4_DATA_ORDINANZA_CAMPO, InfoField.Tipo.DataGGMMAA, 160, 6, , ""))

        '------------------------------------------------------------------------------------------     
        Tracciato_RECORD_N4_DATI_CONTABILI.Add(New InfoField("TargaAutomobilistica", InfoField.Tipo.Alfanumerico, 166, 12, , ""))
        ' TargaAutomobilistica fills 166 + 12 = 178, the end of the shared span; DatiMatricola
        ' again reads position 145.
        Tracciato_RECORD_N4_DATI_CONTABILI.Add(New InfoField("DatiMatricola", InfoField.Tipo.Alfanumerico, 145, 1, , ""))
        '------------------------------------------------------------------------------------------

    End Sub

    Sub InizializzaTracciato_N5()
        Tracciato_RECORD_N5_FINE_RUOLO.Clear()

        ' Counters follow back to back from 10, each 7 wide (10 + 7 = 17, 17 + 7 = 24, 24 + 7 =
        ' 31), then TotaleImposta runs from 38 to 52; every field also enters the duplicate check.
        Tracciato_RECORD_N5_FINE_RUOLO.Add(New InfoField("CodiceComune", InfoField.Tipo.Numerico, 2, 6, , ""))
        Tracciato_RECORD_N5_FINE_RUOLO.Add(New InfoField("ProgressivoMinuta", InfoField.Tipo.Numerico, 8, 2, , ""))
        Tracciato_RECORD_N5_FINE_RUOLO.Add(New InfoField("TotaleRecords", InfoField.Tipo.Numerico, 10, 7, , ""))
        Tracciato_RECORD_N5_FINE_RUOLO.Add(New InfoField("TotaleRecordsN2", InfoField.Tipo.Numerico, 17, 7, , ""))
        Tracciato_RECORD_N5_FINE_RUOLO.Add(New InfoField("TotaleRecordsN3", InfoField.Tipo.Numerico, 24, 7, , ""))
        Tracciato_RECORD_N5_FINE_RUOLO.Add(New InfoField("TotaleRecordsN4", InfoField.Tipo.Numerico, 31, 7, , ""))
        Tracciato_RECORD_N5_FINE_RUOLO.Add(New InfoField("TotaleImposta", InfoField.Tipo.Numerico, 38, 15, , ""))

    End Sub
    'N.B. possibile minuta è un campo numerico che contiene i numeri di minuta diversi di Intestatario(è possibile che vengano fusi insieme))
    Sub InizializzaTracciato_N9()
        ' The counters follow the 5-character CodiceEnteImpositore from 7, each 7 wide (7 + 7 =
        ' 14, 14 + 7 = 21 up to 42 + 7 = 49), and all of them take part in the duplicate check.
        Tracciato_RECORD_N9_FINE_FILE.Clear()


        Tracciato_RECORD_N9_FINE_FILE.Add(New InfoField("CodiceEnteImpositore", InfoField.Tipo.Numerico, 2, 5, , ""))
        Tracciato_RECORD_N9_FINE_FILE.Add(New InfoField("TotaleRecords", InfoField.Tipo.Numerico, 7, 7, , ""))
        Tracciato_RECORD_N9_FINE_FILE.Add(New InfoField("TotaleRecordsN1", InfoField.Tipo.Numerico, 14, 7, , ""))
        Tracciato_RECORD_N9_FINE_FILE.Add(New InfoField("TotaleRecordsN2", InfoField.Tipo.Numerico, 21, 7, , ""))
        Tracciato_RECORD_N9_FINE_FILE.Add(New InfoField("TotaleRecordsN3", InfoField.Tipo.Numerico, 28, 7, , ""))
        Tracciato_RECORD_N9_FINE_FILE.Add(New InfoField("TotaleRecordsN4", InfoField.Tipo.Numerico, 35, 7, , ""))
        Tracciato_RECORD_N9_FINE_FILE.Add(New InfoField("TotaleRecordsN5", InfoField.Tipo.Numerico, 42, 7, , ""))

    End Sub

#End Region

End Class
