Imports System.IO
Imports System.Reflection
Imports LicenseManager
Imports Microsoft.Win32
Imports Tarsu
Imports Xunit

''' <summary>
''' Il database del programma dietro il controllo della licenza: configurazione, accesso, aggiornamenti
''' all'avvio, finestra principale con le licenze dei comuni, cambio password e colori delle finestre.
''' </summary>
Public Class DatabaseTest

    ''' <summary>
    ''' This is the path of the distributed schema script, which is also used to build the database
    ''' next to the program.
    ''' </summary>
    Private Shared ReadOnly Property Schema As String
        Get
            Return Path.Combine(DatabaseDiProva.CartellaProgramma, "Database", "Tarsu.sql")
        End Get
    End Property

    ''' <summary>Un database di una release vecchia (Dati\DatabaseVecchio.sql), in una cartella nuova.</summary>
    Private Shared Function DatabaseVecchio() As String
        ' A fresh folder for each call, so every old database is independent.
        Dim file As String = Path.Combine(DatabaseDiProva.NuovaCartella(), "Tarsu.mdb")
        DatabaseDiProva.EseguiScript(file, DatabaseDiProva.FileDati("DatabaseVecchio.sql"))
        Return file
    End Function

    ''' <summary>Il contenuto completo del file (schema e righe), come lo scrive sqlite3 .dump.</summary>
    Private Shared Function Contenuto(file As String) As String
        ' The .dump command writes the whole database as SQL text. Standard output is read to the
        ' end before WaitForExit, so a large dump cannot fill the pipe and stall.
        Dim psi As New ProcessStartInfo("sqlite3", """" & file & """ .dump") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using p As Process = Process.Start(psi)
            Dim testo As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return testo
        End Using
    End Function

    Private Shared Function Trova(contenitore As Control, nome As String) As Control
        ' This searches all descendants and takes the first match; if nothing matches, it throws.
        Return contenitore.Controls.Find(nome, True)(0)
    End Function

    ''' <summary>
    ''' The server choice uses the empty database next to the program, while the client choice uses
    ''' the path typed into the wizard.
    ''' </summary>
    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub Configurazione_ServerOClient_ScriveNomeDatabase(server As Boolean)
        Dim scelto As String = DatabaseDiProva.NuovoDatabase()
        ' La build mette il database vuoto accanto al programma; qui il programma è la cartella dei test.
        Dim locale As String = Path.Combine(DatabaseDiProva.CartellaProgramma, License.CurrentProductInfo.ProductDB)
        If Not File.Exists(locale) Then DatabaseDiProva.EseguiScript(locale, Schema)
        ' Blanking NomeDatabase is what makes Check open the configuration wizard that the timer
        ' drives.
        Registry.CurrentUser.CreateSubKey(License.CurrentProductInfo.PathConfig).SetValue(ProductConfiguration.CONF_NAME_NOME_DATABASE, "")

        Dim passi As Integer = 0
        ' Check blocks while the wizard is open, so the wizard is driven from timer ticks that run
        ' inside the wizard's own message loop.
        Dim guida As New Windows.Forms.Timer With {.Interval = 100}
        AddHandler guida.Tick, Sub()
                                   Dim frm = Application.OpenForms.OfType(Of frmConfigurazione)().FirstOrDefault()
                                   If frm Is Nothing OrElse Not frm.Visible Then Return
                                   passi += 1
                                   ' If the wizard is still visible on a second tick, it is closed
                                   ' so that Check returns and the asserts fail instead of
                                   ' hanging.
                                   If passi > 1 Then frm.Close() : Return ' la procedura guidata non si è chiusa
                                   DirectCast(Trova(frm, If(server, "rdbServer", "rdbClient")), RadioButton).Checked = True
                                   DirectCast(Trova(frm, "btnAvanti"), Button).PerformClick()
                                   ' The client path has an extra page where the database path is
                                   ' typed.
                                   If Not server Then
                                       Trova(frm, "txtPathDatabase").Text = scelto
                                       DirectCast(Trova(frm, "btnAvanti"), Button).PerformClick()
                                   End If
                                   DirectCast(Trova(frm, "btnFine"), Button).PerformClick()
                               End Sub
        guida.Start()
        Dim configurato As Boolean = ProductConfiguration.Check()
        guida.Stop()

        Assert.True(configurato)
        Assert.Equal(If(server, locale, scelto), ProductConfiguration.Current.NomeDatabase)
    End Sub

    <Fact>
    Public Sub Accesso_PrimoAccessoCreaWriteTestEApreFrmMain()
        DatabaseDiProva.NuovoDatabase()
        ' Come prima del primo accesso con questa build.
        Dichiarazioni.DB.ExecQry("DROP TABLE WriteTest")
        ' Dropping WriteTest and setting VersionePrimaLogin to 15 puts the database back in its
        ' state before the first-login step.
        Dichiarazioni.DB.ExecQry("UPDATE DatabaseInfo SET VersionePrimaLogin=15")
        PreparaFinestraPrincipale()
        ' The count is taken first, so main windows left open by other tests do not spoil the +1
        ' check.
        Dim aperte As Integer = Application.OpenForms.OfType(Of frmMain)().Count()

        Using login As New frmLogin
            RisorseGlobali.frmLogIn = login
            Assert.False(Sicurezza.ControllaUsername("admin", "sbagliata"))
            Assert.True(login.EseguiAccesso("admin", "admin"))
            Assert.Equal(aperte + 1, Application.OpenForms.OfType(Of frmMain)().Count())
            Application.OpenForms.OfType(Of frmMain)().Last().Dispose()
        End Using
        ' Un secondo accesso non crea di nuovo WriteTest (CREATE TABLE fallirebbe).
        AggiornamentiVersione.ApplicaPrimaLogin()

        ' There is exactly one row even after a second ApplicaPrimaLogin, and version 16, so the
        ' step ran only once.
        Assert.Equal(1, CInt(JetOdbcTest.Valore("SELECT COUNT(*) FROM WriteTest")))
        Assert.Equal(16, CInt(JetOdbcTest.Valore("SELECT VersionePrimaLogin FROM DatabaseInfo")))
    End Sub

    <Fact>
    Public Sub Aggiornamento_DatabaseVecchio_TuttiIPassiFinoAllaBuild16()
        DatabaseDiProva.UsaDatabase(DatabaseVecchio())

        AggiornamentiVersione.Applica()

        ' The Jet & operator joins both values, so one string checks Versione 16 and
        ' VersionePrimaLogin 1.
        Assert.Equal("16|1", JetOdbcTest.Valore("SELECT Versione & '|' & VersionePrimaLogin FROM DatabaseInfo"))
        Assert.Equal(2, CInt(JetOdbcTest.Valore("SELECT COUNT(*) FROM DatiRichiesta WHERE fIDTipoImport=1")))
        Assert.Equal("N|N", JetOdbcTest.Valore("SELECT IncrociaPlanimetria & '|' & IncrociaDocfa FROM Identificativo"))
        Assert.Equal("N|N", JetOdbcTest.Valore("SELECT CatastoPlanimetrieSincronizzati & '|' & CatastoDocfaSincronizzati FROM Sincronizzazione"))
        Assert.Equal(2, CInt(JetOdbcTest.Valore("SELECT COUNT(*) FROM DatiTipoImport")))
        ' The results are not checked; each query only has to run against the upgraded schema.
        For Each query As String In {"SELECT DatiAtto_Id, Pf_Id, Pnf_Id FROM DatiAtto", "SELECT DatiAtto_Id, Numero, Raccolta FROM Repertorio",
                         "SELECT * FROM DatiNuovi", "SELECT * FROM Provvedimento", "SELECT * FROM CodiceStradaNazionale", "SELECT * FROM CAT_Planimetrie"}
            Dim dt As DataTable = Nothing
            Dichiarazioni.DB.ExecQry(query, dt)
        Next
        ' Le colonne datetime e long create dall'aggiornamento: la data si rilegge come è scritta, l'id è un numero.
        JetOdbcTest.Esegui("INSERT INTO CAT_PlanimetrieImport (IDImport, DataImportazione, NumeroRighe) VALUES (?, ?, ?)", 1, "25/12/2023", 3)
        Assert.Equal("25/12/2023", JetOdbcTest.Valore("SELECT DataImportazione FROM CAT_PlanimetrieImport"))
        ' With a single row whose IDImport is 1, the next ID comes back as the string "2".
        Assert.Equal("2", Dichiarazioni.DB.ProssimoID("IDImport", "CAT_PlanimetrieImport"))
        Assert.IsType(Of Integer)(JetOdbcTest.Valore("SELECT IDImport FROM CAT_PlanimetrieImport"))
    End Sub

    <Fact>
    Public Sub Aggiornamento_DatabaseAttuale_NonCambiaNulla()
        Dim file As String = DatabaseDiProva.NuovoDatabase()
        ' Comparing the dumps before and after shows that neither step writes anything to a
        ' current database.
        Dim prima As String = Contenuto(file)

        AggiornamentiVersione.Applica()
        AggiornamentiVersione.ApplicaPrimaLogin()

        Assert.Equal(prima, Contenuto(file))
    End Sub

    <Fact>
    Public Sub FinestraPrincipale_LicenzeComuni_CambioDatabaseELogout()
        Dim vecchio As String = DatabaseVecchio()
        Dim attuale As String = DatabaseDiProva.NuovoDatabase()
        Dim chiave As RegistryKey = Registry.CurrentUser.CreateSubKey(License.CurrentProductInfo.PathConfig)
        ' LicenzaComuni "10" is binary for two licences: licence 1 uses the current database, and
        ' licence 2 uses the old one.
        Dim valori As New Dictionary(Of String, String) From {{"LicenzaComuni", "10"}, {"NomeComune1", "Roma"}, {"NomeDatabase1", attuale},
                                                                {"NomeComune2", "Milano"}, {"NomeDatabase2", vecchio}}
        For Each v In valori : chiave.SetValue(v.Key, v.Value) : Next
        ProductConfiguration.Init()
        PreparaFinestraPrincipale()
        Assert.True(Sicurezza.ControllaUsername("admin", "admin"))
        Dim login As New frmLogin
        RisorseGlobali.frmLogIn = login
        Dim principale As New frmMain
        Try
            principale.Show()
            Assert.Equal("Leggi Tarsu  v. 3.4 Build 16", principale.Text)
            Assert.StartsWith("Utente attualmente connesso:admin in data ", Trova(principale, "lblDescrizioneLogIn").Text)
            ' The licensee set in PreparaFinestraPrincipale appears in upper case.
            Assert.Equal("Prodotto concesso in licenza a: COMUNE DI PROVA", Trova(principale, "lblInfoLicenza").Text)
            Dim voci = DirectCast(principale.MainMenuStrip.Items.Find("tlsiLicenza", True)(0), ToolStripMenuItem).DropDownItems.Cast(Of ToolStripMenuItem)().ToList()
            ' There is one menu item per licence, and only the first is checked at startup.
            Assert.Equal("Roma|True Milano|False", String.Join(" ", voci.Select(Function(v) v.Text & "|" & v.Checked)))
            Assert.Equal("Licenza Selezionata: ROMA", Trova(principale, "lblLicenzaSelezionata").Text)

            ' Choosing Milano moves the connection to the old file and upgrades it at once, so its
            ' Versione reads 16.
            voci(1).PerformClick()
            Assert.Equal("Roma|False Milano|True", String.Join(" ", voci.Select(Function(v) v.Text & "|" & v.Checked)))
            Assert.Equal("Licenza Selezionata: MILANO", Trova(principale, "lblLicenzaSelezionata").Text)
            Assert.Equal(vecchio, Dichiarazioni.DB.NomeDataBase)
            Assert.Equal(16, CInt(JetOdbcTest.Valore("SELECT Versione FROM DatabaseInfo")))

            ' Logout: quello che fa il pulsante dopo la conferma.
            GetType(frmMain).GetField("Disconnetti", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(principale, True)
            principale.Close()
            Assert.True(login.Visible)
        Finally
            ' The licence values are removed and the configuration is re-read, so later tests see
            ' no licences.
            For Each v In valori : chiave.DeleteValue(v.Key, False) : Next
            ProductConfiguration.Init()
            principale.Dispose()
            login.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub CambioPassword_ServeAlProssimoAccesso()
        DatabaseDiProva.NuovoDatabase()
        Assert.True(Sicurezza.ControllaUsername("admin", "admin"))
        Using frm As New frmModificaPassword
            Trova(frm, "txtVecchiaPassword").Text = "ADMIN"
            Trova(frm, "txtNuovaPassword").Text = "Nuova1 "
            Trova(frm, "txtConfermaNuovaPassword").Text = "nuova1 "
            ' The old password is accepted in upper case, and the new password and its
            ' confirmation differ only in case, with a trailing space.
            Assert.True(frm.ControllaDati())
        End Using
        ' Quello che fa SALVA dopo il controllo, prima del messaggio.
        Sicurezza.CambiaPassword(Sicurezza.Username, Sicurezza.Password, "Nuova1 ".Trim().ToLower())

        Assert.False(Sicurezza.ControllaUsername("admin", "admin"))
        Assert.True(Sicurezza.ControllaUsername("admin", "nuova1"))
    End Sub

    <Theory>
    <InlineData("1", "1", "#daffdb")>
    <InlineData(Nothing, "1", "#ffffff")>
    <InlineData("0", Nothing, "#fffdda")>
    Public Sub InterfaceChanger_ColoreDalTipoDiLicenza(gedatEnterprise As String, accertaTu As String, colore As String)
        ' The colour follows the GEDAT product's registry flags, not Leggi Tarsu's.
        Dim chiave As RegistryKey = Registry.CurrentUser.CreateSubKey(ProductSettings.Current.GetProductInfo(ProductInfo.ProductType.Gedat).PathConfig)
        Dim valori As New Dictionary(Of String, String) From {{"GEDATEnterprise", gedatEnterprise}, {"AccertaTU", accertaTu}}
        ' Missing values are saved as Nothing and deleted again in Finally; the others are written
        ' back.
        Dim precedenti = valori.Keys.ToDictionary(Function(n) n, Function(n) chiave.GetValue(n))
        Try
            For Each v In valori
                ' A Nothing row means the flag is absent from the registry.
                If v.Value Is Nothing Then chiave.DeleteValue(v.Key, False) Else chiave.SetValue(v.Key, v.Value)
            Next
            Using frm As New frmModificaPassword
                frm.Show()
                ' Comparing ARGB values checks only the colour, not how the Color was created.
                Assert.Equal(ColorTranslator.FromHtml(colore).ToArgb(), frm.BackColor.ToArgb())
            End Using
        Finally
            For Each p In precedenti
                If p.Value Is Nothing Then chiave.DeleteValue(p.Key, False) Else chiave.SetValue(p.Key, p.Value)
            Next
        End Try
    End Sub

End Class
