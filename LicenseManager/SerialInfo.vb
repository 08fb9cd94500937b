''' <summary>
''' Holds the fields of a license serial and converts between them and the serial text. Cripta joins
''' the fields with "||" and Base64-encodes the UTF-8 bytes, and Decripta reverses that starting
''' from Serial. Customer ID and expiry form an optional trailing pair, written only when ExpireDate
''' is set.
''' </summary>
Public Class SerialInfo
    Const DELIMITATOR As String = "||"

    Public Property Serial As String
    Public Property ProductIDs As List(Of String) = New List(Of String)
    Public Property Cognome As String = String.Empty
    Public Property Nome As String = String.Empty
    Public Property Comune As String = String.Empty
    Public Property Mail As String = String.Empty
    Public Property CustomerID As String = String.Empty
    Public Property ExpireDate As Date? = Nothing
    Public Property ProductIDString As String = String.Empty

    Public Function Cripta() As String
        Dim ret As String = ProductIDString & DELIMITATOR & Nome & DELIMITATOR & Cognome & DELIMITATOR & Comune & DELIMITATOR & Mail
        If ExpireDate IsNot Nothing Then
            ' ToShortDateString and Date.Parse both use the current culture, so the date
            ' round-trips only between machines that share a date format.
            ret += DELIMITATOR & CustomerID & DELIMITATOR & ExpireDate.Value.ToShortDateString
        End If
        Return Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(ret))
    End Function

    Public Sub Decripta()
        Try
            Dim d As String = System.Text.Encoding.UTF8.GetString(Convert.FromBase64String(Serial))
            Dim parti As String() = Split(d, DELIMITATOR)
            ProductIDString = parti(0)
            ProductIDs = parti(0).Split(",").ToList
            If ProductIDs.Count > 1 Then
                ' A serial listing several product IDs, such as "1,4", also switches on the
                ' AccertaTU setting in the stored configuration.
                ProductConfiguration.Current.SaveConfiguration("AccertaTU", 1)
            End If
            Nome = parti(1)
            Cognome = parti(2)
            Comune = parti(3)
            Mail = parti(4)
            If parti.Length > 5 Then
                CustomerID = parti(5)
                ExpireDate = Date.Parse(parti(6))
            End If
        Catch ex As Exception
            ' Any failure, such as fewer than five parts, bad Base64 or an unparsable date, is
            ' replaced by this one exception.
            Throw New Exception("Seriale non accettabile")
        End Try
    End Sub

End Class
