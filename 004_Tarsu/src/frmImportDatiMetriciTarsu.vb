''' <summary>
''' Lets the user pick files, checks each with TarsuImport.ControllaFile, and lists it in
''' lstFileImport with four columns: name, folder, status text, and an ID column that is empty only
''' for files still to be imported. The start button copies every row into a list of
''' InformazioniFlusso and passes it to the bwkImport BackgroundWorker. The worker calls
''' TarsuImport.EseguiImport for each row without an ID and reports progress through
''' AggiornaImportato, which hops back to the UI thread. While a run is active, the importInCorso
''' flag and the disabled buttons stop the list from changing and the form from closing, until
''' RunWorkerCompleted restores them.
''' </summary>
Public Class frmImportDatiMetriciTarsu

    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

    End Sub

    Private Sub btnAggiungi_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAggiungi.Click
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' A disabled start button, as RunWorkerCompleted leaves it after a run, means the old
            ' rows and their results are cleared before new files are added.
            If btnAvviaImport.Enabled = False Then
                lstFileImport.Items.Clear()
                btnAvviaImport.Enabled = True
            End If
            For Each NomeFile As String In OpenFileDialog1.FileNames
                ' A file whose rebuilt path is already in the list is skipped without any message,
                ' so adding it twice yields one row.
                If ControllaSeFilePresente(NomeFile) = False Then
                    'ID Flusso e infomazioni stato
                    Dim ID As String = String.Empty
                    Dim infoFile As IO.FileInfo = New IO.FileInfo(NomeFile)
                    'controllo
                    Dim statoControllo As TarsuImport.StatoControllo
                    Dim MessControllo As String = String.Empty
                    ' ID and MessControllo are read after this call as the import ID and the error
                    ' text; a state other than the three tested below adds no row.
                    statoControllo = TarsuImport.ControllaFile(ID, NomeFile, MessControllo)
                    'file già importato
                    If statoControllo = TarsuImport.StatoControllo.Importato Then
                        ' The fourth column holds ID here, and any non-empty value there keeps the
                        ' row out of the import.
                        Dim x As ListViewItem = lstFileImport.Items.Add(New ListViewItem(New String() {infoFile.Name, infoFile.DirectoryName, "File già importato, impossibile importare", ID}))
                        x.UseItemStyleForSubItems = False
                        x.SubItems(2).ForeColor = Drawing.Color.Orange
                        x.SubItems(0).Font = New Drawing.Font(x.Font, Drawing.FontStyle.Bold)
                        x.SubItems(1).Font = New Drawing.Font(x.Font, Drawing.FontStyle.Bold)
                        x.SubItems(2).Font = New Drawing.Font(x.Font, Drawing.FontStyle.Bold)

                        'file da importare
                    ElseIf statoControllo = TarsuImport.StatoControllo.Ok Then
                        ' The empty fourth column is what marks this row as importable for
                        ' FileImportabiliInLista and the worker.
                        Dim x As ListViewItem = lstFileImport.Items.Add(New ListViewItem(New String() {infoFile.Name, infoFile.DirectoryName, "Non importato", ""}))

                        x.UseItemStyleForSubItems = False
                        x.SubItems(2).ForeColor = Drawing.Color.Blue
                        x.SubItems(0).Font = New Drawing.Font(x.Font, Drawing.FontStyle.Bold)
                        x.SubItems(1).Font = New Drawing.Font(x.Font, Drawing.FontStyle.Bold)
                        x.SubItems(2).Font = New Drawing.Font(x.Font, Drawing.FontStyle.Bold)

                        'file non validi
                    ElseIf statoControllo = TarsuImport.StatoControllo.FileNonImportabile Then
                        ' "-" in the fourth column keeps the invalid file out of the import.
                        Dim x As ListViewItem = lstFileImport.Items.Add(New ListViewItem(New String() {infoFile.Name, infoFile.DirectoryName, "Impossibile importare il file: " & MessControllo, "-"}))
                        x.UseItemStyleForSubItems = False
                        x.SubItems(2).ForeColor = Drawing.Color.Red
                        x.SubItems(0).Font = New Drawing.Font(x.Font, Drawing.FontStyle.Bold)
                        x.SubItems(1).Font = New Drawing.Font(x.Font, Drawing.FontStyle.Bold)
                        x.SubItems(2).Font = New Drawing.Font(x.Font, Drawing.FontStyle.Bold)
                    End If
                End If

            Next
        End If
    End Sub

    ''' <summary>
    ''' Returns True on the first row whose rebuilt path equals nome; an empty list gives False.
    ''' </summary>
    Public Function ControllaSeFilePresente(ByVal nome As String) As Boolean
        For Each FileItem As ListViewItem In lstFileImport.Items
            ' The path is rebuilt as Path.Combine(folder, name), and the comparison is exact and
            ' case-sensitive. AggiornaImportato and btnAvviaImport_Click build paths the same way,
            ' so all three must stay in step.
            Dim PercorsoCompleto As String = IO.Path.Combine(FileItem.SubItems(1).Text, FileItem.SubItems(0).Text)
            If PercorsoCompleto = nome Then
                Return True
            End If
        Next
        Return False
    End Function

    Private Sub btnRimuovi_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRimuovi.Click
        ' With nothing selected, the user is not asked and nothing changes.
        If lstFileImport.SelectedItems.Count = 0 Then Exit Sub
        If MessageBox.Show("Rimuovere gli elementi selezionati?", "Attenzione", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            For Each s As ListViewItem In lstFileImport.SelectedItems
                lstFileImport.Items.Remove(s)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Counts rows with an empty fourth column; for rows holding "", "-" and an ID, c ends at 1 and
    ''' the result is True.
    ''' </summary>
    Private Function FileImportabiliInLista() As Boolean
        Dim c As Integer = 0
        For Each s As ListViewItem In lstFileImport.Items
            If s.SubItems(3).Text = "" Then
                c = c + 1
            End If
        Next
        Return c > 0
    End Function

    Private Sub btnAvviaImport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAvviaImport.Click
        If lstFileImport.Items.Count = 0 Then
            MessageBox.Show("Aggiungere alla lista almeno un file di cui eseguire l'import", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        If FileImportabiliInLista() = False Then
            MessageBox.Show("Non sono presenti file importabili in lista", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        If MessageBox.Show("Avviare l'import dei dati?", "Attenzione", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            ' The flag is set before the worker starts so that FormClosing already refuses to
            ' close.
            importInCorso = True
            btnAvviaImport.Enabled = False
            btnAggiungi.Enabled = False
            btnRimuovi.Enabled = False
            btnChiudi.Enabled = False
            ProgressBar1.Style = ProgressBarStyle.Marquee
            Dim lista As List(Of InformazioniFlusso) = New List(Of InformazioniFlusso)
            ' Every row is sent, including the non-importable ones; for an empty column IDImport
            ' stays Nothing, and Nothing = "" is True in VB, so the worker treats it as
            ' importable.
            For Each x As ListViewItem In lstFileImport.Items
                Dim info As InformazioniFlusso = New InformazioniFlusso()
                info.Path = IO.Path.Combine(x.SubItems(1).Text, x.SubItems(0).Text)
                If x.SubItems(3).Text <> "" Then
                    info.IDImport = x.SubItems(3).Text
                End If
                lista.Add(info)
            Next
            ' The worker gets its own list of plain values and never reads the ListView from its
            ' thread.
            bwkImport.RunWorkerAsync(lista)
        End If
    End Sub
 
    ''' <summary>
    ''' True from the start of a run until RunWorkerCompleted; FormClosing reads it.
    ''' </summary>
    Private importInCorso As Boolean = False

    ''' <summary>
    ''' Path is the full path, used later to find the row again; a non-empty IDImport makes the
    ''' worker skip the entry.
    ''' </summary>
    Public Structure InformazioniFlusso
        Public Path As String
        Public IDImport As String
    End Structure

    Public Delegate Sub AggiornaImportatoDelegato(ByVal path As String, ByVal stato As Integer, ByVal err As String)
    ''' <summary>
    ''' Kept as a field so that Invoke can call AggiornaImportato again on the UI thread.
    ''' </summary>
    Private agg As AggiornaImportatoDelegato = AddressOf AggiornaImportato

    Private Sub AggiornaImportato(ByVal path As String, ByVal stato As Integer, ByVal mess As String)
        'cambio thread
        If Me.InvokeRequired Then
            Me.Invoke(agg, New Object() {path, stato, mess})
            Exit Sub
        End If
        'cerco il file nella lista
        Dim listItem As ListViewItem = Nothing
        For Each i As ListViewItem In lstFileImport.Items
            If IO.Path.Combine(i.SubItems(1).Text, i.SubItems(0).Text) = path Then
                listItem = i
                Exit For
            End If
        Next
        ' A path that matches no row leaves the list unchanged.
        If listItem Is Nothing Then Exit Sub
        'aggiorno la barra
        Select Case stato
            'in caricamento
            Case -1
                If mess.Trim <> "" Then
                    listItem.SubItems(2).Text = mess
                Else
                    listItem.SubItems(2).Text = "Import in corso..."
                End If
                listItem.SubItems(2).ForeColor = Drawing.Color.DimGray
                'completato
            Case 0
                listItem.SubItems(2).Text = "Import completato con successo"
                listItem.SubItems(2).ForeColor = Drawing.Color.Green
                'completato con errori
            Case 1
                listItem.SubItems(2).Text = "Import completato con errori"
                listItem.SubItems(2).ForeColor = Drawing.Color.Yellow
                'errore
            Case 2
                listItem.SubItems(2).Text = "Import non riuscito"
                If mess.Trim <> "" Then
                    listItem.SubItems(2).Text &= ": " & mess
                End If
                listItem.SubItems(2).ForeColor = Drawing.Color.Red
                'cancellazione vecchio flusso
            Case 3
                listItem.SubItems(2).Text = "Cancellazione vecchio flusso in corso..."
                listItem.SubItems(2).ForeColor = Drawing.Color.DimGray
        End Select
    End Sub

    Private Sub bwkImport_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwkImport.DoWork
        Dim info As InformazioniFlusso
        For Each info In CType(e.Argument, List(Of InformazioniFlusso))
            Try
                ' Rows carrying an ID or "-" are skipped and keep their existing status text.
                If info.IDImport = "" Then
                    AggiornaImportato(info.Path, -1, "")
                    TarsuImport.EseguiImport(info.Path)
                    AggiornaImportato(info.Path, 0, "")
                End If
            Catch ex As Exception
                AggiornaImportato(info.Path, 2, ex.Message)
            End Try
        Next
    End Sub

    Private Sub bwkImport_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwkImport.RunWorkerCompleted
        ProgressBar1.Style = ProgressBarStyle.Blocks
        ' The start button is left disabled, which makes the next add clear the list.
        btnAggiungi.Enabled = True
        btnRimuovi.Enabled = True
        btnChiudi.Enabled = True
        importInCorso = False
        MessageBox.Show("Procedura di import terminata", "Import avvenuto", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub btnChiudi_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnChiudi.Click
        Me.Close()
    End Sub

    Private Sub frmImport_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Any close, including from the window's close box, is refused while a run is active.
        If importInCorso Then e.Cancel = True
    End Sub

End Class
