Imports System.IO
Imports LicenseManager
Imports Microsoft.Win32

''' <summary>
''' Un database nuovo, fatto dallo schema distribuito (Database\Tarsu.sql) e configurato come fa l'avvio:
''' NomeDatabase nel registro del prodotto, ProductConfiguration.Init e Dichiarazioni.InizializzaConnessioneDatabase.
''' </summary>
Public Module DatabaseDiProva

    Public ReadOnly Property CartellaProgramma As String
        Get
            Return AppDomain.CurrentDomain.BaseDirectory
        End Get
    End Property

    ''' <summary>Un file di esempio di Dati\, copiato accanto ai test.</summary>
    Public Function FileDati(nome As String) As String
        Return Path.Combine(CartellaProgramma, "Dati", nome)
    End Function

    ''' <summary>Una cartella nuova e vuota sotto la cartella temporanea.</summary>
    Public Function NuovaCartella(ParamArray sotto As String()) As String
        Dim cartella As String = Path.Combine({Path.GetTempPath(), "TarsuTest", Guid.NewGuid().ToString("N")}.Concat(sotto).ToArray())
        Directory.CreateDirectory(cartella)
        Return cartella
    End Function

    ''' <summary>Crea il database in una cartella nuova (Dati dentro una radice propria) e lo rende quello in uso.</summary>
    Public Function NuovoDatabase() As String
        Dim cartella As String = NuovaCartella("Programma", "Dati")
        Dim file As String = Path.Combine(cartella, "Tarsu.mdb")
        EseguiScript(file, Path.Combine(CartellaProgramma, "Database", "Tarsu.sql"))
        UsaDatabase(file)
        Return file
    End Function

    Public Sub UsaDatabase(file As String)
        License.CurrentProductInfo = ProductSettings.Current.GetProductInfo(ProductInfo.ProductType.LeggiTarsu)
        Registry.CurrentUser.CreateSubKey(License.CurrentProductInfo.PathConfig).SetValue("NomeDatabase", file)
        ProductConfiguration.Init()
        Tarsu.Dichiarazioni.InizializzaConnessioneDatabase()
    End Sub

    ''' <summary>
    ''' frmMain estrae il convertitore PDF a ogni avvio se la sua cartella manca (con un messaggio se non ci
    ''' riesce): qui è già estratto. Il licenziatario è quello che il controllo della licenza ha letto.
    ''' </summary>
    Public Sub PreparaFinestraPrincipale()
        Directory.CreateDirectory(Tarsu.Docfa.PathConverterPdf)
        License.CurrentSerialInfo.Comune = "Comune di prova"
    End Sub

    ''' <summary>Esegue uno script SQL con sqlite3 (il motore dietro lo stand-in Jet).</summary>
    Public Sub EseguiScript(file As String, script As String)
        Dim psi As New ProcessStartInfo("sqlite3", """" & file & """") With {.UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardError = True}
        Using p As Process = Process.Start(psi)
            p.StandardInput.Write(IO.File.ReadAllText(script))
            p.StandardInput.Close()
            Dim errore As String = p.StandardError.ReadToEnd()
            p.WaitForExit()
            If p.ExitCode <> 0 Then Throw New Exception("sqlite3: " & errore)
        End Using
    End Sub

End Module
