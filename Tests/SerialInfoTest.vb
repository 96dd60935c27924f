Imports System.Text
Imports LicenseManager
Imports Microsoft.Win32
Imports Xunit

''' <summary>
''' Solo seriali da rifiutare: nessuno nomina un prodotto esistente (15, 16 non ci sono).
''' </summary>
Public Class SerialInfoTest
    Implements IDisposable

    Private ReadOnly chiave As RegistryKey
    Private ReadOnly accertaTuPrecedente As Object

    Public Sub New()
        License.CurrentProductInfo = ProductSettings.Current.GetProductInfo(ProductInfo.ProductType.LeggiTarsu)
        chiave = Registry.CurrentUser.CreateSubKey(License.CurrentProductInfo.PathConfig)
        ' The value is saved and then removed, so every test starts with it absent and Dispose can
        ' put it back.
        accertaTuPrecedente = chiave.GetValue(ProductConfiguration.CONF_NAME_ACCERTA_TU)
        chiave.DeleteValue(ProductConfiguration.CONF_NAME_ACCERTA_TU, False)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' CurrentSerialInfo is shared, so it is reset to keep the next test from inheriting a
        ' rejected serial.
        License.CurrentSerialInfo = New SerialInfo()
        chiave.DeleteValue(ProductConfiguration.CONF_NAME_ACCERTA_TU, False)
        If accertaTuPrecedente IsNot Nothing Then chiave.SetValue(ProductConfiguration.CONF_NAME_ACCERTA_TU, accertaTuPrecedente)
    End Sub

    Private Shared Function Base64(testo As String) As String
        ' Base64 of the UTF-8 bytes, the form in which the tests pass well-formed text as a
        ' serial.
        Return Convert.ToBase64String(Encoding.UTF8.GetBytes(testo))
    End Function

    <Theory>
    <InlineData(Nothing)>
    <InlineData("non è base64!")>
    <InlineData("MTU=")>
    <InlineData("15||Mario||Rossi||Roma")>
    <InlineData("15||Mario||Rossi||Roma||m@r.it||in più")>
    Public Sub Decripta_Malformato_Rifiuta(seriale As String)
        ' Only texts with "||" are encoded; Nothing, the non-Base64 text and the already-encoded
        ' value are passed as written. The two encoded cases have four and six fields, one fewer
        ' and one more than the accepted form.
        If seriale IsNot Nothing AndAlso seriale.Contains("||") Then seriale = Base64(seriale)
        License.CurrentSerialInfo = New SerialInfo With {.Serial = seriale}
        Dim ex = Assert.Throws(Of Exception)(Sub() License.CurrentSerialInfo.Decripta())
        Assert.Equal("Seriale non accettabile", ex.Message)
        ' The same malformed serial makes LoadSerialInfo return False instead of throwing.
        Assert.False(License.LoadSerialInfo())
    End Sub

    ''' <summary>Ben formato ma per altri prodotti: "15" contiene la cifra 5 di Leggi Tarsu, ma non è 5.</summary>
    <Theory>
    <InlineData("15||Mario||Rossi||Roma||m@r.it")>
    <InlineData("||Mario||Rossi||Roma||m@r.it")>
    <InlineData("6,15||Mario||Rossi||Roma||m@r.it")>
    Public Sub LoadSerialInfo_AltroProdotto_Rifiuta(seriale As String)
        ' Each serial has five fields; the first, the part before the first "||", never names the
        ' current product, so loading returns False.
        License.CurrentSerialInfo = New SerialInfo With {.Serial = Base64(seriale)}
        Assert.False(License.LoadSerialInfo())
    End Sub

    ''' <summary>Senza seriale salvato: la finestra di attivazione annullata rifiuta la licenza ed è già chiusa.</summary>
    <Fact>
    Public Sub Validate_SenzaSeriale_AnnullaRifiutaEChiudeLaFinestra()
        Dim seriale = chiave.GetValue("Seriale")
        ' The saved serial is removed so that Validate has to open the activation window; it is
        ' written back in the Finally.
        chiave.DeleteValue("Seriale", False)
        Dim attivazione As frmMailSeriale = Nothing
        Dim annulla As New Timer With {.Interval = 100}
        ' Polls every 100 ms for an open activation window and cancels it; setting DialogResult
        ' closes a form that is shown modally.
        AddHandler annulla.Tick, Sub()
                                     Dim aperta = Application.OpenForms.OfType(Of frmMailSeriale)().FirstOrDefault()
                                     If aperta Is Nothing Then Return
                                     attivazione = aperta
                                     aperta.DialogResult = DialogResult.Cancel
                                 End Sub
        annulla.Start()
        Try
            Assert.False(License.Validate(ProductInfo.ProductType.LeggiTarsu))
        Finally
            annulla.Stop()
            ' The serial is restored even if Validate throws or the assertion fails.
            If seriale IsNot Nothing Then chiave.SetValue("Seriale", seriale)
        End Try
        ' attivazione is set only if the handler found the window; if it never opened, this line
        ' throws and the test fails.
        Assert.True(attivazione.IsDisposed)
    End Sub

End Class
