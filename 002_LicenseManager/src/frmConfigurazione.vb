''' <summary>
''' A three-page wizard dialog that records where the product's database lives and saves that path
''' to the product configuration under the key "NomeDatabase". Page 0 chooses a client or server
''' installation, page 1 (client only) chooses the database file through the open-file dialog, and
''' page 2 shows a summary. The Next and Back handlers only change tabWizard.SelectedIndex, and the
''' SelectedIndexChanged handler then sets the buttons and refreshes the summary. Finish saves
''' either the chosen file (client) or a path worked out from the program's folder or the user's
''' application data folder (server), then closes with OK. Close returns Cancel.
''' </summary>
Public Class frmConfigurazione

    Private Sub btnChiudi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChiudi.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnSfogliaFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSfogliaFile.Click
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtPathDatabase.Text = OpenFileDialog1.FileName
        End If
    End Sub

    Private Sub btnAvanti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAvanti.Click
        ' A server installation skips page 1 and goes straight to the summary. Page 2 needs no
        ' case because Next is hidden there.
        Select Case tabWizard.SelectedIndex
            Case 0  'Pagina scelta tipo installazione
                If rdbClient.Checked = False And rdbServer.Checked = False Then
                    MessageBox.Show("Selezionare il tipo di installazione che si desidera effettuare", "Attenzione", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
                Else
                    If rdbClient.Checked = True Then
                        tabWizard.SelectedIndex = 1
                    Else
                        tabWizard.SelectedIndex = 2
                    End If
                End If

            Case 1  'Pagina selezione file di database
                ' Only an empty box is rejected; the path is not checked for existence.
                If txtPathDatabase.Text = "" Then
                    MessageBox.Show("Selezionare il percorso dove risiede il database", "Attenzione", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
                    btnSfogliaFile.Focus()

                Else
                    tabWizard.SelectedIndex = 2
                End If

            Case 2  'Pagina riepilogo

        End Select

    End Sub

    Private Sub tabWizard_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tabWizard.SelectedIndexChanged
        Select Case tabWizard.SelectedIndex
            Case 0  'Pagina scelta tipo installazione
                ' On the first page Back stays visible but disabled, since there is no earlier
                ' page.
                Me.btnIndietro.Enabled = False
                Me.btnIndietro.Visible = True
                Me.btnAvanti.Enabled = True
                Me.btnAvanti.Visible = True
                Me.btnFine.Visible = False

            Case 1  'Pagina scelta database
                Me.btnIndietro.Enabled = True
                Me.btnIndietro.Visible = True
                Me.btnAvanti.Enabled = True
                Me.btnAvanti.Visible = True
                Me.btnFine.Visible = False


            Case 2  'Pagina riepilogo
                Me.btnIndietro.Enabled = True
                Me.btnIndietro.Visible = True
                Me.btnAvanti.Enabled = False
                Me.btnAvanti.Visible = False
                Me.btnFine.Visible = True
                ' The summary is rebuilt each time page 2 is shown, so it reflects any radio or
                ' path change made after going back.
                AggiornaRiepilogo()


        End Select

    End Sub

    Public Sub AggiornaRiepilogo()
        If rdbClient.Checked Then
            ' Chr(13) & Chr(10) is a carriage return plus line feed, putting the file on a second
            ' line. If neither radio is checked, the label is left as it was.
            Me.lblRiepilogo.Text = "-Tipo Installazione: Client" & Chr(13) & Chr(10) & "-File di database:" & txtPathDatabase.Text
        ElseIf rdbServer.Checked Then
            Me.lblRiepilogo.Text = "-Tipo Installazione: Server"
        End If
    End Sub

    Private Sub btnIndietro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIndietro.Click
        Select Case tabWizard.SelectedIndex
            Case 1  'Da pagina selezione file a pagina tipo di indstallazione
                Me.tabWizard.SelectedIndex = 0

            Case 2  'Da pagina riepilogo a pagina selezione file/selezione tipo installazione
                ' This mirrors Next: a client returns to the file page, and a server returns to
                ' page 0 because it never visited page 1.
                If rdbClient.Checked Then
                    tabWizard.SelectedIndex = 1
                ElseIf rdbServer.Checked Then
                    tabWizard.SelectedIndex = 0
                End If

        End Select
    End Sub

    Private Sub btnFine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFine.Click
        ' If neither radio is checked, nothing is saved and the dialog stays open. On an exception
        ' only the message is shown, and DialogResult is left unset so the user can retry.
        Try
            'Se l'installazione è client configura il path del database per il server remoto:
            If Me.rdbClient.Checked Then
                ' Setting DialogResult to OK closes the modal dialog only after the save has
                ' returned without throwing.
                ProductConfiguration.Current.SaveConfiguration("NomeDatabase", txtPathDatabase.Text)
                Me.DialogResult = Windows.Forms.DialogResult.OK

            ElseIf Me.rdbServer.Checked Then
                'Se l'installazione è Server configura il database locale:
                ProductConfiguration.Current.SaveConfiguration("NomeDatabase", GetLocalPathDatabase)
                Me.DialogResult = Windows.Forms.DialogResult.OK

            End If
        Catch ex As Exception
            MessageBox.Show("Si è verificato un errore, impossibile terminare la configurazione" & Chr(13) & Chr(10) & "Dettagli errore:" & ex.Message, "Attenzione", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub frmConfigurazione_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.tabWizard.SelectedIndex = 0
        ' """" inside a string literal yields one double-quote character, so the database file
        ' name appears quoted after the existing label text.
        Me.lblDescNomeDatabase.Text &= """" & LicenseManager.License.CurrentProductInfo.ProductDB & """"
        ' The filter has the form "description|pattern". Here the pattern is the product database
        ' name itself, so the dialog lists only files with exactly that name.
        OpenFileDialog1.Filter = "File di database di " & License.CurrentProductInfo.Name & "|" & License.CurrentProductInfo.ProductDB


    End Sub

    Private Sub frmConfigurazione_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' Marking Ctrl+Tab as handled targets the tab control's shortcut for switching pages,
        ' which would otherwise skip the checks done by Next and Back.
        If (e.Control And e.KeyCode = Windows.Forms.Keys.Tab) Then
            e.Handled = True
        End If

    End Sub

    Public Function GetLocalPathDatabase() As String
        ' The first candidate is the product database file in the directory of the entry
        ' assembly's executable.
        Dim StrNameDb As String = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetEntryAssembly().Location), LicenseManager.License.CurrentProductInfo.ProductDB)
        'Se il db non viene trovato cerca nell'ApplicationData
        If Not System.IO.File.Exists(StrNameDb) Then
            ' The fallback is ApplicationData\AppDataDBPath\ProductDB. It is returned without
            ' checking whether that file exists either.
            StrNameDb = System.IO.Path.Combine(System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), License.CurrentProductInfo.AppDataDBPath, License.CurrentProductInfo.ProductDB)
        End If
        Return StrNameDb
    End Function

End Class
