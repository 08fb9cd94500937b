''' <summary>
''' Classe che rappresenta un campo all'interno di una stringa o di un file.
''' </summary>
Public Class InfoField
    ''' <summary>
    ''' Label for the field; none of the conversion methods below read it.
    ''' </summary>
    Private mNome As String
    ''' <summary>
    ''' Text that switches the field on; CampoAttivo treats an empty value as always active.
    ''' </summary>
    Private mStringaAttivante As String
    ''' <summary>
    ''' Character count used only by OttieniValore and OttieniValoreDB; the pipe-based methods and
    ''' FormattaValoreDB ignore it.
    ''' </summary>
    Private mLunghezza As Int32
    ''' <summary>
    ''' Zero-based character offset for the Substring-based methods, but a zero-based field index
    ''' for the pipe-separated methods; the constructor's -1 default must be replaced before either
    ''' kind is used.
    ''' </summary>
    Private mInizioCampo As Int32
    ''' <summary>
    ''' Checked by the alphanumeric branches and most numeric branches before conversion; in
    ''' OttieniValorePosizionaleDB and FormattaValoreDB the NumericoIIIIIIID branch calls
    ''' Fn.RimuoviZeroIniziale whatever this flag says.
    ''' </summary>
    Private mRimuoviZeroIniziali As Boolean
    ''' <summary>
    ''' Chooses the branch taken by each of the three DB conversion methods.
    ''' </summary>
    Private mTipoDato As Tipo

    ''' <summary>
    ''' Each member picks one branch of the Select Case in the DB methods. The fixed-decimal numeric
    ''' layouts insert a point counted from the right end: one character for NumericoIIIIIIID, two
    ''' for NumericoIIIIIIIDD, three for NumericoIIIDDD. AlfanumericoRimuoviPrefissoSuffisso has a
    ''' branch only in FormattaValoreDB; the other two DB methods throw NotImplementedException for
    ''' it.
    ''' </summary>
    Public Enum Tipo
        Numerico
        Alfanumerico
        AlfanumericoRimuoviZeroSpazioFinale
        AlfanumericoRimuoviSpazioCentraleSuperiore2Caratteri
        Data
        DataGGMMAAAA
        NumericoIIIIIIIDD
        NumericoIIIIIIID
        NumericoIIIDDD
        DataAAMMGG
        DataAAAAMMGG
        DataGGMMAA
        NumericoVirgola
        AlfanumericoRimuoviPrefissoSuffisso
    End Enum

    Property Nome() As String
        Get
            Return Me.mNome
        End Get
        Set(ByVal Value As String)
            Me.mNome = Value
        End Set
    End Property

    Property StringaAttivante() As String
        Get
            Return Me.mStringaAttivante
        End Get
        Set(ByVal Value As String)
            Me.mStringaAttivante = Value
        End Set
    End Property

    Property Lunghezza() As Int32
        Get
            Return Me.mLunghezza
        End Get
        Set(ByVal Value As Int32)
            Me.mLunghezza = Value
        End Set
    End Property

    Property InizioCampo() As Int32
        Get
            Return Me.mInizioCampo
        End Get
        Set(ByVal Value As Int32)
            Me.mInizioCampo = Value
        End Set
    End Property

    Property RimuoviZeroIniziali() As Boolean
        Get
            Return Me.mRimuoviZeroIniziali
        End Get
        Set(ByVal Value As Boolean)
            Me.mRimuoviZeroIniziali = Value
        End Set
    End Property

    Property TipoDato() As Tipo
        Get
            Return Me.mTipoDato
        End Get
        Set(ByVal Value As Tipo)
            Me.mTipoDato = Value
        End Set
    End Property

#Region "Funzioni"
    'Public metodi
    ''' <summary>
    ''' Ottiene il valore del campo da una stringa in Output a video
    ''' </summary>
    Public Function OttieniValore(ByVal str As String) As String
        ' Start and length come straight from the properties, so both must be non-negative and fit
        ' inside str or Substring throws; the constructor's -1 defaults fail here. Surrounding
        ' spaces are trimmed off the slice.
        Return str.Substring(Me.InizioCampo, Me.Lunghezza).Trim()
    End Function

    ''' <summary>
    ''' Ottiene il valore del campo da una stringa per il DB
    ''' </summary>
    ''' <param name="str">Stringa da cui estrarre il campo</param>
    ''' <param name="confronto">Se impostata a true restituirà il campo in modo da poter essere usato nei confronti, null altrimenti . Default = false. </param>
    Public Function OttieniValoreDB(ByVal str As String, Optional ByVal confronto As Boolean = False) As String
        ' Cut and trimmed as in OttieniValore, so every branch below works on text without leading
        ' or trailing spaces.
        Dim valore As String = str.Substring(Me.InizioCampo, Me.Lunghezza).Trim()
        Dim day, month, year As String
        ' Each branch returns on its own; a type with no branch here,
        ' AlfanumericoRimuoviPrefissoSuffisso among them, reaches Case Else and throws.
        Select Case Me.TipoDato
            ' The three alphanumeric kinds share one branch, and the If tests below add the extra
            ' step that belongs to each kind.
            Case Tipo.Alfanumerico, Tipo.AlfanumericoRimuoviZeroSpazioFinale, Tipo.AlfanumericoRimuoviSpazioCentraleSuperiore2Caratteri
                If Me.RimuoviZeroIniziali Then
                    valore = Fn.RimuoviZeroIniziale(valore)
                End If
                If Me.TipoDato = Tipo.AlfanumericoRimuoviZeroSpazioFinale Then
                    valore = Fn.RimuoviZeroSpazioFinale(valore)
                End If
                If Me.TipoDato = Tipo.AlfanumericoRimuoviSpazioCentraleSuperiore2Caratteri Then
                    ' One Replace pass only halves each run of spaces, so it repeats until no
                    ' double space is left: four spaces become two, then one.
                    Do While (valore.Contains("  "))
                        valore = valore.Replace("  ", " ")
                    Loop
                End If
                Return DB.fStr(valore)
            Case Tipo.Data
                ' Dots become slashes and anything past ten characters is cut, so text shaped like
                ' "dd.mm.yyyy hh:mm" is reduced to "dd/mm/yyyy" before DB.fDate.
                valore = valore.Replace(".", "/")
                If valore.Length > 10 Then
                    valore = valore.Substring(0, 10)
                End If
                Return DB.fDate(valore)
            Case Tipo.DataAAMMGG
                ' An all-zero value counts as no date and is sent on as empty text.
                If valore = "000000" Then
                    valore = ""
                End If
                If valore <> "" Then
                    ' Text "yymmdd" is rebuilt as "dd/mm/20yy", with the century always fixed at
                    ' 20; non-empty text shorter than six characters makes Substring throw.
                    month = valore.Substring(2, 2)
                    day = valore.Substring(4, 2)
                    year = "20" & valore.Substring(0, 2)
                    valore = day & "/" & month & "/" & year
                End If
                ' confronto only picks DB.fDateCmp instead of DB.fDate; the date text passed is
                ' the same either way.
                If confronto Then
                    Return DB.fDateCmp(valore)
                Else
                    Return DB.fDate(valore)
                End If
            Case Tipo.DataGGMMAA
                If valore = "000000" Then
                    valore = ""
                End If
                If valore <> "" Then
                    ' Text "ddmmyy" keeps its day and month order and becomes "dd/mm/20yy".
                    month = valore.Substring(2, 2)
                    day = valore.Substring(0, 2)
                    year = "20" & valore.Substring(4, 2)
                    valore = day & "/" & month & "/" & year
                End If
                If confronto Then
                    Return DB.fDateCmp(valore)
                Else
                    Return DB.fDate(valore)
                End If
            Case Tipo.DataAAAAMMGG
                If valore = "00000000" Then
                    valore = ""
                End If
                If valore <> "" Then
                    ' Text "yyyymmdd" is reordered to "dd/mm/yyyy"; at least eight characters are
                    ' needed.
                    month = valore.Substring(4, 2)
                    day = valore.Substring(6, 2)
                    year = valore.Substring(0, 4)
                    valore = day & "/" & month & "/" & year
                End If
                If confronto Then
                    Return DB.fDateCmp(valore)
                Else
                    Return DB.fDate(valore)
                End If
            Case Tipo.DataGGMMAAAA 'gg/mm/aaaa
                If valore = "00000000" Then
                    valore = ""
                End If
                If valore <> "" Then
                    ' Text "ddmmyyyy" is split in place into "dd/mm/yyyy" with no reordering.
                    day = valore.Substring(0, 2)
                    month = valore.Substring(2, 2)
                    year = valore.Substring(4, 4)
                    ' A zero day or month is raised to 01, so day "00" with month "03" gives
                    ' "01/03/yyyy"; only a fully zero value was turned into empty text above.
                    If day = "00" Then
                        day = "01"
                    End If
                    If month = "00" Then
                        month = "01"
                    End If
                    valore = day & "/" & month & "/" & year
                End If
                If confronto Then
                    Return DB.fDateCmp(valore)
                Else
                    Return DB.fDate(valore)
                End If
            Case Tipo.Numerico
                If Me.RimuoviZeroIniziali Then
                    valore = Fn.RimuoviZeroIniziale(valore)
                End If
                ' Non-empty text that Fn.IsLong rejects is blanked, so DB.fNum receives either
                ' empty text or text that passed that check.
                If Not Fn.IsLong(valore) And valore <> "" Then
                    valore = ""
                End If
                valore = valore.Replace(",", ".")
                Return DB.fNum(valore)
            ' Unlike Numerico there is no Fn.IsLong check, so the text reaches DB.fNum with only
            ' its comma turned into a point, e.g. "12,5" becomes "12.5".
            Case Tipo.NumericoVirgola
                If Me.RimuoviZeroIniziali Then
                    valore = Fn.RimuoviZeroIniziale(valore).Trim()
                End If
                valore = valore.Replace(",", ".")
                Return DB.fNum(valore)
            Case Tipo.NumericoIIIIIIID
                If Me.RimuoviZeroIniziali Then
                    valore = Fn.RimuoviZeroIniziale(valore)
                End If
                If valore <> "" Then
                    ' The last character becomes the decimal: "1234" gives "123.4" and a single
                    ' "7" gives ".7".
                    valore = valore.Substring(0, valore.Length - 1) + "." + valore.Substring(valore.Length - 1, 1)
                End If
                Return DB.fNum(valore)
            Case Tipo.NumericoIIIIIIIDD
                If Me.RimuoviZeroIniziali Then
                    valore = Fn.RimuoviZeroIniziale(valore)
                End If
                ' Padding runs before the empty check, so empty text becomes "000" and then
                ' "0.00"; "5" becomes "005" and then "0.05", and "12345" becomes "123.45".
                valore = valore.PadLeft(3, "0"c)
                If valore <> "" Then
                    valore = valore.Substring(0, valore.Length - 2) + "." + valore.Substring(valore.Length - 2, 2)
                End If
                Return DB.fNum(valore)
            Case Tipo.NumericoIIIDDD
                If Me.RimuoviZeroIniziali Then
                    valore = Fn.RimuoviZeroIniziale(valore)
                End If
                If valore <> "" Then
                    ' The last three characters become decimals, so "12345" gives "12.345";
                    ' non-empty text shorter than three characters makes Substring throw.
                    valore = valore.Substring(0, valore.Length - 3) + "." + valore.Substring(valore.Length - 3, 3)
                End If
                Return DB.fNum(valore)
            Case Else
                Throw New NotImplementedException()
        End Select
    End Function

    ''' <summary>
    ''' Ottiene un valore come posizione in un record diviso dai carattere pipe
    ''' </summary>
    Public Function OttieniValorePosizionale(ByVal str As String)
        Dim lista() As String
        Dim valore As String
        ' Split keeps empty pieces, so in "a||c" field 1 is empty text and field 2 is "c"; the
        ' piece is returned without trimming.
        lista = str.Split("|"c)
        ' An index past the last piece yields empty text rather than an error; a negative
        ' InizioCampo still fails at the array index below.
        If lista.Length <= Me.InizioCampo Then
            valore = ""
        Else
            valore = lista(Me.InizioCampo)
        End If
        Return valore
    End Function

    ''' <summary>
    ''' Runs the same kind of conversions as OttieniValoreDB on the pipe-separated field picked by
    ''' InizioCampo instead of a fixed-width slice, without trimming, so spaces around the field
    ''' reach the branches.
    ''' </summary>
    Public Function OttieniValorePosizionaleDB(ByVal str As String, Optional ByVal confronto As Boolean = False) As String
        Dim lista() As String
        Dim valore As String
        lista = str.Split("|"c)
        ' A missing field gives empty text, which the date branches pass on as empty and the
        ' numeric branches hand to DB.fNum unchanged.
        If lista.Length <= Me.InizioCampo Then
            valore = ""
        Else
            valore = lista(Me.InizioCampo)
        End If

        Dim day, month, year As String
        Select Case Me.TipoDato
            Case Tipo.Alfanumerico, Tipo.AlfanumericoRimuoviZeroSpazioFinale, Tipo.AlfanumericoRimuoviSpazioCentraleSuperiore2Caratteri
                If Me.RimuoviZeroIniziali Then
                    valore = Fn.RimuoviZeroIniziale(valore)
                End If
                ' Same alphanumeric steps as in OttieniValoreDB, but applied to the untrimmed
                ' field, so a leading space stays in front of any leading zeros.
                If Me.TipoDato = Tipo.AlfanumericoRimuoviZeroSpazioFinale Then
                    valore = Fn.RimuoviZeroSpazioFinale(valore)
                End If
                If Me.TipoDato = Tipo.AlfanumericoRimuoviSpazioCentraleSuperiore2Caratteri Then
                    Do While (valore.Contains("  "))
                        valore = valore.Replace("  ", " ")
                    Loop
                End If
                Return DB.fStr(valore)
            Case Tipo.Data
                valore = valore.Replace(".", "/")
                If valore.Length > 10 Then
                    valore = valore.Substring(0, 10)
                End If
                Return DB.fDate(valore)
            Case Tipo.DataAAMMGG
                If valore = "000000" Then
                    valore = ""
                End If
                If valore <> "" Then
                    month = valore.Substring(2, 2)
                    day = valore.Substring(4, 2)
                    year = "20" & valore.Substring(0, 2)
                    valore = day & "/" & month & "/" & year
                End If
                If confronto Then
                    Return DB.fDateCmp(valore)
                Else
                    Return DB.fDate(valore)
                End If
            Case Tipo.DataGGMMAA
                If valore = "000000" Then
                    valore = ""
                End If
                If valore <> "" Then
                    month = valore.Substring(2, 2)
                    day = valore.Substring(0, 2)
                    year = "20" & valore.Substring(4, 2)
                    valore = day & "/" & month & "/" & year
                End If
                If confronto Then
                    Return DB.fDateCmp(valore)
                Else
                    Return DB.fDate(valore)
                End If
            Case Tipo.DataAAAAMMGG
                If valore = "00000000" Then
                    valore = ""
                End If
                If valore <> "" Then
                    month = valore.Substring(4, 2)
                    day = valore.Substring(6, 2)
                    year = valore.Substring(0, 4)
                    valore = day & "/" & month & "/" & year
                End If
                If confronto Then
                    Return DB.fDateCmp(valore)
                Else
                    Return DB.fDate(valore)
                End If
            Case Tipo.DataGGMMAAAA 'gg/mm/aaaa
                If valore = "00000000" Then
                    valore = ""
                End If
                If valore <> "" Then
                    day = valore.Substring(0, 2)
                    month = valore.Substring(2, 2)
                    year = valore.Substring(4, 4)
                    If day = "00" Then
                        day = "01"
                    End If
                    If month = "00" Then
                        month = "01"
                    End If
                    valore = day & "/" & month & "/" & year
                End If
                If confronto Then
                    Return DB.fDateCmp(valore)
                Else
                    Return DB.fDate(valore)
                End If
            Case Tipo.Numerico
                If Me.RimuoviZeroIniziali Then
                    ' Here the result is trimmed after zero removal, unlike the Numerico branch of
                    ' OttieniValoreDB.
                    valore = Fn.RimuoviZeroIniziale(valore).Trim()
                End If
                If Not Fn.IsLong(valore) And valore <> "" Then
                    valore = ""
                End If
                valore = valore.Replace(",", ".")
                Return DB.fNum(valore)
            Case Tipo.NumericoVirgola
                If Me.RimuoviZeroIniziali Then
                    valore = Fn.RimuoviZeroIniziale(valore).Trim()
                End If
                valore = valore.Replace(",", ".")
                Return DB.fNum(valore)
            Case Tipo.NumericoIIIIIIID
                ' In this branch leading zeros are removed whether or not RimuoviZeroIniziali is
                ' set.
                valore = Fn.RimuoviZeroIniziale(valore)
                If valore <> "" Then
                    valore = valore.Substring(0, valore.Length - 1) + "." + valore.Substring(valore.Length - 1, 1)
                End If
                Return DB.fNum(valore)
            Case Tipo.NumericoIIIIIIIDD
                If Me.RimuoviZeroIniziali Then
                    valore = Fn.RimuoviZeroIniziale(valore)
                End If
                ' The last two characters become decimals, so "12345" becomes "123.45". A value
                ' is padded to three characters first, so "5" becomes "0.05"; empty text stays empty.
                If valore <> "" Then
                    valore = valore.PadLeft(3, "0"c)
                    valore = valore.Substring(0, valore.Length - 2) + "." + valore.Substring(valore.Length - 2, 2)
                End If
                Return DB.fNum(valore)
            Case Tipo.NumericoIIIDDD
                If Me.RimuoviZeroIniziali Then
                    valore = Fn.RimuoviZeroIniziale(valore)
                End If
                If valore <> "" Then
                    valore = valore.Substring(0, valore.Length - 3) + "." + valore.Substring(valore.Length - 3, 3)
                End If
                Return DB.fNum(valore)
            Case Else
                Throw New NotImplementedException()
        End Select
    End Function

    ''' <summary>
    ''' Formatta
    ''' </summary>
    ''' <param name="valore">Valore in input</param>
    ''' <param name="confronto">Se impostata a true restituirà il campo in modo da potre essere usato nei confronti, null altrimenti. Default = false.</param>
    Public Function FormattaValoreDB(ByVal valore As String, Optional ByVal confronto As Boolean = False, Optional ByVal carPrefisso As String = "", Optional ByVal carPostFisso As String = "") As String
        ' Works on a value already extracted by the caller, with no Substring, Split or Trim
        ' first; carPrefisso and carPostFisso are read only for
        ' AlfanumericoRimuoviPrefissoSuffisso.
        Dim day, month, year As String
        Select Case Me.TipoDato
            Case Tipo.Alfanumerico, Tipo.AlfanumericoRimuoviZeroSpazioFinale, Tipo.AlfanumericoRimuoviSpazioCentraleSuperiore2Caratteri, Tipo.AlfanumericoRimuoviPrefissoSuffisso
                If Me.RimuoviZeroIniziali Then
                    valore = Fn.RimuoviZeroIniziale(valore)
                End If
                If Me.TipoDato = Tipo.AlfanumericoRimuoviZeroSpazioFinale Then
                    valore = Fn.RimuoviZeroSpazioFinale(valore)
                End If
                If Me.TipoDato = Tipo.AlfanumericoRimuoviSpazioCentraleSuperiore2Caratteri Then
                    Do While (valore.Contains("  "))
                        valore = valore.Replace("  ", " ")
                    Loop
                End If
                If Me.TipoDato = Tipo.AlfanumericoRimuoviPrefissoSuffisso Then
                    ' Prefix and suffix are compared after trimming both sides: with "[" and "]",
                    ' " [ABC] " first loses the prefix to give "ABC]", then the suffix to give
                    ' "ABC". An empty prefix or suffix always matches, so that step only trims.
                    If valore.Trim().StartsWith(carPrefisso.Trim()) Then
                        valore = valore.Trim().Substring(carPrefisso.Trim().Length)
                    End If
                    If valore.Trim().EndsWith(carPostFisso.Trim()) Then
                        valore = valore.Trim().Substring(0, valore.Trim().Length() - carPostFisso.Trim().Length()).Trim()
                    End If
                End If
                Return DB.fStr(valore)
            Case Tipo.Data
                valore = valore.Replace(".", "/")
                If valore.Length > 10 Then
                    valore = valore.Substring(0, 10)
                End If
                Return DB.fDate(valore)
            Case Tipo.DataAAMMGG
                If valore = "000000" Then
                    valore = ""
                End If
                If valore <> "" Then
                    month = valore.Substring(2, 2)
                    day = valore.Substring(4, 2)
                    year = "20" & valore.Substring(0, 2)
                    valore = day & "/" & month & "/" & year
                End If
                If confronto Then
                    Return DB.fDateCmp(valore)
                Else
                    Return DB.fDate(valore)
                End If
            Case Tipo.DataGGMMAA
                If valore = "000000" Then
                    valore = ""
                End If
                If valore <> "" Then
                    month = valore.Substring(2, 2)
                    day = valore.Substring(0, 2)
                    year = "20" & valore.Substring(4, 2)
                    valore = day & "/" & month & "/" & year
                End If
                If confronto Then
                    Return DB.fDateCmp(valore)
                Else
                    Return DB.fDate(valore)
                End If
            Case Tipo.DataAAAAMMGG
                If valore = "00000000" Then
                    valore = ""
                End If
                If valore <> "" Then
                    month = valore.Substring(4, 2)
                    day = valore.Substring(6, 2)
                    year = valore.Substring(0, 4)
                    valore = day & "/" & month & "/" & year
                End If
                If confronto Then
                    Return DB.fDateCmp(valore)
                Else
                    Return DB.fDate(valore)
                End If
            Case Tipo.DataGGMMAAAA 'gg/mm/aaaa
                If valore = "00000000" Then
                    valore = ""
                End If
                If valore <> "" Then
                    day = valore.Substring(0, 2)
                    month = valore.Substring(2, 2)
                    year = valore.Substring(4, 4)
                    If day = "00" Then
                        day = "01"
                    End If
                    If month = "00" Then
                        month = "01"
                    End If
                    valore = day & "/" & month & "/" & year
                End If
                If confronto Then
                    Return DB.fDateCmp(valore)
                Else
                    Return DB.fDate(valore)
                End If
            Case Tipo.Numerico
                If Me.RimuoviZeroIniziali Then
                    valore = Fn.RimuoviZeroIniziale(valore).Trim()
                End If
                If Not Fn.IsLong(valore) And valore <> "" Then
                    valore = ""
                End If
                valore = valore.Replace(",", ".")
                Return DB.fNum(valore)
            Case Tipo.NumericoVirgola
                If Me.RimuoviZeroIniziali Then
                    valore = Fn.RimuoviZeroIniziale(valore).Trim()
                End If
                ' Dots are dropped before the comma becomes a point, so "1.234,56" becomes
                ' "1234,56" and then "1234.56"; the other two methods only swap the comma.
                valore = valore.Replace(".", "")
                valore = valore.Replace(",", ".")
                Return DB.fNum(valore)
            Case Tipo.NumericoIIIIIIID
                ' As in OttieniValorePosizionaleDB, zeros are removed whatever RimuoviZeroIniziali
                ' says.
                valore = Fn.RimuoviZeroIniziale(valore)
                If valore <> "" Then
                    valore = valore.Substring(0, valore.Length - 1) + "." + valore.Substring(valore.Length - 1, 1)
                End If
                Return DB.fNum(valore)
            Case Tipo.NumericoIIIIIIIDD
                If Me.RimuoviZeroIniziali Then
                    valore = Fn.RimuoviZeroIniziale(valore)
                End If
                ' Padding follows the empty check here, so empty text stays empty while "5" still
                ' becomes "0.05".
                If valore <> "" Then
                    valore = valore.PadLeft(3, "0"c)
                    valore = valore.Substring(0, valore.Length - 2) + "." + valore.Substring(valore.Length - 2, 2)
                End If
                Return DB.fNum(valore)
            Case Tipo.NumericoIIIDDD
                If Me.RimuoviZeroIniziali Then
                    valore = Fn.RimuoviZeroIniziale(valore)
                End If
                If valore <> "" Then
                    valore = valore.Substring(0, valore.Length - 3) + "." + valore.Substring(valore.Length - 3, 3)
                End If
                Return DB.fNum(valore)
            ' Every member of Tipo has a branch in this method, so Case Else is reached only by an
            ' integer cast to Tipo that matches no member.
            Case Else
                Throw New NotImplementedException()
        End Select
    End Function

    Public Function CampoAttivo(ByVal pStringaAttivante As String) As Boolean
        ' An empty StringaAttivante makes the field active for any caller string; in Visual Basic
        ' a Nothing value also compares equal to "" here.
        If Me.StringaAttivante = "" Then
            Return True
        Else
            ' Only the stored text is lowered, so a match needs pStringaAttivante already in lower
            ' case: stored "ABC" matches "abc" but not "ABC".
            If Me.StringaAttivante.ToLower = pStringaAttivante Then
                Return True
            Else
                Return False
            End If
        End If
    End Function

#End Region

    ''' <summary>
    ''' Start and length default to -1, which the Substring-based methods cannot use; pass real
    ''' values or set the properties before any extraction.
    ''' </summary>
    Public Sub New(ByVal pNome As String, ByVal pTipo As Tipo, Optional ByVal pInizioCampo As Int32 = -1, Optional ByVal pLunghezza As Integer = -1, Optional ByVal pRimuoviZeroIniziali As Boolean = False, Optional ByVal pStringaAttivante As String = "")
        Me.Nome = pNome
        Me.TipoDato = pTipo
        Me.InizioCampo = pInizioCampo
        Me.Lunghezza = pLunghezza
        Me.RimuoviZeroIniziali = pRimuoviZeroIniziali
        Me.StringaAttivante = pStringaAttivante
    End Sub

    ''' <summary>
    ''' Only StringaAttivante is set; TipoDato stays at its default member Numerico and InizioCampo
    ''' and Lunghezza stay at 0, so OttieniValore returns empty text until they are set.
    ''' </summary>
    Public Sub New()
        Me.StringaAttivante = ""
    End Sub
End Class
