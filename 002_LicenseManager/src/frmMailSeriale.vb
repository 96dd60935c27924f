Imports System.Security.Cryptography

Imports Microsoft.Win32

Public Class frmMailSeriale


    ''' <summary>
    ''' Appends the support phone, name and mail to the label's existing text and titles the window
    ''' with the current product name, which needs License.CurrentProductInfo set beforehand.
    ''' </summary>
    Private Sub frmMailSeriale_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With lblMessaggioAssistenza
            .Text &= ProductSettings.Current.AssistenzaTelefono & " o contattare " & ProductSettings.Current.AssistenzaNome & " all'indirizzo di posta elettronica " & ProductSettings.Current.AssistenzaMail
        End With
        Me.Text = License.CurrentProductInfo.Name & " - Attivazione prodotto"
    End Sub

    Private Sub btnAnnulla_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAnnulla.Click
        ' Setting DialogResult closes the modal form and makes Validate return False; answering No
        ' leaves the form open.
        If MessageBox.Show("Si è sicuri di voler uscire dalla procedura?", "Attenzione", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
    End Sub

    ''' <summary>
    ''' Checks only that mail and serial are non-blank, mail first, and focuses the first empty
    ''' field so the user can correct it.
    ''' </summary>
    Public Function ControllaDati() As Boolean
        If txtMail.Text.Trim = "" Then
            MessageBox.Show("Inserire l'indirizzo E-Mail", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtMail.Focus()
            Return False
        End If
        If txtSeriale.Text.Trim = "" Then
            MessageBox.Show("Inserire il seriale", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtSeriale.Focus()
            Return False
        End If
        Return True
    End Function

    Private Sub btnConferma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConferma.Click
        If ControllaDati() Then
            Try
                ' Mail and ProductIDs are read only after Decripta runs on the newly set Serial,
                ' so this order must stay.
                License.CurrentSerialInfo.Serial = txtSeriale.Text.Trim()

                License.CurrentSerialInfo.Decripta()

                'La mail è case insensitive
                If txtMail.Text.Trim().ToLower() <> License.CurrentSerialInfo.Mail.Trim().ToLower() Or Not License.CurrentSerialInfo.ProductIDs.Contains(License.CurrentProductInfo.ProductID) Then
                    ' A mismatch keeps the form open with focus on the serial so it can be retyped
                    ' without reopening the dialog.
                    MessageBox.Show("Seriale non valido", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    txtSeriale.Focus()
                    Exit Sub
                End If

                ' Saving before setting OK means the next CheckIfExists in Validate finds the
                ' serial and moves on to LoadSerialInfo.
                License.SaveSerial()
                MessageBox.Show("Grazie per aver scelto un prodotto Misanor", License.CurrentProductInfo.Name, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Catch ex As Exception
                ' Decoding or saving errors show the exception message and leave the form open,
                ' since DialogResult is not set.
                MessageBox.Show(ex.Message, "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub
End Class
