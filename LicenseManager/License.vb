Imports Microsoft.Win32

''' <summary>
''' Licence of the running product: the start names the product with Init, then runs Check.
''' </summary>
Public NotInheritable Class License

    Public Enum BundleType
        Gedat
        AnyAdministrator
        GedatEnterprise
    End Enum

    Private Shared prodottoCorrente As ProductInfo.ProductType
    Private Shared serialeCorrente As SerialInfo

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Names the running product; the stored serial is read again on the next access.
    ''' </summary>
    Public Shared Sub Init(prodotto As ProductInfo.ProductType)
        prodottoCorrente = prodotto
        serialeCorrente = Nothing
    End Sub

    ''' <summary>
    ''' The running product's entry of ProductSettings.Current.ProductList.
    ''' </summary>
    Public Shared ReadOnly Property CurrentProductInfo As ProductInfo
        Get
            Return ProductSettings.Current.GetProductInfo(prodottoCorrente)
        End Get
    End Property

    ''' <summary>
    ''' One cached instance: the serial stored under the product's key, decoded; empty when none is
    ''' stored or it cannot be decoded.
    ''' </summary>
    Public Shared ReadOnly Property CurrentSerialInfo As SerialInfo
        Get
            If serialeCorrente Is Nothing Then
                serialeCorrente = New SerialInfo
                Dim key = Registry.CurrentUser.OpenSubKey(CurrentProductInfo.PathConfig)
                If key IsNot Nothing AndAlso key.GetValue(ProductConfiguration.CONF_NAME_SERIALE) IsNot Nothing Then
                    serialeCorrente.Serial = key.GetValue(ProductConfiguration.CONF_NAME_SERIALE)
                    Try
                        serialeCorrente.Decripta()
                    Catch ex As Exception
                        serialeCorrente = New SerialInfo
                    End Try
                End If
            End If
            Return serialeCorrente
        End Get
    End Property

    Public Shared Sub SaveSerial()
        ProductConfiguration.Current.SaveConfiguration(ProductConfiguration.CONF_NAME_SERIALE, CurrentSerialInfo.Serial)
    End Sub

    Public Shared Function GetLicenseType() As BundleType
        If ProductConfiguration.Current.GEDATEnterpise Then
            Return BundleType.GedatEnterprise
        ElseIf ProductConfiguration.Current.AccertaTu Then
            Return BundleType.AnyAdministrator
        End If
        Return BundleType.Gedat
    End Function

    ''' <summary>
    ''' Start-up check. Without a stored serial for this product it asks for activation
    ''' (frmMailSeriale); with an expired one it shows frmSubscription, whose backup link runs
    ''' backupAction. False means the program must stop.
    ''' </summary>
    Public Shared Function Check(backupAction As Action) As Boolean
        If Not CurrentSerialInfo.ProductIDs.Contains(CurrentProductInfo.ProductID.ToString) Then
            If New frmMailSeriale().ShowDialog() <> DialogResult.OK Then
                Return False
            End If
            ' Read again what activation saved.
            serialeCorrente = Nothing
        End If
        Dim scadenza = CurrentSerialInfo.ExpireDate
        If scadenza IsNot Nothing AndAlso scadenza.Value < Date.Today Then
            Dim frm As New frmSubscription
            frm.Show("La licenza di " & CurrentProductInfo.Name & " è scaduta il " & scadenza.Value.ToShortDateString & "." & vbCrLf &
                     "Per continuare ad utilizzare il prodotto effettuare il rinnovo della licenza.", backupAction, False, Nothing)
            Return False
        End If
        Return True
    End Function

End Class
