' Shows each product linked to the current license as a row in a DataRepeater, with its saved
' executable path and its icon. The row's buttons let the user browse for an executable, clear the
' link, or auto-configure every row, and each choice is stored through ProductLink. Every handler
' finds its product by indexing the list that InitialazeLink sets as repConnection.DataSource with
' the row's ItemIndex, so that method must run before any row is drawn or clicked.
Imports Microsoft.VisualBasic.PowerPacks
Imports System.IO

Public Class frmConfigureLink

#Region "EVENT HANDLER"

    Private Sub frmConfigureLink_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        InitialazeLink()

    End Sub

    Public Sub InitialazeLink()

        ' Cleared first because adding a second binding to Text on a later call would throw.
        lblProductName.DataBindings.Clear()
        lblProductName.DataBindings.Add("Text", "", "Name")

        ' ToList gives an indexable list; only products whose ProductID appears in the current
        ' license's LinkedProducts are kept.
        repConnection.DataSource = (From x As ProductInfo In ProductSettings.Current.ProductList Where License.CurrentProductInfo.LinkedProducts.Contains(x.ProductID)).ToList

    End Sub

    Private Sub repConnection_DrawItem(sender As Object, e As Microsoft.VisualBasic.PowerPacks.DataRepeaterItemEventArgs) Handles repConnection.DrawItem

        Dim productInfo As ProductInfo = repConnection.DataSource(e.DataRepeaterItem.ItemIndex)

        e.DataRepeaterItem.Controls("txtDatabaseExe").Text = ProductLink.GetProductLink(productInfo.ProductID)
        ' ImagePath is resolved against the entry assembly's folder; Image.FromFile throws if that
        ' file is missing.
        CType(e.DataRepeaterItem.Controls("pbxProductIcon"), PictureBox).BackgroundImage = Image.FromFile(Path.Combine(Path.GetDirectoryName(Reflection.Assembly.GetEntryAssembly.Location), productInfo.ImagePath))

    End Sub

    Private Sub btnSfoglia_Click(sender As Object, e As EventArgs) Handles btnSfoglia.Click

        ' The button sits inside a repeater item, so its Parent is the row whose ItemIndex picks
        ' the product.
        Dim pItem As DataRepeaterItem = sender.Parent
        Dim pInfo As ProductInfo = repConnection.DataSource(pItem.ItemIndex)

        Dim [OF] As New OpenFileDialog
        [OF].Title = "Selezionare il file eseguibile per il prodotto " & pInfo.Name
        ' The filter pattern is the exact executable name, so only files with that name are
        ' offered.
        [OF].Filter = "File eseguibile " & pInfo.ProductEXE & "|" & pInfo.ProductEXE
        If [OF].ShowDialog = Windows.Forms.DialogResult.OK Then

            ProductLink.SaveProductLink(pInfo.ProductID, [OF].FileName)

            pItem.Controls("txtDatabaseExe").Text = [OF].FileName

        End If

    End Sub

    Private Sub btnClean_Click(sender As Object, e As EventArgs) Handles btnClean.Click

        Dim pItem As DataRepeaterItem = sender.Parent
        Dim pInfo As ProductInfo = repConnection.DataSource(pItem.ItemIndex)

        ' An empty string, not Nothing, is stored as the cleared link.
        ProductLink.SaveProductLink(pInfo.ProductID, "")

        pItem.Controls("txtDatabaseExe").Text = ""

    End Sub

    Private Sub btnChiudi_Click(sender As Object, e As EventArgs) Handles btnChiudi.Click

        Me.Close()

    End Sub

    Private Sub btnAutoConfiguraTutti_Click(sender As Object, e As EventArgs) Handles btnAutoConfiguraTutti.Click

        ' Must match the filter in InitialazeLink so exactly the listed products are configured.
        Dim pSource As List(Of ProductInfo) = (From x As ProductInfo In ProductSettings.Current.ProductList Where License.CurrentProductInfo.LinkedProducts.Contains(x.ProductID)).ToList

        For Each pInfo As ProductInfo In pSource

            ' The current link is kept so it can be restored if the search finds nothing.
            Dim pLink As String = ProductLink.GetProductLink(pInfo.ProductID)
            ProductLink.SaveProductLink(pInfo.ProductID, "")
            ' With the saved link cleared, GetProductLink searches and saves the executable it finds;
            ' when it finds none, the previous link is saved back.
            If ProductLink.GetProductLink(pInfo.ProductID) Is Nothing Then ProductLink.SaveProductLink(pInfo.ProductID, If(pLink, ""))

        Next

        ' Rebinding redraws every row, so the text boxes show the links just saved.
        InitialazeLink()

    End Sub

#End Region

End Class
