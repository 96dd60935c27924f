''' <summary>
''' Marks which Identificativo records match a DOCFA cadastral unit, doing the work on a
''' BackgroundWorker that starts as soon as the form loads. The worker first clears every
''' IncrociaDocfa flag, then sets it to 'S' for each distinct unit returned by Docfa.Ricerca,
''' reporting progress through SettaProgresso. The cancel button sets a flag that the loop checks
''' after each row. The completion handler reads the worker's result array, shows the outcome and
''' closes the form.
''' </summary>
Public Class frmSincronizzaDatiMetriciDocfa

    Private annullaOperazione As Boolean
    Private pausaOperazione As Boolean

    Public Delegate Sub SettaProgressoDelegato(ByVal corrente As Integer, ByVal max As Integer, ByVal descrizione As String)
    ''' <summary>
    ''' Created once and reused by SettaProgresso whenever it must re-enter itself on the UI thread.
    ''' </summary>
    Private mySettaProgressoDelegato As New SettaProgressoDelegato(AddressOf SettaProgresso)


    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().

    End Sub

    ''' <summary>
    ''' The worker is not stopped here; it only sees annullaOperazione after it finishes the update
    ''' for its current row.
    ''' </summary>
    Private Sub btnAnnullaOperazione_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnnullaOperazione.Click
        pausaOperazione = True
        If MessageBox.Show("Annullare l'operazione?", "Attenzione", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            annullaOperazione = True
        End If
        pausaOperazione = False
    End Sub

    Private Sub frmSincronizzaIncroci_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing is refused while the worker runs; by the time RunWorkerCompleted calls Me.Close,
        ' IsBusy is already False, so that close goes through.
        If bckSincronizzaCatastoGestionale.IsBusy Then
            MessageBox.Show("E' in corso la procedura di sincronizzazione." & vbNewLine & "Fare click sul pulsante ANNULLA per terminare", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            e.Cancel = True
        End If
    End Sub

    Private Sub bckSincronizzaCatastoGestionale_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bckSincronizzaCatastoGestionale.DoWork

        Dim mySQL As String
        Dim myDBF As Docfa
        Dim col As String
        Dim dtDocfa As DataTable
        Dim i As Integer

        Try

            SettaProgresso(0, 100, "Estrazioni dati per incrocio")

            ' Every row is reset to 'N' first, so only rows matched in this run end up as 'S'.
            mySQL = "UPDATE Identificativo SET IncrociaDocfa='N'"
            DB.ExecQry(mySQL)

            myDBF = New Docfa

            col = "  DISTINCT UnitaImmobiliari.fIDImport, UnitaImmobiliari.fIDImportIDDocfa,UnitaImmobiliari.IDUnitaImmobiliari, UnitaImmobiliari.Sezione, UnitaImmobiliari.Foglio, UnitaImmobiliari.Numero, UnitaImmobiliari.Denominatore, UnitaImmobiliari.Subalterno "
            dtDocfa = myDBF.Ricerca(col, "", " UnitaImmobiliari.Sezione, UnitaImmobiliari.Foglio, UnitaImmobiliari.Numero, UnitaImmobiliari.Denominatore, UnitaImmobiliari.Subalterno", "", "", "", "", "", "", False)


            For i = 0 To dtDocfa.Rows.Count - 1

                ' Maximum is Count - 1 so the last row shows 100 %; with a single row max is 0,
                ' and SettaProgresso then shows 100 %.
                SettaProgresso(i, dtDocfa.Rows.Count - 1, "Incrocio DOCFA")

                mySQL = "  UPDATE Identificativo SET IncrociaDocfa='S' "
                ' Each Identificativo key column is wrapped in DB helper expressions and compared
                ' with the trimmed DOCFA value; all five must match, and one unit flags every row
                ' that shares its key.
                mySQL &= " WHERE " & DB.ValoreSeNullo(DB.IIf(DB.IsNumeric("Identificativo.SezUrb"), DB.fCnStr(DB.fCnLng("Identificativo.SezUrb")), "Identificativo.SezUrb"), "''", True) & "=" & DB.fStr(dtDocfa.Rows(i)("Sezione").ToString.Trim)
                mySQL &= "    AND " & DB.ValoreSeNullo(DB.IIf(DB.IsNumeric("Identificativo.Foglio"), DB.fCnStr(DB.fCnLng("Identificativo.Foglio")), "Identificativo.Foglio"), "''", True) & "=" & DB.fStr(dtDocfa.Rows(i)("Foglio").ToString.Trim)
                mySQL &= "    AND " & DB.ValoreSeNullo(DB.IIf(DB.IsNumeric("Identificativo.Numero"), DB.fCnStr(DB.fCnLng("Identificativo.Numero")), "Identificativo.Numero"), "''", True) & "=" & DB.fStr(dtDocfa.Rows(i)("Numero").ToString.Trim)
                ' Unlike the other columns, Denominatore gets an extra ValoreSeValore wrapper with
                ' '0' and '' before the comparison.
                mySQL &= "    AND " & DB.ValoreSeValore(DB.ValoreSeNullo(DB.IIf(DB.IsNumeric("Identificativo.Denominatore"), DB.fCnStr(DB.fCnLng("Identificativo.Denominatore")), "Identificativo.Denominatore"), "''", True), "'0'", "''") & "=" & DB.fStr(dtDocfa.Rows(i)("Denominatore").ToString.Trim)
                mySQL &= "    AND " & DB.ValoreSeNullo(DB.IIf(DB.IsNumeric("Identificativo.Sub"), DB.fCnStr(DB.fCnLng("Identificativo.Sub")), "Identificativo.Sub"), "''", True) & "=" & DB.fStr(dtDocfa.Rows(i)("Subalterno").ToString.Trim)
                DB.ExecQry(mySQL)

                ' Leaving here skips the Sincronizzazione update and leaves e.Result as Nothing,
                ' which RunWorkerCompleted reads as no error and reports as cancelled.
                If annullaOperazione Then
                    Exit Sub
                End If

            Next

            mySQL = "UPDATE Sincronizzazione SET CatastoDocfaSincronizzati='S'"
            DB.ExecQry(mySQL)

            ' The result is {error flag, message}; RunWorkerCompleted reads index 0 and index 1.
            e.Result = New Object() {False, ""}

        Catch ex As Exception
            e.Result = New Object() {True, ex.Message}
        End Try

    End Sub

    Public Sub SettaProgresso(ByVal corrente As Integer, ByVal max As Integer, ByVal descrizione As String)

        ' When called from the worker thread it goes through Invoke, which blocks the worker until
        ' the UI has been updated.
        If Me.InvokeRequired Then

            Me.Invoke(mySettaProgressoDelegato, New Object() {corrente, max, descrizione})

        Else

            ' Maximum is set before Value so that a value above the old maximum is not rejected.
            pbarStatoIncroci.Maximum = max
            pbarStatoIncroci.Value = corrente
            pbarStatoIncroci.Refresh()
            ' For example, corrente 3 and max 7 give 3/7*100 = 42.857, which is rounded to 42.86
            ' before formatting.
            lblPercentuale.Text = Fn.FormattaVirgola(Math.Round(If(max = 0, 1, corrente / max) * 100, 2).ToString) & " %"
            lblDescrizione.Text = descrizione
            lblDescrizione.Refresh()

        End If

    End Sub

    Private Sub bckSincronizzaCatastoGestionale_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bckSincronizzaCatastoGestionale.RunWorkerCompleted
        ' A Nothing result comes only from the cancel path, so it counts as no error.
        Dim errore As Boolean = If(e.Result IsNot Nothing, e.Result(0), False)
        If errore Then
            MessageBox.Show("Si è verificato il seguente errore durante l'incrocio dei dati:" & e.Result(1), "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            If annullaOperazione Then
                MessageBox.Show("Sincronizzazione annullata", "Completato", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else
                MessageBox.Show("Sincronizzazione avvenuta con successo", "Completato", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If
        Me.Close()
    End Sub

    Private Sub frmSincronizzaIncroci_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The flags are reset before the worker starts because the loop reads annullaOperazione.
        annullaOperazione = False
        pausaOperazione = False
        bckSincronizzaCatastoGestionale.RunWorkerAsync()
    End Sub

End Class
