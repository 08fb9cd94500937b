Imports Orm.Data
Imports LicenseManager

''' <summary>
''' Database connections: DB is Leggi Ruolo's database, DBTarsu Leggi Tarsu's.
''' </summary>
Public Module Dichiarazioni

    Public DB As New OrmDb
    Public DBTarsu As New OrmDb

    ''' <summary>
    ''' The database of the current configuration (or of the municipality licence in use).
    ''' </summary>
    Public Sub InizializzaConnessioneDatabase()
        DB.SelctedSQLDialect = OrmDb.SqlDialect.Access
        DB.DatabaseName = ProductConfiguration.Current.NomeDatabase
        DB.Password = License.CurrentProductInfo.DatabasePassword
    End Sub

    ''' <summary>
    ''' Leggi Tarsu's database, as the product connection finds it (Nothing when not connected).
    ''' </summary>
    Public Sub InizializzaConnessioneDatabaseProdotti()
        DBTarsu.SelctedSQLDialect = OrmDb.SqlDialect.Access
        DBTarsu.DatabaseName = ProductConnection.GetProductConnection(ProductInfo.ProductType.LeggiTarsu)
        DBTarsu.Password = ProductSettings.Current.GetProductInfo(ProductInfo.ProductType.LeggiTarsu).DatabasePassword
    End Sub

End Module
