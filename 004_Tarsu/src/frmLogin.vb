Imports LicenseManager

''' <summary>
''' Finestra di accesso. È la finestra principale dell'applicazione: dopo l'accesso resta aperta
''' ma nascosta, e frmMain la rende di nuovo visibile alla disconnessione.
''' </summary>
Public Class frmLogin

    ''' <summary>
    ''' Passi comuni all'accesso manuale e a quello da riga di comando. Con accesso riuscito apre
    ''' frmMain, nasconde questa finestra e restituisce True; altrimenti mostra un messaggio e
    ''' restituisce False.
    ''' </summary>
    Public Function EseguiAccesso(ByVal utente As String, ByVal password As String) As Boolean

        ' Il nome utente vuoto è rifiutato prima di interrogare il database.
        If utente Is Nothing OrElse utente.Trim = "" Then
            MessageBox.Show("Inserire il nome utente", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtUsername.Focus()
            Return False
        End If

        Try

            ' Se il controllo riesce imposta Sicurezza.Username e Sicurezza.Password.
            If Not Sicurezza.ControllaUsername(utente.Trim, password) Then
                MessageBox.Show("Nome utente o password errati", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtPassword.Clear()
                txtPassword.Focus()
                Return False
            End If

            AggiornamentiVersione.ApplicaPrimaLogin()

            Dim frm As New frmMain
            frm.Show()

            txtPassword.Clear()
            Me.Hide()

            Return True

        Catch ex As Exception
            MessageBox.Show("Impossibile eseguire l'accesso: " & ex.Message, "Errore", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Return False
        End Try

    End Function

    Private Sub btnAccedi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAccedi.Click

        EseguiAccesso(txtUsername.Text, txtPassword.Text)

    End Sub

    Private Sub btnEsci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEsci.Click

        Me.Close()

    End Sub

    Private Sub frmLogin_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        ' Quando Tarsu è avviato da un altro prodotto (ProductLink.OpenIfClosed) la riga di comando
        ' contiene /U_utente /P_password ed eventualmente /L_comune: l'accesso avviene senza
        ' chiedere i dati. Shown arriva una sola volta, quindi dopo una disconnessione non si ripete.
        Try

            Dim utente As String = ProductLink.GetParams(ProductLink.CMD_COMANDO_USERNAME)
            If utente Is Nothing Then Exit Sub

            Dim password As String = ProductLink.GetParams(ProductLink.CMD_COMANDO_PASSWORD)
            Dim comune As String = ProductLink.GetParams(ProductLink.CMD_COMANDO_LICENZA)

            If comune IsNot Nothing Then
                ProductConfiguration.Current.UtilizzaLicenza(comune)
                Dichiarazioni.InizializzaConnessioneDatabase()
            End If

            txtUsername.Text = utente
            EseguiAccesso(utente, If(password, ""))

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Errore", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try

    End Sub

End Class
