Imports System.IO
Imports Orm.Data
Imports Xunit

' OrmDb's Access dialect over ODBC on a fresh database made from LeggiRuolo.sql (the build puts it beside
' the tests); it needs ODBCSYSINI on stubs/AccessOdbc/etc, as the README's command sets it.
Public Class AccessStandInTests
    Implements IDisposable
    ''' <summary>
    ''' Each xUnit test runs on a new instance, so each test gets its own database file in the temp
    ''' folder, named by a fresh GUID.
    ''' </summary>
    Private ReadOnly db As New OrmDb With {.SelctedSQLDialect = OrmDb.SqlDialect.Access,
        .DatabaseName = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".mdb")}

    Sub New()
        ' File.Copy without overwrite throws if the target exists; the new GUID name makes each
        ' copy a new file, so no test sees another test's rows.
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "LeggiRuolo.mdb"), db.DatabaseName)
    End Sub

    Sub Dispose() Implements IDisposable.Dispose
        ' xUnit calls this after each test, so the copy lasts for one test only.
        File.Delete(db.DatabaseName)
    End Sub

    <Fact>
    Sub EsploraJoinWithConcatIifAndFormat()
        ' Z404 is the other-address town, and it has no province.
        db.ExecQry("INSERT INTO Comuni (codice_catastale,comune) VALUES ('Z404','STATI UNITI')")
        ' The birth town F205 and the address town H501 come from the copied database, as the
        ' expected MILANO and ROMA (RM) show; fDate("01/02/1980") is read back day first.
        db.ExecQry("INSERT INTO Intestatario (IDIntestatario,fIDImport,NaturaGiuridica,CFIntestatarioRuolo,Cognome,Nome,DataNascita,CodiceBelfiore,NumeroCivico,LetteraCivico,CodiceBelfioreComuneNascita,AltroRecapitoCodiceBelfiore) VALUES (1,1,1,'RSSMRA80A01H501U','ROSSI','MARIO'," & db.fDate("01/02/1980") & ",'H501',12,'B','F205','Z404')")
        Dim tbl As DataTable = Nothing
        ' The natural-person half of RuoloEsplora.IntestatarioRicercaL290.
        db.ExecQry("  SELECT Intestatario.fIDImport,Intestatario.CodicePartita,Intestatario.CFIntestatarioRuolo,Intestatario.Cognome & ' ' & Intestatario.Nome AS Denominazione,Intestatario.Sesso,Format(Intestatario.DataNascita,'dd/mm/yyyy') AS DataNascita,comNas.comune AS comuneNascita,Intestatario.Indirizzo,IIF(Intestatario.NumeroCivico IS NULL,'',CStr(Intestatario.NumeroCivico)) & IIf(Intestatario.LetteraCivico IS NULL OR Intestatario.LetteraCivico='','','\' & Intestatario.LetteraCivico) AS Civico, " &
                   "        Intestatario.CAP,Comuni.comune & IIF(Comuni.provincia IS NOT NULL,' (','') & Comuni.provincia & IIF(Comuni.provincia IS NOT NULL,')','') AS RecapitoComune,Localita,AltroRecapitoIndirizzo,comAltroRec.comune & IIF(comAltroRec.provincia IS NOT NULL,' (','') & comAltroRec.provincia & IIF(comAltroRec.provincia IS NOT NULL,')','')  AS AltroRecapitoComune,AltroRecapitoLocalita " &
                   " FROM ((Intestatario " &
                   "        LEFT JOIN Comuni ON Intestatario.CodiceBelfiore=Comuni.codice_catastale) " &
                   "        LEFT JOIN Comuni comNas ON Intestatario.CodiceBelfioreComuneNascita=comNas.codice_catastale) " &
                   "        LEFT JOIN Comuni comAltroRec ON Intestatario.AltroRecapitoCodiceBelfiore=comAltroRec.codice_catastale " &
                   " WHERE Intestatario.NaturaGiuridica = 1  AND Intestatario.CFIntestatarioRuolo LIKE  " & db.fStr("%rssmra%") &
                   " AND Intestatario.Cognome & ' ' & Intestatario.Nome  LIKE  " & db.fStr("%ROSSI M%") & " AND Intestatario.fIDImport=" & db.fNum("1") & " ORDER BY 4", tbl)
        Dim r As DataRow = tbl.Rows(0)
        ' Civico joins NumeroCivico 12 and LetteraCivico B with a backslash into 12\B; STATI UNITI
        ' has a null province, so both IIF branches add nothing and no brackets appear, while ROMA
        ' gets " (RM)".
        Assert.Equal("1|ROSSI MARIO|01/02/1980|MILANO|12\B|ROMA (RM)|STATI UNITI",
                     String.Join("|", r("fIDImport"), r("Denominazione"), r("DataNascita"), r("comuneNascita"), r("Civico"), r("RecapitoComune"), r("AltroRecapitoComune")))
        ' The POSTEL street split (LEFT/RIGHT/INSTR/LEN) and Catasto's share: IIf, FORMAT(CDbl/CDbl*100,'##0.00').
        db.ExecQry("SELECT LEFT(Indirizzo,IIF(INSTR(indirizzo,',')=0,LEN(indirizzo),IIF(INSTR(indirizzo,',')-1>0,INSTR(indirizzo,','),1)-1)) AS Via,RIGHT(Indirizzo,IIF(INSTR(indirizzo,',')=0,0, IIF(LEN(Indirizzo)-INSTR(indirizzo,',') -1>0,LEN(Indirizzo)-INSTR(indirizzo,','),1) -1)) AS Civico, " &
                   db.IIf("N IS NULL OR D IS NULL", "NULL", db.fDblR(db.fCnDbl("N") & "/" & db.fCnDbl("D") & " * 100")) & " AS Quota FROM (SELECT 'VIA ROMA, 12' AS Indirizzo, '1' AS N, 3 AS D)", tbl)
        ' For 'VIA ROMA, 12' INSTR gives 9 and LEN 12, so LEFT takes 9-1=8 characters (VIA ROMA)
        ' and RIGHT takes 12-9-1=2 (12); the share 1/3*100 is formatted with two decimals and a
        ' comma, giving 33,33.
        Assert.Equal("VIA ROMA|12|33,33", String.Join("|", tbl.Rows(0)("Via"), tbl.Rows(0)("Civico"), tbl.Rows(0)("Quota")))
    End Sub

    <Fact>
    Sub DateWrittenWithFDateIsFoundWithFDateCmp()
        db.ExecQry("INSERT INTO Testata (IDTestata,fIDImport,DataImport,DataInvioFornitura) VALUES (1,1," & db.fDate("05/03/2024") & "," & db.fDate("15/03/2024") & ")")
        Dim tbl As DataTable = Nothing
        ' fDateCmp matches the day written by fDate, both for the equality and for the less-than
        ' on DataImport; fDateR returns the date as dd/mm/yyyy text.
        db.ExecQry("SELECT DataInvioFornitura," & db.fDateR("DataImport") & " AS DataImport FROM Testata WHERE DataInvioFornitura=" & db.fDateCmp("15/03/2024") & " AND DataImport<" & db.fDateCmp("15/03/2024"), tbl)
        Assert.Equal(New Date(2024, 3, 15), tbl.Rows(0)("DataInvioFornitura"))
        Assert.Equal("05/03/2024", tbl.Rows(0)("DataImport"))
        ' A date one day later finds no row, so the match is on the exact day.
        db.ExecQry("SELECT * FROM Testata WHERE DataInvioFornitura=" & db.fDateCmp("16/03/2024"), tbl)
        Assert.Equal(0, tbl.Rows.Count)
    End Sub

    <Fact>
    Sub RolledBackTransactionLeavesNoRow()
        Dim conn As Common.DbConnection = db.GetNewConnection()
        Dim trans As Common.DbTransaction = conn.BeginTransaction()
        ' The insert and ProssimoID share conn and trans, so the uncommitted row is seen and the
        ' next ID is 2.
        db.ExecQry("INSERT INTO PosteImport(IDImport,NomeFile,DataImport) VALUES (1,'poste.xls'," & db.fDate("15/03/2024") & ")", conn, trans)
        Assert.Equal("2", db.ProssimoID("IDImport", "PosteImport", conn, trans))
        ' After the rollback and close, ProssimoID on its own connection returns 1, as on an empty
        ' table, so the insert left nothing behind.
        trans.Rollback()
        conn.Close()
        Assert.Equal("1", db.ProssimoID("IDImport", "PosteImport"))
    End Sub

    <Fact>
    Sub PadFillsTheWholeLength()
        Dim tbl As DataTable = Nothing
        db.ExecQry("SELECT " & db.fPad("'7'", 3) & " AS Sx," & db.fPad("'7'", 3, True) & " AS Dx", tbl)
        ' Without the third argument fPad pads on the left with zeros to the full length, so 7
        ' becomes 007; with True it pads on the right, giving 700.
        Assert.Equal("007|700", tbl.Rows(0)("Sx") & "|" & tbl.Rows(0)("Dx"))
    End Sub

    <Fact>
    Sub TextWithQuestionMarkAccentsAndOtherCaseReadsBack()
        ' fStr quotes the text so the apostrophe and the question mark reach the table unchanged;
        ' the tax code is stored in lower case.
        db.ExecQry("INSERT INTO PosteDati (IDRigaPoste,fIDimport,NOME1,CODFISC) VALUES (1,1," & db.fStr("Perché? l'uomo") & ",'rssmra80a01h501u')")
        Dim tbl As DataTable = Nothing
        ' The upper-case search still finds the lower-case row, so this comparison ignores case.
        db.ExecQry("SELECT NOME1 FROM PosteDati WHERE CODFISC=" & db.fStr("RSSMRA80A01H501U"), tbl)
        Assert.Equal("Perché? l'uomo", tbl.Rows(0)("NOME1"))
    End Sub
End Class
