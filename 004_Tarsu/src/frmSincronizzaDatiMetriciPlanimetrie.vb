''' <summary>
''' Runs a one-shot background job that marks which Identificativo rows have a matching entry in
''' CAT_Planimetrie. The job starts as soon as the form loads, and the form closes itself when the
''' job ends. The worker thread polls the annullaOperazione flag, which the Annulla button sets on
''' the UI thread. It reports progress through SettaProgresso, which moves itself onto the UI
''' thread. It hands its outcome to RunWorkerCompleted in e.Result as an {error flag, message}
''' array.
''' </summary>
Public Class frmSincronizzaDatiMetriciPlanimetrie

    Private annullaOperazione As Boolean
    Private pausaOperazione As Boolean

    Public Delegate Sub SettaProgressoDelegato(ByVal corrente As Integer, ByVal max As Integer, ByVal descrizione As String)
    Private mySettaProgressoDelegato As New SettaProgressoDelegato(AddressOf SettaProgresso)

    Private Sub btnAnnullaOperazione_Click(sender As System.Object, e As System.EventArgs) Handles btnAnnullaOperazione.Click
        ' pausaOperazione is True only while the confirmation box is open.
        pausaOperazione = True
        If MessageBox.Show("Annullare l'operazione?", "Attenzione", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            ' The worker sees this only after it finishes its current row, so the update already
            ' running still completes.
            annullaOperazione = True
        End If
        pausaOperazione = False
    End Sub

    Private Sub frmSincronizzaIncroci_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Closing is refused while the worker runs, so cancellation must go through the Annulla
        ' button; RunWorkerCompleted then calls Close once IsBusy is false.
        If bckSincronizzaCatastoGestionale.IsBusy Then
            MessageBox.Show("E' in corso la procedura di sincronizzazione." & vbCrLf & "Fare click sul pulsante ANNULLA per terminare", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            e.Cancel = True
        End If
    End Sub

    Private Sub bckSincronizzaCatastoGestionale_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bckSincronizzaCatastoGestionale.DoWork
        Dim Qry As String
        Dim dt As DataTable
        Dim i As Integer

        Try

            dt = New DataTable

            SettaProgresso(0, 100, "Estrazioni dati per incrocio")

            ' Every row is reset to 'N' first, so a cancelled run leaves 'S' only on rows matched
            ' by the plans reached so far.
            Qry = "UPDATE Identificativo SET IncrociaPlanimetria='N'"
            Dichiarazioni.DB.ExecQry(Qry)

            Qry = " SELECT * FROM CAT_Planimetrie"
            Dichiarazioni.DB.ExecQry(Qry, dt, Nothing, Nothing)


            For i = 0 To dt.Rows.Count - 1

                ' max is Count-1, so a single plan gives max 0, which SettaProgresso shows as 100
                ' %.
                SettaProgresso(i, dt.Rows.Count - 1, "Incrocio planimetrie")

                Qry = "  UPDATE Identificativo SET IncrociaPlanimetria='S' "
                ' For each key column, DB.IIf picks either the fCnLng/fCnStr-converted form or the
                ' raw column, and ValoreSeNullo wraps it with '' as fallback; the trimmed plan
                ' value is then compared through fStr.
                Qry &= " WHERE " & Dichiarazioni.DB.ValoreSeNullo(Dichiarazioni.DB.IIf(Dichiarazioni.DB.IsNumeric("Identificativo.Foglio"), Dichiarazioni.DB.fCnStr(Dichiarazioni.DB.fCnLng("Identificativo.Foglio")), "Identificativo.Foglio"), "''", True) & "=" & Dichiarazioni.DB.fStr(dt.Rows(i).Item("Foglio").ToString.Trim)
                Qry &= "    AND " & Dichiarazioni.DB.ValoreSeNullo(Dichiarazioni.DB.IIf(Dichiarazioni.DB.IsNumeric("Identificativo.Numero"), Dichiarazioni.DB.fCnStr(Dichiarazioni.DB.fCnLng("Identificativo.Numero")), "Identificativo.Numero"), "''", True) & "=" & Dichiarazioni.DB.fStr(dt.Rows(i).Item("Numero").ToString.Trim)

                ' Denominatore also passes through ValoreSeValore with '0' and '', unlike the
                ' other key columns.
                Qry &= "    AND " & Dichiarazioni.DB.ValoreSeValore(Dichiarazioni.DB.ValoreSeNullo(Dichiarazioni.DB.IIf(Dichiarazioni.DB.IsNumeric("Identificativo.Denominatore"), Dichiarazioni.DB.fCnStr(Dichiarazioni.DB.fCnLng("Identificativo.Denominatore")), "Identificativo.Denominatore"), "''", True), "'0'", "''") & "=" & Dichiarazioni.DB.fStr(dt.Rows(i).Item("Denominatore").ToString.Trim)

                Qry &= "    AND " & Dichiarazioni.DB.ValoreSeNullo(Dichiarazioni.DB.IIf(Dichiarazioni.DB.IsNumeric("Identificativo.Sub"), Dichiarazioni.DB.fCnStr(Dichiarazioni.DB.fCnLng("Identificativo.Sub")), "Identificativo.Sub"), "''", True) & "=" & Dichiarazioni.DB.fStr(dt.Rows(i).Item("Subalterno").ToString.Trim)

                Dichiarazioni.DB.ExecQry(Qry)

                ' Exit Sub leaves e.Result as Nothing, which RunWorkerCompleted reads as
                ' cancellation, and the Sincronizzazione flag below is not set.
                If annullaOperazione Then Exit Sub

            Next

            Qry = "UPDATE Sincronizzazione SET CatastoPlanimetrieSincronizzati='S'"
            Dichiarazioni.DB.ExecQry(Qry)

            e.Result = New Object() {False, ""}

        Catch ex As Exception
            ' The failure is returned as data instead of thrown, so the completion handler can
            ' show ex.Message.
            e.Result = New Object() {True, ex.Message}
        End Try
    End Sub

    Sub SettaProgresso(ByVal corrente As Integer, ByVal max As Integer, ByVal descrizione As String)
        ' From the worker thread the method re-enters itself through Invoke, which blocks the
        ' worker until the controls are updated.
        If InvokeRequired Then
            Invoke(mySettaProgressoDelegato, New Object() {corrente, max, descrizione})
            Exit Sub
        End If

        pbarStatoIncroci.Maximum = max
        pbarStatoIncroci.Value = corrente
        pbarStatoIncroci.Refresh()
        ' Example: corrente 5 and max 20 give 0.25 * 100 = 25 before FormattaVirgola. With max 0
        ' the value is 1 * 100 = 100, which avoids a division by zero.
        lblPercentuale.Text = Fn.FormattaVirgola(Math.Round(If(max = 0, 1, corrente / max) * 100, 2).ToString) & " %"
        lblDescrizione.Text = descrizione
        lblDescrizione.Refresh()
    End Sub

    Private Sub bckSincronizzaCatastoGestionale_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bckSincronizzaCatastoGestionale.RunWorkerCompleted
        ' Result(0) is True only on the exception path; a Nothing result comes from cancellation.
        If Not e.Result Is Nothing AndAlso e.Result(0) Then
            MessageBox.Show("Si è verificato il seguente errore durante l'incrocio dei dati:" & e.Result(1), "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf annullaOperazione Then
            MessageBox.Show("Sincronizzazione annullata", "Completato", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            MessageBox.Show("Sincronizzazione avvenuta con successo", "Completato", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        Close()
    End Sub

    Private Sub frmSincronizzaIncroci_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Both flags are reset before the worker starts, and it starts immediately on load.
        annullaOperazione = False
        pausaOperazione = False
        bckSincronizzaCatastoGestionale.RunWorkerAsync()
    End Sub
End Class
