Imports LicenseManager

''' <summary>
''' Start of Leggi Ruolo: licence, configuration, municipality licence from /L_, connections, login.
''' </summary>
Public Module Programma

    Public Sub Main()
        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)

        License.Init(ProductInfo.ProductType.LeggiRuolo)
        If Not License.Check(AddressOf EseguiBackup) Then
            Return
        End If

        If Not Prepara() Then
            Return
        End If
        ' The login form is the main form: closing it ends the program.
        RisorseGlobali.frmLogIn = New frmLogIn
        Application.Run(RisorseGlobali.frmLogIn)
    End Sub

    ''' <summary>
    ''' The start after the licence check; False when the configuration is not valid.
    ''' </summary>
    Public Function Prepara() As Boolean
        If Not ProductConfiguration.Check() Then
            Return False
        End If

        Dim licenza As String = ProductLink.GetParams(ProductLink.CMD_COMANDO_LICENZA)
        If licenza IsNot Nothing Then
            ProductConfiguration.Current.UtilizzaLicenza(licenza)
        End If

        Dichiarazioni.InizializzaConnessioneDatabase()
        Dichiarazioni.InizializzaConnessioneDatabaseProdotti()
        Return True
    End Function

    Sub EseguiBackup()
        Dim frm As New Backup.frmBackup
        frm.Init(ProductInfo.ProductType.LeggiRuolo)
        frm.ShowDialog()
    End Sub

End Module
