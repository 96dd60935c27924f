Imports System.IO
Imports System.Windows.Forms
Imports LicenseManager
Imports Microsoft.Win32
Imports Xunit

''' <summary>
''' La configurazione di Leggi Tarsu nel registro (HKCU\Software\LeggiTarsu), le licenze condivise,
''' le connessioni e i collegamenti ai prodotti e le due finestre che li configurano.
''' Ogni test rimette i valori della chiave come li ha trovati.
''' </summary>
Public Class ConfigurazioneTest
    Implements IDisposable

    Private ReadOnly chiave As RegistryKey
    Private ReadOnly precedenti As New Dictionary(Of String, Object)
    Private ReadOnly cartelle As New List(Of String)

    Public Sub New()
        License.CurrentProductInfo = ProductSettings.Current.GetProductInfo(ProductInfo.ProductType.LeggiTarsu)
        chiave = Registry.CurrentUser.CreateSubKey(License.CurrentProductInfo.PathConfig)
        For Each nome In chiave.GetValueNames()
            precedenti(nome) = chiave.GetValue(nome)
            If nome <> "Seriale" Then chiave.DeleteValue(nome)
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each nome In chiave.GetValueNames()
            If nome <> "Seriale" Then chiave.DeleteValue(nome)
        Next
        For Each p In precedenti
            If p.Key <> "Seriale" Then chiave.SetValue(p.Key, p.Value)
        Next
        ProductConfiguration.Init()
        For Each c In cartelle
            Directory.Delete(c, True)
        Next
    End Sub

    Private Sub Imposta(ParamArray nomiValori As String())
        For i = 0 To nomiValori.Length - 1 Step 2
            If nomiValori(i + 1) IsNot Nothing Then chiave.SetValue(nomiValori(i), nomiValori(i + 1))
        Next
    End Sub

    ''' <summary>Un file di nome dato, di una certa lunghezza, in una cartella nuova che il test elimina.</summary>
    Private Function NuovoFile(radice As String, relativo As String, Optional lunghezza As Integer = 1) As String
        Dim file = Path.Combine(radice, relativo)
        Directory.CreateDirectory(Path.GetDirectoryName(file))
        IO.File.WriteAllBytes(file, New Byte(lunghezza - 1) {})
        Return file
    End Function

    Private Function NuovaRadice(Optional sotto As String = Nothing) As String
        Dim radice = Path.Combine(If(sotto, Path.GetTempPath()), "TarsuConfigurazioneTest_" & Guid.NewGuid().ToString("N"))
        cartelle.Add(radice)
        Return radice
    End Function

    <Theory>
    <InlineData(Nothing, Nothing, Nothing, Nothing, False, False, True, False)>
    <InlineData("1", "1", "0", "1", True, False, False, True)>
    <InlineData("0", "1", "", "", False, True, True, False)>
    Public Sub Init_FlagDalRegistro(gedatEnterprise As String, accertaTu As String, online As String, pdf As String,
                                   attesoGedat As Boolean, attesoAccerta As Boolean, attesoOnline As Boolean, attesoPdf As Boolean)
        Imposta("GEDATEnterprise", gedatEnterprise, "AccertaTU", accertaTu, "AbiltaContenutiOnline", online, "StampaPDFMassiva", pdf,
                "SQLServerHost", "host", "SQLServerDatabase", "db", "SQLServerUsername", "utente", "SQLServerPassword", "segreta")
        ProductConfiguration.Init()
        With ProductConfiguration.Current
            Assert.Equal({attesoGedat, attesoAccerta, attesoOnline, attesoPdf}, {.GEDATEnterpise, .AccertaTu, .AbiltaContenutiOnline, .EsportazioneMassivaPDFAbilitata})
            Assert.Equal(If(attesoGedat, "host", Nothing), .SQLServerHost)
        End With
    End Sub

    ''' <summary>Il numero di licenze è in binario; i loro valori hanno per suffisso l'Indice.</summary>
    <Theory>
    <InlineData("101", 5)>
    <InlineData("10", 2)>
    <InlineData("0", 0)>
    <InlineData("", 0)>
    Public Sub Init_LicenzeComuni(numero As String, attese As Integer)
        Imposta("LicenzaComuni", numero)
        For i = 1 To 5
            Imposta("NomeComune" & i, "Comune" & i, "NomeDatabase" & i, "/dati" & i & "/Tarsu.mdb")
        Next
        ProductConfiguration.Init()
        Dim licenze = ProductConfiguration.Current.ElencoLicenzeComune
        Assert.Equal(Enumerable.Range(1, attese), licenze.Select(Function(l) l.Indice))
        Assert.Equal(Enumerable.Range(1, attese).Select(Function(i) "Comune" & i), licenze.Select(Function(l) l.NomeComune))
        Assert.Equal(Enumerable.Range(1, attese).Select(Function(i) "/dati" & i & "/Tarsu.mdb"), licenze.Select(Function(l) l.NomeDataBase))
    End Sub

    ''' <summary>Un comune sconosciuto usa la prima licenza; il database diventa quello della licenza.</summary>
    <Theory>
    <InlineData("Comune2", 2)>
    <InlineData("Sconosciuto", 1)>
    Public Sub UtilizzaLicenza_SceglieLaLicenza(comune As String, indice As Integer)
        Imposta("NomeDatabase", "/base/Tarsu.mdb", "LicenzaComuni", "10", "NomeComune1", "Comune1", "NomeComune2", "Comune2",
                "NomeDatabase1", "/dati1/Tarsu.mdb", "NomeDatabase2", "/dati2/Tarsu.mdb")
        ProductConfiguration.Init()
        ProductConfiguration.Current.UtilizzaLicenza(comune)
        Assert.Equal(indice, ProductConfiguration.Current.LicenzaUtilizzata.Indice)
        Assert.Equal("/dati" & indice & "/Tarsu.mdb", ProductConfiguration.Current.NomeDatabase)
    End Sub

    ''' <summary>
    ''' Con la licenza 2 in uso: il database di LeggiDocfa si cerca due livelli sopra quello della licenza
    ''' (il più grande trovato) e si salva col suffisso 2; un valore salvato vale più della ricerca.
    ''' </summary>
    <Fact>
    Public Sub ProductConnection_CercaESalvaColSuffissoDellaLicenza()
        Dim radice = NuovaRadice()
        NuovoFile(radice, "Vecchio/LeggiDocfa.mdb", 10)
        Dim grande = NuovoFile(radice, "LeggiDocfa/LeggiDocfa.mdb", 100)
        Imposta("LicenzaComuni", "10", "NomeComune2", "Comune2", "NomeDatabase2", Path.Combine(radice, "Dati", "Tarsu.mdb"))
        ProductConfiguration.Init()
        ProductConfiguration.Current.UtilizzaLicenza("Comune2")

        Assert.Equal(grande, ProductConnection.GetProductConnection(ProductInfo.ProductType.LeggiDocfa))
        Assert.Equal(grande, chiave.GetValue("ConnessioneLeggiDocfa2"))
        Assert.Null(chiave.GetValue("ConnessioneLeggiDocfa"))
        Assert.True(ProductConnection.ProductConnectionIsValid(ProductInfo.ProductType.LeggiDocfa))

        ProductConnection.SaveProducConnection(ProductInfo.ProductType.LeggiDocfa, "/altrove/LeggiDocfa.mdb")
        Assert.Equal("/altrove/LeggiDocfa.mdb", ProductConnection.GetProductConnection(ProductInfo.ProductType.LeggiDocfa))
        Assert.False(ProductConnection.ProductConnectionIsValid(ProductInfo.ProductType.LeggiDocfa))
    End Sub

    Private Shared Function Riga(f As Form) As Control
        Dim righe = f.Controls.Find("repConnection", True)(0).Controls
        Return Assert.Single(righe.Cast(Of Control))
    End Function

    Private Shared Sub Clic(contenitore As Control, nome As String)
        CType(contenitore.Controls.Find(nome, True)(0), Button).PerformClick()
    End Sub

    ''' <summary>
    ''' "Configurazione connessione prodotti": la riga di Leggi Docfa trova il database due livelli sopra
    ''' quello di Tarsu e lo salva; C la svuota, "Autoconfigura tutti" lo ritrova; chiusa la finestra, DBDocfa apre quello.
    ''' </summary>
    <Fact>
    Public Sub FinestraConnessioni_Trova_Pulisce_Riconfigura()
        Dim database = DatabaseDiProva.NuovoDatabase()
        Dim programma = Directory.GetParent(database).Parent.FullName
        cartelle.Add(Directory.GetParent(programma).FullName)
        Dim docfa = NuovoFile(programma, "LeggiDocfa/LeggiDocfa.mdb")

        Using f As New frmConfigureConnection
            f.Show()
            Dim r = Riga(f)
            Assert.Equal("Leggi Docfa", r.Controls("lblProductName").Text)
            Assert.Equal(docfa, r.Controls("txtDatabasePath").Text)
            Assert.NotNull(CType(r.Controls("pbxProductIcon"), PictureBox).BackgroundImage)
            Assert.True(r.Controls("lblConnesso").Visible)
            Assert.False(r.Controls("lblNonConnesso").Visible)
            Assert.Equal(docfa, chiave.GetValue("ConnessioneLeggiDocfa"))

            Clic(r, "btnClean")
            Assert.Equal("", r.Controls("txtDatabasePath").Text)
            Assert.True(r.Controls("lblNonConnesso").Visible)
            Assert.Equal("", chiave.GetValue("ConnessioneLeggiDocfa"))

            Clic(f, "btnAutoConfiguraTutti")
            Assert.Equal(docfa, Riga(f).Controls("txtDatabasePath").Text)
            Assert.Equal(docfa, chiave.GetValue("ConnessioneLeggiDocfa"))
        End Using

        ' Aperta e chiusa da File di frmMain, la connessione passa subito a DBDocfa, senza riavviare.
        Tarsu.Dichiarazioni.DBDocfa.NomeDataBase = ""
        DatabaseDiProva.PreparaFinestraPrincipale()
        Dim chiudi As New Timer With {.Interval = 100}
        AddHandler chiudi.Tick, Sub() Application.OpenForms.OfType(Of frmConfigureConnection)().FirstOrDefault()?.Close()
        Using principale As New Tarsu.frmMain
            principale.Show()
            chiudi.Start()
            CType(principale.MainMenuStrip.Items("FileToolStripMenuItem"), ToolStripMenuItem).DropDownItems("ToolStripMenuItem4").PerformClick()
            chiudi.Stop()
        End Using
        Assert.Equal(docfa, Tarsu.Dichiarazioni.DBDocfa.NomeDataBase)
    End Sub

    ''' <summary>
    ''' "Autoconfigura tutti" senza nulla da trovare sotto la cartella di ricerca: la connessione e il
    ''' collegamento scelti con "Sfoglia..." restano salvati, non si cancellano.
    ''' </summary>
    <Fact>
    Public Sub Autoconfigura_NienteDaTrovare_TieneIPercorsiScelti()
        Dim database = NuovoFile(NuovaRadice(), "Dati/Tarsu.mdb")
        Dim docfa = NuovoFile(NuovaRadice(), "Altrove/LeggiDocfa.mdb")
        Dim gedat = NuovoFile(NuovaRadice(), "Altrove/Gedat.exe")
        Imposta("NomeDatabase", database, "ConnessioneLeggiDocfa", docfa, "LinkGedat", gedat)
        ProductConfiguration.Init()

        Using f As New frmConfigureConnection
            f.Show()
            Clic(f, "btnAutoConfiguraTutti")
            Assert.Equal(docfa, Riga(f).Controls("txtDatabasePath").Text)
            Assert.Equal(docfa, chiave.GetValue("ConnessioneLeggiDocfa"))
        End Using
        Using f As New frmConfigureLink
            f.Show()
            Clic(f, "btnAutoConfiguraTutti")
            Assert.Equal(gedat, Riga(f).Controls("txtDatabaseExe").Text)
            Assert.Equal(gedat, chiave.GetValue("LinkGedat"))
        End Using
    End Sub

    ''' <summary>
    ''' "Configurazione collegamento prodotti": l'eseguibile di GEDAT si cerca sotto la cartella sopra
    ''' quella del programma (qui quella dei test).
    ''' </summary>
    <Fact>
    Public Sub FinestraCollegamenti_Trova_Pulisce_Riconfigura()
        Dim sopra = Directory.GetParent(Path.GetDirectoryName(GetType(ProductLink).Assembly.Location)).FullName
        Dim gedat = NuovoFile(NuovaRadice(sopra), "Gedat/Gedat.exe", 100000)

        Using f As New frmConfigureLink
            f.Show()
            Dim r = Riga(f)
            Assert.Equal("GEDAT", r.Controls("lblProductName").Text)
            Assert.Equal(gedat, r.Controls("txtDatabaseExe").Text)
            Assert.Equal(gedat, chiave.GetValue("LinkGedat"))

            Clic(r, "btnClean")
            Assert.Equal("", r.Controls("txtDatabaseExe").Text)
            Assert.Equal("", chiave.GetValue("LinkGedat"))

            Clic(f, "btnAutoConfiguraTutti")
            Assert.Equal(gedat, Riga(f).Controls("txtDatabaseExe").Text)
        End Using
    End Sub

End Class
