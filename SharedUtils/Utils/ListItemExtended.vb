' Holds display text plus two string values, and ToString returns only Testo, so anything listing
' these items shows the text.
Namespace Utils
Public Class ListItemExtended
    Property Testo As String
    Property Valore As String

    Property Valore2 As String


	Public Sub New()
		'niente
	End Sub

	''' <summary>
	''' Valore2 is set to an empty string when omitted.
	''' </summary>
	Public Sub New(testo As String, valore As String, Optional valore2 As String = "")
		Me.Testo = testo
		Me.Valore = valore
        Me.Valore2 = valore2
    End Sub


	Public Overrides Function ToString() As String
		Return Testo
	End Function
End Class
End Namespace
