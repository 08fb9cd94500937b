' Shared helpers for a Windows Forms program: date arithmetic and checks, parsing of integers,
' amounts and dates written as text, CSV and HTML export, filling and selecting combo boxes, list
' boxes and grids from DataTables, DataTable row edits, string trimming, menu availability,
' UI-thread dispatch and directory copying. The nullable converters and the amount formatters
' first test the text with isLong, isDouble or IsDate and only then parse it. The combo and list
' helpers assume every item is a ListItemExtended, as added by ComboRiempi or ListaRiempi, and
' read its Testo and Valore. No state is held between calls.
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports System.Windows.Forms

Namespace Utils
Public Class SharedHelpers

   ''' <summary>
   ''' Selects how IsDate checks and FormattaData rewrites a date string; GGMMAA19 and GGMMAA20 are
   ''' both six-digit day-month-year text and differ only in the century FormattaData puts in front
   ''' of the year.
   ''' </summary>
   Public Enum FormatoData
      GGMMAA19
      GGMMAA20
      Completo
      Inglese
      AAAA_MM_GG
   End Enum

   Public Enum TipoData
      Breve
      Completa
   End Enum


   ''' <summary>
   ''' Counts completed years: the year difference minus one, plus one back once end has reached
   ''' start's month and day. Example: start 15/06/2000 and end 14/06/2010 give 10 - 1 + 0 = 9,
   ''' while end 15/06/2010 gives 10. An end before start gives a negative count.
   ''' </summary>
   Public Shared Function DifferenzaAnni(start As Date, [end] As Date) As Integer
      Return [end].Year - start.Year - 1 + If(([end].Month > start.Month) OrElse ([end].Month = start.Month AndAlso [end].Day >= start.Day), 1, 0)
   End Function

   ''' <summary>
   ''' Counts month boundaries and ignores days, so 31/01/2020 to 01/02/2020 gives 1 and 01/01 to
   ''' 31/01 gives 0; a dateMin later than dateMax gives a negative result.
   ''' </summary>
   Public Shared Function DifferenzaMesi(dateMax As Date, dateMin As Date) As Int32
      Return (((dateMax.Year - dateMin.Year) * 12) + (dateMax.Month - dateMin.Month))
   End Function

   ''' <summary>
   ''' Drops the slashes and underscore placeholders left by a masked date field, then trims, so
   ''' "12/__/____" becomes "12".
   ''' </summary>
   Public Shared Function MaskDataRimuovi(str As String) As String
      Return str.Replace("/", "").Replace("_", "").Trim()
   End Function

   ''' <summary>
   ''' Reads the whole file only to count its lines, so an empty file gives 0 and a last line
   ''' without a newline still counts; with no declared return type the count comes back as Object.
   ''' </summary>
   Public Shared Function FileOttieniNumeroRighe(ByVal fileName As String)
      Dim sr As System.IO.StreamReader = New System.IO.StreamReader(fileName)
      Dim numrigheTotali As Integer = 0

      'prima devo vedere quante righe ho nel file per effettuare il calcolo dello stato di lavanzamento
      While Not sr.EndOfStream
         sr.ReadLine()
         numrigheTotali += 1
      End While

      sr.Close()
      Return numrigheTotali
   End Function

   ''' <summary>
   ''' Uses a DNS lookup of a fixed public host name as the test; any exception from the lookup
   ''' gives False.
   ''' </summary>
   Public Shared Function InternetConnesso() As Boolean
      Try
         System.Net.Dns.GetHostEntry("www.google.com")
         Return True
      Catch ex As Exception
         Return False
      End Try
   End Function

   ''' <summary>
   ''' Int32, Int64 and Double use their current-culture ToString. The DateTime? test matches a
   ''' boxed DateTime, because a boxed nullable is boxed as its underlying type; the late-bound
   ''' ToShortDateString call then needs Option Strict Off.
   ''' </summary>
   Public Shared Function cnStr(val As Object) As String
      If (val Is Nothing) Then
         Return ""
      End If
      If (TypeOf (val) Is Int32 Or TypeOf (val) Is Int64 Or TypeOf (val) Is Double) Then
         Return val.ToString()
      End If
      If (TypeOf (val) Is DateTime?) Then
         Return val.ToShortDateString()
      End If
      Return val.ToString()
   End Function

   ''' <summary>
   ''' True only when the text parses as an Int32 under the current culture, so "3000000000", "1.5",
   ''' empty text and null all give False through the caught exception.
   ''' </summary>
   Public Shared Function isLong(valore As String) As Boolean
      Try
         Int32.Parse(valore)
         Return True
      Catch ex As Exception
         Return False
      End Try
   End Function

   ''' <summary>
   ''' Without a euro sign the text is parsed unchanged; a null argument throws at ToString and
   ''' gives False.
   ''' </summary>
   Public Shared Function isDouble(valore As String) As Boolean
      Try
         If valore.ToString().Contains("€") Then
            ' Only whether the parse succeeds is returned. These replacements turn '€ 1.234,50' into '
            ' 1234.50' before parsing with the current culture.
            valore = valore.Replace("€", "").Replace(".", "").Replace(",", ".")
         End If

         Double.Parse(valore)
         Return True
      Catch ex As Exception
         Return False
      End Try
   End Function

   ''' <summary>
   ''' For the six-digit formats only the first six characters are checked, as day up to 31, month
   ''' up to 12 and year up to 99, with no check of month length; for example "310299" gives True.
   ''' </summary>
   Public Shared Function IsDate(data As Object, Optional formato As FormatoData = FormatoData.Completo) As Boolean
      Try
         If formato = FormatoData.GGMMAA19 Or formato = FormatoData.GGMMAA20 Then
            ' Shorter text is rejected here, before the Substring calls below.
            If data.ToString().Length < 6 Then
               Return False
            End If
            Dim valGG As String = data.ToString().Substring(0, 2)
            Dim valMM As String = data.ToString().Substring(2, 2)
            Dim valAA As String = data.ToString().Substring(4, 2)
            ' OrElse makes CLng run only after isLong has succeeded, so a non-numeric part returns
            ' False rather than reaching the conversion.
            If Not isLong(valGG) OrElse CLng(valGG) > 31 Then
               Return False
            End If
            If Not isLong(valMM) OrElse CLng(valMM) > 12 Then
               Return False
            End If
            If Not isLong(valAA) OrElse CLng(valAA) > 99 Then
               Return False
            End If
            Return True
         Else
            ' For other formats, empty text or a year before 1850 is invalid, and parsing uses the
            ' current culture, or month first for Inglese. Nothing makes ToString throw, which is
            ' caught and gives False.
            If data.ToString() = "" Then
               Return False
            End If
            ' With Inglese "03/04/2021" is read month first as March 4, while under an Italian
            ' current culture it would be 3 April.
            Dim d As DateTime = DateTime.Parse(data, If(formato = FormatoData.Inglese, System.Globalization.CultureInfo.GetCultureInfo("en-US"), System.Globalization.CultureInfo.CurrentCulture))
            If d.Year < 1850 Then
               Return False
            End If
            Return True
         End If
      Catch ex As Exception
         Return False
      End Try
   End Function

   ''' <summary>
   ''' CInt converts numeric text with the current culture and rounds fractions half to even, so 2.5
   ''' gives 2; null gives 0 and non-numeric text throws.
   ''' </summary>
   Public Shared Function cnInt(val As Object) As Integer
      Return CInt(val)
   End Function

   ''' <summary>
   ''' Only text holding a euro sign or a comma is cleaned of euro sign, dots and spaces. Text such
   ''' as "1234.50" skips cleaning, and its dot becomes a comma below, giving 1234.5 under an
   ''' Italian culture.
   ''' </summary>
   Public Shared Function cnDouble(val As Object) As Double
      If val.ToString().Contains("€") OrElse val.ToString().Contains(",") Then
         val = val.ToString().Replace("€", "").Replace(".", "").Replace(" ", "")
      End If
      ' The String result is converted to Double on return using the current culture, so ',' must
      ' be the decimal separator. Under an Italian culture '€ 1.234,50' and '1.234,50' become
      ' '1234,50' and return 1234.5. This late binding needs Option Strict Off.
      Return val.ToString().Replace(".", ",")
   End Function

   ''' <summary>
   ''' Parses with the current culture, so text that is not a date throws instead of returning a
   ''' default.
   ''' </summary>
   Public Shared Function cnDate(val As Object) As DateTime
      Return DateTime.Parse(val)
   End Function

   ''' <summary>
   ''' Doubles embedded quotes and wraps the value in quotes, so He said "hi" becomes "He said
   ''' ""hi""". Trim runs after the doubling, so outer spaces are dropped. Null gives an empty
   ''' string with no quotes at all.
   ''' </summary>
   Public Shared Function FormattaValoreCsv(valore As Object) As String
      If valore Is Nothing Then
         Return ""
      End If
      Return """" & valore.ToString().Replace("""", """""").Trim() & """"
   End Function

   ''' <summary>
   ''' Writes each value as a quoted field followed by a semicolon, and no line ending. Strings are
   ''' wrapped as ="value" so a spreadsheet keeps them as text with leading zeros, e.g. 00123 is
   ''' written as "=""00123""". A null element writes an empty field, and passing Nothing alone
   ''' writes a single quoted empty field.
   ''' </summary>
   Public Shared Sub Csv(ByRef sw As System.IO.StreamWriter, ParamArray elencovalori As Object())
      If elencovalori Is Nothing Then
         'Scrivi una stringa vuota
         sw.Write(FormattaValoreCsv("") + ";")
         Return
      End If
      For Each val As Object In elencovalori
         If TypeOf (val) Is String Then
            sw.Write(FormattaValoreCsv("=""" & val & """") & ";")
         Else
            sw.Write(FormattaValoreCsv(val) + ";")
         End If
      Next
   End Sub
#Region "Gestione Combo"
   ''' <summary>
   ''' Adds one ListItemExtended per row, text from NomeItem and value from NomeValue, both via
   ''' ToString so DBNull becomes "". BeginUpdate and EndUpdate hold off repainting during the fill.
   ''' With svuota False the rows are appended to the existing items and primovuoto has no effect.
   ''' </summary>
   Public Shared Sub ComboRiempi(combo As ComboBox, tbl As DataTable, NomeItem As String, NomeValue As String, Optional primovuoto As Boolean = False, Optional svuota As Boolean = True)
      combo.BeginUpdate()
      If svuota Then
         combo.Text = ""
         combo.Items.Clear()
         If primovuoto Then
            combo.Items.Add(New ListItemExtended("", "", ""))
         End If
      End If
      For Each r As DataRow In tbl.Rows
         combo.Items.Add(New ListItemExtended(r(NomeItem).ToString(), r(NomeValue).ToString(), ""))
      Next
      combo.EndUpdate()
   End Sub
   ''' <summary>
   ''' Returns "" when nothing is selected, otherwise the Valore of the selected item; CType throws
   ''' if that item is not a ListItemExtended.
   ''' </summary>
   Public Shared Function ComboOttieniValore(combo As ComboBox) As Object
      If combo.SelectedIndex < 0 Then
         Return ""
      End If
      Return (CType(combo.SelectedItem, ListItemExtended)).Valore
   End Function
   ''' <summary>
   ''' Selects the first item whose Valore matches; with no match the current selection is left
   ''' unchanged.
   ''' </summary>
   Public Shared Sub ComboSelezionaValore(combo As ComboBox, valore As String)
      For Each item As ListItemExtended In combo.Items
         If item.Valore = valore Then
            combo.SelectedItem = item
            Return
         End If
      Next
   End Sub
   ''' <summary>
   ''' Same search as ComboSelezionaValore, matched on Testo.
   ''' </summary>
   Public Shared Sub ComboSelezionaTesto(combo As ComboBox, testo As String)
      For Each item As ListItemExtended In combo.Items
         If item.Testo = testo Then
            combo.SelectedItem = item
            Return
         End If
      Next
   End Sub
   ''' <summary>
   ''' Compares the typed text with each item's Testo, ignoring case through ToUpper, to tell
   ''' whether free text is one of the listed choices.
   ''' </summary>
   Public Shared Function ComboTestoEsiste(combo As ComboBox) As Boolean
      Dim str As String = combo.Text.ToUpper()
      For Each item As ListItemExtended In combo.Items
         If item.Testo.ToUpper() = str Then
            Return True
         End If
      Next
      Return False
   End Function
#End Region

#Region "Gestione Grids"
   ''' <summary>
   ''' Setting DataSource to Nothing first forces a full rebind even when the same table is passed
   ''' again; the loop then clears any row selected during binding.
   ''' </summary>
   Public Shared Sub GrigliaRiempi(griglia As DataGridView, tbl As DataTable)
      griglia.DataSource = Nothing
      griglia.DataSource = tbl
      For Each dr As DataGridViewRow In griglia.SelectedRows
         dr.Selected = False
      Next
   End Sub

   ''' <summary>
   ''' Makes the first visible cell of the first row whose colName text equals val the current cell;
   ''' a hidden cell cannot be current, hence the search for a visible one. Each scanned row needs a
   ''' value in colName, since ToString is called on it.
   ''' </summary>
   Public Shared Sub GrigliaSelezionaValore(grd As DataGridView, colName As String, val As String)
      For r As Integer = 0 To grd.Rows.Count - 1
         If grd.Rows(r).Cells(colName).Value.ToString() = val Then
            For c As Integer = 0 To grd.Rows(r).Cells.Count - 1
               If grd.Rows(r).Cells(c).Visible Then
                  grd.CurrentCell = grd.Rows(r).Cells(c)
                  Return
               End If
            Next
         End If
      Next
   End Sub

   ''' <summary>
   ''' Writes the visible columns of the grid as an HTML table, bold headers then one table row per
   ''' grid row, into a file named nome under a Temp folder beside the entry assembly. Any earlier
   ''' file of that name is overwritten, the Finally closes the writer even if a row fails, and the
   ''' full path is returned.
   ''' </summary>
   Public Shared Function EsportaGrigliaHtml(grd As DataGridView, nome As String, intestazione As String, Optional fontsize As Integer = 8) As String
      If Not System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(Assembly.GetEntryAssembly().Location) & "\Temp\") Then
         System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(Assembly.GetEntryAssembly().Location) & "\Temp\")
      End If
      Dim sw As System.IO.StreamWriter = New System.IO.StreamWriter(System.IO.Path.GetDirectoryName(Assembly.GetEntryAssembly().Location) & "\Temp\" & nome, False, System.Text.Encoding.Default)
      Try
         sw.WriteLine("<html>")
         sw.WriteLine("<head>")
         sw.WriteLine("<style>")
         sw.WriteLine("body")
         sw.WriteLine("{")
         sw.WriteLine("margin: 0; ")
         sw.WriteLine("padding: 0;")
         sw.WriteLine("}")
         sw.WriteLine("</style>")
         sw.WriteLine("<meta http-equiv=""Content-Type"" content=""text/html; iso-8859-1"" />")
         sw.WriteLine("<meta http-equiv=""Content-Language"" content=""it"" />")
         sw.WriteLine("</head>")
         sw.WriteLine("<body>")
         sw.WriteLine("<h1 align='center'>" & intestazione & "</h1>")
         sw.WriteLine("<table cellspacing=""0"" cellpadding=""0"" style='font-size:" & fontsize.ToString() & "px;width:720;' align='center'>")

         'Intestazione
         sw.WriteLine("<tr>")
         For Each col As DataGridViewColumn In grd.Columns
            If col.Visible Then
               sw.WriteLine("<td><b>" & col.HeaderText & "</b></td>")
            End If
         Next
         sw.WriteLine("</tr>")

         'Righe
         For Each row As DataGridViewRow In grd.Rows
            sw.WriteLine("<tr>")
            For Each col As DataGridViewColumn In grd.Columns
               If col.Visible Then
                  sw.WriteLine("<td>" & row.Cells(col.Name).Value.ToString() & "</td>")
               End If
            Next
            sw.WriteLine("</tr>")
         Next

         sw.WriteLine("</table>")
         sw.WriteLine("</body>")
         sw.WriteLine("</html>")
      Finally
         sw.Close()
      End Try

      Return System.IO.Path.GetDirectoryName(Assembly.GetEntryAssembly().Location) & "\Temp\" & nome
   End Function
#End Region
   ''' <summary>
   ''' Same rule as IsDate for non-six-digit formats, but always with the current culture: empty
   ''' text, unparsable text, null or a year before 1850 give False.
   ''' </summary>
   Public Shared Function ValidaData(data As Object) As Boolean
      Try
         If data.ToString() = "" Then
            Return False
         End If
         Dim d As DateTime = DateTime.Parse(data)
         If d.Year < 1850 Then
            Return False
         End If
         Return True
      Catch ex As Exception
         Return False
      End Try

   End Function

   ''' <summary>
   ''' Rewrites a date string to day/month/year by character positions only, without validating it;
   ''' text too short for the format is returned unchanged. Inglese "04/25/2021", GGMMAA20 "250421"
   ''' and AAAA_MM_GG "2021-04-25" all give "25/04/2021", and Completo keeps the first ten
   ''' characters of "25/04/2021 10:30:00".
   ''' </summary>
   Public Shared Function FormattaData(ByVal val As String, Optional formatoInput As FormatoData = FormatoData.Completo)
      Select Case formatoInput
         Case FormatoData.Inglese 'inglese
            If val.Length >= 10 Then
               Return val.Substring(3, 2) & "/" & val.Substring(0, 2) & "/" & val.Substring(6, 4)
            Else
               Return val
            End If
         Case FormatoData.GGMMAA19, FormatoData.GGMMAA20      'GGMMAA
            If val.Length >= 6 Then
               ' The century comes from the format, not the data: "010199" gives "01/01/1999" with
               ' GGMMAA19 and "01/01/2099" with GGMMAA20.
               Return val.Substring(0, 2) & "/" & val.Substring(2, 2) & "/" & IIf(formatoInput = FormatoData.GGMMAA19, "19", "20") & val.Substring(4, 2)
            Else
               Return val
            End If
         Case FormatoData.AAAA_MM_GG
            If val.Length >= 10 Then
               Return (val.Substring(8, 2) & "/" & val.Substring(5, 2) & "/" & val.Substring(0, 4))
            Else
               Return val
            End If
         Case Else 'Completo
            If val.Length > 10 Then
               Return val.Substring(0, 10)
            Else
               Return val
            End If
      End Select
   End Function

   ''' <summary>
   ''' Sets nuovacolonna on every row whose colonna text equals valore ignoring case, with DBNull
   ''' compared as ""; the string is converted by the DataTable to the column's type, and the
   ''' assignment throws if it cannot be.
   ''' </summary>
   Public Shared Sub DatatableAggiornaColonne(ByRef tbl As DataTable, colonna As String, valore As String, nuovacolonna As String, nuovovalore As String)
      Dim lista As List(Of Int32) = New List(Of Int32)()
      For i As Int32 = 0 To tbl.Rows.Count - 1
         If tbl.Rows(i)(colonna).ToString().ToUpper() = valore.ToUpper() Then
            tbl.Rows(i)(nuovacolonna) = nuovovalore
         End If
      Next
   End Sub

   ''' <summary>
   ''' Copies each source column by name, so rigaDest's table must have every column of the source
   ''' table; extra destination columns are untouched and rigaDest is not added to any table here.
   ''' </summary>
   Public Shared Sub DatatableDuplicaRiga(ByRef rigaSrc As DataRow, ByRef rigaDest As DataRow)
      For Each colonna As DataColumn In rigaSrc.Table.Columns
         rigaDest(colonna.ColumnName) = rigaSrc(colonna.ColumnName)
      Next
   End Sub

   ''' <summary>
   ''' Rows match as in DatatableAggiornaColonne. RemoveAt drops rows outright rather than marking
   ''' them Deleted, so a later AcceptChanges or adapter update sees no deletion; with matches at 1
   ''' and 3, index 3 goes first.
   ''' </summary>
   Public Shared Sub DatatableEliminaRighe(ByRef tbl As DataTable, colonna As String, valore As String)
      Dim lista As List(Of Int32) = New List(Of Int32)()
      'prima memorizzo gli indici delle righe da eliminare
      For i As Int32 = 0 To tbl.Rows.Count - 1
         If tbl.Rows(i)(colonna).ToString().ToUpper() = valore.ToUpper() Then
            lista.Add(i)
         End If
      Next
      'Adesso elimino tutte le righe che anno degli indicic contenuti in lista. Devo ciclare al contrario altrimenti si sfasano gli indici delle righe da eliminare
      For i = lista.Count - 1 To 0 Step -1
         tbl.Rows.RemoveAt(lista(i))
      Next
   End Sub

   ''' <summary>
   ''' Each value is cast to T on Add, so the column's stored type must fit T and DBNull values fail
   ''' the cast.
   ''' </summary>
   Public Shared Function DatatableToList(Of T)(tbl As DataTable, nomeColonna As String) As List(Of T)
      Dim lista As List(Of T) = New List(Of T)()
      For Each r As DataRow In tbl.Rows
         lista.Add(r(nomeColonna))
      Next
      Return lista
   End Function

   ''' <summary>
   ''' Tronca una stringa alla lunghezza indicata. Se la stringa fosse più corta di cartronc allora non verrebbe modificata.
   ''' </summary>
   ''' <param name="str">Stringa da troncare</param>
   ''' <param name="cartronc">lunghezza a cui troncarla</param>
   ''' <returns>stringa troncata</returns>
   Public Shared Function TroncaStringa(str As String, cartronc As Integer) As String
      ' For example TroncaStringa("abcdef", 3) gives "abc", and a null str throws.
      If str.Length > cartronc Then
         Return str.Substring(0, cartronc)
      End If
      Return str
   End Function

   ''' <summary>
   ''' Rimuove gli zeri iniziali dalla stringa indicata
   ''' </summary>
   ''' <param name="str">Stringa da processare</param>
   ''' <returns>Stringa senza zeri iniziali</returns>
   Public Shared Function RimuoviZeroIniziale(str As String) As String
      ' Removes every leading zero, so "000" becomes "" and "0.5" becomes ".5"; a one-argument
      ' call picks this overload over the one with the optional parameter.
      While str.StartsWith("0")
         str = str.Substring(1)
      End While
      Return str
   End Function

   ''' <summary>
   ''' Rimuove gli zeri iniziali dalla stringa indicata
   ''' </summary>
   ''' <param name="str">Stringa da processare</param>
   ''' <param name="lunghezzaMinRimenere">Se indicata ed è maggiore di uno allora verrà rimossa la permenza solo se la lunghezza della stringa rimane sempre maggiore
   ''' della lunghezza minima da rimantere</param>
   ''' <returns>Stringa senza zeri iniziali</returns>
   Public Shared Function RimuoviZeroIniziale(str As String, Optional lunghezzaMinRimenere As Integer = -1) As String
      ' With a minimum, zeros go only while the length stays above it: "000123" with 4 gives
      ' "0123" and "000" with 1 gives "0". With -1 it strips like the single-argument overload.
      While (str.StartsWith("0") And ((lunghezzaMinRimenere <> -1) And (str.Length > lunghezzaMinRimenere))) Or
            (str.StartsWith("0") And (lunghezzaMinRimenere = -1))
         str = str.Substring(1)
      End While
      Return str
   End Function

   ''' <summary>
   ''' Rimuove gli zeri e gli spazi finali dalla stringa indicata
   ''' </summary>
   ''' <param name="str">Stringa da processare</param>
   ''' <returns>Stringa senza zeri e spazi finali</returns>
   Public Shared Function RimuoviZeroSpazioFinale(str As String) As String
      ' Strips trailing zeros and spaces in any mix, so "12.500 " becomes "12.5", "100" becomes
      ' "1" and "0" becomes "".
      While (str.EndsWith("0") Or str.EndsWith(" "))
         str = str.Substring(0, str.Length - 1)
      End While
      Return str
   End Function


   ''' <summary>
   ''' Case-insensitive membership test through ToUpper on both sides; the first match returns True.
   ''' </summary>
   Public Shared Function ListaRicerca(lista As List(Of String), valorecerca As String) As Boolean
      For Each i As String In lista
         If valorecerca.ToUpper() = i.ToUpper() Then
            Return True
         End If
      Next
      Return False
   End Function

   ''' <summary>
   ''' Text isDouble rejects gives "". Otherwise the pattern shows at least one integer digit,
   ''' exactly two decimals and no grouping, with the culture's decimal separator: "1234,5" gives
   ''' "1234,50" under an Italian culture.
   ''' </summary>
   Public Shared Function FormattaImporti(importo As String) As String
      If Not isDouble(importo) Then
         Return ""
      End If
      Return Format(cnDouble(importo), "#########0.#0")
   End Function

   ''' <summary>
   ''' Same check, then the current culture's currency format, with its symbol, grouping and two
   ''' decimals.
   ''' </summary>
   Public Shared Function FormattaImportiVisualizza(importo As String) As String
      If Not isDouble(importo) Then
         Return ""
      End If
      Return String.Format("{0:C}", cnDouble(importo))
   End Function
   ''' <summary>
   ''' Produces exactly what FormattaImporti produces; the comma comes from the current culture's
   ''' decimal separator, not from the pattern.
   ''' </summary>
   Public Shared Function FormattaVirgola(importo As String) As String
      If Not isDouble(importo) Then
         Return ""
      End If
      Return Format(cnDouble(importo), "#########0.#0")
   End Function

   ''' <summary>
   ''' Works depth first, so children are settled before their parent: an item whose submenu has no
   ''' available entries is hidden, and a parent whose submenus all became hidden is hidden in turn.
   ''' Items without a submenu are not changed, and every entry must be a ToolStripMenuItem or the
   ''' cast fails.
   ''' </summary>
   Public Shared Sub MenuStripDisabilitaSeSottomenuVuoti(items As ToolStripItemCollection)
      For Each item As ToolStripMenuItem In items
         If item.DropDownItems.Count > 0 Then
            MenuStripDisabilitaSeSottomenuVuoti(item.DropDownItems)
            Dim disable As Boolean = True
            For Each subitem As ToolStripMenuItem In item.DropDownItems
               If subitem.Available Then
                  disable = False
               End If
            Next
            If disable Then
               item.Available = False
            End If
         End If
      Next
   End Sub

   ''' <summary>
   ''' From another thread it calls itself again through Invoke, which blocks until the action has
   ''' run on frm's UI thread and passes its exceptions back; on the UI thread the action runs
   ''' directly.
   ''' </summary>
   Public Shared Sub EseguiThreadForm(frm As Form, azioni As Action)
      If frm.InvokeRequired Then
         frm.Invoke(Sub(f As Form, a As Action) EseguiThreadForm(f, a), frm, azioni)
      Else
         azioni.Invoke()
      End If
   End Sub

   ''' <summary>
   ''' Null or empty text gives Nothing, while text isLong rejects, including spaces only, throws
   ''' ArgumentException, so blank and invalid input stay distinguishable.
   ''' </summary>
   Public Shared Function CnInt32N(val As String) As Int32?
      If val Is Nothing OrElse val = "" Then
         Return Nothing
      Else
         If isLong(val) Then
            Return Int32.Parse(val)
         Else
            Throw (New ArgumentException("CnInt32N: val non è un numero"))
         End If
      End If
   End Function

   ''' <summary>
   ''' Same contract as CnInt32N, returning Int64?.
   ''' </summary>
   Public Shared Function CnIn64N(val As String) As Int64?
      If val Is Nothing OrElse val = "" Then
         Return Nothing
      Else
         If isLong(val) Then
            Return Int64.Parse(val)
         Else
            Throw (New ArgumentException("CnIn64N: val non è un numero"))
         End If
      End If
   End Function

   ''' <summary>
   ''' Only the euro sign is removed before parsing with the current culture, so "€ 1.234,50" gives
   ''' 1234.5 under an Italian culture.
   ''' </summary>
   Public Shared Function CnDoubleN(val As String) As Double?
      If val Is Nothing OrElse val = "" Then
         Return Nothing
      Else
         If isDouble(val) Then
            Return Double.Parse(val.Replace("€", ""))
         Else
            Throw (New ArgumentException("CnDoubleN: val non è un numero"))
         End If
      End If
   End Function

   ''' <summary>
   ''' Checks with IsDate's Completo rule, current culture and year 1850 or later, before parsing;
   ''' empty text gives Nothing and invalid text throws ArgumentException.
   ''' </summary>
   Public Shared Function CnDateN(val As String) As DateTime?
      If val Is Nothing OrElse val = "" Then
         Return Nothing
      Else
         If IsDate(val) Then
            Return DateTime.Parse(val)
         Else
            Throw (New ArgumentException("CnDateN: val non è un numero"))
         End If
      End If
   End Function

   ''' <summary>
   ''' Copies the source files into destDirName, overwriting any of the same name and leaving other
   ''' destination files in place. With copySubDirs each subdirectory is copied through the same
   ''' call, so the whole tree is copied.
   ''' </summary>
   Public Shared Sub DirectoryCopy(sourceDirName As String, destDirName As String, copySubDirs As Boolean)
      ' Get the subdirectories for the specified directory.
      Dim dir As System.IO.DirectoryInfo = New System.IO.DirectoryInfo(sourceDirName)
      Dim dirs() As System.IO.DirectoryInfo = dir.GetDirectories()

      If Not dir.Exists Then
         Throw New System.IO.DirectoryNotFoundException(
             "Source directory does not exist or could not be found: " + sourceDirName)
      End If

      ' If the destination directory doesn't exist, create it.
      If Not System.IO.Directory.Exists(destDirName) Then
         System.IO.Directory.CreateDirectory(destDirName)
      End If

      ' Get the files in the directory and copy them to the new location.
      Dim files() As System.IO.FileInfo = dir.GetFiles()
      For Each file As System.IO.FileInfo In files
         Dim temppath As String = System.IO.Path.Combine(destDirName, file.Name)
         file.CopyTo(temppath, True)
      Next file

      ' If copying subdirectories, copy them and their contents to new location.
      If copySubDirs Then
         For Each subdir As System.IO.DirectoryInfo In dirs
            Dim temppath As String = System.IO.Path.Combine(destDirName, subdir.Name)
            DirectoryCopy(subdir.FullName, temppath, copySubDirs)
         Next subdir
      End If
   End Sub

   ''' <summary>
   ''' Creates any missing folders on the path, then opens the file for overwriting as UTF-8 with a
   ''' byte-order mark; the caller owns and closes the writer returned as Object.
   ''' </summary>
   Public Shared Function CreateStreamWriter(ByRef fullPath As String)
      System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(fullPath))
      Return New System.IO.StreamWriter(fullPath, False, System.Text.Encoding.UTF8)
   End Function

   ''' <summary>
   ''' Same line count as FileOttieniNumeroRighe, returned as Long.
   ''' </summary>
   Public Shared Function GetRowNumber(ByVal fileName As String) As Long
      Dim sr As System.IO.StreamReader = New System.IO.StreamReader(fileName)
      Dim numrigheTotali As Integer = 0

      'prima devo vedere quante righe ho nel file per effettuare il calcolo dello stato di lavanzamento
      While Not sr.EndOfStream
         sr.ReadLine()
         numrigheTotali += 1
      End While

      sr.Close()
      Return numrigheTotali
   End Function

   ''' <summary>
   ''' The entry assembly's folder, the same base EsportaGrigliaHtml uses for its Temp folder.
   ''' </summary>
   Public Shared Function ExePath() As String
      Return System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetEntryAssembly().Location)
   End Function

   ''' <summary>
   ''' Fills the list like ComboRiempi, with no blank first item; when NomeValue2 names a column its
   ''' text fills each item's third field, otherwise that field is "".
   ''' </summary>
   Public Shared Sub ListaRiempi(list As ListBox, tbl As DataTable, NomeItem As String, NomeValue As String, Optional svuota As Boolean = True, Optional NomeValue2 As String = "")
      list.BeginUpdate()
      If svuota Then
         list.Text = ""
         list.Items.Clear()
      End If

      For Each r As DataRow In tbl.Rows
         If NomeValue2.Trim() <> "" Then
            list.Items.Add(New ListItemExtended(r(NomeItem).ToString(), r(NomeValue).ToString(), r(NomeValue2).ToString()))
         Else
            list.Items.Add(New ListItemExtended(r(NomeItem).ToString(), r(NomeValue).ToString(), ""))
         End If
      Next
      list.EndUpdate()
   End Sub

   ''' <summary>
   ''' Returns "" with no selection, otherwise the Valore of the selected ListItemExtended.
   ''' </summary>
   Public Shared Function ListaOttieniValore(list As ListBox) As Object
      If list.SelectedIndex < 0 Then
         Return ""
      End If
      Return CType(list.SelectedItem, ListItemExtended).Valore
   End Function

   ''' <summary>
   ''' Selects the first item whose Valore matches; with no match the selection is unchanged.
   ''' </summary>
   Public Shared Sub ListaSelezionaValore(list As ListBox, valore As String)
      For Each item As ListItemExtended In list.Items
         If item.Valore = valore Then
            list.SelectedItem = item
            Return
         End If
      Next
   End Sub

   ''' <summary>
   ''' Same search as ListaSelezionaValore, matched on Testo.
   ''' </summary>
   Public Shared Sub ListaSelezionaTesto(list As ListBox, testo As String)
      For Each item As ListItemExtended In list.Items
         If item.Testo = testo Then
            list.SelectedItem = item
            Return
         End If
      Next
   End Sub

End Class
End Namespace
