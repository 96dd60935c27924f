''' <summary>
''' Lets the user queue files, check each one with TaresImport.ControllaFile, and then import the
''' ones not yet imported on a BackgroundWorker so the form stays responsive. The list view holds
''' the shared state: column 0 is the file name, 1 the folder, 2 the status text and 3 the import
''' ID, which is left empty only for files that passed the check. btnAvviaImport_Click copies the
''' rows into InformazioniFlusso items and starts bwkImport. DoWork calls TaresImport.EseguiImport
''' for each file and reports progress through AggiornaImportato, which moves the call onto the UI
''' thread and finds the row by its combined path. While importInCorso is set, the buttons stay
''' disabled and the form cannot be closed.
''' </summary>
Public Class frmImportDatiMetriciTares
    Inherits TarsuForm

    ''' <summary>
    ''' Copy of one list row handed to the worker, so the background thread reads no controls.
    ''' IDImport stays Nothing when column 3 is empty, and in VB Nothing &lt;&gt; "" is False, so
    ''' such entries are imported.
    ''' </summary>
    Public Structure InformazioniFlusso
        Public Path As String
        Public IDImport As String
    End Structure

    ''' <summary>
    ''' Set before the worker starts and cleared in RunWorkerCompleted; FormClosing uses it to
    ''' refuse closing mid-import.
    ''' </summary>
    Private importInCorso As Boolean = False
    Public Delegate Sub AggiornaImportatoDelegato(ByVal path As String, ByVal stato As Integer, ByVal err As String)
    ''' <summary>
    ''' Used by Me.Invoke to call AggiornaImportato again on the UI thread when it is called from
    ''' the worker.
    ''' </summary>
    Dim agg As New AggiornaImportatoDelegato(AddressOf AggiornaImportato)

    Private Sub btnAggiungi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAggiungi.Click
        If OpenFileDialog1.ShowDialog() <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If

        ' The start button is disabled when an import begins and is not re-enabled afterwards.
        ' Adding files after a finished run therefore first clears the previous run's rows.
        If btnAvviaImport.Enabled = False Then
            lstFileImport.Items.Clear()
            btnAvviaImport.Enabled = True
        End If

        Dim File As String
        Dim infoFile As System.IO.FileInfo
        Dim StatoControllo As TaresImport.StatoControllo
        Dim ID As String
        Dim messerr As String

        Dim NewItem As ListViewItem

        For Each File In OpenFileDialog1.FileNames
            ' Files already in the list are skipped without a message, using the same
            ' path-combination key as the row lookup.
            If ControllaSeFilePresente(File) = False Then
                ' ID and messerr are reset for each file so values from the previous file do not
                ' leak into this row.
                ID = String.Empty
                infoFile = New System.IO.FileInfo(File)
                messerr = String.Empty
                StatoControllo = TaresImport.ControllaFile(ID, File, messerr)
                ' A status not matched by any Case adds no row for the file.
                Select Case StatoControllo
                    Case TaresImport.StatoControllo.Importato
                        NewItem = lstFileImport.Items.Add(New ListViewItem(New String() {infoFile.Name, infoFile.DirectoryName, "File già importato, impossibile importare", ID}))
                        ' Without this, the item's own style overrides the per-subitem colour and
                        ' fonts set below.
                        NewItem.UseItemStyleForSubItems = False
                        NewItem.SubItems(2).ForeColor = Drawing.Color.Orange
                        NewItem.SubItems(0).Font = New Font(NewItem.Font, FontStyle.Bold)
                        NewItem.SubItems(1).Font = New Font(NewItem.Font, FontStyle.Bold)
                        NewItem.SubItems(2).Font = New Font(NewItem.Font, FontStyle.Bold)

                    Case TaresImport.StatoControllo.Ok
                        NewItem = lstFileImport.Items.Add(New ListViewItem(New String() {infoFile.Name, infoFile.DirectoryName, "Non importato", ""}))
                        NewItem.UseItemStyleForSubItems = False
                        NewItem.SubItems(2).ForeColor = Drawing.Color.Blue
                        NewItem.SubItems(0).Font = New Font(NewItem.Font, FontStyle.Bold)
                        NewItem.SubItems(1).Font = New Font(NewItem.Font, FontStyle.Bold)
                        NewItem.SubItems(2).Font = New Font(NewItem.Font, FontStyle.Bold)

                    Case TaresImport.StatoControllo.FileNonImportabile
                        ' "-" in column 3 marks the row as not importable; FileImportabiliInLista
                        ' and the worker treat any non-empty ID as "skip".
                        NewItem = lstFileImport.Items.Add(New ListViewItem(New String() {infoFile.Name, infoFile.DirectoryName, "Impossibile importare il file: " & messerr, "-"}))
                        NewItem.UseItemStyleForSubItems = False
                        NewItem.SubItems(2).ForeColor = Drawing.Color.Red
                        NewItem.SubItems(0).Font = New Font(NewItem.Font, FontStyle.Bold)
                        NewItem.SubItems(1).Font = New Font(NewItem.Font, FontStyle.Bold)
                        NewItem.SubItems(2).Font = New Font(NewItem.Font, FontStyle.Bold)
                End Select
            End If
        Next

    End Sub

    Public Function ControllaSeFilePresente(ByVal nome As String) As Boolean
        Dim item As ListViewItem
        For Each item In lstFileImport.Items
            ' Rows are keyed by Path.Combine(folder, name), compared as exact, case-sensitive strings.
            ' The worker's progress updates find their row by the same key.
            If IO.Path.Combine(item.SubItems(1).Text, item.SubItems(0).Text) = nome Then
                Return True
            End If
        Next
        Return False
    End Function

    Private Sub btnRimuovi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRimuovi.Click
        If lstFileImport.SelectedItems.Count = 0 Then
            Exit Sub
        End If

        If MessageBox.Show("Rimuovere gli elementi selezionati?", "Attenzione", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
            Exit Sub
        End If

        Dim item As ListViewItem
        For Each item In lstFileImport.SelectedItems
            lstFileImport.Items.Remove(item)
        Next
    End Sub

    ''' <summary>
    ''' Counts rows whose import ID column is empty. For example, one checked-Ok row plus two
    ''' already-imported rows gives count 1, so the result is True.
    ''' </summary>
    Private Function FileImportabiliInLista() As Boolean
        Dim count As Integer = 0

        Dim item As ListViewItem
        For Each item In lstFileImport.Items
            If item.SubItems(3).Text = "" Then
                count += 1
            End If
        Next

        Return count > 0
    End Function

    Private Sub btnAvviaImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAvviaImport.Click

        If lstFileImport.Items.Count = 0 Then
            MessageBox.Show("Aggiungere alla lista almeno un file di cui eseguire l'import", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        If FileImportabiliInLista() = False Then
            MessageBox.Show("Non sono presenti file importabili in lista", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        If MessageBox.Show("Avviare l'import dei dati?", "Attenzione", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
            Exit Sub
        End If

        importInCorso = True
        btnAvviaImport.Enabled = False
        btnAggiungi.Enabled = False
        btnRimuovi.Enabled = False
        btnChiudi.Enabled = False
        ProgressBar1.Style = ProgressBarStyle.Marquee

        ' Every row is copied, including ones that will be skipped; filtering happens in DoWork
        ' through IDImport.
        Dim lista As New List(Of InformazioniFlusso)

        Dim item As ListViewItem
        For Each item In lstFileImport.Items
            Dim info As New InformazioniFlusso()
            info.Path = IO.Path.Combine(item.SubItems(1).Text, item.SubItems(0).Text)
            ' Only a non-empty column 3 (an existing ID or "-") is copied, so the worker skips
            ' exactly those rows.
            If item.SubItems(3).Text <> "" Then
                info.IDImport = item.SubItems(3).Text
            End If
            lista.Add(info)
        Next


        ' The list is a snapshot, so rows changed on the UI after this point do not affect the
        ' run. The remove and add buttons are disabled anyway.
        bwkImport.RunWorkerAsync(lista)

    End Sub

    ''' <summary>
    ''' stato codes: -1 in progress (optional custom text), 0 success, 1 completed with errors, 2
    ''' failed (with message), 3 deleting old flow. DoWork here sends only -1, 0 and 2. Invoke is
    ''' synchronous, so the worker waits until the row is updated.
    ''' </summary>
    Private Sub AggiornaImportato(ByVal path As String, ByVal stato As Integer, ByVal mess As String)
        If Me.InvokeRequired Then
            Me.Invoke(agg, New Object() {path, stato, mess})
            Exit Sub
        End If
        Dim item, found As ListViewItem
        found = Nothing
        For Each item In lstFileImport.Items
            If IO.Path.Combine(item.SubItems(1).Text, item.SubItems(0).Text) = path Then
                found = item
                Exit For
            End If
        Next

        ' A path with no matching row, for example one not in the list, is ignored.
        If found Is Nothing Then
            Exit Sub
        End If

        Select Case stato
            Case -1 'In corso
                If mess.Trim() <> "" Then
                    found.SubItems(2).Text = mess
                Else
                    found.SubItems(2).Text = "Import in corso..."
                End If
                found.SubItems(2).ForeColor = Drawing.Color.DimGray
            Case 0 'Successo
                found.SubItems(2).Text = "Import completato con successo"
                found.SubItems(2).ForeColor = Drawing.Color.Green
            Case 1 'Attenzione
                found.SubItems(2).Text = "Import completato con errori"
                found.SubItems(2).ForeColor = Drawing.Color.Yellow
            Case 2 'Errore
                found.SubItems(2).Text = "Import non riuscito"
                If mess.Trim() <> "" Then
                    found.SubItems(2).Text &= ": " & mess
                End If
                found.SubItems(2).ForeColor = Drawing.Color.Red
            Case 3 'Cancella vecchio flusso
                found.SubItems(2).Text = "Cancellazione vecchio flusso in corso..."
                found.SubItems(2).ForeColor = Drawing.Color.DimGray
        End Select
    End Sub


    Private Sub bwkImport_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwkImport.DoWork
        Dim info As InformazioniFlusso
        ' e.Argument is the List(Of InformazioniFlusso) passed to RunWorkerAsync. Each file has
        ' its own Try, so one failure marks that row with the exception text and the loop
        ' continues with the next file.
        For Each info In e.Argument
            Try
                If info.IDImport <> "" Then
                    Continue For
                End If

                AggiornaImportato(info.Path, -1, "")
                TaresImport.EseguiImport(info.Path)
                ' Reached only if EseguiImport returned without throwing.
                AggiornaImportato(info.Path, 0, "")
            Catch ex As Exception
                AggiornaImportato(info.Path, 2, ex.Message)
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Runs on the UI thread after every file has been processed. It restores the controls except
    ''' the start button, whose state makes the next Add clear the list.
    ''' </summary>
    Private Sub bwkImport_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwkImport.RunWorkerCompleted
        ProgressBar1.Style = ProgressBarStyle.Blocks
        btnAggiungi.Enabled = True
        btnRimuovi.Enabled = True
        btnChiudi.Enabled = True
        importInCorso = False
        MessageBox.Show("Procedura di import terminata", "Import avvenuto", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub btnChiudi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChiudi.Click
        Close()
    End Sub

    Private Sub frmImport_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Cancelling here also blocks closing via btnChiudi or the window's close box until
        ' RunWorkerCompleted clears the flag.
        If importInCorso Then
            e.Cancel = True
        End If
    End Sub

End Class
