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

    ''' <summary>
    ''' Each row writes one command line and names the filter box that should receive the value and
    ''' the search tab that should be selected. The CF and name commands select tab 1, while the
    ''' IDIMMOBB command puts 345 into txtFiltroNumero and selects tab 0.
    ''' </summary>
    <Theory>
    <InlineData(ProductLink.TARSU_CMD_ESPLORA_DATI_CF & ",RSSMRA80A01H501U", "txtFiltroCodiceFiscale", "RSSMRA80A01H501U", 1)>
    <InlineData(ProductLink.TARSU_CMD_ESPLORA_DATI_DENOMINAZIONE & ",ROSSI,MARIO", "txtFiltroDenominazione", "ROSSI", 1)>
    <InlineData(ProductLink.TARSU_CMD_ESPLORA_DATI_IDIMMOBB & ",,12,345,1", "txtFiltroNumero", "345", 0)>
    Public Sub Ascolto_EsploraDati_ApreEsploraConIlFiltro(riga As String, casella As String, atteso As String, scheda As Integer)
        DatabaseDiProva.NuovoDatabase()
        Dim comandi As String = Path.Combine(DatabaseDiProva.CartellaProgramma, ProductLink.FILE_COMANDI)
        ' The file holds only this line, so the command is at the top of the file, where the
        ' listener reads it.
        IO.File.WriteAllText(comandi, riga & vbCrLf)

        Dim principale As New frmMain
        ' Reading Handle creates the native window without showing the form, so the form exists as
        ' a window while the listener runs on another thread.
        Dim handle As IntPtr = principale.Handle
        Dim filtro As String = Nothing
        ' The value -1 tells an unread tab index apart from a real index of 0.
        Dim schedaAperta As Integer = -1
        ' A WinForms timer ticks on the UI thread, so it runs only while the loop below pumps
        ' messages with DoEvents.
        Dim chiusura As New Windows.Forms.Timer With {.Interval = 200}
        AddHandler chiusura.Tick, Sub()
                                      Dim esplora = Application.OpenForms.OfType(Of frmEsploraTarsu).FirstOrDefault()
                                      If esplora Is Nothing Then Return
                                      ' The first tick that finds the explore window takes the
                                      ' filter text and the tab index, then closes the window so
                                      ' the wait loop ends.
                                      filtro = esplora.Controls.Find(casella, True)(0).Text
                                      schedaAperta = CType(esplora.Controls.Find("tabRicerca", True)(0), TabControl).SelectedIndex
                                      esplora.Close()
                                  End Sub
        chiusura.Start()

        ' The private DoWork handler is called through reflection on a plain thread, with
        ' principale as sender and no event arguments. Making it a background thread keeps a
        ' listener that never returns from holding the process open.
        Dim ascolto As New Thread(Sub() GetType(frmMain).GetMethod("bckComandi_DoWork", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(principale, {principale, Nothing}))
        ascolto.IsBackground = True
        ascolto.Start()
        ' After 20 seconds filtro is still Nothing, and the first assert fails instead of the test
        ' hanging.
        Dim limite As Date = Now.AddSeconds(20)
        While filtro Is Nothing AndAlso Now < limite
            Application.DoEvents()
            Thread.Sleep(20)
        End While
        chiusura.Stop()
        principale.Dispose()

        Assert.Equal(atteso, filtro)
        Assert.Equal(scheda, schedaAperta)
        ' The listener overwrites a command it has consumed with "*", which marks the line as
        ' read.
        Assert.Equal("*", IO.File.ReadAllLines(comandi)(0))
        IO.File.Delete(comandi)
    End Sub

End Class
