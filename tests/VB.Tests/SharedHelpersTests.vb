Imports System.Globalization
Imports System.IO
Imports System.Threading
Imports SharedUtils.Utils
Imports Xunit

Public Class SharedHelpersTests
    Sub New()
        ' The results below use Italian decimals and dates, so the thread culture is set to it-IT
        ' for each test.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("it-IT")
    End Sub

    <Fact>
    Sub DateChecksAndFormatting()
        ' GGMMAA formats take six digits ddmmyy: day 32, month 13 and a four-character string are
        ' all refused.
        Assert.True(SharedHelpers.IsDate("311299", SharedHelpers.FormatoData.GGMMAA19))
        Assert.False(SharedHelpers.IsDate("321299", SharedHelpers.FormatoData.GGMMAA19))
        Assert.False(SharedHelpers.IsDate("011399", SharedHelpers.FormatoData.GGMMAA20))
        Assert.False(SharedHelpers.IsDate("0101", SharedHelpers.FormatoData.GGMMAA19))
        Assert.True(SharedHelpers.IsDate("31/12/2020"))
        ' Year 1800 and an empty string are refused.
        Assert.False(SharedHelpers.IsDate("31/12/1800"))
        Assert.False(SharedHelpers.IsDate(""))
        Assert.True(SharedHelpers.IsDate("12/31/2020", SharedHelpers.FormatoData.Inglese))
        ' GGMMAA19 puts the year in the 1900s (010280 → 01/02/1980), GGMMAA20 in the 2000s (010220
        ' → 01/02/2020).
        Assert.Equal("01/02/1980", SharedHelpers.FormattaData("010280", SharedHelpers.FormatoData.GGMMAA19))
        Assert.Equal("01/02/2020", SharedHelpers.FormattaData("010220", SharedHelpers.FormatoData.GGMMAA20))
        Assert.Equal("31/12/2020", SharedHelpers.FormattaData("12/31/2020", SharedHelpers.FormatoData.Inglese))
        Assert.Equal("31/12/2020", SharedHelpers.FormattaData("2020-12-31", SharedHelpers.FormatoData.AAAA_MM_GG))
        Assert.Equal("31/12/2020", SharedHelpers.FormattaData("31/12/2020 00:00:00"))
        ' A value that is too short comes back unchanged.
        Assert.Equal("0102", SharedHelpers.FormattaData("0102", SharedHelpers.FormatoData.GGMMAA19))
    End Sub

    <Fact>
    Sub AmountsReadAndWrittenWithItalianDecimals()
        ' The euro sign and the thousands dot are dropped: "€ 1.234,50" → 1234.5.
        Assert.Equal(1234.5, SharedHelpers.cnDouble("€ 1.234,50"))
        Assert.Equal("1234,50", SharedHelpers.FormattaImporti("1234.5"))
        Assert.Equal("1234,50", SharedHelpers.FormattaVirgola("1234,5"))
        ' Text that is not a number gives an empty string.
        Assert.Equal("", SharedHelpers.FormattaImporti("abc"))
        Assert.Equal("1234,50", SharedHelpers.FormattaImporti("1.234,50"))
        Assert.Equal(1234.5, SharedHelpers.CnDoubleN("€ 1.234,50"))
        ' isLong accepts leading zeros and refuses a decimal comma.
        Assert.True(SharedHelpers.isLong("00012"))
        Assert.False(SharedHelpers.isLong("12,5"))
    End Sub

    <Fact>
    Sub ProtectedTextComesBackWhole()
        ' Accented characters survive encryption and decryption.
        Assert.Equal("Città più", Crypt.Unprotect(Crypt.Protect("Città più")))
    End Sub

    <Fact>
    Sub CsvValuesKeepTextAsFormulaAndQuoteEverything()
        Dim path = System.IO.Path.GetTempFileName()
        Using sw As New StreamWriter(path)
            SharedHelpers.Csv(sw, "007", 12, Nothing)
            sw.WriteLine()
            SharedHelpers.Csv(sw, Nothing)
        End Using
        Dim lines = File.ReadAllLines(path)
        File.Delete(path)
        ' The text "007" is written as the formula ="007" so its zeros stay; numbers are quoted
        ' too, Nothing gives an empty field, and each value ends with ";".
        Assert.Equal("""=""""007"""""";""12"";;", lines(0))
        Assert.Equal(""""";", lines(1))
        ' Spaces are trimmed and inner quotes doubled.
        Assert.Equal("""ab""""c""", SharedHelpers.FormattaValoreCsv(" ab""c "))
    End Sub

    <Fact>
    Sub LeadingAndTrailingZeros()
        ' With a length, zeros are removed only down to that many characters: "00012" with 3 →
        ' "012"; all zeros give "".
        Assert.Equal("12", SharedHelpers.RimuoviZeroIniziale("00012"))
        Assert.Equal("012", SharedHelpers.RimuoviZeroIniziale("00012", 3))
        Assert.Equal("", SharedHelpers.RimuoviZeroIniziale("000"))
        ' A trailing zero and space are dropped: "12,50 " → "12,5".
        Assert.Equal("12,5", SharedHelpers.RimuoviZeroSpazioFinale("12,50 "))
        ' Slashes and mask underscores are removed: "31/12/__" → "3112".
        Assert.Equal("3112", SharedHelpers.MaskDataRimuovi("31/12/__"))
    End Sub
End Class
