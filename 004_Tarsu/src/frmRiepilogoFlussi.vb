''' <summary>
''' Shows two summaries of imported flows in grids and lets the user delete selected ones. On load,
''' CaricaRiepilogo fills both grids, writes their row counts into labels and then calls
''' SettaGrigliaFlussi to set column widths and headers. Each delete handler asks for confirmation
''' once, deletes every selected row by its IDImport value and then reloads through CaricaRiepilogo,
''' which refreshes the counts and column settings. The column names used in SettaGrigliaFlussi and
''' the delete handlers must match the columns the data sources return.
''' </summary>
Public Class frmRiepilogoFlussi

    Sub CaricaRiepilogo()

        Fn.GrigliaRiempi(grdRiepilogoFlussiDatiMetriciTarsu, New TarsuEsplora().OttieniRiepilogoFlussi)
        ' The label shows the grid's row count as text, so three returned flows display "3".
        lblNumeroFlussiImportati.Text = grdRiepilogoFlussiDatiMetriciTarsu.Rows.Count.ToString

        ' The column list asked for here must include IDImport, DataImportazione and NumeroRighe,
        ' because SettaGrigliaFlussi and the delete handler address those columns by name.
        Fn.GrigliaRiempi(grdTracciatoFlussiPlanimetrie, Planimetrie.RicercaRiepilogoFlussi("IDImport,DataImportazione,NumeroRighe", "DataImportazione"))
        lblTracciatoPlanimetriNumeroFlussi.Text = grdTracciatoFlussiPlanimetrie.Rows.Count.ToString

        ' This runs after both grids are filled, because the named columns exist only once data is
        ' bound.
        SettaGrigliaFlussi()

    End Sub

    Sub SettaGrigliaFlussi()

        With grdRiepilogoFlussiDatiMetriciTarsu

            .Columns("IDImport").Width = 110
            .Columns("IDImport").HeaderText = "Codice Flusso"
            .Columns("DescrizioneTipoImport").Width = 125
            .Columns("DescrizioneTipoImport").HeaderText = "Tipo import"
            .Columns("DataIniziale").Width = 100
            .Columns("DataIniziale").HeaderText = "Data iniziale"
            .Columns("N_File").Width = 100
            .Columns("N_File").HeaderText = "N° File"
            .Columns("N_File_Tot").Width = 100
            .Columns("N_File_Tot").HeaderText = "N° Files Totali"
            .Columns("comune").Width = 150
            .Columns("comune").HeaderText = "Comune"
            .Columns("provincia").Width = 70
            .Columns("provincia").HeaderText = "Prov."
            .Columns("cap").Width = 70
            .Columns("cap").HeaderText = "CAP"

        End With

        With grdTracciatoFlussiPlanimetrie

            .Columns("IDImport").HeaderText = "Codice flusso"
            .Columns("IDImport").Width = 110
            .Columns("DataImportazione").HeaderText = "Data importazione"
            .Columns("DataImportazione").Width = 350
            .Columns("NumeroRighe").HeaderText = "Numero righe"
            .Columns("NumeroRighe").Width = 360

        End With

    End Sub

    Private Sub frmRiepilogoFlussi_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        CaricaRiepilogo()

    End Sub

    Private Sub btnChiudi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChiudi.Click

        Me.Close()

    End Sub

    Private Sub btnEliminaFlusso_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEliminaFlusso.Click

        Dim objEsplora As TarsuEsplora

        If grdRiepilogoFlussiDatiMetriciTarsu.SelectedRows.Count > 0 Then

            ' A single confirmation covers all selected rows, even though the message speaks of
            ' one flow.
            If MessageBox.Show("Eliminare il flusso selezionato?", "Attenzione", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

                ' Each selected row gets its own TarsuEsplora and its own EliminaFlusso call,
                ' keyed by that row's IDImport as text.
                For Each riga As DataGridViewRow In grdRiepilogoFlussiDatiMetriciTarsu.SelectedRows

                    objEsplora = New TarsuEsplora

                    objEsplora.EliminaFlusso(riga.Cells("IDImport").Value.ToString)

                Next

                ' The grid is reloaded once, after the loop, so it does not change while the
                ' selected rows are still being read.
                CaricaRiepilogo()

            End If

        End If

    End Sub

    Private Sub btnTracciatoPlanimetrieElimina_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTracciatoPlanimetrieElimina.Click

        If grdTracciatoFlussiPlanimetrie.SelectedRows.Count > 0 Then

            If MessageBox.Show("Eliminare il flusso/i selezionati?", "Attenzione", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

                For Each riga As DataGridViewRow In grdTracciatoFlussiPlanimetrie.SelectedRows
                    Planimetrie.EliminaFlusso(riga.Cells("IDImport").Value.ToString)
                Next

                Me.CaricaRiepilogo()

            End If

        End If

    End Sub

End Class
