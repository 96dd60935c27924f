Imports LicenseManager

Public Class frmInfo

    Private Sub frmInfo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Senza licenza caricata (CurrentProductInfo non ancora impostato) resta il nome fisso.
        If License.CurrentProductInfo IsNot Nothing AndAlso License.CurrentProductInfo.Name <> "" Then
            lblProdotto.Text = License.CurrentProductInfo.Name
        Else
            lblProdotto.Text = "Leggi Tarsu"
        End If

        lblVersione.Text = "Versione " & RisorseGlobali.RELEASE & "." & RisorseGlobali.VERSIONE & " build " & RisorseGlobali.BUILD

        ' I campi del seriale non ancora letti valgono Nothing, che la concatenazione tratta come "".
        With License.CurrentSerialInfo
            lblIntestatario.Text = "Intestatario: " & (.Nome & " " & .Cognome).Trim
            lblComune.Text = "Comune: " & .Comune
            lblMail.Text = "Mail: " & .Mail
        End With

        lblNomeAssistenza.Text = RisorseGlobali.NOME_ASSISTENZA
        lblTelefonoAssistenza.Text = "Telefono: " & RisorseGlobali.TELEFONO_ASSISTENZA
        lblMailAssistenza.Text = "Mail: " & RisorseGlobali.MAIL_ASSISTENZA

    End Sub

    Private Sub btnChiudi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChiudi.Click

        Me.Close()

    End Sub

End Class
