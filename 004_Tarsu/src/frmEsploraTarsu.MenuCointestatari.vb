' Turns a click on the co-owners context menu into a command for the Gedat product. It fills a
' ProductLink.Azione with values from the row object kept in the menu's Tag and, for the
' assessment command, from the selected buildings row. It then sends the action with the current
' user's credentials. Any error closes the menu and shows its message.
Imports System.ComponentModel
Imports LicenseManager
Imports System.Xml.Serialization

Partial Public Class frmEsploraTarsu
    Inherits Tarsu.TarsuForm

    Private Sub ctxMenuSoggettiCointestatari_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ctxMenuSoggettiCointestatari.ItemClicked

        Try
            ' The action is a command name plus a list of parameters that are read by position, so
            ' the order of the Add calls below matters.
            Dim ag As New ProductLink.Azione
            Select Case e.ClickedItem.Name
                Case tsitmSoggettiCointestatariApriRicercaIncrociataGepra.Name
                    ag.Comando = "RicercaIncrociata_CF"
                    ag.Parametri.Add(ctxMenuSoggettiCointestatari.Tag.Cells("CF").Value.ToString)

                Case tsitmSoggettiCointestatariCruscottoAccertamento.Name
                    ag.Comando = "Accertamento"
                    ' Empty strings keep the slots of fields that are not filled, so the later
                    ' values stay in their positions.
                    ag.Parametri.Add("5") 'ID Modulo
                    ag.Parametri.Add(ctxMenuSoggettiCointestatari.Tag.Cells("CF").Value.ToString) 'Codice fiscale
                    ag.Parametri.Add(ctxMenuSoggettiCointestatari.Tag.Cells("Denominazione").Value.ToString) 'Cognome o denominazione
                    ag.Parametri.Add("")
                    ag.Parametri.Add(ctxMenuSoggettiCointestatari.Tag.Cells("Nome").Value.ToString) 'Nome
                    ' This needs at least one selected row in grdSoggettiFabbricati; with none,
                    ' indexing fails and the Catch block reports it.
                    ag.Parametri.Add(grdSoggettiFabbricati.SelectedRows(0).Cells("SezUrb").Value.ToString) 'Sezione urbana
                    ag.Parametri.Add(grdSoggettiFabbricati.SelectedRows(0).Cells("Foglio").Value.ToString) 'Foglio
                    ag.Parametri.Add(grdSoggettiFabbricati.SelectedRows(0).Cells("Numero").Value.ToString) 'Numero
                    ag.Parametri.Add(grdSoggettiFabbricati.SelectedRows(0).Cells("Denominatore").Value.ToString) 'Denominatore
                    ag.Parametri.Add(grdSoggettiFabbricati.SelectedRows(0).Cells("Sub").Value.ToString) 'Subalterno
                    ag.Parametri.Add(grdSoggettiFabbricati.SelectedRows(0).Cells("IndirizzoFabbricato").Value.ToString) 'Indirizzo
                    ag.Parametri.Add("") 'Civico
                    ag.Parametri.Add(grdSoggettiFabbricati.SelectedRows(0).Cells("Categoria").Value.ToString) 'Categoria catastale
                    ag.Parametri.Add("") 'Codice Intestatario

            End Select

            ProductLink.SendAction(LicenseManager.ProductInfo.ProductType.Gedat, ag, Sicurezza.Username, Sicurezza.Password)


        Catch ex As Exception
            ' The menu is hidden first, so it does not stay open behind the modal message box.
            ctxMenuSoggettiCointestatari.Hide()
            MessageBox.Show(ex.Message, "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

End Class
