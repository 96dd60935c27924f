' Main window: on load it applies version updates, unpacks the PDF converter if it is absent,
' clears the Temp folder, builds the municipality-license menu, fills the user and license labels,
' and only then starts a background worker that polls for commands from other products. Choosing a
' license from the menu switches both database connections and applies version updates again for
' the chosen database. The worker hands each command it reads to a new thread, which goes back to
' the UI thread through Invoke to open the data explorer or bring the window forward. The
' Disconnetti flag, set to True only by the logout button, decides in FormClosing whether closing
' goes back to the login form or ends the application. The other handlers open modal dialogs for
' import, synchronization, configuration and backup.
Imports ICSharpCode.SharpZipLib.Zip
Imports Updater
Imports System.Threading.Thread
Imports System.Threading

Public Class frmMain
    ''' <summary>
    ''' Set to True only in Esci_Click just before Close, so FormClosing can tell a logout from
    ''' every other kind of close.
    ''' </summary>
    Dim Disconnetti As Boolean = False

    Public Sub New()
        InitializeComponent()
        ' bckComandi_DoWork has no Handles clause, so without this line RunWorkerAsync in
        ' frmMain_Load would start a worker that does nothing.
        AddHandler bckComandi.DoWork, AddressOf bckComandi_DoWork
    End Sub

    Private Sub EsciToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EsciToolStripMenuItem.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The order matters: updates are applied before anything reads the database, and the license
    ''' menu is built before the labels so that a license already selected is in use when they are
    ''' filled; the command worker starts last, once the form is ready to receive Invoke calls.
    ''' </summary>
    Private Sub frmMain_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        EseguiAggiornamentiVersione()

        EstraiConvertitorePDF()
        EliminaFileTemporanei()

        InizializzaLicenzeComuni()
        InizializzaInformazioniVersioneLicenzaUtente()

        bckComandi.RunWorkerAsync()
    End Sub

#Region "Gestione Aggiornamenti Versione"
    ''' <summary>
    ''' Called at startup and again after every license switch, so updates reach whichever database
    ''' is in use at that moment; if they fail, the user is told and the application is asked to
    ''' exit.
    ''' </summary>
    Public Sub EseguiAggiornamentiVersione()
        Try
            AggiornamentiVersione.Applica()
        Catch ex As Exception
            MessageBox.Show("La procedura di applicazione degli aggiornamenti non è riuscita, il software verrà chiuso, dettagli:" & ex.Message)
            System.Windows.Forms.Application.Exit()
        End Try
    End Sub
#End Region

