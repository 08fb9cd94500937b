Imports System.Text
Imports System.Security.Cryptography

Namespace Utils
Public Class Crypt
    ''' <summary>
    ''' Passed as DPAPI entropy; Unprotect must use the same bytes, so changing it leaves earlier
    ''' ciphertext unreadable.
    ''' </summary>
    Private Const KEY As String = "ENTROPY_PLACEHOLDER"

    ''' <summary>
    ''' Encrypts using a simple string key
    ''' </summary>
    ''' <param name="val">String to protect</param>
    ''' <returns>Encrypted String</returns>
    Public Shared Function Protect(val As String) As String
        ' CurrentUser scope means only the same Windows user profile can decrypt the result.
        Return Convert.ToBase64String(ProtectedData.Protect( _
           Encoding.UTF8.GetBytes(val), _
           Encoding.ASCII.GetBytes(KEY), _
           DataProtectionScope.CurrentUser))
    End Function

    ''' <summary>
    ''' Decrypt using a simple string key
    ''' </summary>
    ''' <param name="val">Encoded string</param>
    ''' <returns>Un-encoded String</returns>
    Public Shared Function Unprotect(val As String) As String
        Return Encoding.UTF8.GetString(ProtectedData.Unprotect( _
           Convert.FromBase64String(val), _
           Encoding.ASCII.GetBytes(KEY), _
           DataProtectionScope.CurrentUser))
    End Function

End Class
End Namespace
