''' <summary>
''' Lists behind the search and report filters.
''' </summary>
Public Class Tipologiche

    ''' <summary>
    ''' 1 natural persons, 2 legal persons: the values of NaturaGiuridica and of RuoloEsplora's
    ''' filtroTipoPersona.
    ''' </summary>
    Public Shared Function OttieniNaturaGiuridica() As DataTable
        Dim tbl As New DataTable
        tbl.Columns.Add("IDNaturaGiuridica", GetType(String))
        tbl.Columns.Add("DescrizioneNaturaGiuridica", GetType(String))
        tbl.Rows.Add("1", "Persone fisiche")
        tbl.Rows.Add("2", "Persone giuridiche")
        Return tbl
    End Function

    ''' <summary>
    ''' One row per imported role: "L" fIDImport "ç" ProgressivoMinuta for each role of an L290
    ''' import, "P" IDImport "ç" for each POSTEL import; the searches and reports split the value
    ''' on "ç" into the import and the role.
    ''' </summary>
    Public Shared Function OttieniRuoli() As DataTable
        Dim tbl As New DataTable
        tbl.Columns.Add("CodiceFlussoRuolo", GetType(String))
        tbl.Columns.Add("DescrizioneRuolo", GetType(String))

        Dim ruoli As DataTable = Nothing
        DB.ExecQry("  SELECT InizioRuolo.fIDImport,InizioRuolo.ProgressivoMinuta,InizioRuolo.NumeroRuolo,TipoRuolo.DescrizioneTipoRuolo," & DB.fDateR("Testata.DataInvioFornitura") & " AS DataInvioFornitura " &
                   " FROM (InizioRuolo " &
                   "       INNER JOIN Testata ON InizioRuolo.fIDImport=Testata.fIDImport) " &
                   "       LEFT JOIN TipoRuolo ON InizioRuolo.TipoRuolo=TipoRuolo.IDTipoRuolo " &
                   " ORDER BY InizioRuolo.fIDImport,InizioRuolo.ProgressivoMinuta", ruoli)
        For Each r As DataRow In ruoli.Rows
            tbl.Rows.Add("L" & r("fIDImport").ToString & "ç" & r("ProgressivoMinuta").ToString,
                         "L290 - Import " & r("fIDImport").ToString & " del " & r("DataInvioFornitura").ToString & " - Ruolo n. " & r("NumeroRuolo").ToString & " " & r("DescrizioneTipoRuolo").ToString & " (minuta " & r("ProgressivoMinuta").ToString & ")")
        Next

        DB.ExecQry("SELECT IDImport,NomeFile," & DB.fDateR("DataImport") & " AS DataImport FROM PosteImport ORDER BY IDImport", ruoli)
        For Each r As DataRow In ruoli.Rows
            tbl.Rows.Add("P" & r("IDImport").ToString & "ç", "POSTEL - Import " & r("IDImport").ToString & " del " & r("DataImport").ToString & " - " & r("NomeFile").ToString)
        Next
        Return tbl
    End Function

End Class
