Imports System.IO
Imports LicenseManager
Imports Microsoft.Win32
Imports Xunit

''' <summary>
''' Comandi.dat: SendAction scrive accanto all'eseguibile collegato, GetAction legge accanto a
''' LicenseManager.dll; collegando GEDAT a uno script innocuo nella cartella dei test le due coincidono.
''' </summary>
Public Class ProductLinkTest
    Implements IDisposable

    ''' <summary>
    ''' The folder of the assembly that contains ProductLink; the commands file and the fake
    ''' executable are both placed there.
    ''' </summary>
    Private ReadOnly cartella As String = Path.GetDirectoryName(GetType(ProductLink).Assembly.Location)
    Private ReadOnly comandi As String = Path.Combine(cartella, ProductLink.FILE_COMANDI)
    Private ReadOnly script As String = Path.Combine(cartella, "Gedat.exe")

    Private ReadOnly chiave As RegistryKey
    Private ReadOnly precedenti As New Dictionary(Of String, Object)

    Public Sub New()
        License.CurrentProductInfo = ProductSettings.Current.GetProductInfo(ProductInfo.ProductType.LeggiTarsu)
        chiave = Registry.CurrentUser.CreateSubKey(License.CurrentProductInfo.PathConfig)
        For Each nome In {"LinkGedat", "LinkLeggiDatiTares"}
            precedenti(nome) = chiave.GetValue(nome)
        Next
        ' A commands file left over from an earlier run could otherwise answer GetAction before
        ' anything is sent.
        File.Delete(comandi)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        File.Delete(comandi)
        File.Delete(script)
        For Each p In precedenti
            ' Each value is deleted first and written back only if it existed, so links created by
            ' the tests never outlive them.
            chiave.DeleteValue(p.Key, False)
            If p.Value IsNot Nothing Then chiave.SetValue(p.Key, p.Value)
        Next
    End Sub

    <Fact>
    Public Sub SendAction_GetAction_SetActionAsRead()
        File.WriteAllText(script, "#!/bin/sh" & vbLf & "exit 0" & vbLf)
        ' chmod must finish before the script is linked and the action sent, so the file is
        ' already executable when SendAction uses it.
        Process.Start(New ProcessStartInfo("chmod", "+x """ & script & """") With {.UseShellExecute = False}).WaitForExit()
        ProductLink.SaveProductLink(ProductInfo.ProductType.Gedat, script)

        Dim inviata As New ProductLink.Azione With {.Comando = ProductLink.GEPRA_CMD_ACCERTAMENTO}
        ' The comma inside a parameter and the trailing empty string check that the round trip
        ' keeps values and count intact.
        inviata.Parametri.AddRange({"5", "VIA ROMA, 12", ""})
        ProductLink.SendAction(ProductInfo.ProductType.Gedat, inviata, "utente", "segreta")

        Dim letta As ProductLink.Azione = Nothing
        ProductLink.GetAction(letta)
        Assert.Equal(ProductLink.GEPRA_CMD_ACCERTAMENTO, letta.Comando)
        Assert.Equal({"5", "VIA ROMA, 12", ""}, letta.Parametri)

        ' Once the action is marked as read, GetAction sets the argument to Nothing.
        ProductLink.SetActionAsRead()
        ProductLink.GetAction(letta)
        Assert.Null(letta)

        ' A new send after a read is visible again; an action with no parameters comes back with
        ' an empty list, not Nothing.
        ProductLink.SendAction(ProductInfo.ProductType.Gedat, New ProductLink.Azione With {.Comando = "Apri"}, "utente", "segreta")
        ProductLink.GetAction(letta)
        Assert.Equal("Apri", letta.Comando)
        Assert.Empty(letta.Parametri)
    End Sub

    ''' <summary>LeggiDatiTares: nessun suo eseguibile sotto la cartella dove GetProductLink lo cerca.</summary>
    <Theory>
    <InlineData("", "configurare il collegamento con il prodotto Leggi Dati Tares")>
    <InlineData("/non/esiste/LeggiDatiTares.exe", "non è stato trovato l'eseguibile del prodotto Leggi Dati Tares")>
    Public Sub SendAction_CollegamentoMancante_Errore(collegamento As String, messaggio As String)
        ' An empty link and a missing executable give different messages; in both cases no
        ' commands file may be written.
        ProductLink.SaveProductLink(ProductInfo.ProductType.LeggiDatiTares, collegamento)
        Dim ex = Assert.Throws(Of Exception)(Sub() ProductLink.SendAction(ProductInfo.ProductType.LeggiDatiTares, New ProductLink.Azione With {.Comando = "Apri"}, "", ""))
        Assert.Contains(messaggio, ex.Message)
        Assert.False(File.Exists(comandi))
    End Sub

End Class
