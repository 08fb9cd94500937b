Imports Orm.Data
Imports Xunit

Public Class OrmDbAccessSqlTests
    ''' <summary>
    ''' Every test uses the Access dialect.
    ''' </summary>
    Private ReadOnly db As New OrmDb With {.SelctedSQLDialect = OrmDb.SqlDialect.Access}

    <Fact>
    Sub TextAndNumbers()
        ' Quotes are doubled and "?" is written as a chr(63) concatenation; Nothing gives ''.
        Assert.Equal("'l''uomo'& chr(63) &''", db.fStr("l'uomo?"))
        Assert.Equal("''", db.fStr(Nothing))
        ' Nothing or blanks give NULL, a decimal comma becomes a dot, and a value that is not a
        ' number throws ArgumentException.
        Assert.Equal("NULL", db.fNum(Nothing))
        Assert.Equal("NULL", db.fNum(" "))
        Assert.Equal("1.5", db.fNum("1,5"))
        Assert.Throws(Of ArgumentException)(Function() db.fNum("1a"))
    End Sub

    <Fact>
    Sub DatesAreStringsToWriteAndHashLiteralsToCompare()
        ' fDate writes dd/mm/yyyy as a quoted string; fDateCmp gives an Access #yyyy/mm/dd#
        ' literal; empty or Nothing gives NULL.
        Assert.Equal("'31/12/2020'", db.fDate("31/12/2020"))
        Assert.Equal("NULL", db.fDate(""))
        Assert.Equal("#2020/12/31#", db.fDateCmp("31/12/2020"))
        Assert.Equal("NULL", db.fDateCmp(Nothing))
    End Sub

    <Fact>
    Sub ConcatIIfAndInFilter()
        ' Each part is wrapped in IIf(... IS NULL,'',...) and Cstr, so a null part cannot turn the
        ' whole concatenation into null.
        Assert.Equal("Cstr(IIf(a IS NULL,'',a)) & Cstr(IIf('-' IS NULL,'','-'))", db.Concat("a", "'-'"))
        Assert.Equal("IIf(x=1,'S','N')", db.IIf("x=1", "'S'", "'N'"))
        ' Empty values are skipped; the others are joined with OR, each term followed by a space,
        ' inside brackets.
        Assert.Equal("(CF='A' OR CF='B' )", db.InFilter(New List(Of String) From {"A", "", "B"}, "CF"))
        Assert.Equal("(ID=1 )", db.InFilter(New List(Of String) From {"1"}, "ID", numeric:=True))
        Assert.Equal("(CF LIKE '%A%' )", db.InFilter(New List(Of String) From {"A"}, "CF", filtroLike:=True))
        ' With only empty values the filter is 1=0, which matches no row.
        Assert.Equal("(1=0 )", db.InFilter(New List(Of String) From {""}, "CF"))
    End Sub
End Class
