' Event handlers for the building and subject explorer form, organised as two master-detail
' chains. In the first chain, a building leads to its metric data and its owners. In the second, a
' subject leads to its buildings, and each of those buildings leads to its metric data and its
' other subjects. A double-click or Enter on a master row runs the searches that fill the grids
' below it, and any selection change empties those grids again, so details appear only for the row
' last opened. Toolbar buttons and button columns open export, print, Docfa and floor-plan dialogs
' with values read from grid rows. Context menus save the right-clicked row in their Tag on
' Opening, and ItemClicked reads that row to build a ProductLink action sent to Gedat.
Imports LicenseManager

Partial Public Class frmEsploraTarsu
    Inherits TarsuForm

#Region "Campi controlli"
#End Region

#Region "Fabbricati"

#Region "Ricerca"

#Region "Griglia Fabbricati"

    ''' <summary>
    ''' Loads the two grids below the selected building: metric data first, then owners. Each
    ''' SettaGriglia call runs only when its search left a DataSource on the grid. The guard ignores
    ''' double-clicks on the column header row, where RowIndex is -1, and clicks on a grid with no
    ''' selected row. An exception from any step skips the remaining steps and is shown in a message
    ''' box, so a failure in the metric search also leaves the owners grid unloaded.
    ''' </summary>
    Private Sub grdFabbricati_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles grdFabbricati.CellDoubleClick

        If grdFabbricati.SelectedRows.Count > 0 And e.RowIndex >= 0 Then
            Try
                FabbricatiDatiMetriciCerca()
                If grdFabbricatiDatiMetrici.DataSource Is Nothing = False Then SettaGrigliaFabbricatiDatiMetrici()
                FabbricatiSoggettiCerca()
                If grdFabbricatiSoggetti.DataSource Is Nothing = False Then SettaGrigliaFabbricatoSoggetti()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Enter reuses the double-click path. The synthetic arguments (column 0, row 0) exist only to
    ''' pass the RowIndex &gt;= 0 guard, since the handler reads nothing else from them.
    ''' SuppressKeyPress marks the key as handled so it is not processed again as a key press.
    ''' </summary>
    Private Sub grdFabbricati_KeyDown(sender As Object, e As KeyEventArgs) Handles grdFabbricati.KeyDown
        If e.KeyCode = Keys.Enter Then
            grdFabbricati_CellDoubleClick(sender, New DataGridViewCellEventArgs(0, 0))
            e.SuppressKeyPress = True
        End If
    End Sub

    ''' <summary>
    ''' Every selection change empties both detail grids and resets their labels to a prompt.
    ''' Details loaded for one building therefore never stay beside another, and they return only
    ''' through double-click or Enter.
    ''' </summary>
    Private Sub grdFabbricati_SelectionChanged(sender As Object, e As EventArgs) Handles grdFabbricati.SelectionChanged
        Me.grdFabbricatiSoggetti.DataSource = Nothing
        Me.lblNumeroFabbricatoIntestatari.Text = "Selezionare un fabbricato"
        Me.grdFabbricatiDatiMetrici.DataSource = Nothing
        Me.lblNumeroFabbricatiDatiMetrici.Text = "Selezionare un fabbricato"
    End Sub

#End Region

#End Region

#End Region

#Region "Soggetti"

#Region "Ricerca"

#Region "Griglia Soggetti"

    ''' <summary>
    ''' The grid is formatted only when the search left a DataSource. Any error is shown in a
    ''' message box rather than escaping the click event.
    ''' </summary>
    Private Sub btnSoggettiCerca_Click(sender As Object, e As EventArgs) Handles btnSoggettiCerca.Click
        Try
            SoggettiCerca()
            If grdSoggetti.DataSource Is Nothing = False Then SettaGrigliaSoggetti()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Same Enter-as-double-click pattern as the building grid, with coordinates chosen only to
    ''' satisfy the RowIndex guard.
    ''' </summary>
    Private Sub grdSoggetti_KeyDown(sender As Object, e As KeyEventArgs) Handles grdSoggetti.KeyDown
        If e.KeyCode = Keys.Enter Then
            grdSoggetti_CellDoubleClick(sender, New DataGridViewCellEventArgs(0, 0))
            e.SuppressKeyPress = True
        End If
    End Sub

    ''' <summary>
    ''' Second level of the subject chain: it fills the grid of buildings for the selected subject.
    ''' The two grids below that grid stay empty until one of those buildings is opened.
    ''' </summary>
    Private Sub grdSoggetti_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles grdSoggetti.CellDoubleClick
        If grdSoggetti.SelectedRows.Count > 0 And e.RowIndex >= 0 Then
            Try
                SoggettiFabbricatiCerca()
                If grdSoggettiFabbricati.DataSource Is Nothing = False Then SettaGrigliaSoggettiFabbricati()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Clears all three levels under a subject: its buildings, plus the metric data and co-owners
    ''' of whichever of those buildings was opened. All of them depend on the previous selection.
    ''' </summary>
    Private Sub grdSoggetti_SelectionChanged(sender As Object, e As EventArgs) Handles grdSoggetti.SelectionChanged
        Me.grdSoggettiFabbricati.DataSource = Nothing
        Me.lblNumeroFabbricatiSoggetti.Text = "Selezionare un soggetto"
        Me.grdSoggettiFabbricatiDatiMetrici.DataSource = Nothing
        Me.lblNumeroSoggettiFabbricatiDatiMetrici.Text = "Selezionare un fabbricato"
        Me.grdSoggettiFabbricatiSoggetti.DataSource = Nothing
        Me.lblNumeroSoggettiFabbricatiSoggetti.Text = "Selezionare un fabbricato"
    End Sub

#End Region

#End Region

#Region "Tab Subalterni"

#Region "Ricerca"

#Region "Griglia Soggetti"

    ''' <summary>
    ''' Enter opens the selected building of the subject exactly as a double-click does.
    ''' </summary>
    Private Sub grdSoggettiFabbricati_KeyDown(sender As Object, e As KeyEventArgs) Handles grdSoggettiFabbricati.KeyDown
        If e.KeyCode = Keys.Enter Then
            grdSoggettiFabbricati_CellDoubleClick(sender, New DataGridViewCellEventArgs(0, 0))
            e.SuppressKeyPress = True
        End If
    End Sub

    ''' <summary>
    ''' Third level: for the building selected among the subject's buildings, it loads metric data
    ''' and then the subjects linked to that building. Each grid is formatted only when its search
    ''' left a DataSource, and an error stops the remaining steps.
    ''' </summary>
    Private Sub grdSoggettiFabbricati_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles grdSoggettiFabbricati.CellDoubleClick
        If grdSoggettiFabbricati.SelectedRows.Count > 0 And e.RowIndex >= 0 Then
            Try
                SoggettiFabbricatiDatiMetriciCerca()
                If grdSoggettiFabbricatiDatiMetrici.DataSource Is Nothing = False Then SettaGrigliaSoggettiFabbricatiDatiMetrici()
                SoggettiFabbricatiSoggettiCerca()
                If grdSoggettiFabbricatiSoggetti.DataSource Is Nothing = False Then SettaGrigliaSoggettiFabbricatiSoggetti()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Clears only the two grids below this one. The subject grid and this grid keep their rows.
    ''' </summary>
    Private Sub grdSoggettiFabbricati_SelectionChanged(sender As Object, e As EventArgs) Handles grdSoggettiFabbricati.SelectionChanged
        Me.grdSoggettiFabbricatiDatiMetrici.DataSource = Nothing
        Me.lblNumeroSoggettiFabbricatiDatiMetrici.Text = "Selezionare un fabbricato"
        Me.grdSoggettiFabbricatiSoggetti.DataSource = Nothing
        Me.lblNumeroSoggettiFabbricatiSoggetti.Text = "Selezionare un fabbricato"
    End Sub

