Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports LicenseManager
Imports Tarsu
Imports Xunit

''' <summary>
''' L'ascolto dei comandi di frmMain: una riga messa in cima a Comandi.dat da un altro prodotto apre
''' la finestra Esplora dati con il filtro ricevuto, e la riga viene segnata come letta.
''' </summary>
Public Class ComandiTest

    <Fact>
    Public Sub Ascolto_EsploraDatiCF_ApreEsploraConIlFiltro()
        DatabaseDiProva.NuovoDatabase()
        Dim comandi As String = Path.Combine(DatabaseDiProva.CartellaProgramma, ProductLink.FILE_COMANDI)
        IO.File.WriteAllText(comandi, ProductLink.TARSU_CMD_ESPLORA_DATI_CF & ",RSSMRA80A01H501U" & vbCrLf)

        Dim principale As New frmMain
        Dim handle As IntPtr = principale.Handle
        Dim filtro As String = Nothing
        Dim chiusura As New Windows.Forms.Timer With {.Interval = 200}
        AddHandler chiusura.Tick, Sub()
                                      Dim esplora = Application.OpenForms.OfType(Of frmEsploraTarsu).FirstOrDefault()
                                      If esplora Is Nothing Then Return
                                      filtro = esplora.Controls.Find("txtFiltroCodiceFiscale", True)(0).Text
                                      esplora.Close()
                                  End Sub
        chiusura.Start()

        Dim ascolto As New Thread(Sub() GetType(frmMain).GetMethod("bckComandi_DoWork", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(principale, {principale, Nothing}))
        ascolto.IsBackground = True
        ascolto.Start()
        Dim limite As Date = Now.AddSeconds(20)
        While filtro Is Nothing AndAlso Now < limite
            Application.DoEvents()
            Thread.Sleep(20)
        End While
        chiusura.Stop()
        principale.Dispose()

        Assert.Equal("RSSMRA80A01H501U", filtro)
        Assert.Equal("*", IO.File.ReadAllLines(comandi)(0))
        IO.File.Delete(comandi)
    End Sub

End Class
