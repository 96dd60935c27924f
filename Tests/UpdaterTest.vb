Imports System.IO
Imports Xunit

''' <summary>
''' "Controlla aggiornamenti" di frmMain: ControllaAggiornamento(16) in un dominio con la configurazione
''' di Tarsu.exe.config (sorgente Aggiornamenti/UltimaBuild.txt accanto al programma, qui la cartella
''' dei test), senza i messaggi.
''' </summary>
Public Class UpdaterTest
    Implements IDisposable

    Public Class Controllo
        Inherits MarshalByRefObject
        Public Function NuovaBuild() As Boolean
            Return New Updater.Classi.Aggiornamento().ControllaAggiornamento(16, False)
        End Function
    End Class

    Private ReadOnly cartella As String = Path.Combine(DatabaseDiProva.CartellaProgramma, "Aggiornamenti")
    Private ReadOnly dominio As AppDomain

    Public Sub New()
        Directory.CreateDirectory(cartella)
        dominio = AppDomain.CreateDomain("Tarsu", Nothing, New AppDomainSetup With {
            .ApplicationBase = DatabaseDiProva.CartellaProgramma,
            .ConfigurationFile = Path.Combine(DatabaseDiProva.CartellaProgramma, "Tarsu.exe.config")})
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        AppDomain.Unload(dominio)
        Directory.Delete(cartella, True)
    End Sub

    Private Function NuovaBuild() As Boolean
        Return CType(dominio.CreateInstanceAndUnwrap(GetType(Controllo).Assembly.FullName, GetType(Controllo).FullName), Controllo).NuovaBuild()
    End Function

    <Theory>
    <InlineData("17", True)>
    <InlineData("16", False)>
    <InlineData("15", False)>
    Public Sub ControllaAggiornamento_LeggeLaSorgenteLocale(ultima As String, attesa As Boolean)
        File.WriteAllText(Path.Combine(cartella, "UltimaBuild.txt"), ultima)
        Assert.Equal(attesa, NuovaBuild())
    End Sub

    ''' <summary>Senza sorgente l'eccezione arriva a frmMain, che mostra il suo avviso.</summary>
    <Fact>
    Public Sub ControllaAggiornamento_SorgenteMancante_Errore()
        Assert.Throws(Of FileNotFoundException)(Function() NuovaBuild())
    End Sub

End Class
