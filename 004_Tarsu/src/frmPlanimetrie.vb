''' <summary>
''' Lists the floor-plan records that match the four identifying values shown in the form's labels,
''' and opens the one the user selects. The search runs when the form is shown, so the labels must
''' hold their values before then. Its results fill the grid, and then the columns are hidden,
''' renamed and sized. The button passes the selected row's import ID and file name to Planimetrie
''' to show the plan.
''' </summary>
Public Class frmPlanimetrie

    Private Sub frmPlanimetrie_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Call RicercaPlanimetrie()

    End Sub

    Public Sub RicercaPlanimetrie()

        ' The search uses the labels' text exactly as it is at the time of the call.
        Fn.GrigliaRiempi(grdPlanimetrie, Planimetrie.Ricerca(lblSezione.Text, lblFoglio.Text, lblNumero.Text, lblSubalterno.Text))
        SettaGrigliaPlanimetrie()
    End Sub

    Public Sub SettaGrigliaPlanimetrie()
        ' Formatting is skipped when no result is bound, because without a data source the named
        ' columns below would not exist.
        If grdPlanimetrie.DataSource Is Nothing = False Then

            With grdPlanimetrie
                .Columns("IDPlanimetria").Visible = False
                .Columns("fIDImport").Visible = False
                .Columns("Comune").HeaderText = "Comune"
                .Columns("Comune").Width = 120
                .Columns("Identificativo").HeaderText = "Identificativo"
                .Columns("Identificativo").Width = 100
                .Columns("NomeFile").HeaderText = "Nome planimetria"
                .Columns("NomeFile").Width = 120
                .Columns("PercorsoFile").HeaderText = "Percorso file"
                .Columns("PercorsoFile").Width = 560
            End With
        End If
    End Sub

    Private Sub btnPlanimetria_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPlanimetria.Click
        Try
            Dim PL As New Planimetrie
            ' If no row is selected, SelectedRows(0) throws, and the handler below turns that
            ' error into a warning message.
            PL.MostraPlanimetria(grdPlanimetrie.SelectedRows(0).Cells("fIDImport").Value.ToString, grdPlanimetrie.SelectedRows(0).Cells("NomeFile").Value.ToString)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    Private Sub frmPlanimetrie_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
