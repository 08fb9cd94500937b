Imports System.Data.Common

''' <summary>
''' The logged-in user: Username and Password are set by the login (table Utenti).
''' </summary>
Public Module Sicurezza

    Public Username As String
    Public Password As String

    ''' <summary>
    ''' True, and the user becomes the logged-in one, when name and password are those of a user.
    ''' </summary>
    Public Function Accedi(ByVal nome As String, ByVal pwd As String) As Boolean
        If CInt(Esegui("SELECT COUNT(*) FROM Utenti WHERE Username=? AND [Password]=?", nome, pwd)) = 0 Then
            Return False
        End If
        Username = nome
        Password = pwd
        Return True
    End Function

    Public Sub CambiaPassword(ByVal nuovaPassword As String)
        Esegui("UPDATE Utenti SET [Password]=? WHERE Username=?", nuovaPassword, Username)
        Password = nuovaPassword
    End Sub

    Private Function Esegui(ByVal sql As String, ByVal ParamArray valori() As String) As Object
        Dim conn As DbConnection = DB.GetNewConnection()
        Try
            Dim cmd As DbCommand = conn.CreateCommand()
            cmd.CommandText = sql
            For Each valore In valori
                Dim par As DbParameter = cmd.CreateParameter()
                par.Value = valore
                cmd.Parameters.Add(par)
            Next
            Return cmd.ExecuteScalar()
        Finally
            conn.Close()
        End Try
    End Function

End Module
