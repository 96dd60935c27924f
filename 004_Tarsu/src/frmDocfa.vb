''' <summary>
''' Shows the DOCFA records for one property and the floor plans that belong to whichever record is
''' selected. The property key is read from the section, sheet, number, denominator and subaltern
''' labels when the form is shown, so those labels must be filled before then. Any change of
''' selection in the DOCFA grid re-queries the plans grid, so the plans grid always follows the
''' current DOCFA row. The two buttons pass identifiers from the selected rows to Docfa to open a
''' PDF or a floor plan, and report any exception in a message box.
''' </summary>
Public Class frmDocfa

    Private Sub frmDocfa_Shown(sender As Object, e As System.EventArgs) Handles MyBase.Shown
        CaricaInformazioniDocfa()
    End Sub

    Public Sub CaricaInformazioniDocfa()
        Dim wDocfa As New Docfa

        ' The five label texts together form the property key for the query.
        Fn.GrigliaRiempi(grdDocfa, wDocfa.CercaDocfaImmobile(lblSezione.Text, lblFoglio.Text, lblNumero.Text, lblDenominatore.Text, lblSubalterno.Text))

        ' Column setup must run after the fill because it looks up the columns by name, and it
        ' would fail if the query returned a table without them.
        Call SettaGrigliaDocfa()

        'Se maggiore di zero quindi visualizzo le informazioni della riga numero uno.
        If grdDocfa.Rows.Count > 0 Then
            ' Selecting row 0 raises SelectionChanged, which loads the plans for that first
            ' record.
            grdDocfa.Rows(0).Selected = True
        End If

    End Sub

    Public Sub RicercaPlanimetrie()
        'Controllo se ci sono righe selezionate.
        If grdDocfa.SelectedRows.Count = 0 Then
            ' Clearing the data source stops the grid from showing plans that belong to a record
            ' no longer selected.
            grdPlanimetrie.DataSource = Nothing
            Exit Sub
        End If

        Dim wDocfa As New Docfa

        ' The call passes a list of columns to return, the census key columns, and the hidden
        ' combined identifier of the selected DOCFA row. The result's column names are the ones
        ' SettaGrigliaPlanimetrie expects.
        Fn.GrigliaRiempi(grdPlanimetrie, wDocfa.RicercaPlanimetrie("Schede.fIDImport,DatiCensuari.SezioneUrbana,DatiCensuari.Foglio,DatiCensuari.Numero,DatiCensuari.Subalterno,Schede.NomeFilePlanimetrico,Schede.NumeroScheda,Schede.Scala", "DatiCensuari.SezioneUrbana,DatiCensuari.Foglio,DatiCensuari.Numero,DatiCensuari.Subalterno", grdDocfa.SelectedRows(0).Cells("fIDImportIDDocfa").Value.ToString))

        Call SettaGrigliaPlanimetrie()

    End Sub

    Public Sub SettaGrigliaDocfa()
        With grdDocfa
            ' Both identifier columns are hidden but still read: fIDImportIDDocfa by
            ' RicercaPlanimetrie and fIDImport by the PDF button.
            .Columns("fIDImportIDDocfa").Visible = False
            .Columns("fIDImport").Visible = False
            .Columns("fIDDocfa").HeaderText = "Prot.Docfa"
            .Columns("fIDDocfa").Width = 75
            .Columns("DescrizioneVariazione").HeaderText = "Tipo Variazione"
            .Columns("DescrizioneVariazione").Width = 140
            .Columns("DataRealizzazioneVariazione").HeaderText = "Data Variaz."
            .Columns("DataRealizzazioneVariazione").Width = 95
            .Columns("NumeroMappale").HeaderText = "Num.Mappale"
            .Columns("NumeroMappale").Width = 90
            .Columns("DataMappale").HeaderText = "Data Mappale"
            .Columns("DataMappale").Width = 100
        End With
    End Sub

    Public Sub SettaGrigliaPlanimetrie()
        With grdPlanimetrie
            ' fIDImport is hidden but is read by the floor plan button.
            .Columns("fIDImport").Visible = False
            .Columns("SezioneUrbana").HeaderText = "Sezione"
            .Columns("SezioneUrbana").Width = 50
            .Columns("Foglio").HeaderText = "Foglio"
            .Columns("Foglio").Width = 50
            .Columns("Numero").HeaderText = "Numero"
            .Columns("Numero").Width = 50
            .Columns("Subalterno").HeaderText = "Subalterno"
            .Columns("Subalterno").Width = 70
            .Columns("NomeFilePlanimetrico").HeaderText = "Planimetria"
            .Columns("NomeFilePlanimetrico").Width = 176
            .Columns("NumeroScheda").HeaderText = "Nr.Scheda"
            .Columns("NumeroScheda").Width = 60
            .Columns("Scala").HeaderText = "Scala"
            .Columns("Scala").Width = 45

        End With
    End Sub

    Private Sub grdDocfa_SelectionChanged(sender As Object, e As System.EventArgs) Handles grdDocfa.SelectionChanged
        Call RicercaPlanimetrie()
    End Sub

    Private Sub btnDocfaGeneraPdf_Click(sender As System.Object, e As System.EventArgs) Handles btnDocfaGeneraPdf.Click
        'Controllo se ci sono righe selezionate.
        If grdDocfa.SelectedRows.Count = 0 Then
            MessageBox.Show("Selezionare una riga corrispondente al DOCFA da visualizzare", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        Else
            ' The button stays disabled during the call and a two-second pause on the UI thread.
            ' It is then re-enabled whether or not the call threw.
            CType(sender, Button).Enabled = False
            Try
                Dim wDocfa As New Docfa
                wDocfa.MostraPDFDocfa(grdDocfa.SelectedRows(0).Cells("fIDImport").Value.ToString, grdDocfa.SelectedRows(0).Cells("fIDDocfa").Value.ToString)
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
            System.Threading.Thread.Sleep(2000)
            CType(sender, Button).Enabled = True
        End If
    End Sub

    Private Sub btnDocfaPlanimetrie_Click(sender As System.Object, e As System.EventArgs) Handles btnDocfaPlanimetrie.Click
        'Controllo se ci sono righe selezionate.
        If grdPlanimetrie.SelectedRows.Count = 0 Then
            MessageBox.Show("Selezionare una riga corrispondente alla planimetria da visualizzare", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        Else
            Try
                Dim wDocfa As New Docfa
                ' The call takes the import identifier, plan file name and card number of the
                ' selected plan row. Unlike the PDF button, this button is not disabled while it
                ' runs.
                wDocfa.MostraPlanimetria(grdPlanimetrie.SelectedRows(0).Cells("fIDImport").Value.ToString, grdPlanimetrie.SelectedRows(0).Cells("NomeFilePlanimetrico").Value.ToString, grdPlanimetrie.SelectedRows(0).Cells("NumeroScheda").Value.ToString)
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub

End Class