#End Region

#End Region

#End Region

#End Region

#Region "Pulsanti"

#Region "Pulsanti Barra"

#Region "Esporta CSV"

    ''' <summary>
    ''' The grid's DataSource is passed to the export dialog as it is, and TipoEsport.Fabbricati
    ''' tells the dialog which kind of rows it holds. A Nothing DataSource is taken to mean no
    ''' search has loaded data yet, which the message in the Else branch reports.
    ''' </summary>
    Private Sub btnEsportaCSV_Click(sender As Object, e As EventArgs) Handles btnEsportaCSV.Click
        Dim frmEsportCSV As New frmEsportCSV
        If grdFabbricati.DataSource IsNot Nothing Then
            frmEsportCSV.DatiExport = grdFabbricati.DataSource
            frmEsportCSV.TipoEsportDati = frmEsportCSV.TipoEsport.Fabbricati
            frmEsportCSV.ShowDialog()
            frmEsportCSV.Dispose()
        Else
            MessageBox.Show("Fare click sul pulsante Cerca per caricare i dati da esportare", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

#End Region

#Region "Visualizza Riepilogo"

    ''' <summary>
    ''' Prints the first selected building, keyed by its Uiu_Id cell as text. The result of
    ''' FabbricatoStampaDettaglio becomes NomeFile before VisualizzaDocumento is called. The form is
    ''' then shown modally and disposed as soon as it closes.
    ''' </summary>
    Private Sub btnFabbricatoRiepilogo_Click(sender As Object, e As EventArgs) Handles btnFabbricatoRiepilogo.Click
        If grdFabbricati.SelectedRows.Count > 0 Then
            Dim frmStampaDocumento As New frmStampaGriglie
            frmStampaDocumento.NomeFile = mgrEsplora.FabbricatoStampaDettaglio(grdFabbricati.SelectedRows(0).Cells("Uiu_Id").Value.ToString)
            frmStampaDocumento.VisualizzaDocumento()
            frmStampaDocumento.ShowDialog()
            frmStampaDocumento.Dispose()
        Else
            MessageBox.Show("Selezionare un fabbricato", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

#End Region

#Region "Visualizza Riepilogo Soggetto"

    Private Sub btnRiepilogoDatiSoggetto_Click(sender As Object, e As EventArgs) Handles btnRiepilogoDatiSoggetto.Click
        If grdSoggetti.SelectedRows.Count > 0 Then
            Dim frmStampaDocumento As New frmStampaGriglie
            ' The first argument is True only when FlagGiuridica reads exactly "1"; "0" or an
            ' empty cell give False. The other six values are passed as text from the same
            ' selected row, in the order the method takes them.
            frmStampaDocumento.NomeFile = mgrEsplora.SoggettoStampaDettaglio(grdSoggetti.SelectedRows(0).Cells("FlagGiuridica").Value.ToString = "1", grdSoggetti.SelectedRows(0).Cells("CF").Value.ToString, grdSoggetti.SelectedRows(0).Cells("Denominazione").Value.ToString, grdSoggetti.SelectedRows(0).Cells("Nome").Value.ToString, grdSoggetti.SelectedRows(0).Cells("CodiceSesso").Value.ToString, grdSoggetti.SelectedRows(0).Cells("DataNascita").Value.ToString, grdSoggetti.SelectedRows(0).Cells("CodiceComune").Value.ToString)
            frmStampaDocumento.VisualizzaDocumento()
            frmStampaDocumento.ShowDialog()
            frmStampaDocumento.Dispose()
        Else
            MessageBox.Show("Selezionare un soggetto", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

#End Region

#Region "Esporta CSV Soggetti"

    ''' <summary>
    ''' Same flow as the building export, but with the subject grid's DataSource and
    ''' TipoEsport.Soggetti.
    ''' </summary>
    Private Sub btnEsportCSVSoggetti_Click(sender As Object, e As EventArgs) Handles btnEsportCSVSoggetti.Click
        Dim frmEsportCSV As New frmEsportCSV
        If grdSoggetti.DataSource IsNot Nothing Then
            frmEsportCSV.DatiExport = grdSoggetti.DataSource
            frmEsportCSV.TipoEsportDati = frmEsportCSV.TipoEsport.Soggetti
            frmEsportCSV.ShowDialog()
            frmEsportCSV.Dispose()
        Else
            MessageBox.Show("Fare click sul pulsante Cerca per caricare i dati da esportare", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

#End Region

#End Region

#Region "Pulsante Docfa"

#Region "Sorted"

    ''' <summary>
    ''' After each sort, the grid that raised the event is passed to SettaPulsanteDocfa. Passing
    ''' sender lets both building grids share one routine.
    ''' </summary>
    Private Sub grdFabbricati_Sorted(sender As Object, e As EventArgs) Handles grdFabbricati.Sorted
        SettaPulsanteDocfa(sender)
    End Sub

    Private Sub grdSoggettiFabbricati_Sorted(sender As Object, e As EventArgs) Handles grdSoggettiFabbricati.Sorted
        SettaPulsanteDocfa(sender)
    End Sub

#End Region

#Region "CellClick"
    'GESTIONE DEGLI PLUSANTI NELLE GRIGLIE FABBRICATI E SOGGETTI FABBRICATI
    Private Sub grdFabbricati_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles grdFabbricati.CellClick
        'Dichiarazione dei riferimenti ai Form
        Dim frmDocfa As frmDocfa
        ' In the conditions below, And and AndAlso have equal precedence and evaluate left to
        ' right. When the column is missing, Columns returns Nothing, the left part becomes False,
        ' and AndAlso never reads .Index. Header clicks (RowIndex -1) are excluded. At most one of
        ' the two blocks can act on a click, because a cell has a single column index.
        Dim frmPlanimetrie As frmPlanimetrie


        'Verifica se la colonna è quella di Docfa
        If grdFabbricati.Columns("IncrociaDocfa") Is Nothing = False And e.RowIndex <> -1 AndAlso e.ColumnIndex = grdFabbricati.Columns("IncrociaDocfa").Index Then
            ' Values are read from the clicked row: the grid may raise CellClick before it selects
            ' that row (Mono does), so SelectedRows can still be empty or hold the previous row.
            ' Only "S" opens the form. Any other value leaves the click without effect.
            If Me.grdFabbricati.Rows(e.RowIndex).Cells("IncrociaDocfa").Value.ToString = TESTO_DOCFA_PRESENTE Then
                'Istanzazione Docfa
                frmDocfa = New frmDocfa
                ' The five cadastral identifiers of the clicked row are copied into the Docfa
                ' form's labels before it opens. The form is modal and is disposed when it
                ' returns.
                With frmDocfa
                    'Metodi per passare i dati da una griglia all'altra
                    .lblSezione.Text = Me.grdFabbricati.Rows(e.RowIndex).Cells("SezUrb").Value.ToString
                    .lblFoglio.Text = Me.grdFabbricati.Rows(e.RowIndex).Cells("Foglio").Value.ToString
                    .lblNumero.Text = Me.grdFabbricati.Rows(e.RowIndex).Cells("Numero").Value.ToString
                    .lblDenominatore.Text = Me.grdFabbricati.Rows(e.RowIndex).Cells("Denominatore").Value.ToString
                    .lblSubalterno.Text = Me.grdFabbricati.Rows(e.RowIndex).Cells("Sub").Value.ToString
                End With
                'Visualizzazione docfa
                frmDocfa.ShowDialog()
                frmDocfa.Dispose()
            End If
        End If
        'Apertura Form PlanimetriaDocfa se il click è sul pulsante
        If grdFabbricati.Columns("IncrociaPlanimetria") Is Nothing = False And e.RowIndex <> -1 AndAlso e.ColumnIndex = grdFabbricati.Columns("IncrociaPlanimetria").Index Then
            ' Mirrors the Docfa block for the floor-plan column: it acts only on
            ' TESTO_PLANIMETRIA_PRESENTE and also reads from the row given by e.RowIndex.
            If Me.grdFabbricati.Rows(e.RowIndex).Cells("IncrociaPlanimetria").Value.ToString = TESTO_PLANIMETRIA_PRESENTE Then
                'Istanzazione PlanimetriaDocfa
                frmPlanimetrie = New frmPlanimetrie
                ' Same five identifiers, in the same order, as those passed to the Docfa form.
                With frmPlanimetrie
                    'Metodi per passare i dati da una griglia all'altra
                    .lblSezione.Text = Me.grdFabbricati.Rows(e.RowIndex).Cells("SezUrb").Value.ToString
                    .lblFoglio.Text = Me.grdFabbricati.Rows(e.RowIndex).Cells("Foglio").Value.ToString
                    .lblNumero.Text = Me.grdFabbricati.Rows(e.RowIndex).Cells("Numero").Value.ToString
                    .lblDenominatore.Text = Me.grdFabbricati.Rows(e.RowIndex).Cells("Denominatore").Value.ToString
                    .lblSubalterno.Text = Me.grdFabbricati.Rows(e.RowIndex).Cells("Sub").Value.ToString
                End With
                'Visualizzazione PlanimetriaDocfa
                frmPlanimetrie.ShowDialog()
                frmPlanimetrie.Dispose()
            End If
        End If
    End Sub

    'GESTIONE DEGLI PLUSANTI NELLE GRIGLIE SOGGETTI FABBRICATI
    Private Sub grdSoggettiFabbricati_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles grdSoggettiFabbricati.CellClick
        'Dichiarazione dei riferimenti ai Form
        Dim frmDocfa As frmDocfa
        ' Same logic as the building grid's CellClick, applied to the subject's buildings grid.
        ' Values come from the clicked row, and the same left-to-right evaluation keeps .Index off
        ' a missing column.
        Dim frmPlanimetrie As frmPlanimetrie
        'Verifica se la colonna è quella di Docfa
        If grdSoggettiFabbricati.Columns("IncrociaDocfa") Is Nothing = False And e.RowIndex <> -1 AndAlso e.ColumnIndex = grdSoggettiFabbricati.Columns("IncrociaDocfa").Index Then
            If Me.grdSoggettiFabbricati.Rows(e.RowIndex).Cells("IncrociaDocfa").Value.ToString = TESTO_DOCFA_PRESENTE Then
                'Istanzazione Docfa
                frmDocfa = New frmDocfa
                With frmDocfa
                    'Metodi per passare i dati da una griglia all'altra
                    .lblSezione.Text = Me.grdSoggettiFabbricati.Rows(e.RowIndex).Cells("SezUrb").Value.ToString
                    .lblFoglio.Text = Me.grdSoggettiFabbricati.Rows(e.RowIndex).Cells("Foglio").Value.ToString
                    .lblNumero.Text = Me.grdSoggettiFabbricati.Rows(e.RowIndex).Cells("Numero").Value.ToString
                    .lblDenominatore.Text = Me.grdSoggettiFabbricati.Rows(e.RowIndex).Cells("Denominatore").Value.ToString
                    .lblSubalterno.Text = Me.grdSoggettiFabbricati.Rows(e.RowIndex).Cells("Sub").Value.ToString
                End With
                'Visualizzazione docfa
                frmDocfa.ShowDialog()
                frmDocfa.Dispose()
            End If
        End If
        'Apertura Form PlanimetriaDocfa se il click è sul pulsante
        If grdSoggettiFabbricati.Columns("IncrociaPlanimetria") Is Nothing = False And e.RowIndex <> -1 AndAlso e.ColumnIndex = grdSoggettiFabbricati.Columns("IncrociaPlanimetria").Index Then
            If Me.grdSoggettiFabbricati.Rows(e.RowIndex).Cells("IncrociaPlanimetria").Value.ToString = TESTO_PLANIMETRIA_PRESENTE Then
                'Istanzazione PlanimetriaDocfa
                frmPlanimetrie = New frmPlanimetrie
                With frmPlanimetrie
                    'Metodi per passare i dati da una griglia all'altra
                    .lblSezione.Text = Me.grdSoggettiFabbricati.Rows(e.RowIndex).Cells("SezUrb").Value.ToString
                    .lblFoglio.Text = Me.grdSoggettiFabbricati.Rows(e.RowIndex).Cells("Foglio").Value.ToString
                    .lblNumero.Text = Me.grdSoggettiFabbricati.Rows(e.RowIndex).Cells("Numero").Value.ToString
                    .lblDenominatore.Text = Me.grdSoggettiFabbricati.Rows(e.RowIndex).Cells("Denominatore").Value.ToString
                    .lblSubalterno.Text = Me.grdSoggettiFabbricati.Rows(e.RowIndex).Cells("Sub").Value.ToString
                End With
                'Visualizzazione PlanimetriaDocfa
                frmPlanimetrie.ShowDialog()
                frmPlanimetrie.Dispose()
            End If
        End If


    End Sub

#End Region

#Region "FormClosing"

    Private Sub frmEsploraTarsu_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

    End Sub

#End Region

#End Region

#End Region


#Region "RicercaIncrociataGepra"

#Region "Fabbricati Soggetti"

    ''' <summary>
    ''' Finds the cell under the mouse by converting the screen position to grid coordinates and
    ''' hit-testing it. An index of -1 on either axis means a header or an empty area, and the menu
    ''' is cancelled. Otherwise the row is saved in Tag, so ItemClicked acts on the right-clicked
    ''' row, which may differ from the selected row.
    ''' </summary>
    Private Sub ctxMenuFabbricatiSoggetti_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ctxMenuFabbricatiSoggetti.Opening
        Dim mousePoint As Point = Me.grdFabbricatiSoggetti.PointToClient(Control.MousePosition)
        Dim hitInfo As DataGridView.HitTestInfo = Me.grdFabbricatiSoggetti.HitTest(mousePoint.X, mousePoint.Y)
        If hitInfo.ColumnIndex = -1 Or hitInfo.RowIndex = -1 Then
            e.Cancel = True
        Else
            Me.ctxMenuFabbricatiSoggetti.Tag = Me.grdFabbricatiSoggetti.Rows(hitInfo.RowIndex)
        End If
    End Sub
    ''' <summary>
    ''' Tag is typed Object, so .Cells is bound late, at runtime, on the row saved by Opening. The
    ''' built action is sent to Gedat with the current user's credentials.
    ''' </summary>
    Private Sub ctxMenuFabbricatiSoggetti_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles ctxMenuFabbricatiSoggetti.ItemClicked
        Try
            Dim Azione As New ProductLink.Azione

            Select Case e.ClickedItem.Name
                Case Me.tsitmApriRicercaIncrociataGepra.Name
                    ' The cross-search takes a single parameter: the tax code of the right-clicked
                    ' owner.
                    Azione.Comando = "RicercaIncrociata_CF"
                    Azione.Parametri.Add(Me.ctxMenuFabbricatiSoggetti.Tag.Cells("CF").Value.ToString)
                Case Me.tsitmInviaCruscottoAccertamento.Name
                    ' Accertamento parameters are positional, 14 in all: "5", CF, Denominazione,
                    ' empty, Nome, SezUrb, Foglio, Numero, Denominatore, Sub, address, empty,
                    ' Categoria, empty. Owner fields come from the row in Tag, and building fields
                    ' come from the first selected row of grdFabbricati. Adding, removing or
                    ' reordering an entry shifts every later value.
                    Azione.Comando = "Accertamento"
                    Azione.Parametri.Add("5")
                    Azione.Parametri.Add(Me.ctxMenuFabbricatiSoggetti.Tag.Cells("CF").Value.ToString)
                    Azione.Parametri.Add(Me.ctxMenuFabbricatiSoggetti.Tag.Cells("Denominazione").Value.ToString)
                    Azione.Parametri.Add("")
                    Azione.Parametri.Add(Me.ctxMenuFabbricatiSoggetti.Tag.Cells("Nome").Value.ToString)
                    Azione.Parametri.Add(Me.grdFabbricati.SelectedRows(0).Cells("SezUrb").Value.ToString)
                    Azione.Parametri.Add(Me.grdFabbricati.SelectedRows(0).Cells("Foglio").Value.ToString)
                    Azione.Parametri.Add(Me.grdFabbricati.SelectedRows(0).Cells("Numero").Value.ToString)
                    Azione.Parametri.Add(Me.grdFabbricati.SelectedRows(0).Cells("Denominatore").Value.ToString)
                    Azione.Parametri.Add(Me.grdFabbricati.SelectedRows(0).Cells("Sub").Value.ToString)
                    Azione.Parametri.Add(Me.grdFabbricati.SelectedRows(0).Cells("IndirizzoFabbricato").Value.ToString)
                    Azione.Parametri.Add("")
                    Azione.Parametri.Add(Me.grdFabbricati.SelectedRows(0).Cells("Categoria").Value.ToString)
                    Azione.Parametri.Add("")

            End Select
            ProductLink.SendAction(ProductInfo.ProductType.Gedat, Azione, Sicurezza.Username, Sicurezza.Password)

        Catch ex As Exception
            ' The menu is closed before the modal message so it does not stay open behind it.
            Me.ctxMenuFabbricatiSoggetti.Hide()
            MessageBox.Show(ex.Message, "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
#End Region

#Region "Soggetti"
    ''' <summary>
    ''' Same hit test as the building-owners menu, saving the right-clicked subject row in Tag.
    ''' </summary>
    Private Sub ctxMenuSoggetti_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ctxMenuSoggetti.Opening
        Dim mousePoint As Point = Me.grdSoggetti.PointToClient(Control.MousePosition)
        Dim hitInfo As DataGridView.HitTestInfo = Me.grdSoggetti.HitTest(mousePoint.X, mousePoint.Y)
        If hitInfo.ColumnIndex = -1 Or hitInfo.RowIndex = -1 Then
            e.Cancel = True
        Else
            Me.ctxMenuSoggetti.Tag = Me.grdSoggetti.Rows(hitInfo.RowIndex)
        End If
    End Sub
    Private Sub ctxMenuSoggetti_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles ctxMenuSoggetti.ItemClicked
        Try
            Dim Azione As New ProductLink.Azione

            ' Same two commands and parameter order as the building-owners menu, with building
            ' fields taken from the subject's buildings grid.
            Select Case e.ClickedItem.Name
                Case Me.tsitmSoggettiApriRicercaIncrociataGepra.Name
                    Azione.Comando = "RicercaIncrociata_CF"
                    Azione.Parametri.Add(Me.ctxMenuSoggetti.Tag.Cells("CF").Value.ToString)
                Case Me.tsitmSoggettiCruscottoAccertamento.Name
                    Azione.Comando = "Accertamento"
                    Azione.Parametri.Add("5")
                    Azione.Parametri.Add(Me.ctxMenuSoggetti.Tag.Cells("CF").Value.ToString)
                    Azione.Parametri.Add(Me.ctxMenuSoggetti.Tag.Cells("Denominazione").Value.ToString)
                    Azione.Parametri.Add("")
                    Azione.Parametri.Add(Me.ctxMenuSoggetti.Tag.Cells("Nome").Value.ToString)
                    ' A soggetto can be sent without one of its buildings having been selected. In
                    ' that case the building slots become empty strings, keeping the count at 14.
                    ' The buildings shown belong to the selected soggetto, so they are sent only
                    ' when the right-clicked row is that one.
                    Dim conFabbricato As Boolean = grdSoggettiFabbricati.SelectedRows.Count > 0 AndAlso Me.ctxMenuSoggetti.Tag.Selected
                    ' If() evaluates only the branch it selects, so SelectedRows(0) is never read
                    ' when conFabbricato is False.
                    Azione.Parametri.Add(If(conFabbricato, Me.grdSoggettiFabbricati.SelectedRows(0).Cells("SezUrb").Value.ToString, ""))
                    Azione.Parametri.Add(If(conFabbricato, Me.grdSoggettiFabbricati.SelectedRows(0).Cells("Foglio").Value.ToString, ""))
                    Azione.Parametri.Add(If(conFabbricato, Me.grdSoggettiFabbricati.SelectedRows(0).Cells("Numero").Value.ToString, ""))
                    Azione.Parametri.Add(If(conFabbricato, Me.grdSoggettiFabbricati.SelectedRows(0).Cells("Denominatore").Value.ToString, ""))
                    Azione.Parametri.Add(If(conFabbricato, Me.grdSoggettiFabbricati.SelectedRows(0).Cells("Sub").Value.ToString, ""))
                    Azione.Parametri.Add(If(conFabbricato, Me.grdSoggettiFabbricati.SelectedRows(0).Cells("IndirizzoFabbricato").Value.ToString, ""))
                    Azione.Parametri.Add("")
                    Azione.Parametri.Add(If(conFabbricato, Me.grdSoggettiFabbricati.SelectedRows(0).Cells("Categoria").Value.ToString, ""))
                    Azione.Parametri.Add("")
            End Select
            ProductLink.SendAction(ProductInfo.ProductType.Gedat, Azione, Sicurezza.Username, Sicurezza.Password)
        Catch ex As Exception
            Me.ctxMenuSoggetti.Hide()
            MessageBox.Show(ex.Message, "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
#End Region

#End Region

#Region "Pulsante Svuota Filtri"

#Region "Fabbricati"

    Private Sub btnSvuotaFiltriFabbricati_Click(sender As Object, e As EventArgs) Handles btnSvuotaFiltriFabbricati.Click
        SvuotaFiltriFabbricati()
    End Sub

    ''' <summary>
    ''' Public, so it can be called from outside the form as well as from the button.
    ''' </summary>
    Public Sub SvuotaFiltriFabbricati()
        txtFiltroFabbricatiFlusso.Clear()
        txtFiltroSezione.Clear()
        txtFiltroFoglio.Clear()
        txtFiltroNumero.Clear()
        txtFiltroDenominatore.Clear()
        txtFiltroSubalterno.Clear()
        txtFiltroIndirizzo.Clear()
        txtFiltroSuperficieDa.Clear()
        txtFiltroSuperficieA.Clear()
        ' Both combos are reset through Tarsu.Fn.ComboSelezionaValore rather than by setting an
        ' index.
        Tarsu.Fn.ComboSelezionaValore(cmbFiltroCategoria, "")
        Tarsu.Fn.ComboSelezionaValore(cmbFiltroRaggruppamentiCategoria, "")
        ' Duplicate removal is switched on, not cleared, so the reset state keeps it active, while
        ' the empty-surface filter is switched off.
        chkRimuoviDoppioni.Checked = True
        chkFiltroSupCatastaleVuota.Checked = False

    End Sub

#End Region

#Region "Soggetti"

    Private Sub btnSvuotaFiltriSoggetti_Click(sender As Object, e As EventArgs) Handles btnSvuotaFiltriSoggetti.Click
        SvuotaFiltriSoggetti()
    End Sub

    ''' <summary>
    ''' Resets every subject search filter. A later search then runs unfiltered except for the
    ''' person-type combo.
    ''' </summary>
    Public Sub SvuotaFiltriSoggetti()
        txtFiltroCodiceFiscale.Clear()
        txtFiltroDenominazione.Clear()
        txtFiltroNome.Clear()
        txtFiltroSoggettiFlusso.Clear()
        txtFiltroDataNascita.Text = ""
        txtFiltroComuneNascita.Clear()
        ' Returns the combo to its first entry. Setting index 0 throws if the combo holds no
        ' items.
        cmbFiltroTipoPersona.SelectedIndex = 0
    End Sub

#End Region

#End Region

    ''' <summary>
    ''' Same hit-test pattern for the co-owners grid: cancels outside a cell and otherwise saves the
    ''' right-clicked row in the menu's Tag.
    ''' </summary>
    Private Sub ctxMenuSoggettiCointestatari_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ctxMenuSoggettiCointestatari.Opening
        Dim mousePoint As Point = Me.grdSoggettiFabbricatiSoggetti.PointToClient(Control.MousePosition)
        Dim hitInfo As DataGridView.HitTestInfo = Me.grdSoggettiFabbricatiSoggetti.HitTest(mousePoint.X, mousePoint.Y)
        If hitInfo.ColumnIndex = -1 Or hitInfo.RowIndex = -1 Then
            e.Cancel = True
        Else
            Me.ctxMenuSoggettiCointestatari.Tag = Me.grdSoggettiFabbricatiSoggetti.Rows(hitInfo.RowIndex)
        End If
    End Sub

End Class
