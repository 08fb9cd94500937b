Namespace Utils
''' <summary>
''' A column of an import's resume grid: Name is the DataTable column, DisplayName its header.
''' </summary>
Public Class ImportResumeColum
    Property Name As String
    Property DisplayName As String
    Property Width As Integer
    Property Visible As Boolean
End Class
End Namespace
