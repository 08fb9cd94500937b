' Lists the products linked to the current license and lets the user pick, clear or reset the
' executable path saved for each one. InitialazeLink binds the filtered product list to the
' repeater, and DrawItem fills each row from ProductLink and the product's image. The button
' handlers find their row's product by the row index and save through ProductLink.
Imports System.IO
Imports System.Reflection

Public Class frmConfigureLink
    Private Sub frmConfigureLink_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InitialazeLink()
    End Sub

    Public Sub InitialazeLink()
        lblProductName.DataBindings.Clear()
        lblProductName.DataBindings.Add("Text", "", "Name")
        'Dati al datarepeter
        Me.repConnection.DataSource = ProductSettings.Current.ProductList.Where(Function(x) License.CurrentProductInfo.LinkedProducts.Contains(x.ProductID)).ToList
    End Sub

    Private Sub repConnection_DrawItem(sender As Object, e As Microsoft.VisualBasic.PowerPacks.DataRepeaterItemEventArgs) Handles repConnection.DrawItem
        ' The repeater's DataSource is the List built in InitialazeLink, so the row's ItemIndex
        ' picks the matching ProductInfo.
        Dim product As ProductInfo = Me.repConnection.DataSource(e.DataRepeaterItem.ItemIndex)

        'Legge dalle impostazioni il percorso
        Dim link As String = ProductLink.GetProductLink(CType(product.ProductID, ProductInfo.ProductType))
        e.DataRepeaterItem.Controls("txtDatabaseExe").Text = link


        ' ImagePath is taken relative to the entry assembly's folder, with backslashes turned into
        ' the platform separator; Image.FromFile throws if that file is missing.
        DirectCast(e.DataRepeaterItem.Controls("pbxProductIcon"), PictureBox).BackgroundImage = Image.FromFile((Path.GetDirectoryName(Assembly.GetEntryAssembly().Location) & "\" & product.ImagePath).Replace("\"c, Path.DirectorySeparatorChar))
    End Sub

    Private Sub btnSfoglia_Click(sender As Object, e As EventArgs) Handles btnSfoglia.Click
        ' The clicked button sits inside a repeater row, so its Parent is that row's
        ' DataRepeaterItem.
        Dim parent As Microsoft.VisualBasic.PowerPacks.DataRepeaterItem = sender.Parent
        Dim product As ProductInfo = Me.repConnection.DataSource(parent.ItemIndex)
        Dim ofd As New OpenFileDialog
        ofd.Title = "Selezionare il file eseguibile per il prodotto " & product.Name
        ' Filter label and pattern are both ProductEXE, so only files with exactly that name can
        ' be chosen, e.g. "File eseguibile app.exe|app.exe".
        ofd.Filter = "File eseguibile " & product.ProductEXE & "|" & product.ProductEXE

        'Selezionato il prodotto occore salvare il collegamento
        If ofd.ShowDialog = DialogResult.OK Then
            'Salva tramite Product Link
            ProductLink.SaveProductLink(CType(product.ProductID, ProductInfo.ProductType), ofd.FileName)
            parent.Controls("txtDatabaseExe").Text = ofd.FileName
        End If
        ofd.Dispose()


    End Sub

    Private Sub btnClean_Click(sender As Object, e As EventArgs) Handles btnClean.Click
        Dim parent As Microsoft.VisualBasic.PowerPacks.DataRepeaterItem = sender.Parent
        Dim product As ProductInfo = Me.repConnection.DataSource(parent.ItemIndex)

        'Salva tramite Product Link
        ProductLink.SaveProductLink(CType(product.ProductID, ProductInfo.ProductType), "")
        ' An empty string is saved as the cleared link and shown in the row.
        parent.Controls("txtDatabaseExe").Text = ""


    End Sub

    Private Sub btnChiudi_Click(sender As Object, e As EventArgs) Handles btnChiudi.Click
        Me.Close()
    End Sub

    Private Sub btnAutoConfiguraTutti_Click(sender As Object, e As EventArgs) Handles btnAutoConfiguraTutti.Click
        Dim listaProdottiConnessi = ProductSettings.Current.ProductList.Where(Function(x) License.CurrentProductInfo.LinkedProducts.Contains(x.ProductID)).ToList
        For Each item In listaProdottiConnessi
            ProductLink.SaveProductLink(CType(item.ProductID, ProductInfo.ProductType), "")
        Next
        ' Rebinding redraws every row, so the text boxes show the cleared paths.
        InitialazeLink()
    End Sub
End Class
