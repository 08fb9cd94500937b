Imports System.Data.Common
Imports System.Data.Odbc

''' <summary>
''' Legge la base dati di Leggi Tarsu (DBTarsu): i flussi importati (Flussi), i fabbricati (Uiu) e i loro
''' soggetti, legati ai fabbricati da Soggetti: persone fisiche (Pf) e non fisiche (Pnf).
''' </summary>
Public Class Tarsu

    ''' <summary>
    ''' Un soggetto per riga (la UNION toglie i doppi di chi ha più fabbricati). FlagGiuridica "1" = persona
    ''' non fisica; CodiceSesso "1" = M, "2" = F.
    ''' </summary>
    Private Function SqlSoggetti() As String
        Return "  SELECT CF,Cognome AS Denominazione,Nome,CodiceSesso,IIF(CodiceSesso='2','F',IIF(CodiceSesso='1','M','')) AS Sesso," &
               DBTarsu.fDateR("DataNascita") & " AS DataNascita,CodiceComune,comune,'0' AS FlagGiuridica FROM Pf " &
               " UNION SELECT CF,Denominazione,'','','','',CodiceComune,comune,'1' FROM Pnf"
    End Function

    ''' <summary>
    ''' I fabbricati dei soggetti della tabella (Pf o Pnf) che soddisfano la condizione.
    ''' </summary>
    Private Function SqlUiu(ByVal tabella As String, ByVal condizione As String) As String
        Return "SELECT Soggetti.Uiu_Id FROM Soggetti INNER JOIN " & tabella & " ON Soggetti.Soggetti_Id=" & tabella & ".Soggetti_Id WHERE " & condizione
    End Function

    ''' <summary>
    ''' Esegue la SELECT con i valori come parametri (?) su una connessione a DBTarsu.
    ''' </summary>
    Private Function Leggi(ByVal sql As String, ByVal ParamArray valori() As Object) As DataTable
        Dim tbl As New DataTable
        Using cn As DbConnection = DBTarsu.GetNewConnection()
            Dim cmd As New OdbcCommand(sql, cn)
            For Each valore In valori
                cmd.Parameters.AddWithValue("?", valore)
            Next
            Call New OdbcDataAdapter(cmd).Fill(tbl)
        End Using
        Return tbl
    End Function

    ''' <summary>
    ''' I fabbricati del soggetto (persona fisica o no) con questo codice fiscale o partita IVA.
    ''' </summary>
    Public Function SoggettiFabbricatiRicerca(ByVal codiceFiscalePIVA As String) As DataTable
        Dim cf As String = codiceFiscalePIVA.Trim.ToUpper
        Return Leggi("SELECT * FROM Uiu WHERE Uiu_Id IN (" & SqlUiu("Pf", "Ucase(Trim(CF))=?") & " UNION " & SqlUiu("Pnf", "Ucase(Trim(CF))=?") & ") ORDER BY Uiu_Id", cf, cf)
    End Function

    ''' <summary>
    ''' I fabbricati del soggetto con questi dati, come li restituisce SoggettiRicerca (anche senza codice
    ''' fiscale); con soloCodiceFiscale conta solo il codice fiscale.
    ''' </summary>
    Public Function SoggettiFabbricatiRicerca(ByVal giuridica As Boolean, ByVal codiceFiscalePIVA As String, ByVal denominazione As String, ByVal nome As String, ByVal codiceSesso As String, ByVal dataNascita As String, ByVal codiceComune As String, ByVal soloCodiceFiscale As Boolean) As DataTable
        If soloCodiceFiscale Then Return SoggettiFabbricatiRicerca(codiceFiscalePIVA)
        If giuridica Then
            Return Leggi("SELECT * FROM Uiu WHERE Uiu_Id IN (" & SqlUiu("Pnf", "CF=? AND Denominazione=? AND CodiceComune=?") & ") ORDER BY Uiu_Id", codiceFiscalePIVA, denominazione, codiceComune)
        End If
        Return Leggi("SELECT * FROM Uiu WHERE Uiu_Id IN (" & SqlUiu("Pf", "CF=? AND Cognome=? AND Nome=? AND CodiceSesso=? AND " & DBTarsu.fDateR("DataNascita") & " & ''=? AND CodiceComune=?") & ") ORDER BY Uiu_Id",
                     codiceFiscalePIVA, denominazione, nome, codiceSesso, dataNascita, codiceComune)
    End Function

    ''' <summary>
    ''' Il codice fiscale o la partita IVA di ogni soggetto Tarsu, anche vuoto.
    ''' </summary>
    Public Function SoggettiOttieniCodiceFiscalePIVA() As DataTable
        Dim tbl As DataTable = Nothing
        DBTarsu.ExecQry("SELECT CF FROM (" & SqlSoggetti() & ") AS Sogg", tbl)
        Return tbl
    End Function

    ''' <summary>
    ''' I soggetti Tarsu; ogni filtro non vuoto (codice fiscale, denominazione o cognome, nome, codice sesso,
    ''' data di nascita gg/mm/aaaa, codice comune, FlagGiuridica) vuole il valore uguale.
    ''' </summary>
    Public Function SoggettiRicerca(ByVal codiceFiscalePIVA As String, ByVal denominazione As String, ByVal nome As String, ByVal codiceSesso As String, ByVal dataNascita As String, ByVal codiceComune As String, ByVal flagGiuridica As String) As DataTable
        Dim campi() As String = {"CF", "Denominazione", "Nome", "CodiceSesso", "DataNascita", "CodiceComune", "FlagGiuridica"}
        Dim filtri() As String = {codiceFiscalePIVA, denominazione, nome, codiceSesso, dataNascita, codiceComune, flagGiuridica}
        Dim sql As String = "SELECT * FROM (" & SqlSoggetti() & ") AS Sogg WHERE 1=1"
        Dim valori As New List(Of Object)
        For i As Integer = 0 To campi.Length - 1
            If filtri(i) <> "" Then
                sql &= " AND " & campi(i) & "=?"
                valori.Add(filtri(i))
            End If
        Next
        Return Leggi(sql & " ORDER BY 2,3", valori.ToArray)
    End Function

    ''' <summary>
    ''' Il numero dei fabbricati Tarsu.
    ''' </summary>
    Public Function FabbricatiConteggio() As Integer
        Dim tbl As DataTable = Nothing
        DBTarsu.ExecQry("SELECT COUNT(*) FROM Uiu", tbl)
        Return CInt(tbl.Rows(0)(0))
    End Function

    ''' <summary>
    ''' I flussi Tarsu importati, uno per riga.
    ''' </summary>
    Public Function OttieniRiepilogoFlussi() As DataTable
        Dim tbl As DataTable = Nothing
        DBTarsu.ExecQry("SELECT IDImport," & DBTarsu.fDateR("DataIniziale") & " AS DataIniziale,N_File,N_File_Tot,comune,provincia,cap FROM Flussi ORDER BY IDImport", tbl)
        Return tbl
    End Function

    ''' <summary>
    ''' Elimina un flusso Tarsu con i suoi fabbricati e soggetti, tutto o niente.
    ''' </summary>
    Public Sub EliminaFlusso(ByVal IDImport As String)
        Dim soggetti As String = "SELECT Soggetti_Id FROM Soggetti WHERE Uiu_Id IN (SELECT Uiu_Id FROM Uiu WHERE IDImport=?)"
        Using cn As DbConnection = DBTarsu.GetNewConnection()
            Dim tr As DbTransaction = cn.BeginTransaction
            For Each sql As String In {"DELETE FROM Pf WHERE Soggetti_Id IN (" & soggetti & ")", "DELETE FROM Pnf WHERE Soggetti_Id IN (" & soggetti & ")",
                                       "DELETE FROM Soggetti WHERE Uiu_Id IN (SELECT Uiu_Id FROM Uiu WHERE IDImport=?)", "DELETE FROM Uiu WHERE IDImport=?", "DELETE FROM Flussi WHERE IDImport=?"}
                Dim cmd As New OdbcCommand(sql, cn, tr)
                cmd.Parameters.AddWithValue("?", CInt(IDImport))
                cmd.ExecuteNonQuery()
            Next
            tr.Commit()
        End Using
    End Sub

End Class
