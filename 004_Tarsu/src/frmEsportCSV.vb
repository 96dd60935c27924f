''' <summary>
''' Esporta in un file CSV (separatore ";") la tabella passata in DatiExport.
''' </summary>
Public Class frmEsportCSV

    Public Enum TipoEsport
        Fabbricati
        Soggetti
    End Enum

    ''' <summary>
    ''' Dati da esportare: va impostato prima di mostrare la finestra.
    ''' </summary>
    Public Property DatiExport As DataTable

    ''' <summary>
    ''' Determina il nome di file proposto, ad esempio "Fabbricati.csv".
    ''' </summary>
    Public Property TipoEsportDati As TipoEsport

    Private Const SEPARATORE As String = ";"

    ''' <summary>
    ''' Scrive DatiExport nel file indicato, sovrascrivendolo: una riga di intestazione con i nomi
    ''' delle colonne e poi una riga per ogni record. Il file è in UTF-8 con righe terminate da CR LF.
    ''' </summary>
    Public Sub EsportaCSV(ByVal percorsoFile As String)

        Using sw As New IO.StreamWriter(percorsoFile, False, System.Text.Encoding.UTF8)

            sw.NewLine = vbCrLf

            Dim valori As New List(Of String)

            For Each colonna As DataColumn In DatiExport.Columns
                valori.Add(FormattaValore(colonna.ColumnName))
            Next
            sw.WriteLine(String.Join(SEPARATORE, valori))

            For Each riga As DataRow In DatiExport.Rows
                ' Le righe eliminate e non ancora confermate non hanno valori leggibili.
                If riga.RowState = DataRowState.Deleted Then Continue For

                valori.Clear()
                For Each colonna As DataColumn In DatiExport.Columns
                    valori.Add(FormattaValore(riga(colonna)))
                Next
                sw.WriteLine(String.Join(SEPARATORE, valori))
            Next

        End Using

    End Sub

    ''' <summary>
    ''' Null diventa vuoto; un valore con separatore, virgolette o a capo va tra virgolette, con le
    ''' virgolette interne raddoppiate.
    ''' </summary>
    Private Function FormattaValore(ByVal valore As Object) As String

        If valore Is Nothing OrElse IsDBNull(valore) Then Return ""

        Dim testo As String = valore.ToString

        If testo.Contains(SEPARATORE) OrElse testo.Contains("""") OrElse testo.Contains(vbCr) OrElse testo.Contains(vbLf) Then
            Return """" & testo.Replace("""", """""") & """"
        End If

        Return testo

    End Function

    Private Sub frmEsportCSV_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        lblDescrizione.Text = "Esportazione " & TipoEsportDati.ToString & " in formato CSV"

    End Sub

    Private Sub btnEsporta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEsporta.Click

        Try

            dlgSalvaCSV.FileName = TipoEsportDati.ToString & ".csv"

            ' Nessun file scelto: non viene scritto nulla e la finestra resta aperta.
            If dlgSalvaCSV.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub

            EsportaCSV(dlgSalvaCSV.FileName)

            MessageBox.Show("Esportazione completata", "Informazione", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.Close()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Errore", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try

    End Sub

    Private Sub btnChiudi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChiudi.Click

        Me.Close()

    End Sub

End Class
