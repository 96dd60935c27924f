Partial Class frmEsploraTarsu
    Inherits TarsuForm

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.PictureBox10 = New System.Windows.Forms.PictureBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.lblDocfaConnesso = New System.Windows.Forms.Label()
        Me.lblDocfaNonConnesso = New System.Windows.Forms.Label()
        Me.tabRicerca = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtFiltroFabbricatiFlusso = New System.Windows.Forms.MaskedTextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtFiltroSezione = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtFiltroFoglio = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtFiltroNumero = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtFiltroDenominatore = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtFiltroSubalterno = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtFiltroIndirizzo = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtFiltroSuperficieDa = New System.Windows.Forms.MaskedTextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtFiltroSuperficieA = New System.Windows.Forms.MaskedTextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.chkFiltroSupCatastaleVuota = New System.Windows.Forms.CheckBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cmbFiltroCategoria = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cmbFiltroRaggruppamentiCategoria = New System.Windows.Forms.ComboBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.cmbFiltroIncrociaDocfa = New System.Windows.Forms.ComboBox()
        Me.chkRimuoviDoppioni = New System.Windows.Forms.CheckBox()
        Me.btnSvuotaFiltriFabbricati = New System.Windows.Forms.Button()
        Me.btnFabbricatiCerca = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.pnlCaricamento = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.grdFabbricati = New System.Windows.Forms.DataGridView()
        Me.lblNumeroFabbricati = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.grdFabbricatiDatiMetrici = New System.Windows.Forms.DataGridView()
        Me.lblNumeroFabbricatiDatiMetrici = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.grdFabbricatiSoggetti = New System.Windows.Forms.DataGridView()
        Me.lblNumeroFabbricatoIntestatari = New System.Windows.Forms.Label()
        Me.btnFabbricatoRiepilogo = New System.Windows.Forms.Button()
        Me.btnEsportaCSV = New System.Windows.Forms.Button()
        Me.btnChiudi = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.txtFiltroCodiceFiscale = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtFiltroDenominazione = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txtFiltroNome = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtFiltroDataNascita = New cntMaskedDateTimePicker()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtFiltroComuneNascita = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.cmbFiltroTipoPersona = New System.Windows.Forms.ComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtFiltroSoggettiFlusso = New System.Windows.Forms.MaskedTextBox()
        Me.btnSvuotaFiltriSoggetti = New System.Windows.Forms.Button()
        Me.btnSoggettiCerca = New System.Windows.Forms.Button()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.grdSoggetti = New System.Windows.Forms.DataGridView()
        Me.lblNumeroSoggetti = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.grdSoggettiFabbricati = New System.Windows.Forms.DataGridView()
        Me.lblNumeroFabbricatiSoggetti = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.grdSoggettiFabbricatiDatiMetrici = New System.Windows.Forms.DataGridView()
        Me.lblNumeroSoggettiFabbricatiDatiMetrici = New System.Windows.Forms.Label()
        Me.grdSoggettiFabbricatiSoggetti = New System.Windows.Forms.DataGridView()
        Me.lblNumeroSoggettiFabbricatiSoggetti = New System.Windows.Forms.Label()
        Me.btnRiepilogoDatiSoggetto = New System.Windows.Forms.Button()
        Me.btnEsportCSVSoggetti = New System.Windows.Forms.Button()
        Me.btnChiudi2 = New System.Windows.Forms.Button()
        Me.ctxMenuFabbricatiSoggetti = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsitmApriRicercaIncrociataGepra = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsitmInviaCruscottoAccertamento = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxMenuSoggetti = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsitmSoggettiApriRicercaIncrociataGepra = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsitmSoggettiCruscottoAccertamento = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctxMenuSoggettiCointestatari = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsitmSoggettiCointestatariApriRicercaIncrociataGepra = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsitmSoggettiCointestatariCruscottoAccertamento = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.bckRicercaFabbricati = New System.ComponentModel.BackgroundWorker()
        CType(Me.PictureBox10, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabRicerca.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.pnlCaricamento.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdFabbricati, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.grdFabbricatiDatiMetrici, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdFabbricatiSoggetti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.grdSoggetti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        CType(Me.grdSoggettiFabbricati, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.grdSoggettiFabbricatiDatiMetrici, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdSoggettiFabbricatiSoggetti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ctxMenuFabbricatiSoggetti.SuspendLayout()
        Me.ctxMenuSoggetti.SuspendLayout()
        Me.ctxMenuSoggettiCointestatari.SuspendLayout()
        Me.SuspendLayout()
        '
        'PictureBox10
        '
        Me.PictureBox10.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox10.Image = Global.Tarsu.My.Resources.Resources.docfa
        Me.PictureBox10.Location = New System.Drawing.Point(842, 4)
        Me.PictureBox10.Name = "PictureBox10"
        Me.PictureBox10.Size = New System.Drawing.Size(22, 22)
        Me.PictureBox10.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox10.TabIndex = 10
        Me.PictureBox10.TabStop = False
        '
        'Label29
        '
        Me.Label29.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(866, 8)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(200, 16)
        Me.Label29.TabIndex = 11
        Me.Label29.Text = "Collegamento Leggi DOCFA:"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDocfaConnesso
        '
        Me.lblDocfaConnesso.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDocfaConnesso.AutoSize = True
        Me.lblDocfaConnesso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDocfaConnesso.ForeColor = System.Drawing.Color.Green
        Me.lblDocfaConnesso.Location = New System.Drawing.Point(1070, 9)
        Me.lblDocfaConnesso.Name = "lblDocfaConnesso"
        Me.lblDocfaConnesso.Size = New System.Drawing.Size(60, 13)
        Me.lblDocfaConnesso.TabIndex = 12
        Me.lblDocfaConnesso.Text = "CONNESSO"
        Me.lblDocfaConnesso.Visible = False
        '
        'lblDocfaNonConnesso
        '
        Me.lblDocfaNonConnesso.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDocfaNonConnesso.AutoSize = True
        Me.lblDocfaNonConnesso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDocfaNonConnesso.ForeColor = System.Drawing.Color.Red
        Me.lblDocfaNonConnesso.Location = New System.Drawing.Point(1070, 9)
        Me.lblDocfaNonConnesso.Name = "lblDocfaNonConnesso"
        Me.lblDocfaNonConnesso.Size = New System.Drawing.Size(88, 13)
        Me.lblDocfaNonConnesso.TabIndex = 13
        Me.lblDocfaNonConnesso.Text = "NON CONNESSO"
        '
        'tabRicerca
        '
        Me.tabRicerca.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabRicerca.Controls.Add(Me.TabPage1)
        Me.tabRicerca.Controls.Add(Me.TabPage2)
        Me.tabRicerca.Location = New System.Drawing.Point(6, 30)
        Me.tabRicerca.Name = "tabRicerca"
        Me.tabRicerca.SelectedIndex = 0
        Me.tabRicerca.Size = New System.Drawing.Size(1188, 754)
        Me.tabRicerca.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Panel1)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Controls.Add(Me.GroupBox2)
        Me.TabPage1.Controls.Add(Me.btnFabbricatoRiepilogo)
        Me.TabPage1.Controls.Add(Me.btnEsportaCSV)
        Me.TabPage1.Controls.Add(Me.btnChiudi)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(1180, 728)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Fabbricati"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Label15)
        Me.Panel1.Controls.Add(Me.txtFiltroFabbricatiFlusso)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.txtFiltroSezione)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.txtFiltroFoglio)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.txtFiltroNumero)
        Me.Panel1.Controls.Add(Me.Label18)
        Me.Panel1.Controls.Add(Me.txtFiltroDenominatore)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.txtFiltroSubalterno)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.txtFiltroIndirizzo)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.txtFiltroSuperficieDa)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.txtFiltroSuperficieA)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.chkFiltroSupCatastaleVuota)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.cmbFiltroCategoria)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.cmbFiltroRaggruppamentiCategoria)
        Me.Panel1.Controls.Add(Me.Label20)
        Me.Panel1.Controls.Add(Me.cmbFiltroIncrociaDocfa)
        Me.Panel1.Controls.Add(Me.chkRimuoviDoppioni)
        Me.Panel1.Controls.Add(Me.btnSvuotaFiltriFabbricati)
        Me.Panel1.Controls.Add(Me.btnFabbricatiCerca)
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1174, 104)
        Me.Panel1.TabIndex = 0
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(8, 6)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(40, 13)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "Flusso"
        '
        'txtFiltroFabbricatiFlusso
        '
        Me.txtFiltroFabbricatiFlusso.Location = New System.Drawing.Point(8, 22)
        Me.txtFiltroFabbricatiFlusso.Mask = "99999999"
        Me.txtFiltroFabbricatiFlusso.Name = "txtFiltroFabbricatiFlusso"
        Me.txtFiltroFabbricatiFlusso.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtFiltroFabbricatiFlusso.Size = New System.Drawing.Size(60, 20)
        Me.txtFiltroFabbricatiFlusso.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(76, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(46, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Sezione"
        '
        'txtFiltroSezione
        '
        Me.txtFiltroSezione.Location = New System.Drawing.Point(76, 22)
        Me.txtFiltroSezione.Name = "txtFiltroSezione"
        Me.txtFiltroSezione.Size = New System.Drawing.Size(55, 20)
        Me.txtFiltroSezione.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(139, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Foglio"
        '
        'txtFiltroFoglio
        '
        Me.txtFiltroFoglio.Location = New System.Drawing.Point(139, 22)
        Me.txtFiltroFoglio.Name = "txtFiltroFoglio"
        Me.txtFiltroFoglio.Size = New System.Drawing.Size(55, 20)
        Me.txtFiltroFoglio.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(202, 6)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(40, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Numero"
        '
        'txtFiltroNumero
        '
        Me.txtFiltroNumero.Location = New System.Drawing.Point(202, 22)
        Me.txtFiltroNumero.Name = "txtFiltroNumero"
        Me.txtFiltroNumero.Size = New System.Drawing.Size(65, 20)
        Me.txtFiltroNumero.TabIndex = 7
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(275, 6)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(76, 13)
        Me.Label18.TabIndex = 8
        Me.Label18.Text = "Denominatore"
        '
        'txtFiltroDenominatore
        '
        Me.txtFiltroDenominatore.Location = New System.Drawing.Point(275, 22)
        Me.txtFiltroDenominatore.Name = "txtFiltroDenominatore"
        Me.txtFiltroDenominatore.Size = New System.Drawing.Size(80, 20)
        Me.txtFiltroDenominatore.TabIndex = 9
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(363, 6)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(64, 13)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Subalterno"
        '
        'txtFiltroSubalterno
        '
        Me.txtFiltroSubalterno.Location = New System.Drawing.Point(363, 22)
        Me.txtFiltroSubalterno.Name = "txtFiltroSubalterno"
        Me.txtFiltroSubalterno.Size = New System.Drawing.Size(65, 20)
        Me.txtFiltroSubalterno.TabIndex = 11
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(436, 6)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(58, 13)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "Indirizzo"
        '
        'txtFiltroIndirizzo
        '
        Me.txtFiltroIndirizzo.Location = New System.Drawing.Point(436, 22)
        Me.txtFiltroIndirizzo.Name = "txtFiltroIndirizzo"
        Me.txtFiltroIndirizzo.Size = New System.Drawing.Size(260, 20)
        Me.txtFiltroIndirizzo.TabIndex = 13
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(704, 6)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(106, 13)
        Me.Label8.TabIndex = 14
        Me.Label8.Text = "Sup. catastale da"
        '
        'txtFiltroSuperficieDa
        '
        Me.txtFiltroSuperficieDa.Location = New System.Drawing.Point(704, 22)
        Me.txtFiltroSuperficieDa.Mask = "99999"
        Me.txtFiltroSuperficieDa.Name = "txtFiltroSuperficieDa"
        Me.txtFiltroSuperficieDa.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtFiltroSuperficieDa.Size = New System.Drawing.Size(60, 20)
        Me.txtFiltroSuperficieDa.TabIndex = 15
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(768, 25)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(10, 13)
        Me.Label9.TabIndex = 16
        Me.Label9.Text = "a"
        '
        'txtFiltroSuperficieA
        '
        Me.txtFiltroSuperficieA.Location = New System.Drawing.Point(784, 22)
        Me.txtFiltroSuperficieA.Mask = "99999"
        Me.txtFiltroSuperficieA.Name = "txtFiltroSuperficieA"
        Me.txtFiltroSuperficieA.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtFiltroSuperficieA.Size = New System.Drawing.Size(60, 20)
        Me.txtFiltroSuperficieA.TabIndex = 17
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(848, 25)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(16, 13)
        Me.Label5.TabIndex = 18
        Me.Label5.Text = "mq"
        '
        'chkFiltroSupCatastaleVuota
        '
        Me.chkFiltroSupCatastaleVuota.AutoSize = True
        Me.chkFiltroSupCatastaleVuota.Location = New System.Drawing.Point(884, 24)
        Me.chkFiltroSupCatastaleVuota.Name = "chkFiltroSupCatastaleVuota"
        Me.chkFiltroSupCatastaleVuota.Size = New System.Drawing.Size(180, 17)
        Me.chkFiltroSupCatastaleVuota.TabIndex = 19
        Me.chkFiltroSupCatastaleVuota.Text = "Superficie catastale vuota"
        Me.ToolTip1.SetToolTip(Me.chkFiltroSupCatastaleVuota, "Mostra solo i fabbricati senza superficie catastale")
        Me.chkFiltroSupCatastaleVuota.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(8, 52)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(118, 13)
        Me.Label10.TabIndex = 20
        Me.Label10.Text = "Categoria catastale"
        '
        'cmbFiltroCategoria
        '
        Me.cmbFiltroCategoria.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFiltroCategoria.FormattingEnabled = True
        Me.cmbFiltroCategoria.Location = New System.Drawing.Point(8, 68)
        Me.cmbFiltroCategoria.Name = "cmbFiltroCategoria"
        Me.cmbFiltroCategoria.Size = New System.Drawing.Size(260, 21)
        Me.cmbFiltroCategoria.TabIndex = 21
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(276, 52)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(148, 13)
        Me.Label11.TabIndex = 22
        Me.Label11.Text = "Raggruppamento categorie"
        '
        'cmbFiltroRaggruppamentiCategoria
        '
        Me.cmbFiltroRaggruppamentiCategoria.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFiltroRaggruppamentiCategoria.FormattingEnabled = True
        Me.cmbFiltroRaggruppamentiCategoria.Location = New System.Drawing.Point(276, 68)
        Me.cmbFiltroRaggruppamentiCategoria.Name = "cmbFiltroRaggruppamentiCategoria"
        Me.cmbFiltroRaggruppamentiCategoria.Size = New System.Drawing.Size(260, 21)
        Me.cmbFiltroRaggruppamentiCategoria.TabIndex = 23
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(544, 52)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(34, 13)
        Me.Label20.TabIndex = 24
        Me.Label20.Text = "DOCFA"
        '
        'cmbFiltroIncrociaDocfa
        '
        Me.cmbFiltroIncrociaDocfa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFiltroIncrociaDocfa.FormattingEnabled = True
        Me.cmbFiltroIncrociaDocfa.Items.AddRange(New Object() {"Tutti", "Con DOCFA", "Senza DOCFA"})
        Me.cmbFiltroIncrociaDocfa.Location = New System.Drawing.Point(544, 68)
        Me.cmbFiltroIncrociaDocfa.Name = "cmbFiltroIncrociaDocfa"
        Me.cmbFiltroIncrociaDocfa.SelectedIndex = 0
        Me.cmbFiltroIncrociaDocfa.Size = New System.Drawing.Size(150, 21)
        Me.cmbFiltroIncrociaDocfa.TabIndex = 25
        '
        'chkRimuoviDoppioni
        '
        Me.chkRimuoviDoppioni.AutoSize = True
        Me.chkRimuoviDoppioni.Checked = True
        Me.chkRimuoviDoppioni.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRimuoviDoppioni.Location = New System.Drawing.Point(704, 70)
        Me.chkRimuoviDoppioni.Name = "chkRimuoviDoppioni"
        Me.chkRimuoviDoppioni.Size = New System.Drawing.Size(120, 17)
        Me.chkRimuoviDoppioni.TabIndex = 26
        Me.chkRimuoviDoppioni.Text = "Rimuovi doppioni"
        Me.ToolTip1.SetToolTip(Me.chkRimuoviDoppioni, "Per ogni identificativo catastale mostra solo il dato del flusso più recente")
        Me.chkRimuoviDoppioni.UseVisualStyleBackColor = True
        '
        'btnSvuotaFiltriFabbricati
        '
        Me.btnSvuotaFiltriFabbricati.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSvuotaFiltriFabbricati.Location = New System.Drawing.Point(988, 62)
        Me.btnSvuotaFiltriFabbricati.Name = "btnSvuotaFiltriFabbricati"
        Me.btnSvuotaFiltriFabbricati.Size = New System.Drawing.Size(90, 30)
        Me.btnSvuotaFiltriFabbricati.TabIndex = 27
        Me.btnSvuotaFiltriFabbricati.Text = "Svuota filtri"
        Me.ToolTip1.SetToolTip(Me.btnSvuotaFiltriFabbricati, "Svuota tutti i filtri di ricerca dei fabbricati")
        Me.btnSvuotaFiltriFabbricati.UseVisualStyleBackColor = True
        '
        'btnFabbricatiCerca
        '
        Me.btnFabbricatiCerca.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFabbricatiCerca.Location = New System.Drawing.Point(1084, 62)
        Me.btnFabbricatiCerca.Name = "btnFabbricatiCerca"
        Me.btnFabbricatiCerca.Size = New System.Drawing.Size(84, 30)
        Me.btnFabbricatiCerca.TabIndex = 28
        Me.btnFabbricatiCerca.Text = "Cerca"
        Me.btnFabbricatiCerca.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.pnlCaricamento)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.grdFabbricati)
        Me.GroupBox1.Controls.Add(Me.lblNumeroFabbricati)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 110)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1174, 364)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        '
        'pnlCaricamento
        '
        Me.pnlCaricamento.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pnlCaricamento.BackColor = System.Drawing.Color.White
        Me.pnlCaricamento.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlCaricamento.Controls.Add(Me.PictureBox1)
        Me.pnlCaricamento.Controls.Add(Me.Label52)
        Me.pnlCaricamento.Location = New System.Drawing.Point(437, 140)
        Me.pnlCaricamento.Name = "pnlCaricamento"
        Me.pnlCaricamento.Size = New System.Drawing.Size(300, 70)
        Me.pnlCaricamento.TabIndex = 0
        Me.pnlCaricamento.Visible = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = Global.Tarsu.My.Resources.Resources.loading
        Me.PictureBox1.Location = New System.Drawing.Point(10, 10)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(48, 48)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label52.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label52.Location = New System.Drawing.Point(68, 27)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(214, 13)
        Me.Label52.TabIndex = 1
        Me.Label52.Text = "Ricerca in corso, attendere..."
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Location = New System.Drawing.Point(9, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(123, 13)
        Me.Label13.TabIndex = 1
        Me.Label13.Text = "ELENCO FABBRICATI"
        '
        'grdFabbricati
        '
        Me.grdFabbricati.AllowUserToAddRows = False
        Me.grdFabbricati.AllowUserToDeleteRows = False
        Me.grdFabbricati.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.grdFabbricati.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.grdFabbricati.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdFabbricati.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdFabbricati.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdFabbricati.Location = New System.Drawing.Point(6, 19)
        Me.grdFabbricati.MultiSelect = False
        Me.grdFabbricati.Name = "grdFabbricati"
        Me.grdFabbricati.ReadOnly = True
        Me.grdFabbricati.RowHeadersVisible = False
        Me.grdFabbricati.RowTemplate.Height = 20
        Me.grdFabbricati.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdFabbricati.Size = New System.Drawing.Size(1162, 316)
        Me.grdFabbricati.TabIndex = 2
        '
        'lblNumeroFabbricati
        '
        Me.lblNumeroFabbricati.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblNumeroFabbricati.AutoSize = True
        Me.lblNumeroFabbricati.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumeroFabbricati.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblNumeroFabbricati.Location = New System.Drawing.Point(6, 341)
        Me.lblNumeroFabbricati.Name = "lblNumeroFabbricati"
        Me.lblNumeroFabbricati.Size = New System.Drawing.Size(179, 13)
        Me.lblNumeroFabbricati.TabIndex = 3
        Me.lblNumeroFabbricati.Text = "0 fabbricati visualizzati"
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.Location = New System.Drawing.Point(608, 340)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(560, 16)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Doppio click o INVIO su un fabbricato per visualizzare dati metrici e intestatari"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.grdFabbricatiDatiMetrici)
        Me.GroupBox2.Controls.Add(Me.lblNumeroFabbricatiDatiMetrici)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.grdFabbricatiSoggetti)
        Me.GroupBox2.Controls.Add(Me.lblNumeroFabbricatoIntestatari)
        Me.GroupBox2.Location = New System.Drawing.Point(3, 478)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1174, 206)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Blue
        Me.Label14.Location = New System.Drawing.Point(9, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(193, 13)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "DATI METRICI DEL FABBRICATO"
        '
        'grdFabbricatiDatiMetrici
        '
        Me.grdFabbricatiDatiMetrici.AllowUserToAddRows = False
        Me.grdFabbricatiDatiMetrici.AllowUserToDeleteRows = False
        Me.grdFabbricatiDatiMetrici.AllowUserToResizeRows = False
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.grdFabbricatiDatiMetrici.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle2
        Me.grdFabbricatiDatiMetrici.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grdFabbricatiDatiMetrici.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdFabbricatiDatiMetrici.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdFabbricatiDatiMetrici.Location = New System.Drawing.Point(6, 19)
        Me.grdFabbricatiDatiMetrici.MultiSelect = False
        Me.grdFabbricatiDatiMetrici.Name = "grdFabbricatiDatiMetrici"
        Me.grdFabbricatiDatiMetrici.ReadOnly = True
        Me.grdFabbricatiDatiMetrici.RowHeadersVisible = False
        Me.grdFabbricatiDatiMetrici.RowTemplate.Height = 20
        Me.grdFabbricatiDatiMetrici.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdFabbricatiDatiMetrici.Size = New System.Drawing.Size(574, 160)
        Me.grdFabbricatiDatiMetrici.TabIndex = 1
        '
        'lblNumeroFabbricatiDatiMetrici
        '
        Me.lblNumeroFabbricatiDatiMetrici.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblNumeroFabbricatiDatiMetrici.AutoSize = True
        Me.lblNumeroFabbricatiDatiMetrici.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumeroFabbricatiDatiMetrici.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblNumeroFabbricatiDatiMetrici.Location = New System.Drawing.Point(6, 184)
        Me.lblNumeroFabbricatiDatiMetrici.Name = "lblNumeroFabbricatiDatiMetrici"
        Me.lblNumeroFabbricatiDatiMetrici.Size = New System.Drawing.Size(179, 13)
        Me.lblNumeroFabbricatiDatiMetrici.TabIndex = 2
        Me.lblNumeroFabbricatiDatiMetrici.Text = "Selezionare un fabbricato"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(592, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(186, 13)
        Me.Label12.TabIndex = 3
        Me.Label12.Text = "INTESTATARI DEL FABBRICATO"
        '
        'grdFabbricatiSoggetti
        '
        Me.grdFabbricatiSoggetti.AllowUserToAddRows = False
        Me.grdFabbricatiSoggetti.AllowUserToDeleteRows = False
        Me.grdFabbricatiSoggetti.AllowUserToResizeRows = False
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.grdFabbricatiSoggetti.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle3
        Me.grdFabbricatiSoggetti.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdFabbricatiSoggetti.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdFabbricatiSoggetti.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdFabbricatiSoggetti.ContextMenuStrip = Me.ctxMenuFabbricatiSoggetti
        Me.grdFabbricatiSoggetti.Location = New System.Drawing.Point(592, 19)
        Me.grdFabbricatiSoggetti.MultiSelect = False
        Me.grdFabbricatiSoggetti.Name = "grdFabbricatiSoggetti"
        Me.grdFabbricatiSoggetti.ReadOnly = True
        Me.grdFabbricatiSoggetti.RowHeadersVisible = False
        Me.grdFabbricatiSoggetti.RowTemplate.Height = 20
        Me.grdFabbricatiSoggetti.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdFabbricatiSoggetti.Size = New System.Drawing.Size(576, 160)
        Me.grdFabbricatiSoggetti.TabIndex = 4
        '
        'lblNumeroFabbricatoIntestatari
        '
        Me.lblNumeroFabbricatoIntestatari.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblNumeroFabbricatoIntestatari.AutoSize = True
        Me.lblNumeroFabbricatoIntestatari.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumeroFabbricatoIntestatari.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblNumeroFabbricatoIntestatari.Location = New System.Drawing.Point(592, 184)
        Me.lblNumeroFabbricatoIntestatari.Name = "lblNumeroFabbricatoIntestatari"
        Me.lblNumeroFabbricatoIntestatari.Size = New System.Drawing.Size(179, 13)
        Me.lblNumeroFabbricatoIntestatari.TabIndex = 5
        Me.lblNumeroFabbricatoIntestatari.Text = "Selezionare un fabbricato"
        '
        'btnFabbricatoRiepilogo
        '
        Me.btnFabbricatoRiepilogo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnFabbricatoRiepilogo.Location = New System.Drawing.Point(3, 690)
        Me.btnFabbricatoRiepilogo.Name = "btnFabbricatoRiepilogo"
        Me.btnFabbricatoRiepilogo.Size = New System.Drawing.Size(160, 30)
        Me.btnFabbricatoRiepilogo.TabIndex = 3
        Me.btnFabbricatoRiepilogo.Text = "Riepilogo fabbricato"
        Me.btnFabbricatoRiepilogo.UseVisualStyleBackColor = True
        '
        'btnEsportaCSV
        '
        Me.btnEsportaCSV.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnEsportaCSV.Location = New System.Drawing.Point(169, 690)
        Me.btnEsportaCSV.Name = "btnEsportaCSV"
        Me.btnEsportaCSV.Size = New System.Drawing.Size(120, 30)
        Me.btnEsportaCSV.TabIndex = 4
        Me.btnEsportaCSV.Text = "Esporta CSV"
        Me.btnEsportaCSV.UseVisualStyleBackColor = True
        '
        'btnChiudi
        '
        Me.btnChiudi.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnChiudi.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnChiudi.ForeColor = System.Drawing.Color.Red
        Me.btnChiudi.Location = New System.Drawing.Point(1077, 690)
        Me.btnChiudi.Name = "btnChiudi"
        Me.btnChiudi.Size = New System.Drawing.Size(100, 30)
        Me.btnChiudi.TabIndex = 5
        Me.btnChiudi.Text = "CHIUDI"
        Me.btnChiudi.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Panel2)
        Me.TabPage2.Controls.Add(Me.Label27)
        Me.TabPage2.Controls.Add(Me.grdSoggetti)
        Me.TabPage2.Controls.Add(Me.lblNumeroSoggetti)
        Me.TabPage2.Controls.Add(Me.Label28)
        Me.TabPage2.Controls.Add(Me.GroupBox4)
        Me.TabPage2.Controls.Add(Me.GroupBox3)
        Me.TabPage2.Controls.Add(Me.btnRiepilogoDatiSoggetto)
        Me.TabPage2.Controls.Add(Me.btnEsportCSVSoggetti)
        Me.TabPage2.Controls.Add(Me.btnChiudi2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(1180, 728)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Soggetti"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.Label26)
        Me.Panel2.Controls.Add(Me.txtFiltroCodiceFiscale)
        Me.Panel2.Controls.Add(Me.Label25)
        Me.Panel2.Controls.Add(Me.txtFiltroDenominazione)
        Me.Panel2.Controls.Add(Me.Label24)
        Me.Panel2.Controls.Add(Me.txtFiltroNome)
        Me.Panel2.Controls.Add(Me.Label17)
        Me.Panel2.Controls.Add(Me.txtFiltroDataNascita)
        Me.Panel2.Controls.Add(Me.Label22)
        Me.Panel2.Controls.Add(Me.txtFiltroComuneNascita)
        Me.Panel2.Controls.Add(Me.Label19)
        Me.Panel2.Controls.Add(Me.cmbFiltroTipoPersona)
        Me.Panel2.Controls.Add(Me.Label16)
        Me.Panel2.Controls.Add(Me.txtFiltroSoggettiFlusso)
        Me.Panel2.Controls.Add(Me.btnSvuotaFiltriSoggetti)
        Me.Panel2.Controls.Add(Me.btnSoggettiCerca)
        Me.Panel2.Location = New System.Drawing.Point(3, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1174, 56)
        Me.Panel2.TabIndex = 0
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(8, 6)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(136, 13)
        Me.Label26.TabIndex = 0
        Me.Label26.Text = "Codice fiscale / P.IVA"
        '
        'txtFiltroCodiceFiscale
        '
        Me.txtFiltroCodiceFiscale.Location = New System.Drawing.Point(8, 22)
        Me.txtFiltroCodiceFiscale.MaxLength = 16
        Me.txtFiltroCodiceFiscale.Name = "txtFiltroCodiceFiscale"
        Me.txtFiltroCodiceFiscale.Size = New System.Drawing.Size(125, 20)
        Me.txtFiltroCodiceFiscale.TabIndex = 1
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(141, 6)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(142, 13)
        Me.Label25.TabIndex = 2
        Me.Label25.Text = "Cognome o denominazione"
        '
        'txtFiltroDenominazione
        '
        Me.txtFiltroDenominazione.Location = New System.Drawing.Point(141, 22)
        Me.txtFiltroDenominazione.Name = "txtFiltroDenominazione"
        Me.txtFiltroDenominazione.Size = New System.Drawing.Size(180, 20)
        Me.txtFiltroDenominazione.TabIndex = 3
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(329, 6)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(28, 13)
        Me.Label24.TabIndex = 4
        Me.Label24.Text = "Nome"
        '
        'txtFiltroNome
        '
        Me.txtFiltroNome.Location = New System.Drawing.Point(329, 22)
        Me.txtFiltroNome.Name = "txtFiltroNome"
        Me.txtFiltroNome.Size = New System.Drawing.Size(140, 20)
        Me.txtFiltroNome.TabIndex = 5
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(477, 6)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(94, 13)
        Me.Label17.TabIndex = 6
        Me.Label17.Text = "Data di nascita"
        '
        'txtFiltroDataNascita
        '
        Me.txtFiltroDataNascita.Location = New System.Drawing.Point(474, 19)
        Me.txtFiltroDataNascita.Name = "txtFiltroDataNascita"
        Me.txtFiltroDataNascita.Size = New System.Drawing.Size(119, 27)
        Me.txtFiltroDataNascita.TabIndex = 7
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(604, 6)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(130, 13)
        Me.Label22.TabIndex = 8
        Me.Label22.Text = "Comune nascita o sede"
        '
        'txtFiltroComuneNascita
        '
        Me.txtFiltroComuneNascita.Location = New System.Drawing.Point(604, 22)
        Me.txtFiltroComuneNascita.Name = "txtFiltroComuneNascita"
        Me.txtFiltroComuneNascita.Size = New System.Drawing.Size(140, 20)
        Me.txtFiltroComuneNascita.TabIndex = 9
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(752, 6)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(76, 13)
        Me.Label19.TabIndex = 10
        Me.Label19.Text = "Tipo persona"
        '
        'cmbFiltroTipoPersona
        '
        Me.cmbFiltroTipoPersona.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFiltroTipoPersona.FormattingEnabled = True
        Me.cmbFiltroTipoPersona.Items.AddRange(New Object() {"Tutti", "Persone fisiche", "Persone giuridiche"})
        Me.cmbFiltroTipoPersona.Location = New System.Drawing.Point(752, 22)
        Me.cmbFiltroTipoPersona.Name = "cmbFiltroTipoPersona"
        Me.cmbFiltroTipoPersona.SelectedIndex = 0
        Me.cmbFiltroTipoPersona.Size = New System.Drawing.Size(140, 21)
        Me.cmbFiltroTipoPersona.TabIndex = 11
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(900, 6)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(40, 13)
        Me.Label16.TabIndex = 12
        Me.Label16.Text = "Flusso"
        '
        'txtFiltroSoggettiFlusso
        '
        Me.txtFiltroSoggettiFlusso.Location = New System.Drawing.Point(900, 22)
        Me.txtFiltroSoggettiFlusso.Mask = "99999999"
        Me.txtFiltroSoggettiFlusso.Name = "txtFiltroSoggettiFlusso"
        Me.txtFiltroSoggettiFlusso.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtFiltroSoggettiFlusso.Size = New System.Drawing.Size(60, 20)
        Me.txtFiltroSoggettiFlusso.TabIndex = 13
        '
        'btnSvuotaFiltriSoggetti
        '
        Me.btnSvuotaFiltriSoggetti.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSvuotaFiltriSoggetti.Location = New System.Drawing.Point(988, 12)
        Me.btnSvuotaFiltriSoggetti.Name = "btnSvuotaFiltriSoggetti"
        Me.btnSvuotaFiltriSoggetti.Size = New System.Drawing.Size(90, 30)
        Me.btnSvuotaFiltriSoggetti.TabIndex = 14
        Me.btnSvuotaFiltriSoggetti.Text = "Svuota filtri"
        Me.ToolTip1.SetToolTip(Me.btnSvuotaFiltriSoggetti, "Svuota tutti i filtri di ricerca dei soggetti")
        Me.btnSvuotaFiltriSoggetti.UseVisualStyleBackColor = True
        '
        'btnSoggettiCerca
        '
        Me.btnSoggettiCerca.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSoggettiCerca.Location = New System.Drawing.Point(1084, 12)
        Me.btnSoggettiCerca.Name = "btnSoggettiCerca"
        Me.btnSoggettiCerca.Size = New System.Drawing.Size(84, 30)
        Me.btnSoggettiCerca.TabIndex = 15
        Me.btnSoggettiCerca.Text = "Cerca"
        Me.btnSoggettiCerca.UseVisualStyleBackColor = True
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.Blue
        Me.Label27.Location = New System.Drawing.Point(6, 64)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(109, 13)
        Me.Label27.TabIndex = 1
        Me.Label27.Text = "ELENCO SOGGETTI"
        '
        'grdSoggetti
        '
        Me.grdSoggetti.AllowUserToAddRows = False
        Me.grdSoggetti.AllowUserToDeleteRows = False
        Me.grdSoggetti.AllowUserToResizeRows = False
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.grdSoggetti.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle4
        Me.grdSoggetti.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdSoggetti.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdSoggetti.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdSoggetti.ContextMenuStrip = Me.ctxMenuSoggetti
        Me.grdSoggetti.Location = New System.Drawing.Point(3, 81)
        Me.grdSoggetti.MultiSelect = False
        Me.grdSoggetti.Name = "grdSoggetti"
        Me.grdSoggetti.ReadOnly = True
        Me.grdSoggetti.RowHeadersVisible = False
        Me.grdSoggetti.RowTemplate.Height = 20
        Me.grdSoggetti.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdSoggetti.Size = New System.Drawing.Size(1174, 178)
        Me.grdSoggetti.TabIndex = 2
        '
        'lblNumeroSoggetti
        '
        Me.lblNumeroSoggetti.AutoSize = True
        Me.lblNumeroSoggetti.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumeroSoggetti.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblNumeroSoggetti.Location = New System.Drawing.Point(6, 264)
        Me.lblNumeroSoggetti.Name = "lblNumeroSoggetti"
        Me.lblNumeroSoggetti.Size = New System.Drawing.Size(165, 13)
        Me.lblNumeroSoggetti.TabIndex = 3
        Me.lblNumeroSoggetti.Text = "0 soggetti visualizzati"
        '
        'Label28
        '
        Me.Label28.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label28.Location = New System.Drawing.Point(611, 263)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(566, 16)
        Me.Label28.TabIndex = 4
        Me.Label28.Text = "Doppio click o INVIO su un soggetto per visualizzare i suoi fabbricati"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox4
        '
        Me.GroupBox4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox4.Controls.Add(Me.Label32)
        Me.GroupBox4.Controls.Add(Me.grdSoggettiFabbricati)
        Me.GroupBox4.Controls.Add(Me.lblNumeroFabbricatiSoggetti)
        Me.GroupBox4.Controls.Add(Me.Label33)
        Me.GroupBox4.Location = New System.Drawing.Point(3, 284)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(1174, 210)
        Me.GroupBox4.TabIndex = 5
        Me.GroupBox4.TabStop = False
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.ForeColor = System.Drawing.Color.Blue
        Me.Label32.Location = New System.Drawing.Point(9, 0)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(165, 13)
        Me.Label32.TabIndex = 0
        Me.Label32.Text = "FABBRICATI DEL SOGGETTO"
        '
        'grdSoggettiFabbricati
        '
        Me.grdSoggettiFabbricati.AllowUserToAddRows = False
        Me.grdSoggettiFabbricati.AllowUserToDeleteRows = False
        Me.grdSoggettiFabbricati.AllowUserToResizeRows = False
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.grdSoggettiFabbricati.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle5
        Me.grdSoggettiFabbricati.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdSoggettiFabbricati.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdSoggettiFabbricati.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdSoggettiFabbricati.Location = New System.Drawing.Point(6, 19)
        Me.grdSoggettiFabbricati.MultiSelect = False
        Me.grdSoggettiFabbricati.Name = "grdSoggettiFabbricati"
        Me.grdSoggettiFabbricati.ReadOnly = True
        Me.grdSoggettiFabbricati.RowHeadersVisible = False
        Me.grdSoggettiFabbricati.RowTemplate.Height = 20
        Me.grdSoggettiFabbricati.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdSoggettiFabbricati.Size = New System.Drawing.Size(1162, 164)
        Me.grdSoggettiFabbricati.TabIndex = 1
        '
        'lblNumeroFabbricatiSoggetti
        '
        Me.lblNumeroFabbricatiSoggetti.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblNumeroFabbricatiSoggetti.AutoSize = True
        Me.lblNumeroFabbricatiSoggetti.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumeroFabbricatiSoggetti.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblNumeroFabbricatiSoggetti.Location = New System.Drawing.Point(6, 188)
        Me.lblNumeroFabbricatiSoggetti.Name = "lblNumeroFabbricatiSoggetti"
        Me.lblNumeroFabbricatiSoggetti.Size = New System.Drawing.Size(165, 13)
        Me.lblNumeroFabbricatiSoggetti.TabIndex = 2
        Me.lblNumeroFabbricatiSoggetti.Text = "Selezionare un soggetto"
        '
        'Label33
        '
        Me.Label33.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label33.Location = New System.Drawing.Point(608, 187)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(560, 16)
        Me.Label33.TabIndex = 3
        Me.Label33.Text = "Doppio click o INVIO su un fabbricato per visualizzare dati metrici e intestatari"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.Label21)
        Me.GroupBox3.Controls.Add(Me.grdSoggettiFabbricatiDatiMetrici)
        Me.GroupBox3.Controls.Add(Me.lblNumeroSoggettiFabbricatiDatiMetrici)
        Me.GroupBox3.Controls.Add(Me.grdSoggettiFabbricatiSoggetti)
        Me.GroupBox3.Controls.Add(Me.lblNumeroSoggettiFabbricatiSoggetti)
        Me.GroupBox3.Location = New System.Drawing.Point(3, 498)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(1174, 186)
        Me.GroupBox3.TabIndex = 6
        Me.GroupBox3.TabStop = False
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.Blue
        Me.Label21.Location = New System.Drawing.Point(9, 0)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(291, 13)
        Me.Label21.TabIndex = 0
        Me.Label21.Text = "DATI METRICI E INTESTATARI DEL FABBRICATO"
        '
        'grdSoggettiFabbricatiDatiMetrici
        '
        Me.grdSoggettiFabbricatiDatiMetrici.AllowUserToAddRows = False
        Me.grdSoggettiFabbricatiDatiMetrici.AllowUserToDeleteRows = False
        Me.grdSoggettiFabbricatiDatiMetrici.AllowUserToResizeRows = False
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.grdSoggettiFabbricatiDatiMetrici.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle6
        Me.grdSoggettiFabbricatiDatiMetrici.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grdSoggettiFabbricatiDatiMetrici.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdSoggettiFabbricatiDatiMetrici.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdSoggettiFabbricatiDatiMetrici.Location = New System.Drawing.Point(6, 19)
        Me.grdSoggettiFabbricatiDatiMetrici.MultiSelect = False
        Me.grdSoggettiFabbricatiDatiMetrici.Name = "grdSoggettiFabbricatiDatiMetrici"
        Me.grdSoggettiFabbricatiDatiMetrici.ReadOnly = True
        Me.grdSoggettiFabbricatiDatiMetrici.RowHeadersVisible = False
        Me.grdSoggettiFabbricatiDatiMetrici.RowTemplate.Height = 20
        Me.grdSoggettiFabbricatiDatiMetrici.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdSoggettiFabbricatiDatiMetrici.Size = New System.Drawing.Size(574, 140)
        Me.grdSoggettiFabbricatiDatiMetrici.TabIndex = 1
        '
        'lblNumeroSoggettiFabbricatiDatiMetrici
        '
        Me.lblNumeroSoggettiFabbricatiDatiMetrici.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblNumeroSoggettiFabbricatiDatiMetrici.AutoSize = True
        Me.lblNumeroSoggettiFabbricatiDatiMetrici.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumeroSoggettiFabbricatiDatiMetrici.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblNumeroSoggettiFabbricatiDatiMetrici.Location = New System.Drawing.Point(6, 164)
        Me.lblNumeroSoggettiFabbricatiDatiMetrici.Name = "lblNumeroSoggettiFabbricatiDatiMetrici"
        Me.lblNumeroSoggettiFabbricatiDatiMetrici.Size = New System.Drawing.Size(179, 13)
        Me.lblNumeroSoggettiFabbricatiDatiMetrici.TabIndex = 2
        Me.lblNumeroSoggettiFabbricatiDatiMetrici.Text = "Selezionare un fabbricato"
        '
        'grdSoggettiFabbricatiSoggetti
        '
        Me.grdSoggettiFabbricatiSoggetti.AllowUserToAddRows = False
        Me.grdSoggettiFabbricatiSoggetti.AllowUserToDeleteRows = False
        Me.grdSoggettiFabbricatiSoggetti.AllowUserToResizeRows = False
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.grdSoggettiFabbricatiSoggetti.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle7
        Me.grdSoggettiFabbricatiSoggetti.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdSoggettiFabbricatiSoggetti.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdSoggettiFabbricatiSoggetti.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdSoggettiFabbricatiSoggetti.ContextMenuStrip = Me.ctxMenuSoggettiCointestatari
        Me.grdSoggettiFabbricatiSoggetti.Location = New System.Drawing.Point(592, 19)
        Me.grdSoggettiFabbricatiSoggetti.MultiSelect = False
        Me.grdSoggettiFabbricatiSoggetti.Name = "grdSoggettiFabbricatiSoggetti"
        Me.grdSoggettiFabbricatiSoggetti.ReadOnly = True
        Me.grdSoggettiFabbricatiSoggetti.RowHeadersVisible = False
        Me.grdSoggettiFabbricatiSoggetti.RowTemplate.Height = 20
        Me.grdSoggettiFabbricatiSoggetti.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdSoggettiFabbricatiSoggetti.Size = New System.Drawing.Size(576, 140)
        Me.grdSoggettiFabbricatiSoggetti.TabIndex = 3
        '
        'lblNumeroSoggettiFabbricatiSoggetti
        '
        Me.lblNumeroSoggettiFabbricatiSoggetti.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblNumeroSoggettiFabbricatiSoggetti.AutoSize = True
        Me.lblNumeroSoggettiFabbricatiSoggetti.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumeroSoggettiFabbricatiSoggetti.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblNumeroSoggettiFabbricatiSoggetti.Location = New System.Drawing.Point(592, 164)
        Me.lblNumeroSoggettiFabbricatiSoggetti.Name = "lblNumeroSoggettiFabbricatiSoggetti"
        Me.lblNumeroSoggettiFabbricatiSoggetti.Size = New System.Drawing.Size(179, 13)
        Me.lblNumeroSoggettiFabbricatiSoggetti.TabIndex = 4
        Me.lblNumeroSoggettiFabbricatiSoggetti.Text = "Selezionare un fabbricato"
        '
        'btnRiepilogoDatiSoggetto
        '
        Me.btnRiepilogoDatiSoggetto.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnRiepilogoDatiSoggetto.Location = New System.Drawing.Point(3, 690)
        Me.btnRiepilogoDatiSoggetto.Name = "btnRiepilogoDatiSoggetto"
        Me.btnRiepilogoDatiSoggetto.Size = New System.Drawing.Size(160, 30)
        Me.btnRiepilogoDatiSoggetto.TabIndex = 7
        Me.btnRiepilogoDatiSoggetto.Text = "Riepilogo soggetto"
        Me.btnRiepilogoDatiSoggetto.UseVisualStyleBackColor = True
        '
        'btnEsportCSVSoggetti
        '
        Me.btnEsportCSVSoggetti.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnEsportCSVSoggetti.Location = New System.Drawing.Point(169, 690)
        Me.btnEsportCSVSoggetti.Name = "btnEsportCSVSoggetti"
        Me.btnEsportCSVSoggetti.Size = New System.Drawing.Size(120, 30)
        Me.btnEsportCSVSoggetti.TabIndex = 8
        Me.btnEsportCSVSoggetti.Text = "Esporta CSV"
        Me.btnEsportCSVSoggetti.UseVisualStyleBackColor = True
        '
        'btnChiudi2
        '
        Me.btnChiudi2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnChiudi2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnChiudi2.ForeColor = System.Drawing.Color.Red
        Me.btnChiudi2.Location = New System.Drawing.Point(1077, 690)
        Me.btnChiudi2.Name = "btnChiudi2"
        Me.btnChiudi2.Size = New System.Drawing.Size(100, 30)
        Me.btnChiudi2.TabIndex = 9
        Me.btnChiudi2.Text = "CHIUDI"
        Me.btnChiudi2.UseVisualStyleBackColor = True
        '
        'ctxMenuFabbricatiSoggetti
        '
        Me.ctxMenuFabbricatiSoggetti.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsitmApriRicercaIncrociataGepra, Me.tsitmInviaCruscottoAccertamento})
        Me.ctxMenuFabbricatiSoggetti.Name = "ctxMenuFabbricatiSoggetti"
        Me.ctxMenuFabbricatiSoggetti.Size = New System.Drawing.Size(310, 48)
        '
        'tsitmApriRicercaIncrociataGepra
        '
        Me.tsitmApriRicercaIncrociataGepra.Image = Global.Tarsu.My.Resources.Resources.gedat
        Me.tsitmApriRicercaIncrociataGepra.Name = "tsitmApriRicercaIncrociataGepra"
        Me.tsitmApriRicercaIncrociataGepra.Size = New System.Drawing.Size(309, 22)
        Me.tsitmApriRicercaIncrociataGepra.Text = "GEDAT: ricerca incrociata per codice fiscale"
        '
        'tsitmInviaCruscottoAccertamento
        '
        Me.tsitmInviaCruscottoAccertamento.Image = Global.Tarsu.My.Resources.Resources.gedat
        Me.tsitmInviaCruscottoAccertamento.Name = "tsitmInviaCruscottoAccertamento"
        Me.tsitmInviaCruscottoAccertamento.Size = New System.Drawing.Size(309, 22)
        Me.tsitmInviaCruscottoAccertamento.Text = "GEDAT: invia al cruscotto accertamento"
        '
        'ctxMenuSoggetti
        '
        Me.ctxMenuSoggetti.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsitmSoggettiApriRicercaIncrociataGepra, Me.tsitmSoggettiCruscottoAccertamento})
        Me.ctxMenuSoggetti.Name = "ctxMenuSoggetti"
        Me.ctxMenuSoggetti.Size = New System.Drawing.Size(310, 48)
        '
        'tsitmSoggettiApriRicercaIncrociataGepra
        '
        Me.tsitmSoggettiApriRicercaIncrociataGepra.Image = Global.Tarsu.My.Resources.Resources.gedat
        Me.tsitmSoggettiApriRicercaIncrociataGepra.Name = "tsitmSoggettiApriRicercaIncrociataGepra"
        Me.tsitmSoggettiApriRicercaIncrociataGepra.Size = New System.Drawing.Size(309, 22)
        Me.tsitmSoggettiApriRicercaIncrociataGepra.Text = "GEDAT: ricerca incrociata per codice fiscale"
        '
        'tsitmSoggettiCruscottoAccertamento
        '
        Me.tsitmSoggettiCruscottoAccertamento.Image = Global.Tarsu.My.Resources.Resources.gedat
        Me.tsitmSoggettiCruscottoAccertamento.Name = "tsitmSoggettiCruscottoAccertamento"
        Me.tsitmSoggettiCruscottoAccertamento.Size = New System.Drawing.Size(309, 22)
        Me.tsitmSoggettiCruscottoAccertamento.Text = "GEDAT: invia al cruscotto accertamento"
        '
        'ctxMenuSoggettiCointestatari
        '
        Me.ctxMenuSoggettiCointestatari.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsitmSoggettiCointestatariApriRicercaIncrociataGepra, Me.tsitmSoggettiCointestatariCruscottoAccertamento})
        Me.ctxMenuSoggettiCointestatari.Name = "ctxMenuSoggettiCointestatari"
        Me.ctxMenuSoggettiCointestatari.Size = New System.Drawing.Size(310, 48)
        '
        'tsitmSoggettiCointestatariApriRicercaIncrociataGepra
        '
        Me.tsitmSoggettiCointestatariApriRicercaIncrociataGepra.Image = Global.Tarsu.My.Resources.Resources.gedat
        Me.tsitmSoggettiCointestatariApriRicercaIncrociataGepra.Name = "tsitmSoggettiCointestatariApriRicercaIncrociataGepra"
        Me.tsitmSoggettiCointestatariApriRicercaIncrociataGepra.Size = New System.Drawing.Size(309, 22)
        Me.tsitmSoggettiCointestatariApriRicercaIncrociataGepra.Text = "GEDAT: ricerca incrociata per codice fiscale"
        '
        'tsitmSoggettiCointestatariCruscottoAccertamento
        '
        Me.tsitmSoggettiCointestatariCruscottoAccertamento.Image = Global.Tarsu.My.Resources.Resources.gedat
        Me.tsitmSoggettiCointestatariCruscottoAccertamento.Name = "tsitmSoggettiCointestatariCruscottoAccertamento"
        Me.tsitmSoggettiCointestatariCruscottoAccertamento.Size = New System.Drawing.Size(309, 22)
        Me.tsitmSoggettiCointestatariCruscottoAccertamento.Text = "GEDAT: invia al cruscotto accertamento"
        '
        'frmEsploraTarsu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1200, 790)
        Me.Controls.Add(Me.PictureBox10)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.lblDocfaConnesso)
        Me.Controls.Add(Me.lblDocfaNonConnesso)
        Me.Controls.Add(Me.tabRicerca)
        Me.Icon = My.Resources.Resources.tarsu
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(1200, 700)
        Me.Name = "frmEsploraTarsu"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Esplora dati"
        CType(Me.PictureBox10, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabRicerca.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.pnlCaricamento.ResumeLayout(False)
        Me.pnlCaricamento.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdFabbricati, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.grdFabbricatiDatiMetrici, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdFabbricatiSoggetti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.grdSoggetti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.grdSoggettiFabbricati, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.grdSoggettiFabbricatiDatiMetrici, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdSoggettiFabbricatiSoggetti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ctxMenuFabbricatiSoggetti.ResumeLayout(False)
        Me.ctxMenuSoggetti.ResumeLayout(False)
        Me.ctxMenuSoggettiCointestatari.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents tabRicerca As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents btnChiudi As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtFiltroNumero As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtFiltroFoglio As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtFiltroSezione As System.Windows.Forms.TextBox
    Friend WithEvents lblNumeroFabbricati As System.Windows.Forms.Label
    Friend WithEvents grdFabbricati As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents btnFabbricatiCerca As System.Windows.Forms.Button
    Friend WithEvents grdFabbricatiSoggetti As System.Windows.Forms.DataGridView
    Friend WithEvents lblNumeroFabbricatoIntestatari As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cmbFiltroRaggruppamentiCategoria As System.Windows.Forms.ComboBox
    Friend WithEvents cmbFiltroCategoria As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtFiltroSuperficieA As System.Windows.Forms.MaskedTextBox
    Friend WithEvents txtFiltroSuperficieDa As System.Windows.Forms.MaskedTextBox
    Friend WithEvents txtFiltroIndirizzo As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtFiltroSubalterno As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnSoggettiCerca As System.Windows.Forms.Button
    Friend WithEvents lblNumeroSoggetti As System.Windows.Forms.Label
    Friend WithEvents grdSoggetti As System.Windows.Forms.DataGridView
    Friend WithEvents txtFiltroComuneNascita As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents txtFiltroNome As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents txtFiltroDenominazione As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents txtFiltroCodiceFiscale As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents txtFiltroDataNascita As cntMaskedDateTimePicker
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents cmbFiltroTipoPersona As System.Windows.Forms.ComboBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents lblNumeroSoggettiFabbricatiSoggetti As System.Windows.Forms.Label
    Friend WithEvents grdSoggettiFabbricatiSoggetti As System.Windows.Forms.DataGridView
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents grdSoggettiFabbricati As System.Windows.Forms.DataGridView
    Friend WithEvents lblNumeroFabbricatiSoggetti As System.Windows.Forms.Label
    Friend WithEvents grdFabbricatiDatiMetrici As System.Windows.Forms.DataGridView
    Friend WithEvents grdSoggettiFabbricatiDatiMetrici As System.Windows.Forms.DataGridView
    Friend WithEvents lblNumeroSoggettiFabbricatiDatiMetrici As System.Windows.Forms.Label
    Friend WithEvents lblNumeroFabbricatiDatiMetrici As System.Windows.Forms.Label
    Friend WithEvents btnEsportaCSV As System.Windows.Forms.Button
    Friend WithEvents btnFabbricatoRiepilogo As System.Windows.Forms.Button
    Friend WithEvents btnRiepilogoDatiSoggetto As System.Windows.Forms.Button
    Friend WithEvents btnChiudi2 As System.Windows.Forms.Button
    Friend WithEvents btnEsportCSVSoggetti As System.Windows.Forms.Button
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtFiltroFabbricatiFlusso As System.Windows.Forms.MaskedTextBox
    Friend WithEvents pnlCaricamento As System.Windows.Forms.Panel
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtFiltroSoggettiFlusso As System.Windows.Forms.MaskedTextBox
    Friend WithEvents txtFiltroDenominatore As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents lblDocfaConnesso As System.Windows.Forms.Label
    Friend WithEvents lblDocfaNonConnesso As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
End Class
