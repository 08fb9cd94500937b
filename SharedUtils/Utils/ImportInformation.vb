' Pairs a path string with an import identifier string as plain public fields.
Namespace Utils
Public Class ImportInformation
    Public Path As String
    Public IDImport As String
End Class
End Namespace