#Region "Gestione licenze software"
    Public Sub InizializzaInformazioniVersioneLicenzaUtente()
        'Visualizzo le informazioni relative all'utente 
        'che ha acceduto al programma e all'ora di accesso
        'A tale proposito è necessario che prima venga creato il
        'frmLogon del programma

        lblDescrizioneLogIn.Text = "Utente attualmente connesso:" + Sicurezza.Username + " in data " + DateTime.Now.ToString
        ' The build number RisorseGlobali.BUILD also goes to ControllaAggiornamento, so the title
        ' and the update check agree.
        Me.Text = "Leggi Tarsu  v. " & RisorseGlobali.RELEASE & "." & RisorseGlobali.VERSIONE & " Build " & RisorseGlobali.BUILD


        ' Both branches read the same CurrentSerialInfo.Comune value; only the wording changes,
        ' depending on whether the configuration holds any per-municipality licenses.
        If LicenseManager.ProductConfiguration.Current.ElencoLicenzeComune.Count > 0 Then
            lblInfoLicenza.Text = "Prodotto concesso in licenza a: " + LicenseManager.License.CurrentSerialInfo.Comune.ToUpper
        Else
            lblInfoLicenza.Text = "Prodotto concesso in licenza al Comune di: " + LicenseManager.License.CurrentSerialInfo.Comune.ToUpper
        End If
    End Sub

    ''' <summary>
    ''' Serves both as the menu Click handler and as a direct call from InizializzaLicenzeComuni;
    ''' the license travels in the item's Tag, and after Utilizza both connections are rebuilt
    ''' before the label is refreshed and updates are applied to the new database.
    ''' </summary>
    Private Sub itemLicenza_Sub_Click(sender As Object, e As EventArgs)
        ' Clears every check mark so only the chosen item stays checked; during a direct call from
        ' InizializzaLicenzeComuni the item is not yet in DropDownItems, so only the items added
        ' before it are cleared.
        For Each itemUncheck As ToolStripMenuItem In tlsiLicenza.DropDownItems : itemUncheck.Checked = False : Next
        DirectCast(sender, ToolStripMenuItem).Checked = True

        Dim LicenzaSelezionata As LicenseManager.ProductConfiguration.LicenzaComune = DirectCast(sender, ToolStripMenuItem).Tag
        LicenzaSelezionata.Utilizza()
        InizializzaConnessioneDatabase()
        InizializzaConnessioneDatabaseProdotti()
        SettaInformazioniLicenzaSelezionata()
        EseguiAggiornamentiVersione()

    End Sub

    ''' <summary>
    ''' With no municipality licenses the menu and its label are hidden and nothing is selected;
    ''' otherwise one item is built for each license, and the license whose database name equals
    ''' DB.NomeDataBase is put into use at once.
    ''' </summary>
    Public Sub InizializzaLicenzeComuni()
        'Se non ho licenze comuni allora ...nascondo il menu e le
        'etichette
        If LicenseManager.ProductConfiguration.Current.ElencoLicenzeComune.Count = 0 Then
            tlsiLicenza.Visible = False : lblLicenzaSelezionata.Visible = False
            Exit Sub
        End If

        tlsiLicenza.Visible = True : lblLicenzaSelezionata.Visible = True

        For Each LicenzaComune As LicenseManager.ProductConfiguration.LicenzaComune In LicenseManager.ProductConfiguration.Current.ElencoLicenzeComune
            Dim menu As New ToolStripMenuItem

            menu.Text = LicenzaComune.NomeComune
            menu.Tag = LicenzaComune

            If DB.NomeDataBase = LicenzaComune.NomeDataBase Then
                menu.Checked = True
                ' Called directly, before AddHandler, so this first selection goes through the
                ' same steps as a click without firing a Click event.
                itemLicenza_Sub_Click(menu, New EventArgs)
            End If

            AddHandler menu.Click, AddressOf itemLicenza_Sub_Click

            tlsiLicenza.DropDownItems.AddRange({menu})
        Next

    End Sub

    Public Sub SettaInformazioniLicenzaSelezionata()
        ' With no license in use the label is blanked rather than left showing a previous name.
        If LicenseManager.ProductConfiguration.Current.LicenzaUtilizzata Is Nothing Then lblLicenzaSelezionata.Text = "" : Exit Sub
        lblLicenzaSelezionata.Text = "Licenza Selezionata: " & LicenseManager.ProductConfiguration.Current.LicenzaUtilizzata.NomeComune.ToUpper
    End Sub

    Private Sub Esci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEsci.Click

        ' Only a Yes answer sets the flag and closes; No leaves the form open and the flag
        ' unchanged.
        If MessageBox.Show("Si è sicuri di voler disconnettere?", "Attezione", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

            Disconnetti = True
            Me.Close()
        End If
    End Sub
#End Region

#Region "Gestione file temporanei applicazione"
    ''' <summary>
    ''' Extraction happens only when the converter folder is missing, so an existing folder is never
    ''' overwritten; the zip path is relative and so resolved against the current working directory,
    ''' and any error is shown without stopping startup.
    ''' </summary>
    Public Sub EstraiConvertitorePDF()
        Try
            'Se non ho la cartella del programma di conversione DOCFA
            'in PDF allora la estraggo 
            If Not System.IO.Directory.Exists(Docfa.PathConverterPdf) Then
                Dim fZip As New FastZip
                fZip.ExtractZip("Tools\PDFConverter.zip", Docfa.PathConverterPdf, "")

            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Errore", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    ''' <summary>
    ''' Removes the relative Temp folder and all its contents at each start; any error, such as a
    ''' locked file, is ignored and startup continues.
    ''' </summary>
    Public Sub EliminaFileTemporanei()
        Try
            If IO.Directory.Exists("Temp") = True Then IO.Directory.Delete("Temp", True)
        Catch ex As Exception

        End Try
    End Sub
#End Region

#Region "Gestione ToolStrip - MenuStrip - Finestre"
    Private Sub CambioPasswordToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CambioPasswordToolStripMenuItem.Click
        Dim frmModificaPassword As New frmModificaPassword
        frmModificaPassword.ShowDialog()
    End Sub

    Private Sub InformazioniSulProgrammaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InformazioniSulProgrammaToolStripMenuItem.Click
        Dim frmInfo As New frmInfo
        frmInfo.ShowDialog()
    End Sub

    Private Sub frmMain_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Disconnetti = True Then
            ' On logout the login form is shown again, and this form closes without ending the
            ' application.
            RisorseGlobali.frmLogIn.Visible = True
        Else
            ' Any close that is not a logout, including the Esci menu item, ends the application.
            ' Application.Exit closes this form again (ApplicationExitCall): that close must not call
            ' it once more (Mono has no guard against it and overflows the stack).
            If e.CloseReason <> CloseReason.ApplicationExitCall Then Application.Exit()
        End If

    End Sub
#End Region

#Region "Gestione Aggiornamenti Programma - Upgrade - LiveUpdate"

    ''' <summary>
    ''' The build number sent here is the same one shown in the title bar; if the check throws, the
    ''' user is told to fetch the update package by hand.
    ''' </summary>
    Private Sub btnControllaAggiornamenti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnControllaAggiornamenti.Click
        Try
            Dim LiveUpdate As New Updater.Classi.Aggiornamento()
            LiveUpdate.ControllaAggiornamento(RisorseGlobali.BUILD, True)

        Catch ex As Exception
            MessageBox.Show("Impossibile controllare la presenza di aggiornamenti." & vbCrLf & "-" & ex.Message & vbCrLf & vbCrLf & _
                                                                                                "Scaricare il pacchetto 'Live update' sul sito http://www.pellazo.example", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Warning)

        End Try

    End Sub
#End Region

#Region "Import file flussi pregeo / gea"
    Private Sub btnImportFlussi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImportFlussi.Click
        ' Shows the import menu under the toolbar at a point measured in icon sizes: with 16x16
        ' icons the point is (64, 16) in toolbar coordinates, four icons to the right and one icon
        ' down, which is then converted to screen coordinates.
        ctxImportazioneFile.Show(tlsMenu.PointToScreen(New Point(tlsMenu.ImageScalingSize.Width * 4, tlsMenu.ImageScalingSize.Height)))
    End Sub
#End Region

#Region "Riepilogo Flussi"
    Private Sub btnRiepilogoFlussi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRiepilogoFlussi.Click
        Dim frmRiepilogoFlussi As New frmRiepilogoFlussi
        frmRiepilogoFlussi.ShowDialog()
    End Sub

    Private Sub EsguiImportVariazioniToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EsguiImportVariazioniToolStripMenuItem.Click
        Dim frmImportDatiMetriciTarsu As New frmImportDatiMetriciTarsu
        frmImportDatiMetriciTarsu.ShowDialog()
    End Sub

    ''' <summary>
    ''' Opens the same summary dialog as btnRiepilogoFlussi_Click, from the menu instead of the
    ''' toolbar.
    ''' </summary>
    Private Sub RiepToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RiepToolStripMenuItem.Click
        Dim frmRiepilogoFlussi As New frmRiepilogoFlussi
        frmRiepilogoFlussi.ShowDialog()
    End Sub
#End Region

#Region "Gestione Visura Dati"
    Private Sub btnEsploraDati_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEsploraDati.Click
        Dim frm As New frmEsploraTarsu
        frm.ShowDialog(Me)
    End Sub
#End Region

#Region "Informazioni sulla Versione"
    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        Dim frmInfoVersione As New frmInfoVersione
        frmInfoVersione.ShowDialog()
    End Sub
#End Region

#Region "Configurazione prodotto"
    Private Sub ToolStripMenuItemBackupDB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemBackupDB.Click
        Dim frmBackup As New Backup.frmBackup
        ' The backup form is told the product type before it is shown.
        frmBackup.Init(LicenseManager.ProductInfo.ProductType.LeggiTarsu)
        frmBackup.ShowDialog()

    End Sub

    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click

        'Richiamo la procedura per configurare i destinatari delle email, i percorsi di origine e destinazione dei documenti
        Dim frm As New LicenseManager.frmConfigurazione
        frm.Icon = My.Resources.tarsu
        ' Configuration is reloaded and the database reconnected only when the dialog returns OK;
        ' a cancelled dialog leaves everything as it was.
        If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then

            LicenseManager.ProductConfiguration.Init()


            'Rialloco il database (Poichè nel case precedente su LicenseManager.ProductConfiguration.Current.computer
            'c'è il computer di riferimento sul quale il programma deve funzionare, quindi potrei aver cambiato computer)
            InizializzaConnessioneDatabase()
        End If

    End Sub
    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        Dim frm As New LicenseManager.frmConfigureConnection
        frm.Icon = My.Resources.tarsu
        ' The dialog result is not checked, so the products connection is rebuilt even when the
        ' dialog is cancelled.
        frm.ShowDialog()
        ' La connessione salvata nella finestra vale subito, senza riavviare il programma.
        InizializzaConnessioneDatabaseProdotti()
    End Sub
    Private Sub ToolStripMenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem5.Click
        Dim frm As New LicenseManager.frmConfigureLink
        frm.Icon = My.Resources.tarsu
        frm.ShowDialog()
    End Sub
#End Region

#Region "Ricezione comandi da LeggiDocfaDelegate"
    'ESPLORA DATI: LeggiDocfaDelegate comunica l'ID_IMMOBILE_B. visualizzare! (Relativo sempre ad 
    'un SOGGETTO (rappresentato ad un DITTA))
    Sub EvadiTARSU_CMD_ESPLORA_DATI_IDIMMOBB(ByVal par As Object)
        ' Runs first on a thread from AvviaThread; Invoke calls this same method on the UI thread
        ' with par wrapped in a one-element array, and because Invoke is synchronous the calling
        ' thread waits until the dialog closes.
        If Me.InvokeRequired = True Then

            Me.Invoke(New System.Threading.ParameterizedThreadStart(AddressOf EvadiTARSU_CMD_ESPLORA_DATI_IDIMMOBB), New Object() {par})

        Else

            ' Only the type of the argument is used: any owned form of the same type is disposed,
            ' so at most one explorer opened from this form stays on screen.
            ChiudiFormFiglio(frmEsploraTarsu)

            Dim frm As New frmEsploraTarsu
            frm.ShowDialog(Me, "", "", "", par(0), par(1), par(2), par(3))

        End If
    End Sub

    'ESPLORA DATI: LeggiDocfaDelegate comunica il C.F. visualizzare! (Relativo sempre ad un D.U.)
    Sub EvadiTARSU_CMD_ESPLORA_DATI_CF(ByVal par As Object)
        If Me.InvokeRequired = True Then

            Me.Invoke(New System.Threading.ParameterizedThreadStart(AddressOf EvadiTARSU_CMD_ESPLORA_DATI_CF), New Object() {par})

        Else

            ChiudiFormFiglio(frmEsploraTarsu)

            Dim frm As New frmEsploraTarsu
            ' Element 0, the fiscal code, goes into the first argument and the others are left
            ' empty.
            frm.ShowDialog(Me, par(0), "", "", "", "", "", "")

        End If
    End Sub

    'ESPLORA DATI: LeggiDocfaDelegate comunica il partita / fg / mappale visualizzare!
    Sub EvadiTARSU_CMD_ESPLORA_DATI_DENOMINAZIONE(ByVal par As Object)
        If Me.InvokeRequired = True Then

            Me.Invoke(New System.Threading.ParameterizedThreadStart(AddressOf EvadiTARSU_CMD_ESPLORA_DATI_DENOMINAZIONE), New Object() {par})

        Else

            ChiudiFormFiglio(frmEsploraTarsu)

            Dim frm As New frmEsploraTarsu
            ' Elements 0 and 1 go into the second and third arguments; the other search fields
            ' stay empty.
            frm.ShowDialog(Me, "", par(0), par(1), "", "", "", "")
        End If
    End Sub


    'ESPLORA DATI: LeggiDocfaDelegate chiede di comunica il SITUAZIONE_AL
    Sub EvadiTarsu_CMD_APRI(ByVal par As Object)
        ' Exit Sub stops the worker thread from touching the form itself once the UI thread has
        ' handled the request; par is not used.
        If Me.InvokeRequired = True Then
            Me.Invoke(New System.Threading.ParameterizedThreadStart(AddressOf EvadiTarsu_CMD_APRI), New Object() {par})
            Exit Sub
        End If
        Me.Activate()
        Me.BringToFront()
    End Sub

    ' Ascolta le azioni inviate dagli altri prodotti tramite Comandi.dat, circa una volta al secondo,
    ' finché la finestra resta aperta. Ogni azione è segnata come letta prima di essere evasa.
    Private Sub bckComandi_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Dim azione As LicenseManager.ProductLink.Azione = Nothing
        Do Until Me.IsDisposed
            ' The action is marked read before it is handled, so a command is not picked up again
            ' on the next pass; a command that matches no Case is marked read and then ignored.
            LicenseManager.ProductLink.GetAction(azione)
            If azione IsNot Nothing Then
                LicenseManager.ProductLink.SetActionAsRead()
                Select Case azione.Comando
                    Case LicenseManager.ProductLink.TARSU_CMD_ESPLORA_DATI_CF
                        ' Each command gets its own thread, so a modal explorer opened through
                        ' Invoke does not stop the polling loop.
                        AvviaThread(New ParameterizedThreadStart(AddressOf EvadiTARSU_CMD_ESPLORA_DATI_CF), azione.Parametri)
                    Case LicenseManager.ProductLink.TARSU_CMD_ESPLORA_DATI_DENOMINAZIONE
                        AvviaThread(New ParameterizedThreadStart(AddressOf EvadiTARSU_CMD_ESPLORA_DATI_DENOMINAZIONE), azione.Parametri)
                    Case LicenseManager.ProductLink.TARSU_CMD_ESPLORA_DATI_IDIMMOBB
                        AvviaThread(New ParameterizedThreadStart(AddressOf EvadiTARSU_CMD_ESPLORA_DATI_IDIMMOBB), azione.Parametri)
                    Case LicenseManager.ProductLink.TARSU_CMD_APRI
                        AvviaThread(New ParameterizedThreadStart(AddressOf EvadiTarsu_CMD_APRI), azione.Parametri)
                End Select
            End If
            ' One-second pause between polls; the loop ends on the first check after the form is
            ' disposed.
            Thread.Sleep(1000)
        Loop
    End Sub
#End Region

#Region "Threading Form"

    ''' <summary>
    ''' Starts a new thread that runs del with par as its one argument; such a thread runs in the
    ''' foreground unless marked otherwise, and nothing keeps a reference to it.
    ''' </summary>
    Public Sub AvviaThread(ByRef del As ParameterizedThreadStart, ByVal par As Object)

        Dim thrdCaricaFiltri As New System.Threading.Thread(del)
        thrdCaricaFiltri.Start(par)

    End Sub

    ''' <summary>
    ''' Forms are matched by the full name of their type, so every owned form of that type is
    ''' disposed, however many there are.
    ''' </summary>
    Public Sub ChiudiFormFiglio(ByVal formChiudere As Object)
        For Each frm As Form In Me.OwnedForms
            If frm.GetType.ToString = formChiudere.GetType.ToString Then frm.Dispose()
        Next
    End Sub
#End Region

#Region "Finestre - Toolbar"

    Private Sub btnSuggerimenti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSuggerimenti.Click
        ' Opens the suggestions web page in the default browser.
        System.Diagnostics.Process.Start("http://misanor.example/index.php?option=com_resource&view=article&article=19143&Itemid=353")
    End Sub

#End Region

#Region "Import Presentazione Dati Metrici  / Planimetrie"
    Private Sub ImportaFlussiDelCatastoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportaFlussiDelCatastoToolStripMenuItem.Click
        Dim frmImportDatiMetriciTarsu As New frmImportDatiMetriciTarsu
        frmImportDatiMetriciTarsu.ShowDialog()
    End Sub

    Private Sub ImportaFlussiPlanimetrieImmobiliToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportaFlussiPlanimetrieImmobiliToolStripMenuItem.Click
        Dim frmPlanimetrieImport As New frmPlanimetrieImport
        frmPlanimetrieImport.ShowDialog()
    End Sub
#End Region

#Region "Sincronizzazione Presentazione Dati Metrici / DOCFA + Planimetrie"

    Private Sub btnSincronizzaDatiMetriciDocfa_Click(sender As System.Object, e As System.EventArgs) Handles btnSincronizzaDatiMetriciDocfa.Click
        ' The prompt wording depends on whether a synchronization already exists; answering No in
        ' either case aborts without opening the synchronization form.
        If Sincronizzazione.DatiMetriciDocfaSincronizzati = False Then
            If MessageBox.Show("Non esiste una sincronizzazione oppure gli incroci tra i Dati Metrici SISTER ed i DOCFA non risultano aggiornati." & vbCrLf & "Avviare la sincronizzazione ora?", "Attenzione", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then Exit Sub
        Else
            If MessageBox.Show("Esiste già una sincronizzazione." & vbCrLf & "Rieseguire la sincronizzazione?", "Completato", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.No Then Exit Sub
        End If

        Dim frmSincronizzaDatiMetriciDocfa As New frmSincronizzaDatiMetriciDocfa
        frmSincronizzaDatiMetriciDocfa.ShowDialog()

    End Sub

    Private Sub btnSincronizzaDatiMetriciPlanimetrie_Click(sender As System.Object, e As System.EventArgs) Handles btnSincronizzaDatiMetriciPlanimetrie.Click
        ' Same flow as the DOCFA synchronization, using the floor-plan synchronization flag and
        ' form.
        If Sincronizzazione.DatiMetriciPlanimetrieSincronizzati = False Then
            If MessageBox.Show("Non esiste una sincronizzazione oppure gli incroci tra i Dati Metrici SISTER e le Planimetrie non risultano aggiornati." & vbCrLf & "Avviare la sincronizzazione ora?", "Attenzione", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then Exit Sub
        Else
            If MessageBox.Show("Esiste già una sincronizzazione." & vbCrLf & "Rieseguire la sincronizzazione?", "Completato", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.No Then Exit Sub
        End If


        Dim frmSincronizzaDatiMetriciPlanimetrie As New frmSincronizzaDatiMetriciPlanimetrie
        frmSincronizzaDatiMetriciPlanimetrie.ShowDialog()

    End Sub

    Private Sub btnSincronizza_Click(sender As System.Object, e As System.EventArgs) Handles btnSincronizza.Click
        ' Same placement rule as the import menu, but five icons to the right: (80, 16) with 16x16
        ' icons.
        ctxSincronizzazione.Show(tlsMenu.PointToScreen(New Point(tlsMenu.ImageScalingSize.Width * 5, tlsMenu.ImageScalingSize.Height)))
    End Sub
#End Region

    ''' <summary>
    ''' Opens the same import form as ImportaFlussiDatiMetriciTARES_Click, from a different menu
    ''' item.
    ''' </summary>
    Private Sub tlsmnEseguiImportDatiMetriciTares_Click(sender As System.Object, e As System.EventArgs) Handles tlsmnEseguiImportDatiMetriciTares.Click
        Dim frmImportDatiMetriciTares As New frmImportDatiMetriciTares
        frmImportDatiMetriciTares.ShowDialog()

    End Sub

    Private Sub tlsmnImportPlanimetrie_Click(sender As System.Object, e As System.EventArgs) Handles tlsmnImportPlanimetrie.Click
        Dim frmPlanimetrieImport As New frmPlanimetrieImport
        frmPlanimetrieImport.ShowDialog()
    End Sub

    Private Sub ImportaFlussiDatiMetriciTARES_Click(sender As System.Object, e As System.EventArgs) Handles ImportaFlussiDatiMetriciTARES.Click
        Dim frmImportDatiMetriciTares As New frmImportDatiMetriciTares
        frmImportDatiMetriciTares.ShowDialog()
    End Sub

    Private Sub ToolStripMenuItem6_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem6.Click
        ' Opens the folder one level above the one holding the database file: for
        ' "D:\Archivio\Comune\dati.db" the directory name is "D:\Archivio\Comune" and its parent
        ' "D:\Archivio" is what gets opened.
        System.Diagnostics.Process.Start(System.IO.Directory.GetParent(System.IO.Path.GetDirectoryName(LicenseManager.ProductConfiguration.Current.NomeDatabase)).FullName)
    End Sub
End Class
