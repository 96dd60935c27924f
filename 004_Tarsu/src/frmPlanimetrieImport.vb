''' <summary>
''' Lets the user queue files, checks each through a Planimetrie instance, and imports them on a
''' background worker while a list view shows each file's status. Adding files writes one row per
''' file whose fourth column is empty only when ControllaFile returns Ok, and that empty column is
''' what marks a row as importable. Starting the import disables the buttons, sets importInCorso so
''' the form cannot close, and passes a list of InformazioniFlusso to bwkImport. The worker and the
''' MessaggioImport handler report through AggiornaImportato, which moves onto the UI thread and
''' finds the row by file name or folder. RunWorkerCompleted then re-enables the controls.
''' </summary>
Public Class frmPlanimetrieImport
  ''' <summary>
  ''' Set while the background import runs; FormClosing cancels any close while it is True.
  ''' </summary>
  Private importInCorso As Boolean = False
  Dim myPlanimetrie As New Planimetrie
  ''' <summary>
  ''' Points back at AggiornaImportato so that method can re-enter itself through Invoke on the UI
  ''' thread when the worker calls it.
  ''' </summary>
  Dim agg As New AggiornaImportatoDelegato(AddressOf AggiornaImportato)

  Public Delegate Sub AggiornaImportatoDelegato(ByVal path As String, ByVal fileName As String, ByVal stato As Integer, ByVal err As String)
  ''' <summary>
  ''' One queued row handed to the worker; IDImport stays Nothing unless the row's fourth column
  ''' held text.
  ''' </summary>
  Public Structure InformazioniFlusso
    Dim Path, NomeFile, IDImport As String
  End Structure


  Private Sub btnAggiungi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAggiungiFiles.Click
    ' Any result other than OK, including cancel, leaves the list untouched.
    If fdlgCatasto.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub

    ' The dialog returns files from a single folder, so the folder of the first name serves for
    ' all of them.
    Dim cartellaFile As String = System.IO.Path.GetDirectoryName(fdlgCatasto.FileNames(0))
    Dim files() As String = fdlgCatasto.FileNames

    'Se il bottone è disabilitato significa che nella lista ho mostrato uno stato di import terminato
    If Not Me.btnAvviaImport.Enabled Then
      'lo svuoto perchè voglio aggiungere l'elenco nuovo
      Me.lstFileImport.Items.Clear()
      Me.btnAvviaImport.Enabled = True
    End If

    ' Passed to ControllaFile and written into the fourth column only for files reported as
    ' already imported.
    Dim errore As String = String.Empty

    'verifica che l'utente non abbia inserito più volte lo stesso file
    For Each nomeCompletoFile As String In files
      If Not Me.ControllaSeFilePresente(nomeCompletoFile) Then
        ' Every outcome adds a bold row of name, folder, colored status and a fourth column; only
        ' the Ok case leaves that column empty, which later marks the row as importable.
        Select Case Me.myPlanimetrie.ControllaFile(errore, nomeCompletoFile, cartellaFile)
          Case Planimetrie.StatoControllo.Importato
            'Il file è già stato importato
            Dim elem As System.Windows.Forms.ListViewItem = Me.lstFileImport.Items.Add(New ListViewItem(New String() {nomeCompletoFile, cartellaFile, "File già importato, impossibile importare", errore}))
            ' Without this the item's own style overrides the per-subitem color and fonts set
            ' below.
            elem.UseItemStyleForSubItems = False
            elem.SubItems(2).ForeColor = Color.Orange
            elem.SubItems(0).Font = New System.Drawing.Font(elem.Font, System.Drawing.FontStyle.Bold)
            elem.SubItems(1).Font = New System.Drawing.Font(elem.Font, System.Drawing.FontStyle.Bold)
            elem.SubItems(2).Font = New System.Drawing.Font(elem.Font, System.Drawing.FontStyle.Bold)
          Case Planimetrie.StatoControllo.Ok
            'Controllo OK, posso importare il file
            Dim elem As System.Windows.Forms.ListViewItem = Me.lstFileImport.Items.Add(New ListViewItem(New String() {nomeCompletoFile, cartellaFile, "Non importato", ""}))
            elem.UseItemStyleForSubItems = False
            elem.SubItems(2).ForeColor = Color.Blue
            elem.SubItems(0).Font = New System.Drawing.Font(elem.Font, System.Drawing.FontStyle.Bold)
            elem.SubItems(1).Font = New System.Drawing.Font(elem.Font, System.Drawing.FontStyle.Bold)
            elem.SubItems(2).Font = New System.Drawing.Font(elem.Font, System.Drawing.FontStyle.Bold)
          Case Planimetrie.StatoControllo.FileNonImportabile
            Dim elem As System.Windows.Forms.ListViewItem = Me.lstFileImport.Items.Add(New ListViewItem(New String() {nomeCompletoFile, cartellaFile, "Impossibile importare il file", "-"}))
            elem.UseItemStyleForSubItems = False
            elem.SubItems(2).ForeColor = Color.Red
            elem.SubItems(0).Font = New System.Drawing.Font(elem.Font, System.Drawing.FontStyle.Bold)
            elem.SubItems(1).Font = New System.Drawing.Font(elem.Font, System.Drawing.FontStyle.Bold)
            elem.SubItems(2).Font = New System.Drawing.Font(elem.Font, System.Drawing.FontStyle.Bold)
          Case Planimetrie.StatoControllo.FileMancanti
            Dim elem As System.Windows.Forms.ListViewItem = Me.lstFileImport.Items.Add(New ListViewItem(New String() {nomeCompletoFile, cartellaFile, "Impossibile caricare i dati: non sono presenti tutti i file .ZIP, verificare che ci siano tutti e 3 i tipi di file.", "-"}))
            elem.UseItemStyleForSubItems = False
            elem.SubItems(2).ForeColor = Color.Red
            elem.SubItems(0).Font = New System.Drawing.Font(elem.Font, System.Drawing.FontStyle.Bold)
            elem.SubItems(1).Font = New System.Drawing.Font(elem.Font, System.Drawing.FontStyle.Bold)
            elem.SubItems(2).Font = New System.Drawing.Font(elem.Font, System.Drawing.FontStyle.Bold)
        End Select
      End If
    Next
  End Sub

  ''' <summary>
  ''' Compares the full path in the first column exactly, so a file chosen twice is skipped without
  ''' a message.
  ''' </summary>
  Public Function ControllaSeFilePresente(ByVal nome As String) As Boolean

    For Each elem As ListViewItem In lstFileImport.Items
      If elem.SubItems(0).Text = nome Then
        Return True
      End If
    Next
    Return False
  End Function

  ''' <summary>
  ''' Finds a folder row, meaning one whose file column is empty and whose folder column equals
  ''' cartella.
  ''' </summary>
  Public Function ControllaSeCartellaPresente(ByVal cartella As String) As Boolean
    For Each elem As ListViewItem In lstFileImport.Items
      If elem.SubItems(1).Text = cartella And elem.SubItems(0).Text = "" Then
        Return True
      End If
    Next
    Return False
  End Function

  Private Sub btnRimuovi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRimuovi.Click
    If lstFileImport.SelectedItems.Count = 0 Then Exit Sub

    If MessageBox.Show("Rimuovere gli elementi selezionati?", "Attenzione", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
      For Each elem As ListViewItem In Me.lstFileImport.SelectedItems
        Me.lstFileImport.Items.Remove(elem)
      Next
    End If
  End Sub

  ''' <summary>
  ''' For example, rows whose fourth column reads "", "-" and "-" give a count of 1 and return True.
  ''' </summary>
  Private Function FileImportabiliInLista() As Boolean
    Dim nImportabili As Integer = 0
    For Each elem As ListViewItem In Me.lstFileImport.Items
      If elem.SubItems(3).Text = "" Then
        nImportabili = nImportabili + 1
      End If
    Next
    Return nImportabili > 0
  End Function

  Private Sub btnAvviaImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAvviaImport.Click
    If Me.lstFileImport.Items.Count = 0 Then
      MessageBox.Show("Aggiungere alla lista almeno un file di cui eseguire l'import", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Information)
      Exit Sub
    End If

    If Not FileImportabiliInLista() Then
      MessageBox.Show("Non sono presenti file importabili in lista", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Information)
      Exit Sub
    End If

    ' Every control that could change the list or close the form is disabled before the worker
    ' starts, so the rows the worker will update stay in place.
    If MessageBox.Show("Avviare l'import dei dati?", "Attenzione", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
      Me.importInCorso = True
      Me.btnAvviaImport.Enabled = False
      Me.btnAggiungiFiles.Enabled = False
      Me.btnRimuovi.Enabled = False
      Me.btnChiudi.Enabled = False
      ' Marquee because the import gives no total to measure progress against.
      Me.ProgressBar1.Style = Windows.Forms.ProgressBarStyle.Marquee

      ' All rows are passed, including those that failed the check; the worker decides per row.
      Dim lst As New List(Of InformazioniFlusso)
      For Each elem As ListViewItem In Me.lstFileImport.Items
        Dim info As New InformazioniFlusso
        info.Path = elem.SubItems(1).Text
        info.NomeFile = elem.SubItems(0).Text
        'Se è valorizzato id import, significa che il file è già importato e faccio direttamente l'update
        If elem.SubItems(3).Text <> "" Then
          info.IDImport = elem.SubItems(3).Text
        End If
        lst.Add(info)
      Next
      ' The list is copied out on the UI thread so the worker never reads the ListView itself.
      Me.bwkImport.RunWorkerAsync(lst)
    End If
  End Sub

  Private Sub AggiornaImportato(ByVal path As String, ByVal fileName As String, ByVal stato As Integer, ByVal err As String)
    ' Off the UI thread it calls itself again through agg with Invoke, which blocks the worker
    ' until the row has been updated.
    If Me.InvokeRequired Then
      Me.Invoke(Me.agg, New Object() {path, fileName, stato, err})
    Else
      Dim elemento As System.Windows.Forms.ListViewItem = Nothing
      For Each elem As System.Windows.Forms.ListViewItem In Me.lstFileImport.Items
        ' A row matches by its non-empty file name, or by folder when the name is empty; the first
        ' match wins, so with duplicate names only the earliest row changes.
        If (elem.SubItems(0).Text = fileName And elem.SubItems(0).Text <> "") Or (elem.SubItems(0).Text = "" And elem.SubItems(1).Text = path) Then
          'è sufficiente individuare uno dei due oggetti
          'nel caso in cui l'utente avesse accodato più file con lo stesso nome 
          'posso individuare il file o dal nome o dalla cartella nel caso in cui 
          'la cartella fosse ancora nuova e in attesa di import
          elemento = elem
          Exit For
        End If
      Next

      If elemento IsNot Nothing Then
        ' -1 shows err as a progress message, 0 shows success, 2 shows failure with err appended,
        ' 1 and 3 show fixed texts, and any other value changes nothing.
        Select Case stato
          Case -1
            elemento.SubItems(2).Text = err
            elemento.SubItems(2).ForeColor = Color.DimGray
          Case 0
            elemento.SubItems(2).Text = "Import completato con successo"
            elemento.SubItems(2).ForeColor = Color.Green
          Case 1
            elemento.SubItems(2).Text = "Import completato con errori"
            elemento.SubItems(2).ForeColor = Color.Yellow
          Case 2
            elemento.SubItems(2).Text = "Import non riuscito: " & err
            elemento.SubItems(2).ForeColor = Color.Red
          Case 3
            elemento.SubItems(2).Text = "Cancellazione vecchio flusso in corso..."
            elemento.SubItems(2).ForeColor = Color.DimGray
          Case Else
        End Select
      End If
    End If
  End Sub

  Private Sub bwkImport_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwkImport.DoWork
    ' Receives the List(Of InformazioniFlusso) built in btnAvviaImport_Click.
    Dim lst As IEnumerable = CType(e.Argument, IEnumerable)

    For Each elem As InformazioniFlusso In lst
      Try
        ' Only rows with no IDImport are imported; the others get no status change here.
        If elem.IDImport = "" Then
          AggiornaImportato(elem.Path, elem.NomeFile, -1, "Import in corso...")
          'eseguo l'import del file 
          RemoveHandler Me.myPlanimetrie.MessaggioImport, AddressOf Import_MessaggioImport
          AddHandler Me.myPlanimetrie.MessaggioImport, AddressOf Import_MessaggioImport

          Me.myPlanimetrie.EseguiImport(elem.Path, elem.NomeFile)
          ' Reached only if EseguiImport returns without throwing.
          AggiornaImportato(elem.Path, elem.NomeFile, 0, "")
        End If
      Catch ex As Exception
        ' The exception marks only this row as failed and the loop goes on to the next file.
        AggiornaImportato(elem.Path, elem.NomeFile, 2, ex.Message)
      End Try
    Next
  End Sub

  ''' <summary>
  ''' Raised by Planimetrie during EseguiImport on the worker thread, so it depends on
  ''' AggiornaImportato to switch threads; the row is found by the file name passed in.
  ''' </summary>
  Public Sub Import_MessaggioImport(ByVal messaggio As String, ByVal fileNameParteIniziale As String, ByVal path As String)
    AggiornaImportato(path, fileNameParteIniziale, -1, "Import in corso: " & messaggio)
  End Sub

  ''' <summary>
  ''' Runs after DoWork ends, whatever the per-file results. btnAvviaImport stays disabled, which
  ''' btnAggiungi_Click reads as a finished run and so clears the list on the next add.
  ''' </summary>
  Private Sub bwkImport_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwkImport.RunWorkerCompleted
    Me.ProgressBar1.Style = Windows.Forms.ProgressBarStyle.Blocks
    Me.btnAggiungiFiles.Enabled = True
    Me.btnRimuovi.Enabled = True
    Me.btnChiudi.Enabled = True
    Me.importInCorso = False
    MessageBox.Show("Procedura di import terminata", "Import avvenuto", MessageBoxButtons.OK, MessageBoxIcon.Information)
  End Sub

  Private Sub btnChiudi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChiudi.Click
    Me.Close()
  End Sub

  ''' <summary>
  ''' Cancels every close, including the window's own close box, while importInCorso is True.
  ''' </summary>
  Private Sub frmImport_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    If Me.importInCorso Then
      e.Cancel = True
    End If
  End Sub

  Private Sub frmImport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

  End Sub


End Class
