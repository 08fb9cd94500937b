''' <summary>
''' Brings the database in use to the program's build. The database's build is in Versione.Build:
''' for each later build up to the program's, it runs that build's updates and counts the build in
''' Versione, all in one transaction. A database of a build later than the program's is refused.
''' Repeatable: an up-to-date database stays as it is.
''' </summary>
Public Module AggiornamentiVersione

    ''' <summary>
    ''' The program's build: the same as in frmMain's title and ControllaAggiornamento.
    ''' </summary>
    Public Const BUILD As Integer = 24

    Public Sub Applica()
        Dim tbl As DataTable = Nothing
        DB.ExecQry("SELECT Build FROM Versione", tbl)
        Dim buildDatabase As Integer = CInt(tbl.Rows(0)("Build"))
        If buildDatabase > BUILD Then
            Throw New Exception("il database è della build " & buildDatabase & ", successiva a quella del programma (" & BUILD & "): aggiornare il programma")
        End If

        Dim conn As Common.DbConnection = DB.GetNewConnection()
        Dim trans As Common.DbTransaction = conn.BeginTransaction()
        Try
            For b As Integer = buildDatabase + 1 To BUILD
                For Each sql As String In Aggiornamenti(b)
                    DB.ExecQry(sql, conn, trans)
                Next
                DB.ExecQry("UPDATE Versione SET Build=Build+1", conn, trans)
            Next
            trans.Commit()
        Catch
            trans.Rollback()
            Throw
        Finally
            conn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The statements that bring a database of the build before to the given one.
    ''' </summary>
    Private Function Aggiornamenti(ByVal build As Integer) As String()
        Select Case build
            Case 24
                ' Sincronizzazione holds its one row: RuoloTarsuSincronizzati reads it, CancellaSincronizzazione updates it.
                Return {"INSERT INTO Sincronizzazione (NumeroRecordSoggettiTarsu,NumeroRecordFabbricatiTarsu) SELECT 0,0 FROM Versione WHERE NOT EXISTS (SELECT * FROM Sincronizzazione)"}
        End Select
        Return New String() {}
    End Function

End Module
