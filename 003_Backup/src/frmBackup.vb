' Lets the user choose where to save a product's backup or which backup file to restore, then runs
' Operations.Backup or Operations.Restore for that product on a background worker. The product
' must be set through Init or Product before the form loads, because every operation passes it on.
' Each Esegui button checks its path box, disables all four buttons, shows the in-progress panel
' and starts its worker. The matching completion handler reports the error message or success and
' re-enables the buttons. The browse buttons only fill the path text boxes that the workers later
' read.
Imports LicenseManager

Public Class frmBackup
    Inherits BackupForm

    ''' <summary>
    ''' Sets the product whose settings entry names the suggested backup file and which every backup
    ''' and restore receives. Call it before the form is shown.
    ''' </summary>
    Public Sub Init(ByVal prod As ProductInfo.ProductType)
        Me.Product = prod
    End Sub
    Private _Product As ProductInfo.ProductType
    Public Property Product() As ProductInfo.ProductType
        Get
            Return _Product
        End Get
        Set(ByVal value As ProductInfo.ProductType)
            _Product = value
        End Set
    End Property

    Private Sub frmBackup_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Product is an enum, so comparing it with Nothing tests for its zero value, which would
        ' also match a product whose value is zero. The warning is shown but the form stays open.
        If Me.Product = Nothing Then
            MessageBox.Show("Attenzione, il form di backup non è stato inizializzato.", "Err")
            Exit Sub
        End If
    End Sub

    Private Sub btnBakSfoglia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBakSfoglia.Click
        Dim backupFileName As String
        ' Reloads the settings, then looks up this product's entry so its Name can be offered as
        ' the default file name in the save dialog.
        ProductSettings.Init()
        With ProductSettings.Current.ProductList.FirstOrDefault(Function(x As ProductInfo) x.ProductID = Product)
            backupFileName = .Name
        End With
        Dim sfd As New SaveFileDialog()
        sfd.Filter = "File di backup *.bak|*.bak"
        sfd.FileName = backupFileName
        sfd.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
        ' On cancel the previous path in the text box is left unchanged.
        If sfd.ShowDialog = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If
        Me.txtBakPath.Text = sfd.FileName
    End Sub

    Private Sub btnResSfoglia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnResSfoglia.Click
        Dim ofd As New OpenFileDialog()
        ofd.Filter = "File di backup *.bak|*.bak"
        ofd.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
        If ofd.ShowDialog = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If
        Me.txtResPath.Text = ofd.FileName
    End Sub

    Private Sub btnBakEsegui_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBakEsegui.Click
        ' A path made only of spaces counts as empty.
        If Me.txtBakPath.Text.Trim = "" Then
            MessageBox.Show("Selezionare il percorso in cui salvare il file di backup generato", "Attenzione")
            Exit Sub
        End If
        ' Disabling the buttons before starting stops a second click from calling RunWorkerAsync
        ' on a worker that is still busy, which would throw.
        Me.DisableButtons()
        bckwrkBackup.RunWorkerAsync()
    End Sub

    Private Sub btnResEsegui_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnResEsegui.Click
        If Me.txtResPath.Text.Trim = "" Then
            MessageBox.Show("Selezionare il file di backup da ripristinare", "Attenzione")
            Exit Sub
        End If
        Me.DisableButtons()
        bckwrkRestore.RunWorkerAsync()
    End Sub

    Public Sub DisableButtons()
        btnBakSfoglia.Enabled = False
        btnBakEsegui.Enabled = False
        btnResSfoglia.Enabled = False
        btnResEsegui.Enabled = False
        pnlOperazioneInCorso.Visible = True
    End Sub

    Public Sub EnableButtons()
        pnlOperazioneInCorso.Visible = False
        btnBakSfoglia.Enabled = True
        btnBakEsegui.Enabled = True
        btnResSfoglia.Enabled = True
        btnResEsegui.Enabled = True
    End Sub

    ''' <summary>
    ''' Runs off the UI thread. An exception thrown by Restore is caught by the BackgroundWorker and
    ''' arrives as e.Error in the completed handler.
    ''' </summary>
    Private Sub bckwrkRestore_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bckwrkRestore.DoWork
        Dim o As New Operations()
        o.Restore(Product, Me.txtResPath.Text)
    End Sub

    ''' <summary>
    ''' Runs once DoWork ends, on success or failure. Both branches then hide the panel and
    ''' re-enable the buttons so another operation can start.
    ''' </summary>
    Private Sub bckwrkRestore_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bckwrkRestore.RunWorkerCompleted
        If Not e.Error Is Nothing Then
            MessageBox.Show(e.Error.Message, "Attenzione")
        Else
            MessageBox.Show("Operazione completata correttamente", "Operazione completata")
        End If
        Me.EnableButtons()
    End Sub

    ''' <summary>
    ''' Follows the same pattern as the restore worker, writing the backup to the path chosen in
    ''' txtBakPath.
    ''' </summary>
    Private Sub bckwrkBackup_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bckwrkBackup.DoWork
        Dim o As New Operations()
        o.Backup(Product, Me.txtBakPath.Text)
    End Sub

    Private Sub bckwrkBackup_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bckwrkBackup.RunWorkerCompleted
        If Not e.Error Is Nothing Then
            MessageBox.Show(e.Error.Message, "Attenzione")
        Else
            MessageBox.Show("Operazione completata correttamente", "Operazione completata")
        End If
        Me.EnableButtons()
    End Sub


End Class
