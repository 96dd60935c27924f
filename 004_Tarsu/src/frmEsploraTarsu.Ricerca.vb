' Drives a form with two searches: one for buildings by cadastral filters and one for subjects by
' tax code or name. Each search asks mgrEsplora for a DataTable, binds it with Fn.GrigliaRiempi,
' and lets a matching SettaGriglia method hide id columns and set headers and widths. Detail
' searches read Uiu_Id or subject fields from SelectedRows(0) of a parent grid, so that grid must
' have a selected row. The building search runs between CaricamentoMostra and CaricamentoNascondi,
' which lock the controls and show a loading panel. SettaPulsanteDocfa then turns matching
' IncrociaDocfa cells into buttons.
Imports System.Windows.Forms
Imports LicenseManager

Partial Public Class frmEsploraTarsu
    Inherits TarsuForm

    ''' <summary>
    ''' Fills the filters before the form is shown, so they are already in place when Load runs
    ''' inside the base ShowDialog. The subject tab (index 1) wins if any of the first three
    ''' arguments is non-blank after Trim. For example, cfPiva "  " with empty names selects the
    ''' building tab (index 0) with the four cadastral filters. Only the subject arguments are
    ''' trimmed, and only for this test. None of the first three may be Nothing, because Trim is
    ''' called on each.
    ''' </summary>
    Public Overloads Function ShowDialog(own As Form, cfPiva As String, cognome As String, nome As String, filtroSez As String, filtroFog As String, filtroNum As String, filtroSub As String) As DialogResult

        ' Or does not short-circuit, so all three Trim calls always run.
        If cfPiva.Trim <> "" Or cognome.Trim <> "" Or nome.Trim <> "" Then
            'Visualizzo come filtri i dati passati
            txtFiltroCodiceFiscale.Text = cfPiva
            txtFiltroNome.Text = nome
            ' The cognome argument goes into the Denominazione box, which is the filter
            ' SoggettiCerca sends as the surname or company name.
            txtFiltroDenominazione.Text = cognome

            'Visualizzo il tab filtro soggetti e nascondo il tab filtro fabbricati
            tabRicerca.SelectedIndex = 1
        Else
            txtFiltroSezione.Text = filtroSez
            txtFiltroFoglio.Text = filtroFog
            txtFiltroNumero.Text = filtroNum
            txtFiltroSubalterno.Text = filtroSub

            'Visualizzo il tab filtro fabbricati e nascondo il tab filtro soggetti
            tabRicerca.SelectedIndex = 0
        End If

        ' The owner is activated and raised first so the modal dialog opens over it.
        own.Activate()
        own.BringToFront()

        ' With two arguments this resolves to the standard Form.ShowDialog(owner), not back to
        ' this overload. Its DialogResult is returned unchanged.
        Return Me.ShowDialog(own)

    End Function

    ''' <summary>
    ''' The category and grouping combos take a display column and then a value column. The building
    ''' search later reads the value through Fn.ComboOttieniValore and converts it with CStr.
    ''' </summary>
    Public Sub CaricaCombo()
        Fn.ComboRiempi(cmbFiltroCategoria, mgrEsplora.OttieniCategorie(), "DescrizioneCategoria", "ID", True, True)
        Fn.ComboRiempi(cmbFiltroRaggruppamentiCategoria, mgrEsplora.OttieniRaggruppamenti(), "DescrizioneRaggruppamento", "IDRaggruppamento", True, True)
    End Sub

    ''' <summary>
    ''' Loads the rooms of the building selected in grdFabbricati. With no selected row,
    ''' SelectedRows(0) throws. Three rows give the label "3 ambienti trovati". Column layout is
    ''' left to SettaGrigliaFabbricatiDatiMetrici.
    ''' </summary>
    Public Sub FabbricatiDatiMetriciCerca()
        Dim dt As DataTable = mgrEsplora.FabbricatiDatiMetriciRicerca(grdFabbricati.SelectedRows(0).Cells("Uiu_Id").Value.ToString)
        Fn.GrigliaRiempi(grdFabbricatiDatiMetrici, dt)

        lblNumeroFabbricatiDatiMetrici.Text = dt.Rows.Count & " ambienti trovati"
    End Sub

    ''' <summary>
    ''' Same room query as FabbricatiDatiMetriciCerca, but keyed on the building selected in the
    ''' subject tab's building grid.
    ''' </summary>
    Public Sub SoggettiFabbricatiDatiMetriciCerca()
        Dim dt As DataTable = mgrEsplora.FabbricatiDatiMetriciRicerca(grdSoggettiFabbricati.SelectedRows(0).Cells("Uiu_Id").Value.ToString)
        Fn.GrigliaRiempi(grdSoggettiFabbricatiDatiMetrici, dt)

        lblNumeroSoggettiFabbricatiDatiMetrici.Text = dt.Rows.Count & " ambienti trovati"
    End Sub

    ''' <summary>
    ''' Loads the owners of the building selected in grdFabbricati, keyed on its hidden Uiu_Id.
    ''' </summary>
    Public Sub FabbricatiSoggettiCerca()
        Dim dt As DataTable = mgrEsplora.FabbricatiSoggettiRicerca(grdFabbricati.SelectedRows(0).Cells("Uiu_Id").Value.ToString)
        Fn.GrigliaRiempi(grdFabbricatiSoggetti, dt)

        lblNumeroFabbricatoIntestatari.Text = dt.Rows.Count.ToString & " intestatari visualizzati"
    End Sub

    Public Sub SoggettiFabbricatiCerca()
        ' The subject is identified by every field of the selected row, including the hidden
        ' FlagGiuridica, CodiceSesso and CodiceComune columns. FlagGiuridica is turned into a
        ' Boolean that is True only for the exact text "1". All values go as strings, DataNascita
        ' included.
        Dim dt As DataTable = mgrEsplora.SoggettiFabbricatiRicerca(grdSoggetti.SelectedRows(0).Cells("FlagGiuridica").Value.ToString = "1",
                                                   grdSoggetti.SelectedRows(0).Cells("CF").Value.ToString, grdSoggetti.SelectedRows(0).Cells("Denominazione").Value.ToString,
                                                   grdSoggetti.SelectedRows(0).Cells("Nome").Value.ToString, grdSoggetti.SelectedRows(0).Cells("CodiceSesso").Value.ToString,
                                                   grdSoggetti.SelectedRows(0).Cells("DataNascita").Value.ToString, grdSoggetti.SelectedRows(0).Cells("CodiceComune").Value.ToString)

        Fn.GrigliaRiempi(grdSoggettiFabbricati, dt)
        lblNumeroFabbricatiSoggetti.Text = dt.Rows.Count.ToString & " fabbricati per soggetto visualizzati"

        ' The first result is selected so that follow-up searches reading SelectedRows(0) of this
        ' grid find a row. When the result is empty nothing is selected, and those searches would
        ' throw.
        If grdSoggettiFabbricati.RowCount > 0 Then
            grdSoggettiFabbricati.Rows(0).Selected = True
        End If

        'Aggiungo pulsante Docfa con mondo Tucano
        SettaPulsanteDocfa(grdSoggettiFabbricati)
    End Sub

    ''' <summary>
    ''' Controls are disabled before the query so the user cannot start a second search or export
    ''' during the load.
    ''' </summary>
    Public Sub CaricamentoMostra()
        btnFabbricatoRiepilogo.Enabled = False
        btnEsportaCSV.Enabled = False
        btnFabbricatiCerca.Enabled = False
        grdFabbricati.Enabled = False
        pnlCaricamento.Visible = True
        ' Refresh and Update force the panel to paint now. The search that follows runs on the UI
        ' thread and blocks message processing until it returns.
        pnlCaricamento.Refresh()
        pnlCaricamento.Update()
    End Sub

    ''' <summary>
    ''' Reverses CaricamentoMostra. The search handler calls it on both the success path and the
    ''' error path.
    ''' </summary>
    Public Sub CaricamentoNascondi()
        btnFabbricatoRiepilogo.Enabled = True
        btnEsportaCSV.Enabled = True
        grdFabbricati.Enabled = True
        btnFabbricatiCerca.Enabled = True
        pnlCaricamento.Visible = False
    End Sub

    ''' <summary>
    ''' Every named column must exist in the bound table, or the property access on the missing
    ''' column fails. This must run after the grid has been filled.
    ''' </summary>
    Public Sub SettaGrigliaFabbricatiDatiMetrici()
        With grdFabbricatiDatiMetrici
            .Columns("IDImport").Visible = False
            .Columns("Uiu_Id").Visible = False

            .Columns("Ambiente").HeaderText = "Ambiente"
            .Columns("Ambiente").Width = 195
            .Columns("DescrizioneAmbiente").HeaderText = "Descrizione ambiente"
            .Columns("DescrizioneAmbiente").Width = 240
            .Columns("SuperficieA").HeaderText = "Superficie ambiente"
            .Columns("SuperficieA").Width = 160
            .Columns("Altezza").HeaderText = "Altezza"
            .Columns("Altezza").Width = 160
            .Columns("AltezzaMax").HeaderText = "Altezza massima"
            .Columns("AltezzaMax").Width = 160
        End With
    End Sub

    ''' <summary>
    ''' Same columns as the building-tab room grid, with a narrower Ambiente (70) and a wider
    ''' description (365).
    ''' </summary>
    Public Sub SettaGrigliaSoggettiFabbricatiDatiMetrici()
        With grdSoggettiFabbricatiDatiMetrici
            .Columns("IDImport").Visible = False
            .Columns("Uiu_Id").Visible = False

            .Columns("Ambiente").HeaderText = "Ambiente"
            .Columns("Ambiente").Width = 70
            .Columns("DescrizioneAmbiente").HeaderText = "Descrizione ambiente"
            .Columns("DescrizioneAmbiente").Width = 365
            .Columns("SuperficieA").HeaderText = "Superficie ambiente"
            .Columns("SuperficieA").Width = 160
            .Columns("Altezza").HeaderText = "Altezza"
            .Columns("Altezza").Width = 160
            .Columns("AltezzaMax").HeaderText = "Altezza massima"
            .Columns("AltezzaMax").Width = 160
        End With
    End Sub

    ''' <summary>
    ''' Lays out the subject's building grid. The IncrociaDocfa column default is red bold Verdana
    ''' 7. Button cells created by SettaPulsanteDocfa carry their own size-6 style, which overrides
    ''' this default.
    ''' </summary>
    Public Sub SettaGrigliaSoggettiFabbricati()
        With grdSoggettiFabbricati

            .Columns("Uiu_Id").Visible = False

            .Columns("Categoria").Width = 30
            .Columns("Categoria").HeaderText = "Cat."
            .Columns("DescrizioneCategoria").Width = 130
            .Columns("DescrizioneCategoria").HeaderText = "Descrizione Cat."

            .Columns("SezUrb").Width = 48
            .Columns("SezUrb").HeaderText = "Sezione"
            .Columns("Foglio").Width = 40
            .Columns("Foglio").HeaderText = "Foglio"
            .Columns("Numero").Width = 50
            .Columns("Numero").HeaderText = "Numero"
            .Columns("Denominatore").Width = 60
            .Columns("Denominatore").HeaderText = "Denominatore"
            .Columns("Sub").Width = 60
            .Columns("Sub").HeaderText = "Subalterno"

            'Superficie catastale/Totale ambienti
            .Columns("Superficie").Width = 50
            .Columns("Superficie").HeaderText = "Sup.Cat."
            .Columns("TotAmb").Width = 50
            .Columns("TotAmb").HeaderText = "Tot.Amb."

            .Columns("TotA").Width = 40
            .Columns("TotA").HeaderText = "Tot.A"

            .Columns("TotB").Width = 40
            .Columns("TotB").HeaderText = "Tot.B"

            .Columns("TotC").Width = 40
            .Columns("TotC").HeaderText = "Tot.C"

            .Columns("TotD").Width = 40
            .Columns("TotD").HeaderText = "Tot.D"

            .Columns("TotE").Width = 40
            .Columns("TotE").HeaderText = "Tot.E"

            .Columns("TotF").Width = 40
            .Columns("TotF").HeaderText = "Tot.F"

            .Columns("TotH").Width = 40
            .Columns("TotH").HeaderText = "Tot.H"

            'Colonna Incrocia DOCFA
            .Columns("IncrociaDocfa").Width = 40
            .Columns("IncrociaDocfa").HeaderText = "Docfa"
            .Columns("IncrociaDocfa").DefaultCellStyle.Font = New System.Drawing.Font("Verdana", 7, FontStyle.Bold)
            .Columns("IncrociaDocfa").DefaultCellStyle.ForeColor = System.Drawing.Color.Red
            .Columns("IncrociaDocfa").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            .Columns("IndirizzoFabbricato").Width = 125
            .Columns("IndirizzoFabbricato").HeaderText = "Indirizzo"

            .Columns("Localita").Width = 90
            .Columns("Localita").HeaderText = "Località"

            .Columns("Piano").Width = 50
            .Columns("Piano").HeaderText = "Piano"

            .Columns("Interno").Width = 50
            .Columns("Interno").HeaderText = "Interno"

            .Columns("Scala").Width = 45
            .Columns("Scala").HeaderText = "Scala"
        End With
    End Sub

    ''' <summary>
    ''' Owner grid for the selected building. Soggetti_Id and IDPers are hidden but remain in the
    ''' bound rows.
    ''' </summary>
    Public Sub SettaGrigliaFabbricatoSoggetti()
        With grdFabbricatiSoggetti
            .Columns("Soggetti_Id").Visible = False
            .Columns("IDPers").Visible = False

            .Columns("CF").HeaderText = "Cod. Fisc"
            .Columns("CF").Width = 130
            .Columns("Denominazione").HeaderText = "Conome o Denominazione"
            .Columns("Denominazione").Width = 230
            .Columns("Nome").HeaderText = "Nome"
            .Columns("Nome").Width = 205
            .Columns("Sesso").HeaderText = "Sesso"
            .Columns("Sesso").Width = 40
            .Columns("DataNascita").HeaderText = "Data nasc."
            .Columns("DataNascita").Width = 85
            .Columns("comune").HeaderText = "Comune nascita o Luogo"
            .Columns("comune").Width = 165
            .Columns("provincia").HeaderText = "Pr."
            .Columns("provincia").Width = 60
        End With
    End Sub

    ''' <summary>
    ''' Called by the building search after SettaPulsanteDocfa, so it styles columns that may
    ''' already contain button cells.
    ''' </summary>
    Public Sub SettaGrigliaFabbricati()
        With grdFabbricati
            .Columns("Uiu_Id").Visible = False

            .Columns("Categoria").Width = 30
            .Columns("Categoria").HeaderText = "Cat."
            .Columns("DescrizioneCategoria").Width = 130
            .Columns("DescrizioneCategoria").HeaderText = "Descrizione Cat."

            .Columns("SezUrb").Width = 35
            .Columns("SezUrb").HeaderText = "Sez"

            .Columns("Foglio").Width = 40
            .Columns("Foglio").HeaderText = "Fog"

            .Columns("Numero").Width = 40
            .Columns("Numero").HeaderText = "Num"

            .Columns("Denominatore").Width = 35
            .Columns("Denominatore").HeaderText = "Den"

            .Columns("Sub").Width = 40
            .Columns("Sub").HeaderText = "Sub"

            .Columns("IDImport").Visible = False
            .Columns("Superficie").Width = 50
            .Columns("Superficie").HeaderText = "Sup.Cat."

            'Colonna Incrocia DOCFA
            .Columns("IncrociaDocfa").Width = 40
            .Columns("IncrociaDocfa").HeaderText = "Docfa"
            .Columns("IncrociaDocfa").DefaultCellStyle.Font = New System.Drawing.Font("Verdana", 7, FontStyle.Bold)
            .Columns("IncrociaDocfa").DefaultCellStyle.ForeColor = System.Drawing.Color.Red
            .Columns("IncrociaDocfa").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            'Superficie catastale/Totale ambienti
            .Columns("TotAmb").Width = 49
            .Columns("TotAmb").HeaderText = "Tot.Amb."

            .Columns("TotA").Width = 37
            .Columns("TotA").HeaderText = "Tot.A"

            .Columns("TotB").Width = 37
            .Columns("TotB").HeaderText = "Tot.B"

            .Columns("TotC").Width = 37
            .Columns("TotC").HeaderText = "Tot.C"

            .Columns("TotD").Width = 40
            .Columns("TotD").HeaderText = "Tot.D"

            .Columns("TotE").Width = 40
            .Columns("TotE").HeaderText = "Tot.E"

            .Columns("TotF").Width = 40
            .Columns("TotF").HeaderText = "Tot.F"

            .Columns("TotH").Width = 37
            .Columns("TotH").HeaderText = "Tot.H"

            .Columns("IndirizzoFabbricato").Width = 120
            .Columns("IndirizzoFabbricato").HeaderText = "Indirizzo"

            .Columns("Localita").Width = 85
            .Columns("Localita").HeaderText = "Località"

            .Columns("Piano").Width = 35
            .Columns("Piano").HeaderText = "Piano"

            .Columns("Interno").Width = 42
            .Columns("Interno").HeaderText = "Interno"

            .Columns("Scala").Width = 35
            .Columns("Scala").HeaderText = "Scala"

        End With
    End Sub


    Public Sub SoggettiCerca()
        ' Filter texts go to the query as typed, and the person-type combo passes its display Text
        ' rather than a value. Unlike the building search, there is no validation, loading panel
        ' or error handler here.
        Dim dt As DataTable = mgrEsplora.SoggettiRicerca(txtFiltroCodiceFiscale.Text, txtFiltroDenominazione.Text, txtFiltroNome.Text, txtFiltroDataNascita.Text, txtFiltroComuneNascita.Text, cmbFiltroTipoPersona.Text, txtFiltroSoggettiFlusso.Text)
        Fn.GrigliaRiempi(grdSoggetti, dt)
        lblNumeroSoggetti.Text = dt.Rows.Count.ToString & " soggetti visualizzati"
    End Sub

    ''' <summary>
    ''' FlagGiuridica, CodiceSesso and CodiceComune are only hidden, not removed, because
    ''' SoggettiFabbricatiCerca still reads them from the selected row.
    ''' </summary>
    Public Sub SettaGrigliaSoggetti()
        With grdSoggetti
            .Columns("FlagGiuridica").Visible = False
            .Columns("TipoPersona").HeaderText = "Tipo persona"
            .Columns("TipoPersona").Width = 92
            .Columns("CF").HeaderText = "Cod. Fisc"
            .Columns("CF").Width = 125
            .Columns("Denominazione").HeaderText = "Conome o Denominazione"
            .Columns("Denominazione").Width = 250
            .Columns("Nome").HeaderText = "Nome"
            .Columns("Nome").Width = 127
            .Columns("CodiceSesso").Visible = False
            .Columns("Sesso").HeaderText = "Sesso"
            .Columns("Sesso").Width = 40
            .Columns("DataNascita").HeaderText = "Data nasc."
            .Columns("DataNascita").Width = 85
            .Columns("CodiceComune").Visible = False
            .Columns("comune").HeaderText = "Comune nascita o Sede"
            .Columns("comune").Width = 165
            .Columns("provincia").HeaderText = "Pr."
            .Columns("provincia").Width = 30
        End With
    End Sub


    Public Sub SoggettiFabbricatiSoggettiCerca()
        ' Runs the same owners query as FabbricatiSoggettiCerca, keyed on the building selected in
        ' the subject tab.
        Dim dt As DataTable = mgrEsplora.FabbricatiSoggettiRicerca(grdSoggettiFabbricati.SelectedRows(0).Cells("Uiu_Id").Value.ToString)
        Fn.GrigliaRiempi(grdSoggettiFabbricatiSoggetti, dt)

        lblNumeroSoggettiFabbricatiSoggetti.Text = dt.Rows.Count.ToString & " intestatari visualizzati"
    End Sub

    Public Sub SettaGrigliaSoggettiFabbricatiSoggetti()
        With grdSoggettiFabbricatiSoggetti
            .Columns("Soggetti_Id").Visible = False
            .Columns("IDPers").Visible = False

            .Columns("CF").HeaderText = "Cod. Fisc"
            .Columns("CF").Width = 130
            .Columns("Denominazione").HeaderText = "Conome o Denominazione"
            .Columns("Denominazione").Width = 230
            .Columns("Nome").HeaderText = "Nome"
            .Columns("Nome").Width = 205
            .Columns("Sesso").HeaderText = "Sesso"
            .Columns("Sesso").Width = 40
            .Columns("DataNascita").HeaderText = "Data nasc."
            .Columns("DataNascita").Width = 85
            .Columns("comune").HeaderText = "Comune nascita o Sede"
            .Columns("comune").Width = 165
            .Columns("provincia").HeaderText = "Pr."
            .Columns("provincia").Width = 60
        End With
    End Sub

    ''' <summary>
    ''' Both close buttons share this handler.
    ''' </summary>
    Private Sub btnChiudi_Click(sender As Object, e As EventArgs) Handles btnChiudi.Click, btnChiudi2.Click
        Me.Close()
    End Sub

    Public Function ValidaFiltriFabbricatoRicerca() As Boolean
        ' Only Denominatore is checked. Blank or whitespace passes, "12" passes, and "12a" is
        ' rejected. And does not short-circuit, so Fn.IsLong also runs on blank text.
        If txtFiltroDenominatore.Text.Trim <> "" And Not Fn.IsLong(txtFiltroDenominatore.Text) Then
            MessageBox.Show("Filtro denominazione deve essere un numerico", "Attenzione", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If

        Return True
    End Function

    Private Sub btnFabbricatiCerca_Click(sender As Object, e As EventArgs) Handles btnFabbricatiCerca.Click

        Try
            ' Validation comes before CaricamentoMostra, so a rejected filter leaves the controls
            ' enabled.
            If Not ValidaFiltriFabbricatoRicerca() Then Exit Sub

            CaricamentoMostra()

            ' The combos contribute their values as strings. The Docfa crossing filter is passed
            ' as its SelectedIndex, which is -1 when nothing is chosen. The two check boxes pass
            ' their Boolean states.
            Dim dt As DataTable = mgrEsplora.FabbricatoRicerca(txtFiltroSezione.Text, txtFiltroFoglio.Text, txtFiltroNumero.Text,
                                                            txtFiltroDenominatore.Text, txtFiltroSubalterno.Text, txtFiltroIndirizzo.Text,
                                                            txtFiltroSuperficieDa.Text, txtFiltroSuperficieA.Text, CStr(Fn.ComboOttieniValore(cmbFiltroCategoria)),
                                                            CStr(Fn.ComboOttieniValore(cmbFiltroRaggruppamentiCategoria)), txtFiltroFabbricatiFlusso.Text,
                                                            chkRimuoviDoppioni.Checked, chkFiltroSupCatastaleVuota.Checked, cmbFiltroIncrociaDocfa.SelectedIndex)

            Fn.GrigliaRiempi(grdFabbricati, dt)
            lblNumeroFabbricati.Text = dt.Rows.Count.ToString & " fabbricati visualizzati"

            'Aggiungo pulsante Docfa con mondo Tucano
            SettaPulsanteDocfa(grdFabbricati)

            ' Layout runs after the button cells are in place and after every data refill, because
            ' rebinding can regenerate the columns.
            SettaGrigliaFabbricati()

            CaricamentoNascondi()

        Catch ex As Exception
            ' Re-enables the controls on failure so the form is not left locked behind the loading
            ' panel. The exception text is shown to the user.
            CaricamentoNascondi()
            MessageBox.Show(ex.Message, "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    'Aggiungo tutti pulsante Docfa con mondo Tucano
    Public Sub SettaPulsanteDocfa(griglia As DataGridView)
        ' Each row whose IncrociaDocfa value equals TESTO_DOCFA_PRESENTE gets its cell replaced by
        ' a new button cell, while other rows keep the column's own cell type. Assigning through
        ' the column name replaces the cell in that position. The replacement is lost on the next
        ' refill, so every caller runs this again after Fn.GrigliaRiempi.
        For Each row As DataGridViewRow In griglia.Rows
            'Aggiungo pulsante Docfa con mondo Tucano
            If row.Cells("IncrociaDocfa").Value = TESTO_DOCFA_PRESENTE Then
                row.Cells("IncrociaDocfa") = New DataGridViewButtonCell
                With DirectCast(row.Cells("IncrociaDocfa"), DataGridViewButtonCell)
                    .Style.ForeColor = Color.Red
                    .Style.Font = New System.Drawing.Font("Verdana", 6, FontStyle.Bold)
                End With
            End If
        Next
    End Sub

    Private Sub frmEsploraTarsu_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        'Carico combo
        CaricaCombo()

        ' Exactly one of the two status labels is left visible, depending on whether the
        ' LeggiDocfa product connection is valid.
        If ProductConnection.ProductConnectionIsValid(ProductInfo.ProductType.LeggiDocfa) = True Then
            lblDocfaConnesso.Visible = True
            lblDocfaNonConnesso.Visible = False
        Else
            lblDocfaConnesso.Visible = False
            lblDocfaNonConnesso.Visible = True
        End If
    End Sub

End Class
