' Shows each licensed product as a row in a DataRepeater and lets the user pick, clear or
' auto-detect its database path. Loading binds the repeater to a list of products filtered by the
' current licence, and DrawItem fills each row from ProductConnection. Each row button finds its
' product through its parent row's ItemIndex into that same list, saves through ProductConnection,
' and then updates only that row's controls. Row indexes match the products only while the bound
' list is the one from the last InitialazeConnection call.
Imports Microsoft.VisualBasic.PowerPacks
Imports System.Reflection
Imports System.IO

Public Class frmConfigureConnection

    Private Sub frmConfigureConnection_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitialazeConnection()
    End Sub

    Public Sub InitialazeConnection()

        ' Clear first, because this method runs again after auto-configuration and adding a second
        ' binding to the same Text property would throw.
        lblProductName.DataBindings.Clear()
        lblProductName.DataBindings.Add("Text", "", "Name")

        'Carico solo i prodotti su cui ho la licenza
        repConnection.DataSource = (From x In ProductSettings.Current.ProductList Where License.CurrentProductInfo.ConnectedProducts.Contains(x.ProductID)).ToList()
    End Sub

    Private Sub repConnection_DrawItem(sender As Object, e As DataRepeaterItemEventArgs) Handles repConnection.DrawItem
        Dim mProductInfo As ProductInfo
        ' DataSource holds the List(Of ProductInfo) set in InitialazeConnection, so the row's
        ' ItemIndex is a direct position in it.
        mProductInfo = repConnection.DataSource(e.DataRepeaterItem.ItemIndex)

        e.DataRepeaterItem.Controls("txtDatabasePath").Text = ProductConnection.GetProductConnection(mProductInfo.ProductID)
        e.DataRepeaterItem.Controls("lblConnesso").Visible = ProductConnection.ProductConnectionIsValid(mProductInfo.ProductID)
        ' The second label is derived from the first, so exactly one of the two is shown.
        e.DataRepeaterItem.Controls("lblNonConnesso").Visible = Not e.DataRepeaterItem.Controls("lblConnesso").Visible
        ' ImagePath is resolved relative to the folder of the running executable, not the current
        ' directory.
        CType(e.DataRepeaterItem.Controls("pbxProductIcon"), PictureBox).BackgroundImage = Image.FromFile(Path.Combine(Path.GetDirectoryName(Assembly.GetEntryAssembly.Location), mProductInfo.ImagePath))
    End Sub

    Private Sub btnSfoglia_Click(sender As  Object, e As  System.EventArgs) Handles btnSfoglia.Click
        Dim dlgOpen As OpenFileDialog
        Dim mProductInfo As ProductInfo
        Dim mdri As DataRepeaterItem
        ' This works only while the button sits directly on the repeater row, so that its Parent
        ' is the DataRepeaterItem.
        mdri = sender.Parent
        mProductInfo = repConnection.DataSource(mdri.ItemIndex)

        dlgOpen = New OpenFileDialog
        dlgOpen.Title = "Selezionare il file di dati per il prodotto " & mProductInfo.Name
        ' ProductDB is used as both the label and the pattern, so for "data.mdb" the filter is
        ' "File di database data.mdb|data.mdb" and only files with that exact name are listed.
        dlgOpen.Filter = "File di database " & mProductInfo.ProductDB & "|" & mProductInfo.ProductDB

        If dlgOpen.ShowDialog = Windows.Forms.DialogResult.OK Then
            ProductConnection.SaveProducConnection(mProductInfo.ProductID, dlgOpen.FileName)
            mdri.Controls("txtDatabasePath").Text = dlgOpen.FileName
            ' The row shows connected as soon as the path is saved, without the validity check
            ' DrawItem uses.
            mdri.Controls("lblConnesso").Visible = True
            mdri.Controls("lblNonConnesso").Visible = Not mdri.Controls("lblConnesso").Visible
        End If
    End Sub

    Private Sub btnClean_Click(sender As System.Object, e As System.EventArgs) Handles btnClean.Click
        Dim mProductInfo As ProductInfo
        Dim mdri As DataRepeaterItem
        mdri = sender.Parent
        mProductInfo = repConnection.DataSource(mdri.ItemIndex)
        ' An empty string is saved as the cleared value, the same one auto-configuration writes
        ' before searching.
        ProductConnection.SaveProducConnection(mProductInfo.ProductID, "")
        mdri.Controls("txtDatabasePath").Text = ""
        mdri.Controls("lblConnesso").Visible = False
        mdri.Controls("lblNonConnesso").Visible = Not mdri.Controls("lblConnesso").Visible
    End Sub

    Private Sub btnChiudi_Click(sender As  Object, e As  System.EventArgs) Handles btnChiudi.Click
        Me.Close()
    End Sub

    Private Sub btnAutoConfiguraTutti_Click(sender As  Object, e As  System.EventArgs) Handles btnAutoConfiguraTutti.Click
        Dim mConnectedListProduct As List(Of ProductInfo)
        ' Same licence filter as InitialazeConnection; keep the two in step so every listed
        ' product is configured.
        mConnectedListProduct = (From x In ProductSettings.Current.ProductList Where License.CurrentProductInfo.ConnectedProducts.Contains(x.ProductID)).ToList()
        For Each mProduct As ProductInfo In mConnectedListProduct
            ' Keep the current path so it can be restored if the search finds nothing.
            Dim mPercorso As String = ProductConnection.GetProductConnection(mProduct.ProductID)
            ProductConnection.SaveProducConnection(mProduct.ProductID, "")
            ' With the saved path cleared, GetProductConnection searches and saves the database it
            ' finds; when it finds none, the previous path is saved back.
            If ProductConnection.GetProductConnection(mProduct.ProductID) Is Nothing Then ProductConnection.SaveProducConnection(mProduct.ProductID, If(mPercorso, ""))
        Next
        ' Rebinding makes the repeater redraw each row from the newly saved paths.
        InitialazeConnection()
    End Sub
End Class
