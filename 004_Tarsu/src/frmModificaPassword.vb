''' <summary>
''' Lets the user change their password: ControllaDati validates the three text boxes, and only if
''' it succeeds does the save handler pass the current username, current password and new password
''' to Sicurezza.CambiaPassword, then update Sicurezza.Password in memory.
''' </summary>
Public Class frmModificaPassword

    ''' <summary>
    ''' Checks run in this order: empty old password, empty new password, new password under four
    ''' characters after trimming, empty confirmation, mismatch, wrong old password. The first
    ''' failure shows a message, focuses that field and leaves through Exit Function, which returns
    ''' the Boolean default False.
    ''' </summary>
    Public Function ControllaDati() As Boolean


        'Controlla la vecchia password
        If txtVecchiaPassword.Text = "" Then
            MessageBox.Show("Immettere la vecchia password", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtVecchiaPassword.Focus()
            Exit Function
        End If

        'Controlla la nuova password
        If txtNuovaPassword.Text = "" Then
            MessageBox.Show("Immettere la nuova password", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtNuovaPassword.Focus()
            Exit Function
        End If

        If txtNuovaPassword.Text.Trim.Length < 4 Then
            MessageBox.Show("La nuova password deve essere di almeno quattro caratteri", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtNuovaPassword.Focus()
            Exit Function
        End If

        If txtConfermaNuovaPassword.Text = "" Then
            MessageBox.Show("Immettere la nuova password di conferma", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtConfermaNuovaPassword.Focus()
            Exit Function
        End If

        ' The comparison ignores case but not spaces, so "Ab12" matches "aB12" while "ab12 " does
        ' not match "ab12".
        If txtNuovaPassword.Text.ToLower <> txtConfermaNuovaPassword.Text.ToLower Then
            MessageBox.Show("La nuova password e la password di conferma devono coincidere", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtNuovaPassword.Focus()
            Exit Function
        End If

        If txtVecchiaPassword.Text.ToUpper <> Sicurezza.Password.ToUpper Then
            MessageBox.Show("Vecchia password non valida", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtVecchiaPassword.Focus()
            Exit Function
        End If

        Return True

    End Function

    Public Sub SvuotaInterfaccia()

        txtVecchiaPassword.Clear()
        txtNuovaPassword.Clear()
        txtConfermaNuovaPassword.Clear()

    End Sub

    Private Sub btnSalvaModifiche_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalvaModifiche.Click

        Try

            If ControllaDati() Then
                ' The new password is trimmed and lowercased, so "Ab12" becomes "ab12".
                ' Sicurezza.Password is set only after CambiaPassword returns without throwing.
                Sicurezza.CambiaPassword(Sicurezza.Username, Sicurezza.Password, txtNuovaPassword.Text.Trim().ToLower())
                Sicurezza.Password = txtNuovaPassword.Text.Trim().ToLower()
                MessageBox.Show("Password modificata con successo", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.Close()
            End If

        Catch ex As Exception
            ' After an exception, the form stays open and Sicurezza.Password keeps its old value.
            MsgBox(ex.Message)
        End Try

    End Sub

    Private Sub btnChiudi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChiudi.Click

        Me.Close()

    End Sub

    Private Sub frmModificaPassword_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
