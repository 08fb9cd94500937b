''' <summary>
''' Base of the LicenseManager forms.
''' </summary>
Public Class LicenseManagerForm
    Inherits Form

End Class
