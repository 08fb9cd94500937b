' Resolves and stores the file path of another product's database. The path is looked up in the
' current product's config key under that product's ConnectionRegistryName, suffixed with the
' active licence index; when absent, a file is searched for next to the main database and then one
' folder up, and any result is saved back under the same name.
Imports System.ComponentModel
Imports System.IO
Imports Microsoft.Win32
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Serialization

Public Class ProductConnection


    ''' <summary>
    ''' Any exception, including no ProductList entry matching pro, returns Nothing. A non-blank
    ''' path is saved on every call, even when it was just read from the registry.
    ''' </summary>
    Public Shared Function GetProductConnection(pro As ProductInfo.ProductType) As String
        Try

            ' A missing key (first run) reads as no stored path.
            Dim dbPath As Object = Nothing
            Using key = Registry.CurrentUser.OpenSubKey(License.CurrentProductInfo.PathConfig)
                If key IsNot Nothing Then dbPath = key.GetValue(ProductSettings.Current.ProductList.First(Function(x) x.ProductID = pro).ConnectionRegistryName & If(ProductConfiguration.Current.LicenzaUtilizzata IsNot Nothing, ProductConfiguration.Current.LicenzaUtilizzata.Indice.ToString(), ""))
            End Using

            If String.IsNullOrWhiteSpace(dbPath) Then
                dbPath = Fn.FindFileMaxSize(Path.GetDirectoryName(ProductConfiguration.Current.NomeDatabase), ProductSettings.Current.GetProductInfo(pro).ProductDB)
            End If

            If String.IsNullOrWhiteSpace(dbPath) Then
                ' Directory.GetParent of the database path gives its folder, and .Parent moves one
                ' level higher.
                dbPath = Fn.FindFileMaxSize(Directory.GetParent(ProductConfiguration.Current.NomeDatabase).Parent.FullName, ProductSettings.Current.GetProductInfo(pro).ProductDB)
            End If


            If Not String.IsNullOrWhiteSpace(dbPath) Then
                SaveProducConnection(pro, dbPath)
            End If
            Return dbPath
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Public Shared Sub SaveProducConnection(pro As ProductInfo.ProductType, path As String)
        Using myKey = Registry.CurrentUser.CreateSubKey(License.CurrentProductInfo.PathConfig)
            myKey.SetValue(ProductSettings.Current.ProductList.First(Function(x) x.ProductID = pro).ConnectionRegistryName & If(ProductConfiguration.Current.LicenzaUtilizzata IsNot Nothing, ProductConfiguration.Current.LicenzaUtilizzata.Indice.ToString(), ""), path)
        End Using
    End Sub

    ''' <summary>
    ''' False when no path is resolved or the file is gone, since File.Exists returns False for
    ''' Nothing.
    ''' </summary>
    Public Shared ReadOnly Property ProductConnectionIsValid(prod As ProductInfo.ProductType) As Boolean
        Get
            Try
                Return File.Exists(GetProductConnection(prod))
            Catch ex As Exception
                Return False
            End Try
        End Get
    End Property


End Class
