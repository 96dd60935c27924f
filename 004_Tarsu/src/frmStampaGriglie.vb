''' <summary>
''' Shows a file in the embedded web browser and lets the user print it; callers set NomeFile and
''' then call VisualizzaDocumento.
''' </summary>
Public Class frmStampaGriglie

    Private mNomeFile As String
    Public Property NomeFile() As String
        Get
            NomeFile = mNomeFile
        End Get
        Set(ByVal value As String)
            mNomeFile = value
        End Set
    End Property

    Private Sub frmStampaGriglie_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
    End Sub

    Public Sub VisualizzaDocumento()
        ' An unset or empty name leaves the browser unchanged; otherwise the name must form a
        ' valid absolute Uri.
        If NomeFile <> "" Then
            webBrowser.Url = New Uri(NomeFile)
        End If
    End Sub

    Private Sub btnStampa_Click(sender As System.Object, e As System.EventArgs) Handles btnStampa.Click
        webBrowser.ShowPrintDialog()
    End Sub
End Class
