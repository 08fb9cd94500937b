''' <summary>
''' Sets form background colours according to the licence edition reported by LicenseManager.
''' </summary>
Public Class InterfaceChanger

    Private Const AccertaTuBackColor As String = "#ffffff"
    Private Const GedatEnterpriseBackColor As String = "#daffdb"
    Private Const GedatBackColor As String = "#fffdda"

    Public Enum FormTypes
        Standard
    End Enum
    ''' <summary>
    ''' Metodo che si occupa di modificare l'interfaccia dei form per renderli compatibili con la licenza corrente.
    ''' </summary>
    ''' <param name="form">Form da modificare</param>
    ''' <param name="type">Tipo di form. Enum FormTypes</param>
    Public Shared Sub SetInterface(ByVal form As Form, ByVal type As FormTypes)
        Select Case type
            Case FormTypes.Standard
                ' Invoke runs the change on the thread that owns the form, so this can be called
                ' from a worker thread. The form's handle must already exist.
                form.Invoke(Sub()
                                SetStandardInterface(form)
                            End Sub)
        End Select
    End Sub

    Private Shared Sub SetStandardInterface(ByVal form As Form)
        ' Any licence type other than the two checked here gets the third colour.
        If LicenseManager.License.GetLicenseType = LicenseManager.License.BundleType.AnyAdministrator Then 'Accerta Tu
            form.BackColor = System.Drawing.ColorTranslator.FromHtml(AccertaTuBackColor)
        ElseIf LicenseManager.License.GetLicenseType = LicenseManager.License.BundleType.GedatEnterprise Then
            form.BackColor = System.Drawing.ColorTranslator.FromHtml(GedatEnterpriseBackColor)
        Else 'Gedat 
            form.BackColor = System.Drawing.ColorTranslator.FromHtml(GedatBackColor)
        End If
    End Sub

End Class
