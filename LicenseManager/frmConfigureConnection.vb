''' <summary>
''' Shows one repeater row per product whose ID appears in the current license's connected products,
''' with that product's stored database path, a connected or not-connected label and an icon. The
''' row buttons either pick a database file or clear the path, saving through ProductConnection and
''' then updating only that row's controls. The bulk button clears the path of every listed product
''' and rebuilds the list. Rows map back to products by their index into the repeater's data source,
''' so that source must stay the list built in InitialazeConnection.
''' </summary>
Public Class frmConfigureConnection

    Private Sub frmConfigureConnection_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        InitialazeConnection()
    End Sub

    Public Sub InitialazeConnection()
        ' Clearing first lets this method run again after the bulk reset without binding Text
        ' twice, which WinForms rejects with an exception.
        lblProductName.DataBindings.Clear()
        lblProductName.DataBindings.Add("Text", "", "Name")

        ' ToList gives an indexable list whose order matches the row ItemIndex values used by the
        ' handlers below.
        repConnection.DataSource = ProductSettings.Current.ProductList.Where(Function(x) LicenseManager.License.CurrentProductInfo.ConnectedProducts.Contains(x.ProductID)).ToList
    End Sub

    Private Sub repConnection_DrawItem(sender As Object, e As Microsoft.VisualBasic.PowerPacks.DataRepeaterItemEventArgs) Handles repConnection.DrawItem
        Dim product = DirectCast(repConnection.DataSource(e.DataRepeaterItem.ItemIndex), ProductInfo)

        'Leggo le impostazioni di connessione
        e.DataRepeaterItem.Controls("txtDatabasePath").Text = ProductConnection.GetProductConnection(DirectCast(product.ProductID, ProductInfo.ProductType))

        ' The two labels are always set opposite, so each row shows exactly one state.
        e.DataRepeaterItem.Controls("lblConnesso").Visible = ProductConnection.ProductConnectionIsValid(DirectCast(product.ProductID, ProductInfo.ProductType))
        e.DataRepeaterItem.Controls("lblNonConnesso").Visible = Not e.DataRepeaterItem.Controls("lblConnesso").Visible

        ' The image path is the entry assembly's folder plus ImagePath, with backslashes swapped
        ' for the platform separator, so "img\a.png" becomes "dir/img/a.png" on Unix.
        DirectCast(e.DataRepeaterItem.Controls("pbxProductIcon"), PictureBox).BackgroundImage = System.Drawing.Image.FromFile((IO.Path.GetDirectoryName(System.Reflection.Assembly.GetEntryAssembly.Location) & "\" & product.ImagePath).Replace("\"c, IO.Path.DirectorySeparatorChar))
    End Sub

    Private Sub btnSfoglia_Click(sender As Object, e As EventArgs) Handles btnSfoglia.Click
        ' The button sits inside the repeater item template, so its Parent is the row it was
        ' clicked in.
        Dim parentItem As Microsoft.VisualBasic.PowerPacks.DataRepeaterItem = sender.Parent

        Dim product = DirectCast(repConnection.DataSource(parentItem.ItemIndex), ProductInfo)
        Dim dialog As New OpenFileDialog
        dialog.Title = "Selezionare il file di dati per il prodotto " & product.Name
        ' ProductDB serves as both the filter label and the file pattern.
        dialog.Filter = "File di database " & product.ProductDB & "|" & product.ProductDB

        If dialog.ShowDialog = DialogResult.OK Then
            ' The row is marked connected directly, without re-checking ProductConnectionIsValid.
            ProductConnection.SaveProducConnection(DirectCast(product.ProductID, ProductInfo.ProductType), dialog.FileName)

            parentItem.Controls("txtDatabasePath").Text = dialog.FileName
            parentItem.Controls("lblConnesso").Visible = True
            parentItem.Controls("lblNonConnesso").Visible = Not parentItem.Controls("lblConnesso").Visible
        End If
        dialog.Dispose()
    End Sub

    Private Sub btnClean_Click(sender As Object, e As EventArgs) Handles btnClean.Click
        Dim parentItem As Microsoft.VisualBasic.PowerPacks.DataRepeaterItem = sender.Parent
        Dim product = DirectCast(repConnection.DataSource(parentItem.ItemIndex), ProductInfo)
        ' An empty path stands for no connection, matching the labels set below.
        ProductConnection.SaveProducConnection(DirectCast(product.ProductID, ProductInfo.ProductType), "")

        parentItem.Controls("txtDatabasePath").Text = ""
        parentItem.Controls("lblConnesso").Visible = False
        parentItem.Controls("lblNonConnesso").Visible = Not parentItem.Controls("lblConnesso").Visible
    End Sub

    Private Sub btnChiudi_Click(sender As System.Object, e As System.EventArgs) Handles btnChiudi.Click
        Me.Close()
    End Sub

    Private Sub btnAutoConfiguraTutti_Click(sender As Object, e As EventArgs) Handles btnAutoConfiguraTutti.Click
        For Each product In ProductSettings.Current.ProductList.Where(Function(x) LicenseManager.License.CurrentProductInfo.ConnectedProducts.Contains(x.ProductID)).ToList
            ProductConnection.SaveProducConnection(DirectCast(product.ProductID, ProductInfo.ProductType), "")
        Next
        ' Rebuilding the data source redraws every row from the cleared settings.
        InitialazeConnection()
    End Sub
End Class
