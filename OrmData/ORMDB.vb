Imports System.Data.SqlClient

''' <summary>
''' Holds one set of connection settings and a SelctedSQLDialect, and turns them into SQL text
''' fragments for that dialect and into query execution. Nearly every member switches on
''' SelctedSQLDialect, so set it before calling anything. IIf, IsNumeric, Mid, Trim, Len and Year
''' share names with VB runtime functions. Inside the class the unqualified names resolve to these
''' SQL-text builders, so Interaction.IIf is written out where the runtime IIf is meant.
''' </summary>
Public Class OrmDb
    Implements ICloneable

    ''' <summary>
    ''' Command timeout in seconds. It is set on every SQL Server command run through an ExecQry
    ''' overload and on the ODBC command of the single-argument ExecQry. ExecDataReader, the schema
    ''' methods, SqlCE and the other Access paths keep the provider default.
    ''' </summary>
    Public Const MAX_TIMEOUT_SQL As Integer = 320

    ''' <summary>
    ''' ConnectionString throws NotImplementedException for Mysql and Oracle, and most builders
    ''' throw for them too. The single-argument ExecQry silently does nothing for them.
    ''' </summary>
    Public Enum SqlDialect
        Mysql = 0
        Oracle = 1
        SQLServer = 2
        Access = 3
        SqlCE = 4
    End Enum

    ''' <summary>
    ''' Receives the SQL text after an ExecQry overload has run it without throwing.
    ''' </summary>
    Public Delegate Sub LogMethodDelegate(ByVal strQuery As String)

    ''' <summary>
    ''' An instance whose dialect is never set is Mysql, because that member has the value 0. Most
    ''' members throw for Mysql.
    ''' </summary>
    Public Property SelctedSQLDialect As SqlDialect
    Public Property Username As String
    Public Property Password As String
    Public Property IP As String
    Public Property DatabaseName As String
    Public Property Port As String

    ''' <summary>
    ''' Builds the string on every read from the current property values, so changing a property
    ''' affects later calls only. Values are concatenated as they are, with no quoting.
    ''' </summary>
    Public ReadOnly Property ConnectionString As Object
        Get
            Select Case SelctedSQLDialect
                Case SqlDialect.Access
                    If Not String.IsNullOrWhiteSpace(Password) Then
                        ' The ODBC driver string always logs in as Admin. Pwd is appended only
                        ' when Password is not blank.
                        Return "Driver={Microsoft Access Driver (*.mdb)};Dbq=" & DatabaseName & ";Uid=Admin;Pwd=" & Password
                    Else
                        Return "Driver={Microsoft Access Driver (*.mdb)};Dbq=" & DatabaseName & ";Uid=Admin"
                    End If
                Case SqlDialect.Mysql
                    Throw New NotImplementedException
                Case SqlDialect.Oracle
                    Throw New NotImplementedException
                Case SqlDialect.SQLServer
                    ' IP is used as Data Source and the login is SQL authentication. Port does not
                    ' appear in this string.
                    Return "Data Source=" & IP & ";Initial Catalog=" & _
                                DatabaseName & ";User Id=" & Username & ";Password=" & Password & ";"
                Case SqlDialect.SqlCE
                    ' DatabaseName serves as the SqlCE file path. The Password key is always
                    ' present, even when Password is empty.
                    Return "Data Source=" & DatabaseName & ";Password=" & Password & ";"

                Case Else
                    Throw New NotImplementedException

            End Select
        End Get
    End Property

#Region "Funzioni generiche SQL compatipibili all'ODBC"
    ''' <summary>
    ''' Opens a short-lived connection, reads the provider's schema collection named by tipoOggetto,
    ''' and can filter it to rows where one column equals a value. Only Access (through ODBC) and
    ''' SQL Server are handled; SqlCE and the rest throw.
    ''' </summary>
    Public Function GetSchema(ByVal tipoOggetto As String, ByVal nomeCampoFiltrare As String, ByVal valoreCampoFiltrare As String) As DataTable
        Select Case SelctedSQLDialect
            Case SqlDialect.Access
                Using sqlconn As New System.Data.Odbc.OdbcConnection(ConnectionString)
                    sqlconn.Open()
                    Dim tbl As DataTable = sqlconn.GetSchema(tipoOggetto)
                    ' In VB an empty string and Nothing compare equal to "", so either one returns
                    ' the whole collection unfiltered.
                    If nomeCampoFiltrare = "" Then Return tbl
                    Dim dv As New DataView(tbl)
                    ' valoreCampoFiltrare goes into the RowFilter expression verbatim. A text
                    ' value must arrive already quoted, for example "'T1'", which gives
                    ' TABLE_NAME='T1'.
                    dv.RowFilter = nomeCampoFiltrare & "=" & valoreCampoFiltrare
                    Return dv.ToTable
                End Using
            Case SqlDialect.Mysql
                Throw New NotImplementedException
            Case SqlDialect.Oracle
                Throw New NotImplementedException
            Case SqlDialect.SQLServer
                Using sqlconn As New SqlClient.SqlConnection(ConnectionString)
                    sqlconn.Open()
                    Dim tbl As DataTable = sqlconn.GetSchema(tipoOggetto)
                    If nomeCampoFiltrare = "" Then Return tbl
                    Dim dv As New DataView(tbl)
                    dv.RowFilter = nomeCampoFiltrare & "=" & valoreCampoFiltrare
                    Return dv.ToTable
                End Using
            Case Else
                Throw New NotImplementedException
        End Select
    End Function

    ''' <summary>
    ''' Restituisce la stringa correttamente formattata per l'utilizzo in SQL
    ''' </summary>
    Public Function fStr(ByVal stringa As String) As String
        ' Nothing becomes the empty literal ''. Embedded single quotes are doubled, so it's
        ' becomes 'it''s'. Mysql, Oracle and any other dialect throw.
        Select Case SelctedSQLDialect
            Case SqlDialect.Access
                If stringa Is Nothing Then Return "''"
                ' For Access each ? is also cut out of the literal and added back as chr(63), so
                ' a?b becomes 'a'& chr(63) &'b'. The literal then holds no raw ?, which ODBC reads
                ' as a parameter marker.
                Return "'" & stringa.Replace("'", "''").Replace("?", "'& chr(63) &'") & "'"
            Case SqlDialect.SQLServer, SqlDialect.SqlCE
                If stringa Is Nothing Then Return "''"
                Return "'" & stringa.Replace("'", "''") & "'"
            Case Else
                Throw New NotImplementedException
        End Select
    End Function

    ''' <summary>
    ''' Returns an AND of LIKE tests, one per space-separated word, so every word must appear in
    ''' campo: ("red car","c") gives c LIKE '%red%' AND c LIKE '%car%'. The split is on single
    ''' spaces, so doubled spaces or an empty search add a LIKE '%%' term that matches any non-null
    ''' value. A Nothing search throws at Split.
    ''' </summary>
    Public Function fTutteLeParoleInLike(ByVal stringaDaCercare As String, ByVal campo As String) As String
        Dim strFuzzy As String = ""

        Dim vstring() As String = stringaDaCercare.Split(" "c)
        Select Case SelctedSQLDialect
            Case SqlDialect.Access
                For Each stringa As String In vstring
                    If strFuzzy <> "" Then strFuzzy &= " AND "
                    strFuzzy &= campo & " LIKE " & fStr("%" & stringa & "%")
                Next
            Case SqlDialect.SQLServer
                For Each stringa As String In vstring
                    If strFuzzy <> "" Then strFuzzy &= " AND "
                    strFuzzy &= campo & " LIKE " & fStr("%" & stringa & "%")
                Next
            Case Else
                Throw New NotImplementedException
        End Select
        Return strFuzzy
    End Function

    ''' <summary>
    ''' Evita l'ordinamento lessicgrafico (ES: 10 prima di 8)
    ''' Sqlserver >= 2008 r2
    ''' </summary>
    Public Function fOrdinamentoNumerico(ByVal valore As String, Optional ByVal desc As Boolean = False) As String
        ' Returns an ORDER BY fragment. For Access it returns the column as it is; SqlCE and the
        ' others throw.
        Select Case SelctedSQLDialect
            Case SqlDialect.Access
                Return valore
            Case SqlDialect.SQLServer
                ' Builds a CASE through the class's own IIf and IsNumeric, plus client-side
                ' Interaction.IIf for the sentinel and direction. For valore "col" with desc False
                ' this gives CASE WHEN IsNumeric(col)=1 THEN CAST(col AS bigint) ELSE
                ' 9223372036854775807 END ,col. Numeric rows sort by value, non-numeric rows go
                ' last, and ties fall back to the raw text. With desc True the sentinel is
                ' negative and both keys get DESC, so non-numeric rows still sort last.
                Return String.Concat(IIf(IsNumeric(valore), fCnLng(valore), Interaction.IIf(desc, "-9223372036854775807", "9223372036854775807")) & Interaction.IIf(desc, " DESC", "") & ",", valore) & Interaction.IIf(desc, " DESC", "")
            Case Else
                Throw New NotImplementedException
        End Select
    End Function

    ''' <summary>
    ''' Renders an amount as text with two decimals. SQL Server casts to DECIMAL(12,2) and then
    ''' swaps the point for a comma, so 1234.5 becomes '1234,50'. Access relies on FORMAT with the
    ''' mask.
    ''' </summary>
    Public Function fImpR(ByVal campo As String) As String
        Select Case SelctedSQLDialect
            Case SqlDialect.Access
                Return " FORMAT (" & campo & ", '##0.00')"
            Case SqlDialect.SQLServer
                Return " REPLACE(CAST(" & campo & " AS DECIMAL(12,2)),'.',',') "
            Case Else
                Throw New NotImplementedException
        End Select

    End Function

    Public Function fImpR(ByVal campo As String, ByVal numDecimali As Integer) As String
        Select Case SelctedSQLDialect
            Case SqlDialect.SQLServer
                ' Treats campo as an integer scaled by 10^numDecimali. With 2 decimals, 12345 is
                ' cast, divided by the inlined 100 and recast, giving '123,45'. This overload is
                ' for SQL Server only.
                Return " REPLACE(CAST(CAST(" & campo & " AS DECIMAL(12," & numDecimali & "))/" & (10 ^ numDecimali) & " AS DECIMAL(12," & numDecimali & ")),'.',',')"
            Case Else
                Throw New NotImplementedException
        End Select
    End Function

    Public Function fPercR(ByVal campo As String) As String
        Select Case SelctedSQLDialect
            Case SqlDialect.Access
                ' Access divides by 100 because the Percent format multiplies by 100 again.
                Return " FORMAT (Cdbl(" & campo & ")/100,'Percent')"
            Case SqlDialect.SQLServer
                ' SQL Server adds no scaling: 12.5 becomes '12.50%'.
                Return " CAST(CAST(" & campo & " AS numeric(10,2)) AS varchar(15)) + '%' "
            Case Else
                Throw New NotImplementedException
        End Select
    End Function

    ''' <summary>
    ''' Pad a destra o a sinistra senza aggiungere spazi
    ''' </summary>
    Public Function fPad(ByVal campo As String, ByVal lunghezza As Integer, Optional ByVal right As Boolean = False) As String
        ' Prepends (or, with right, appends) a literal of lunghezza zeros through Concat and keeps
        ' lunghezza characters. For fPad("cod",5) on SQL Server this gives RIGHT('00000' + CASE
        ' ... CAST(cod AS VARCHAR(1000)) ... END,5), so 42 becomes '00042'. A null or empty cod
        ' becomes '' and yields '00000'. A value longer than lunghezza is truncated.
        If right Then
            campo = Concat(campo, "'" & "".PadRight(lunghezza, "0"c) & "'")
        Else
            campo = Concat("'" & "".PadRight(lunghezza, "0"c) & "'", campo)
        End If

        Select Case SelctedSQLDialect
            Case SqlDialect.Access
                Return (If(right, " LEFT(", " RIGHT(") & campo & "," & lunghezza.ToString & ")")
            Case SqlDialect.SQLServer
                Return (If(right, " LEFT(", " RIGHT(") & campo & "," & lunghezza.ToString & ")")
            Case Else
                Throw New NotImplementedException
        End Select
    End Function

    ''' <summary>
    ''' pad a destra o a sinistra aggiungendo spazi a sinistra o a destra qualora non presenti all'inizio
    ''' </summary>
    Public Function fPad(ByVal campo As String, ByVal charPad As String, ByVal left As Boolean, ByVal len As Integer)
        ' Only the first character of charPad is used as the fill character: PadLeft repeats it
        ' until the string is len long, so ("x","0",True,5) pads with '00000' and keeps the
        ' rightmost 5 characters. campo passes through fCnStr and then Concat. The return type is
        ' Object because no As clause is declared.
        Dim src As String
        If left Then
            src = charPad.PadLeft(len, CChar(charPad))
            src = Concat("'" & src & "'", fCnStr(campo))
            src = "RIGHT(" & src & "," & len.ToString & ")"
        Else
            src = charPad.PadRight(len, CChar(charPad))
            src = Concat(fCnStr(campo), "'" & src & "'")
            src = "LEFT(" & src & "," & len.ToString & ")"
        End If
        Select Case SelctedSQLDialect
            Case SqlDialect.Access
                Return src
            Case SqlDialect.SQLServer
                Return src
            Case Else
                Throw New NotImplementedException
        End Select
    End Function

    ''' <summary>
    ''' Returns NULL for Nothing or blank text. Anything else must pass NumeroSql, or an
    ''' ArgumentException is raised.
    ''' </summary>
    Public Function fNum(ByVal numero As Object) As String
        If numero Is Nothing Then
            Return "NULL"
        ElseIf numero.ToString.Trim = "" Then
            Return "NULL"
        Else
            Return NumeroSql(numero.ToString)
        End If
    End Function

    ''' <summary>
    ''' Changes commas to points and checks the result with the invariant culture, then returns the
    ''' changed text rather than the parsed Decimal. "12,5" becomes "12.5", while "1.234,5" becomes
    ''' "1.234.5" and throws. NumberStyles.Float also accepts surrounding spaces, a sign and an
    ''' exponent such as 1e3, and these are returned as written.
    ''' </summary>
    Private Shared Function NumeroSql(ByVal testo As String) As String
        Dim valore As String = testo.Replace(",", ".")
        Dim risultato As Decimal
        If Not Decimal.TryParse(valore, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture, risultato) Then
            Throw New ArgumentException("Valore numerico non valido: " & testo)
        End If
        Return valore
    End Function

    ''' <summary>
    ''' Builds the null test through the class's SQL IIf. IsNULL("x","0") on SQL Server gives CASE
    ''' WHEN x IS NULL THEN 0 ELSE x END. senullo is inserted raw, so text must already be quoted.
    ''' </summary>
    Public Function IsNULL(ByVal campo As String, ByVal senullo As String)
        Return IIf(campo & " IS NULL", senullo, campo)
    End Function

    ''' <summary>
    ''' All three arguments are SQL text and are inserted raw. Access gets its IIf function; SQL
    ''' Server and SqlCE get a CASE WHEN, so the condition must be a predicate.
    ''' </summary>
    Public Function IIf(ByVal condizione As String, ByVal seVero As String, ByVal seFalso As String) As String
        Select Case SelctedSQLDialect
            Case SqlDialect.Access
                Return "IIf(" & condizione & "," & seVero & "," & seFalso & ")"
            Case SqlDialect.Mysql
                Throw New Exception("Mysql IIf non implementato")
            Case SqlDialect.Oracle
                Throw New Exception("Oracle IIf non implementato")
            Case SqlDialect.SQLServer, SqlDialect.SqlCE
                Return "CASE" & " " & " WHEN " & condizione & " THEN " & seVero & " ELSE " & seFalso & " END "
            Case Else
                Throw New NotImplementedException
        End Select
    End Function

    ''' <summary>
    ''' Returns a predicate, not a value. SQL Server's ISNUMERIC returns an int, hence the =1;
    ''' Access's IsNumeric is already boolean. SqlCE falls to Case Else and throws, and so does any
    ''' helper built on this method.
    ''' </summary>
    Public Function IsNumeric(ByVal valore As String) As String
        Select Case SelctedSQLDialect
            Case SqlDialect.Access
                Return "IsNumeric(" & valore & ")"
            Case SqlDialect.Mysql
                Throw New Exception("Mysql IIf non implementato")
            Case SqlDialect.Oracle
                Throw New Exception("Oracle IIf non implementato")
            Case SqlDialect.SQLServer
                Return "IsNumeric(" & valore & ")=1"
            Case Else
                Throw New NotImplementedException
        End Select
    End Function

    ''' <summary>
    ''' Joins SQL expressions so that a null part turns into '' instead of nulling the whole result.
    ''' With zero parts it returns "". A Nothing element throws at Trim on the SQL Server and SqlCE
    ''' paths.
    ''' </summary>
    Public Function Concat(ByVal ParamArray str() As String) As String
        Dim strBase As String = ""
        Select Case SelctedSQLDialect
            Case SqlDialect.Access
                ' Access wraps every part, literals included, as Cstr(IIf(p IS NULL,'',p)) and
                ' joins with &.
                For i As Integer = 0 To str.Length - 1
                    strBase &= "Cstr(" & IsNULL(str(i), "''") & ")"
                    If i < str.Length - 1 Then strBase &= " & "
                Next
            Case SqlDialect.Mysql
                Throw New Exception("Mysql Concat non implementato")
            Case SqlDialect.Oracle
                Throw New Exception("Oracle Concat non implementato")
            Case SqlDialect.SQLServer
                For i As Integer = 0 To str.Length - 1
                    'Controllo se già stringa la lascio la lascio così com'è priva di calcoli 
                    If str(i).Trim.StartsWith("'") And str(i).Trim.EndsWith("'") Then
                        strBase &= str(i)
                    Else
                        ' ValueIfNull with stringa True maps both NULL and '' to '', so the +
                        ' operator never meets a null.
                        strBase &= ValueIfNull("CAST(" & str(i) & " AS VARCHAR(1000))", "''", True)
                    End If
                    If i < str.Length - 1 Then strBase &= " + "
                Next
            Case SqlDialect.SqlCE
                'SQL CE ha solo tipi testo Unicode (NVARCHAR)
                For i As Integer = 0 To str.Length - 1
                    If str(i).Trim.StartsWith("'") And str(i).Trim.EndsWith("'") Then
                        strBase &= str(i)
                    Else
                        strBase &= ValueIfNull("CAST(" & str(i) & " AS NVARCHAR(1000))", "''", True)
                    End If
                    If i < str.Length - 1 Then strBase &= " + "
                Next
        End Select
        Return strBase
    End Function


    Public Function fCnDbl(ByVal Valore As String) As String
        Select Case SelctedSQLDialect
            Case SqlDialect.Access
                Return "CDbl(" & Valore & ")"
            Case SqlDialect.Mysql
                Throw New Exception("Mysql Concat non implementato")
            Case SqlDialect.Oracle
                Throw New Exception("Oracle Concat non implementato")
            Case SqlDialect.SQLServer
                Return "CAST(" & Valore & " AS float)"
            Case Else
                Throw New NotImplementedException
        End Select

    End Function

    ''' <summary>
    ''' Returns an expression that converts text to a date on the server.
    ''' </summary>
    Public Function fCnDate(ByVal Valore As String) As String
        Select Case SelctedSQLDialect
            Case SqlDialect.Access
                Return "CDate(" & Valore & ")"
            Case SqlDialect.Mysql
                Throw New Exception("Mysql Concat non implementato")
            Case SqlDialect.Oracle
                Throw New Exception("Oracle Concat non implementato")
            Case SqlDialect.SQLServer
                ' SQL Server replaces every point in the value with a colon before the cast, so a
                ' time written 10.30 becomes 10:30.
                Return "CAST(REPLACE(" & Valore & ",'.',':')" & " AS datetime)"
            Case Else
                Throw New NotImplementedException
        End Select
    End Function

    ''' <summary>
    ''' Per sqlserver rimuove gli zeri iniziali 
    ''' </summary>
    Public Function fStrRimuoviZeroIniziali(ByVal campo As String)
        ' Through the class's SQL IIf and IsNumeric, numeric text round-trips through bigint and
        ' back to text, so '007' becomes '7'. Non-numeric text is left unchanged. SqlCE throws
        ' because IsNumeric does.
        Return IIf(IsNumeric(campo), fCnStr(fCnLng(campo)), campo)
    End Function

    Public Function fCnStr(ByVal Valore As String) As String
        Select Case SelctedSQLDialect
            Case SqlDialect.Access
                ' Access turns null into '' explicitly; the SQL Server cast keeps null.
                Return IIf(Valore & " IS NULL", "''", "CStr(" & Valore & ")")
            Case SqlDialect.Mysql
                Throw New Exception("Mysql Concat non implementato")
            Case SqlDialect.Oracle
                Throw New Exception("Oracle Concat non implementato")
            Case SqlDialect.SQLServer
                Return "CAST(" & Valore & " AS varchar(8000))"
            Case Else
                Throw New NotImplementedException
        End Select
    End Function

    ''' <summary>
    ''' Produces a 64-bit integer on SQL Server and a Long through CLng on Access.
    ''' </summary>
    Public Function fCnLng(ByVal Valore As String) As String
        Select Case SelctedSQLDialect
            Case SqlDialect.Access
                Return "CLng(" & Valore & ")"
            Case SqlDialect.Mysql
                Throw New Exception("Mysql Concat non implementato")
            Case SqlDialect.Oracle
                Throw New Exception("Oracle Concat non implementato")
            Case SqlDialect.SQLServer
                Return "CAST(" & Valore & " AS bigint)"
            Case Else
                Throw New NotImplementedException
        End Select


    End Function

    ''' <summary>
    ''' Unlike fImpR, SQL Server keeps a numeric DECIMAL(17,2) result with the point separator,
    ''' while Access still returns formatted text.
    ''' </summary>
    Public Function fDblR(ByVal campo As String) As String
        Select Case SelctedSQLDialect
            Case SqlDialect.Access
                Return " FORMAT (" & campo & ", '##0.00')"
            Case SqlDialect.SQLServer
                Return " CAST(" & campo & " AS DECIMAL(17,2)) "
            Case Else
                Throw New NotImplementedException
        End Select
    End Function

    ''' <summary>
    ''' A Nothing argument throws at Trim instead of returning NULL as fNum does. Blank text returns
    ''' NULL; otherwise the rules of NumeroSql apply.
    ''' </summary>
    Public Function fDbl(ByVal numero As String) As String
        If numero.Trim = "" Then
            Return "NULL"
        Else
            Return NumeroSql(numero.ToString)
        End If
    End Function

    ' Sostituisce la funzioni Bool odbc
    Public Function fBool(ByVal valore As Boolean) As String
        ' Gives the same 1/0 literal whatever the dialect.
        If valore Then Return "1"
        Return "0"
    End Function

    ''' <summary>
    ''' This overload is for Access only and stores the flag as the text 'S' or 'N'.
    ''' </summary>
    Public Function fBool(ByVal valore As String) As String
        Select Case SelctedSQLDialect
            Case SqlDialect.Access
                If valore = "" Then Return "NULL"
                ' Empty text or Nothing returns NULL before CBool runs. CBool accepts True/False
                ' text or numbers, where any non-zero number counts as true; other text throws.
                If CBool(valore) Then Return "'S'" Else Return "'N'"
            Case Else
                Throw New NotImplementedException
        End Select
    End Function

    ''' <summary>
    ''' Any value other than "1" or "0" falls off the end and returns the Boolean default, False.
    ''' </summary>
    Public Function Bool(ByVal val As String) As Boolean
        If val = "1" Then
            Return True
        ElseIf val = "0" Then
            Return False
        End If
    End Function

    ''' <summary>
    ''' Builds a date literal from text; Nothing or blank text gives NULL.
    ''' </summary>
    Public Function fDate(ByVal data As Object) As String
        If data Is Nothing Then Return "NULL"
        ' Trim is late-bound on the Object, so data must be a String. A DateTime or other object
        ' without Trim fails at run time.
        If data.Trim = "" Then Return "NULL"
        Select Case SelctedSQLDialect
            Case SqlDialect.Access
                Return "'" & data.ToString.Replace("'", "''") & "'"
            Case SqlDialect.Mysql
                ' Expects DD?MM?YYYY positions and rearranges them into YYYYMMDD. Text shorter
                ' than 10 characters throws at Substring.
                Return "'" & (data.ToString.Substring(6, 4) & data.ToString.Substring(3, 2) & data.ToString.Substring(0, 2)).Replace("'", "''") & "'"
            Case SqlDialect.Oracle
                Throw New Exception("Oracle formattazione data non è gestito")
            Case SqlDialect.SQLServer
                ' The text is kept in its original order; only points become colons, so a time
                ' hh.mm becomes hh:mm.
                Return "'" & data.ToString.Replace(".", ":").Replace("'", "''") & "'"
            Case SqlDialect.SqlCE
                'formato canonico ODBC, indipendente dalla lingua
                Return "'" & CDate(data.ToString.Replace(".", ":")).ToString("yyyy-MM-dd HH:mm:ss") & "'"
            Case Else
                Throw New NotImplementedException
        End Select
    End Function

    ''' <summary>
    ''' Renders a date column as dd/mm/yyyy text. Style 103 gives that layout on SQL Server, Mysql
    ''' returns the column unchanged, and SqlCE throws.
    ''' </summary>
    Public Function fDateR(ByVal campo As Object) As String
        Select Case SelctedSQLDialect
            Case SqlDialect.Access
                Return "Format(" & campo & ",'dd/mm/yyyy')"
            Case SqlDialect.Mysql
                Return campo
            Case SqlDialect.Oracle
                Throw New Exception("Oracle formattazione data non è gestito")
            Case SqlDialect.SQLServer
                Return "CONVERT(char(10)," & campo & " , 103)"
            Case Else
                Throw New NotImplementedException
        End Select
    End Function

    ''' <summary>
    ''' Builds a literal meant for comparisons rather than inserts; its Object return type comes
    ''' from the missing As clause.
    ''' </summary>
    Public Function fDateCmp(ByVal data As Object)
        If data Is Nothing Then Return "NULL"
        If data.Trim = "" Then Return "NULL"
        Select Case SelctedSQLDialect
            Case SqlDialect.Access
                ' Access receives a #YYYY/MM/DD# date literal built from DD/MM/YYYY text, so any
                ' time part after character 10 is dropped.
                Return "#" & data.ToString.Substring(6, 4) & "/" & data.ToString.Substring(3, 2) & "/" & data.ToString.Substring(0, 2) & "#"
            Case SqlDialect.Mysql
                Return "'" & (data.ToString.Substring(6, 4) & data.ToString.Substring(3, 2) & data.ToString.Substring(0, 2)).Replace("'", "''") & "'"
            Case SqlDialect.Oracle
                Throw New Exception("Oracle formattazione data non è gestito")
            Case SqlDialect.SQLServer
                Return "'" & data.ToString.Replace(".", ":").Replace("'", "''") & "'"
            Case SqlDialect.SqlCE
                Return "'" & CDate(data.ToString.Replace(".", ":")).ToString("yyyy-MM-dd HH:mm:ss") & "'"
            Case Else
                Throw New NotImplementedException
        End Select
    End Function

    ''' <summary>
    ''' Runs a non-query on a connection opened and disposed within this call, so it never joins a
    ''' caller's transaction.
    ''' </summary>
    Public Sub ExecQry(ByVal sql As String)
        Select Case SelctedSQLDialect
            Case SqlDialect.Access
                Using sqlconn As New System.Data.Odbc.OdbcConnection(ConnectionString)
                    sqlconn.Open()
                    Dim sqlcommand As New System.Data.Odbc.OdbcCommand(sql, sqlconn)
                    sqlcommand.CommandTimeout = MAX_TIMEOUT_SQL
                    sqlcommand.ExecuteNonQuery()
                    sqlconn.Close()
                End Using
            ' For these dialects nothing runs, yet the SQL is still logged below.
            Case SqlDialect.Mysql
            Case SqlDialect.Oracle
            Case SqlDialect.SQLServer
                Using sqlconn As New SqlClient.SqlConnection(ConnectionString)
                    sqlconn.Open()
                    Dim SqlCommand As New SqlClient.SqlCommand(sql, sqlconn)
                    SqlCommand.CommandTimeout = MAX_TIMEOUT_SQL
                    SqlCommand.ExecuteNonQuery()
                    sqlconn.Close()
                End Using
            Case SqlDialect.SqlCE
                Using sqlconn As New SqlServerCe.SqlCeConnection(ConnectionString)
                    sqlconn.Open()
                    Dim SqlCommand As New SqlServerCe.SqlCeCommand(sql, sqlconn)
                    SqlCommand.ExecuteNonQuery()
                    sqlconn.Close()
                End Using
        End Select
        ' Logging happens only after success, because an exception skips this line. When EnableLog
        ' is True, LogMethod must be set, or Invoke throws a NullReferenceException.
        If EnableLog Then LogMethod.Invoke(sql)
    End Sub

    ''' <summary>
    ''' The caller owns both the connection, which must already be open, and the returned reader,
    ''' which must be closed before the connection is reused or closed. With Option Strict off the
    ''' DbConnection is narrowed implicitly to the provider's type, so one of the wrong type throws
    ''' InvalidCastException. A Nothing transaction runs the command outside any transaction.
    ''' </summary>
    Public Function ExecDataReader(ByVal sql As String, ByRef connessioneUtilizzare As System.Data.Common.DbConnection, Optional ByRef transazioneUtilizzare As System.Data.Common.DbTransaction = Nothing) As System.Data.Common.DbDataReader
        Select Case SelctedSQLDialect
            Case SqlDialect.Access
                Dim sqlcommand As New System.Data.Odbc.OdbcCommand(sql, connessioneUtilizzare)
                sqlcommand.Transaction = transazioneUtilizzare
                Return sqlcommand.ExecuteReader()
            Case SqlDialect.Mysql
                Throw New NotImplementedException
            Case SqlDialect.Oracle
                Throw New NotImplementedException
            Case SqlDialect.SQLServer
                Dim SqlCommand As New SqlClient.SqlCommand(sql, connessioneUtilizzare)
                SqlCommand.Transaction = transazioneUtilizzare
                Return SqlCommand.ExecuteReader()
            Case SqlDialect.SqlCE
                Dim SqlCommand As New SqlServerCe.SqlCeCommand(sql, connessioneUtilizzare)
                SqlCommand.Transaction = transazioneUtilizzare
                Return SqlCommand.ExecuteReader()
            Case Else
                Throw New NotImplementedException
        End Select

    End Function


    ''' <summary>
    ''' Fills a fresh table. It uses a private connection unless one is passed, in which case the
    ''' optional transaction applies. Mysql and Oracle match no case and return an empty table with
    ''' no columns.
    ''' </summary>
    Public Sub ExecQry(ByVal sql As String, ByRef tbl As DataTable, Optional ByVal connessioneUtilizzare As System.Data.Common.DbConnection = Nothing, Optional ByVal transazioneUtilizzare As System.Data.Common.DbTransaction = Nothing)
        ' tbl is ByRef and always replaced, so the caller's previous table is never filled or
        ' reused.
        tbl = New DataTable
        Select Case SelctedSQLDialect
            Case SqlDialect.Access
                If connessioneUtilizzare Is Nothing Then
                    Using sqlconn As New System.Data.Odbc.OdbcConnection(ConnectionString)
                        sqlconn.Open()
                        Dim sqladapter As New System.Data.Odbc.OdbcDataAdapter(sql, sqlconn)
                        sqladapter.Fill(tbl)
                        sqlconn.Close()
                    End Using
                Else
                    ' With a supplied connection, DataAdapter.Fill opens it if it is closed and
                    ' restores that state afterwards. A transaction on it must also be passed, or
                    ' the command fails.
                    Dim sqladapter As New System.Data.Odbc.OdbcDataAdapter(sql, connessioneUtilizzare)
                    sqladapter.SelectCommand.Transaction = transazioneUtilizzare
                    sqladapter.Fill(tbl)
                End If

            Case SqlDialect.SQLServer
                If connessioneUtilizzare Is Nothing Then
                    Using sqlconn As New SqlClient.SqlConnection(ConnectionString)
                        sqlconn.Open()
                        Dim sqladapter As New SqlClient.SqlDataAdapter(sql, sqlconn)
                        sqladapter.SelectCommand.CommandTimeout = MAX_TIMEOUT_SQL
                        sqladapter.Fill(tbl)
                        sqlconn.Close()
                    End Using
                Else
                    Dim sqladapter As New SqlClient.SqlDataAdapter(sql, connessioneUtilizzare)
                    sqladapter.SelectCommand.Transaction = transazioneUtilizzare
                    sqladapter.SelectCommand.CommandTimeout = MAX_TIMEOUT_SQL
                    sqladapter.Fill(tbl)
                End If
            Case SqlDialect.SqlCE
                If connessioneUtilizzare Is Nothing Then
                    Using sqlconn As New SqlServerCe.SqlCeConnection(ConnectionString)
                        sqlconn.Open()
                        Dim sqladapter As New SqlServerCe.SqlCeDataAdapter(sql, sqlconn)
                        sqladapter.Fill(tbl)
                        sqlconn.Close()
                    End Using
                Else
                    Dim sqladapter As New SqlServerCe.SqlCeDataAdapter(sql, connessioneUtilizzare)
                    sqladapter.SelectCommand.Transaction = transazioneUtilizzare
                    sqladapter.Fill(tbl)
                End If
        End Select
        If EnableLog Then LogMethod.Invoke(sql)
    End Sub

    ''' <summary>
    ''' Legge la colonna ID cerca il massimo poi restituisce l'id successivo da utilizzare
    ''' </summary>
    Public Function ProssimoID(ByVal campo As String, ByVal tabella As String, Optional ByRef connessioneUtilizzare As System.Data.Common.DbConnection = Nothing, Optional ByRef transazioneUtilizzare As System.Data.Common.DbTransaction = Nothing) As String
        ' Computes MAX(campo)+1 as text. On an empty table MAX returns NULL and the result is "1".
        ' The number is only computed, not reserved, and inserting a row with it is left to the
        ' caller, ideally on the same connection and transaction.
        Dim tbl As New DataTable
        ExecQry("SELECT MAX(" & campo & ") FROM " & tabella, tbl, connessioneUtilizzare, transazioneUtilizzare)
        ' Integer.Parse throws if the maximum is non-integer text or exceeds the Int32 range.
        If IsDBNull(tbl.Rows(0)(0)) Or tbl.Rows(0)(0) Is Nothing Then
            Return "1"
        Else
            Return (Integer.Parse(tbl.Rows(0)(0).ToString) + 1).ToString
        End If
    End Function

    ''' <summary>
    ''' Restituisce True se esiste uan riga con il valore codice cercato
    ''' </summary>
    Public Function IntegrityByField(ByVal campo As String, ByVal tabella As String, ByVal valore As String) As Boolean
        ' Returns True when at least one row matches. valore is inserted raw, so text must already
        ' come through fStr and numbers through fNum. It always runs on its own connection.
        Dim tbl As New DataTable
        ExecQry("SELECT COUNT(*) FROM " & tabella & " WHERE " & campo & " = " & valore, tbl)
        If tbl.Rows(0)(0).ToString = "0" Then Return False
        Return True
    End Function

    'Join risultati ,lista risulati separata dalla virgola
    Public Function JoinResults(ByVal tbl As DataTable, ByVal flstr As Boolean) As String
        ' Turns the first column of tbl into a parenthesised list for an IN clause, quoted through
        ' fStr when flstr is set: rows 3 and 7 give (3,7). The trailing comma is removed
        ' afterwards.
        Dim str As String = ""
        For Each dr As DataRow In tbl.Rows
            If flstr Then
                str &= fStr(dr(0).ToString) & ","
            Else
                str &= dr(0).ToString & ","
            End If
        Next
        If str.Length > 0 Then
            str = str.Remove(str.Length - 1, 1)
            Return "(" & str & ")"
        Else
            If flstr Then
                ' An empty list would be invalid SQL, so a list with one placeholder value is
                ' returned instead: ('ççç') for text, (-1) for numbers.
                Return "('ççç')"
            Else
                Return "(-1)"
            End If

        End If
    End Function


    ''' <summary>
    ''' Join risultati 
    ''' </summary>
    ''' <returns>Ritorna una lista di codici calcolati su una tabella filtrata su dei valori con una condizione</returns>
    Public Function JoinCode(ByVal nometabella As String, ByVal campocercato As String, ByVal whereCond As String, ByVal flStr As Boolean) As String
        ' Runs SELECT DISTINCT and formats the values the same way as JoinResults.
        Dim tblJoin As New DataTable
        Dim lstBase As String = ""
        'Devo prendere i codici gia presenti sulla tabella
        Dim sql As String = "SELECT DISTINCT " & campocercato & " FROM  " & nometabella & " " & whereCond
        ExecQry(sql, tblJoin)
        For Each dr As DataRow In tblJoin.Rows
            If flStr Then
                lstBase &= fStr(dr(0)) & ","
            Else
                lstBase &= dr(0) & ","
            End If
        Next
        If lstBase.Length > 0 Then
            lstBase = lstBase.Remove(lstBase.Length - 1, 1)
            Return "(" & lstBase & ")"
        Else
            If flStr Then
                Return "('ççç')"
            Else
                Return "(-1)"
            End If

        End If
    End Function

    ''' <summary>
    ''' data is a SQL expression holding DDMMYYYY text. Through the class's Mid and Concat it yields
    ''' MM/YYYY text; the '/' arguments are quoted literals, so Concat keeps them as they are.
    ''' </summary>
    Public Function FormatDateMMYYYY(ByVal data As String) As String
        Return Concat(Mid(data, 3, 2), "'/'", Mid(data, 5, 4))
    End Function
    ''' <summary>
    ''' Same layout as above, producing DD/MM/YYYY from DDMMYYYY text.
    ''' </summary>
    Public Function FormatDateDDMMYYYY(ByVal data As String) As String
        Return Concat(Mid(data, 1, 2), "'/'", Mid(data, 3, 2), "'/'", Mid(data, 5, 4))
    End Function

    ''' <summary>
    ''' Positions are 1-based in both Access Mid and SQL Server SUBSTRING, so the arguments pass
    ''' through unchanged.
    ''' </summary>
    Public Function Mid(ByVal val As String, ByVal iPartenza As Integer, ByVal nCaratt As Integer) As String
        Select Case SelctedSQLDialect
            Case SqlDialect.Access
                Return "Mid(" & val & "," & iPartenza.ToString & "," & nCaratt.ToString & ")"
            Case SqlDialect.Mysql
                Throw New NotImplementedException
            Case SqlDialect.Oracle
                Throw New NotImplementedException
            Case SqlDialect.SQLServer
                Return "SUBSTRING(" & val & "," & iPartenza.ToString & "," & nCaratt.ToString & ")"
            Case Else
                Throw New NotImplementedException
        End Select
    End Function

    ''' <summary>
    ''' This overload takes the position and length as SQL expressions, for example computed by
    ''' Instr or Len, rather than as constants.
    ''' </summary>
    Public Function Mid(ByVal val As String, ByVal iPartenza As String, ByVal nCaratt As String) As String
        Select Case SelctedSQLDialect
            Case SqlDialect.Access
                Return "Mid(" & val & "," & iPartenza & "," & nCaratt & ")"
            Case SqlDialect.Mysql
                Throw New NotImplementedException
            Case SqlDialect.Oracle
                Throw New NotImplementedException
            Case SqlDialect.SQLServer
                Return "SUBSTRING(" & val & "," & iPartenza & "," & nCaratt & ")"
            Case Else
                Throw New NotImplementedException
        End Select
    End Function

    ''' <summary>
    ''' Both dialects use the same nesting, because neither LTRIM nor RTRIM trims both ends alone.
    ''' </summary>
    Public Function Trim(ByVal val As String) As String
        Select Case SelctedSQLDialect
            Case SqlDialect.Access
                Return "LTRIM(RTRIM(" & val & "))"
            Case SqlDialect.Mysql
                Throw New Exception("MySql Mid non implementata")
            Case SqlDialect.Oracle
                Throw New Exception("Oracle Mid non implementata")
            Case SqlDialect.SQLServer
                Return "LTRIM(RTRIM(" & val & "))"
            Case Else
                Throw New NotImplementedException
        End Select
    End Function

    ''' <summary>
    ''' The argument order swaps between dialects: CHARINDEX takes the search text first. Both
    ''' return a 1-based position, or 0 when the text is not found.
    ''' </summary>
    Public Function Instr(ByVal stringa As String, ByVal valoreCercare As String) As String
        Select Case SelctedSQLDialect
            Case SqlDialect.Access
                Return " INSTR(" & stringa & "," & valoreCercare & ")"
            Case SqlDialect.Mysql
                Throw New NotImplementedException
            Case SqlDialect.Oracle
                Throw New NotImplementedException
            Case SqlDialect.SQLServer
                Return "CHARINDEX(" & valoreCercare & "," & stringa & ")"
            Case Else
                Throw New NotImplementedException
        End Select
    End Function

    ''' <summary>
    ''' The text is identical in both dialects apart from the leading space in the Access form;
    ''' other dialects throw.
    ''' </summary>
    Public Function Len(ByVal stringa As String) As String
        Select Case SelctedSQLDialect
            Case SqlDialect.Access
                Return " Len(" & stringa & ")"
            Case SqlDialect.Mysql
                Throw New NotImplementedException
            Case SqlDialect.Oracle
                Throw New NotImplementedException
            Case SqlDialect.SQLServer
                Return "Len(" & stringa & ")"
            Case Else
                Throw New NotImplementedException
        End Select
    End Function

    ''' <summary>
    ''' Passes the date expression to YEAR in both dialects; other dialects throw.
    ''' </summary>
    Public Function Year(ByVal stringa As String) As String
        Select Case SelctedSQLDialect
            Case SqlDialect.Access
                Return " YEAR(" & stringa & ")"
            Case SqlDialect.Mysql
                Throw New NotImplementedException
            Case SqlDialect.Oracle
                Throw New NotImplementedException
            Case SqlDialect.SQLServer
                Return "YEAR(" & stringa & ")"
            Case Else
                Throw New NotImplementedException
        End Select
    End Function

    'ES:
    '(xxx=aaa OR xxx=bbb ...)
    Public Function OrFilter(ByVal lstCF As List(Of String), ByVal campo As String) As String
        ' Blank and Nothing entries are skipped, because Nothing <> "" is False in VB.
        ' {"A","","B"} on c gives (c='A' OR c='B' ).
        Dim str As String = "("
        Dim cont As Boolean = False
        For i As Integer = 0 To lstCF.Count - 1
            If lstCF(i) <> "" Then
                str &= campo & "=" & fStr(lstCF(i)) & " OR "
                cont = True
            End If
        Next
        If cont = False Then
            ' With no usable values the filter becomes (1=0 ), which matches no rows instead of
            ' producing empty parentheses.
            str &= "1=0 "
        Else
            ' Cuts the last three characters, "OR ", and keeps the space before it.
            str = str.Substring(0, str.Length - 3)
        End If

        str &= ")"
        Return str
    End Function

    ''' <summary>
    ''' Works like OrFilter, but numeric takes priority over filtroLike. A numeric entry that fNum
    ''' rejects throws an ArgumentException.
    ''' </summary>
    Public Function InFilter(ByVal elencoValori As List(Of String), ByVal campo As String, Optional ByVal filtroLike As Boolean = False, Optional ByVal numeric As Boolean = False) As String
        Dim str As String = "("
        Dim cont As Boolean = False
        For i As Integer = 0 To elencoValori.Count - 1
            If elencoValori(i) <> "" Then
                If numeric Then
                    str &= campo & "=" & fNum(elencoValori(i)) & " OR "
                ElseIf filtroLike Then
                    str &= campo & " LIKE " & fStr("%" & elencoValori(i) & "%") & " OR "
                Else
                    str &= campo & "=" & fStr(elencoValori(i)) & " OR "
                End If
                cont = True
            End If
        Next
        If cont = False Then
            str &= "1=0 "
        Else
            str = str.Substring(0, str.Length - 3)
        End If

        str &= ")"
        Return str
    End Function


    'trasforma i campi null in campi non nulli
    Public Function ValueIfNull(ByVal nomeCampo As String, ByVal valore As String, Optional ByVal stringa As Boolean = True) As String
        ' Returns a CASE or IIf expression through the class's IIf. With stringa True, an empty
        ' string is treated like NULL as well, so this form suits text columns;
        ' ValueIfNull("x","0",False) gives CASE WHEN x IS NULL THEN 0 ELSE x END.
        If stringa Then
            Return IIf(nomeCampo & " = '' OR " & nomeCampo & " IS NULL", valore, nomeCampo)
        Else
            Return IIf(nomeCampo & " IS NULL", valore, nomeCampo)
        End If
    End Function

    'Gestione transazioni
    Public Function GetNewConnection() As System.Data.Common.DbConnection
        ' Returns an open connection that the caller owns and must dispose. It is used with
        ' ExecDataReader, the overloads of ExecQry that take a connection, and BeginTransaction.
        Select Case SelctedSQLDialect
            Case SqlDialect.Access
                Dim sqlconn As New System.Data.Odbc.OdbcConnection(ConnectionString)
                sqlconn.Open()
                Return sqlconn
            Case SqlDialect.Mysql
                Throw New NotImplementedException
            Case SqlDialect.Oracle
                Throw New NotImplementedException
            Case SqlDialect.SQLServer
                Dim sqlconn As New SqlClient.SqlConnection(ConnectionString)
                sqlconn.Open()
                Return sqlconn
            Case SqlDialect.SqlCE
                Dim sqlconn As New SqlServerCe.SqlCeConnection(ConnectionString)
                sqlconn.Open()
                Return sqlconn
            Case Else
                Throw New NotImplementedException
        End Select


    End Function

    Public Sub ExecQry(ByVal sql As String, ByVal conn As System.Data.Common.DbConnection, Optional ByVal trans As System.Data.Common.DbTransaction = Nothing)
        ' Without a connection or a transaction, this overload delegates to the single-argument
        ' ExecQry.
        If conn Is Nothing And trans Is Nothing Then
            ' The single-argument ExecQry logs on its own, and Exit Sub stops a second log entry
            ' below.
            ExecQry(sql)
            Exit Sub
        End If
        Select Case SelctedSQLDialect
            Case SqlDialect.Access
                ' The connection and transaction are narrowed implicitly to the provider types,
                ' and the command runs inside the caller's transaction.
                Dim SqlCommand As New System.Data.Odbc.OdbcCommand(sql, conn, trans)
                SqlCommand.ExecuteNonQuery()
                SqlCommand.Dispose()
            Case SqlDialect.SQLServer
                Dim SqlCommand As New SqlClient.SqlCommand(sql, conn, trans)
                SqlCommand.CommandTimeout = MAX_TIMEOUT_SQL
                SqlCommand.ExecuteNonQuery()
            Case SqlDialect.SqlCE
                Dim SqlCommand As New SqlServerCe.SqlCeCommand(sql, conn, trans)
                SqlCommand.ExecuteNonQuery()
            Case Else
                Throw New NotImplementedException("ExecQry")
        End Select
        If EnableLog Then LogMethod.Invoke(sql)
    End Sub

    '****************************************
    'Funzioni per lo schema
    Public Function SchemaDB() As System.Data.DataTable
        ' Returns the user tables sorted by name. The Access filter keeps only TABLE entries and
        ' the SQL Server filter only BASE TABLE entries, so views are left out.
        Select Case SelctedSQLDialect
            Case SqlDialect.Access
                Dim sqlconn As New System.Data.Odbc.OdbcConnection(ConnectionString)
                Dim tbl As New DataTable
                sqlconn.Open()
                tbl = sqlconn.GetSchema("Tables")
                Dim dv As New DataView(tbl, "TABLE_TYPE = 'TABLE'", "", DataViewRowState.CurrentRows)
                sqlconn.Close()
                dv.Sort = "TABLE_NAME"
                ' The connection is closed first; the DataView works on the table already in
                ' memory.
                Return dv.ToTable
            Case SqlDialect.SQLServer
                Dim sqlconn As New SqlClient.SqlConnection(ConnectionString)
                Dim tbl As New DataTable
                sqlconn.Open()
                tbl = sqlconn.GetSchema("tables")
                Dim dv As New DataView(tbl, "TABLE_TYPE = 'BASE TABLE'", "", DataViewRowState.CurrentRows)
                sqlconn.Close()
                dv.Sort = "TABLE_NAME"
                Return dv.ToTable
            Case Else
                Throw New NotImplementedException
        End Select

    End Function

    ''' <summary>
    ''' Returns a table's structure: columns, types and keys, but no rows, on the private-connection
    ''' paths.
    ''' </summary>
    Public Sub ExecQrySchema(ByVal sql As String, ByRef tbl As DataTable, Optional ByVal connessioneUtilizzare As System.Data.Odbc.OdbcConnection = Nothing, Optional ByVal transazioneUtilizzare As System.Data.Common.DbTransaction = Nothing)
        tbl = New DataTable
        Select Case SelctedSQLDialect
            Case SqlDialect.Access
                If connessioneUtilizzare Is Nothing Then
                    Dim sqlconn As New System.Data.Odbc.OdbcConnection(ConnectionString)
                    sqlconn.Open()
                    Dim sqladapter As New System.Data.Odbc.OdbcDataAdapter(sql, sqlconn)
                    sqladapter.FillSchema(tbl, SchemaType.Source)
                    sqlconn.Close()
                Else
                    Dim sqladapter As New System.Data.Odbc.OdbcDataAdapter(sql, connessioneUtilizzare)
                    sqladapter.SelectCommand.Transaction = transazioneUtilizzare
                    ' With a supplied Access connection this branch calls Fill, so the table gets
                    ' the rows as well as the structure.
                    sqladapter.Fill(tbl)
                End If
            Case SqlDialect.SQLServer
                ' SQL Server always opens its own connection and does not use the
                ' connessioneUtilizzare or transazioneUtilizzare parameters.
                Dim sqlconn As New SqlClient.SqlConnection(ConnectionString)
                sqlconn.Open()
                Dim sqladapter As New SqlClient.SqlDataAdapter(sql, sqlconn)
                sqladapter.FillSchema(tbl, SchemaType.Source)
                sqlconn.Close()
            Case Else
                Throw New NotImplementedException("ExecQeySchema non implementato")
        End Select
    End Sub

    ''' <summary>
    ''' STUFF (
    '''     stringa_originale , posizione_da_cui_iniziare_a_cancellare , numero_caratteri_da_cancellare , aggiungi_stringa
    ''' )
    ''' </summary>
    Public Function Stuff(ByVal stringOrig As String, ByVal start As String, ByVal delete As String, ByVal stringIns As String)
        ' Deletes characters from a string and inserts new text in their place. SQL Server uses
        ' STUFF; Access rebuilds it as LEFT, then the new text, then MID from start+delete. With
        ' 'abcdef',2,3,'X', Access gives LEFT(...,1)='a', then 'X', then MID(...,5)='ef', so
        ' 'aXef', the same as STUFF.
        Select Case SelctedSQLDialect
            Case SqlDialect.SQLServer
                Return "STUFF(" & stringOrig & "," & start & "," & delete & "," & stringIns & ")"
            Case SqlDialect.Access
                Return "LEFT(" & stringOrig & ", " & start & "-1) & " & stringIns & "  &  MID(" & stringOrig & ", " & start & " + " & delete & ")"
            Case Else
                Throw New NotImplementedException("Funzione Stuff non implementata")
        End Select
    End Function

    ''' <summary>
    ''' Converte la data dal formato DDMMYYYY a YYYYMMDD
    ''' </summary>
    Public Function FormatDateYYYYMMDD(ByVal data As String) As String
        ' data is a SQL expression holding DDMMYYYY text, and the result reads YYYY/MM/DD. Only
        ' Access is handled; other dialects throw.
        Select Case SelctedSQLDialect
            Case SqlDialect.Access
                Return "Mid(" & data & ",5,4) & '/' & Mid(" & data & ",3,2) & '/' & Mid(" & data & ",1,2)"
            Case Else
                Throw New NotImplementedException("Funzione Stuff non implementata")
        End Select
    End Function

    ''' <summary>
    ''' Registry location of the Jet engine setting under HKEY_LOCAL_MACHINE. The two values below
    ''' are hexadecimal strings, parsed with base 16 when written.
    ''' </summary>
    Public Const ACCESS_PATH_MAX_LOCKS_PER_FILE As String = "SOFTWARE\Microsoft\Jet\4.0\Engines\Jet 4.0\"
    Public Const ACCESS_OPTION_MaxLocksPerFile As String = "MaxLocksPerFile"
    Public Const ACCESS_OPTION_MaxLocksPerFileDefaultValue As String = "251c"
    Public Const ACCESS_OPTION_MaxLocksPerFileCheangedValue As String = "4c4b40"
    ''' <summary>
    ''' Incrementa il numero di lock su file ammesso 
    ''' </summary>
    Public Sub LockPerFileIncrease()
        ' Writes the changed MaxLocksPerFile value for Access as a DWORD and does nothing for
        ' other dialects. LockPerFileReset writes the default back.
        Select Case SelctedSQLDialect
            Case SqlDialect.Access
                Try
                    Dim sk As Microsoft.Win32.RegistryKey
                    ' CreateSubKey opens the key, creating it if needed. Writing under
                    ' LocalMachine usually needs administrative rights.
                    sk = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(ACCESS_PATH_MAX_LOCKS_PER_FILE)
                    ' Any failure, such as missing rights, is swallowed, so the caller cannot tell
                    ' whether the value changed.
                    sk.SetValue(ACCESS_OPTION_MaxLocksPerFile, Convert.ToInt32(ACCESS_OPTION_MaxLocksPerFileCheangedValue, 16), Microsoft.Win32.RegistryValueKind.DWord)
                    sk.Close()
                Catch ex As Exception
                End Try
            Case Else
        End Select
    End Sub
    ''' <summary>
    ''' Writes the default MaxLocksPerFile constant back in the same way, also swallowing any error.
    ''' </summary>
    Public Sub LockPerFileReset()
        Select Case SelctedSQLDialect
            Case SqlDialect.Access
                Try
                    Dim sk As Microsoft.Win32.RegistryKey
                    sk = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(ACCESS_PATH_MAX_LOCKS_PER_FILE)
                    sk.SetValue(ACCESS_OPTION_MaxLocksPerFile, Convert.ToInt32(ACCESS_OPTION_MaxLocksPerFileDefaultValue, 16), Microsoft.Win32.RegistryValueKind.DWord)
                    sk.Close()
                Catch ex As Exception
                End Try
            Case Else
        End Select
    End Sub


    ''' <summary>
    ''' Replaces one specific value with another and leaves others unchanged: ("x","0","NULL") gives
    ''' CASE WHEN x=0 THEN NULL ELSE x END.
    ''' </summary>
    Public Function ValueIfValue(ByVal nomeCampo As String, ByVal valoreiniziale As String, ByVal valoreFinale As String)
        Return IIf(nomeCampo & "=" & valoreiniziale, valoreFinale, nomeCampo)
    End Function

    ''' <summary>
    ''' Covers four cases: the first interval contains the second, lies inside it, starts before it
    ''' and ends after its start, or starts before its end and ends after it. [1,5] with [3,8]
    ''' matches through the third case. [1,5] with [5,8] matches none, so touching endpoints are not
    ''' an overlap.
    ''' </summary>
    Public Function OverlappedInterval(ByVal int1Start As String, ByVal int1End As String, ByVal int2Start As String, ByVal int2End As String)
        Return "(     (" & int1Start & " <= " & int2Start & " AND " & int1End & " >= " & int2End & ")" & _
               "  OR (" & int1Start & " >= " & int2Start & " AND " & int1End & " <= " & int2End & ")" & _
               "  OR (" & int1Start & " <  " & int2Start & " AND " & int1End & " >  " & int2Start & ")" & _
               "  OR (" & int1Start & " <  " & int2End & "   AND " & int1End & " >  " & int2End & ")  )"
    End Function

    ''' <summary>
    ''' MemberwiseClone copies the dialect and connection properties, so a clone can point at
    ''' another database without changing this instance. Logging is Shared and stays common to every
    ''' instance.
    ''' </summary>
    Public Function Clone() As Object Implements System.ICloneable.Clone
        Return Me.MemberwiseClone
    End Function

#End Region

    ''' <summary>
    ''' Shared, so it applies to every instance; ExecQry calls it with the executed SQL text.
    ''' </summary>
    Public Shared Property LogMethod As LogMethodDelegate
    ''' <summary>
    ''' When True, LogMethod must be set, or every ExecQry call throws after running its SQL.
    ''' </summary>
    Public Shared Property EnableLog As Boolean = False

End Class
