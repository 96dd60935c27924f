<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInfo
    Inherits TarsuForm

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblProdotto = New System.Windows.Forms.Label()
        Me.lblVersione = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblIntestatario = New System.Windows.Forms.Label()
        Me.lblComune = New System.Windows.Forms.Label()
        Me.lblMail = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblNomeAssistenza = New System.Windows.Forms.Label()
        Me.lblTelefonoAssistenza = New System.Windows.Forms.Label()
        Me.lblMailAssistenza = New System.Windows.Forms.Label()
        Me.btnChiudi = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblProdotto
        '
        Me.lblProdotto.AutoSize = True
        Me.lblProdotto.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProdotto.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblProdotto.Location = New System.Drawing.Point(12, 12)
        Me.lblProdotto.Name = "lblProdotto"
        Me.lblProdotto.Size = New System.Drawing.Size(97, 20)
        Me.lblProdotto.TabIndex = 0
        Me.lblProdotto.Text = "Leggi Tarsu"
        '
        'lblVersione
        '
        Me.lblVersione.AutoSize = True
        Me.lblVersione.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersione.Location = New System.Drawing.Point(14, 40)
        Me.lblVersione.Name = "lblVersione"
        Me.lblVersione.Size = New System.Drawing.Size(55, 13)
        Me.lblVersione.TabIndex = 1
        Me.lblVersione.Text = "Versione"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.lblIntestatario)
        Me.GroupBox1.Controls.Add(Me.lblComune)
        Me.GroupBox1.Controls.Add(Me.lblMail)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 66)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(350, 95)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(9, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(188, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "PRODOTTO CONCESSO A"
        '
        'lblIntestatario
        '
        Me.lblIntestatario.AutoSize = True
        Me.lblIntestatario.Location = New System.Drawing.Point(15, 24)
        Me.lblIntestatario.Name = "lblIntestatario"
        Me.lblIntestatario.Size = New System.Drawing.Size(60, 13)
        Me.lblIntestatario.TabIndex = 1
        Me.lblIntestatario.Text = "Intestatario:"
        '
        'lblComune
        '
        Me.lblComune.AutoSize = True
        Me.lblComune.Location = New System.Drawing.Point(15, 46)
        Me.lblComune.Name = "lblComune"
        Me.lblComune.Size = New System.Drawing.Size(49, 13)
        Me.lblComune.TabIndex = 2
        Me.lblComune.Text = "Comune:"
        '
        'lblMail
        '
        Me.lblMail.AutoSize = True
        Me.lblMail.Location = New System.Drawing.Point(15, 68)
        Me.lblMail.Name = "lblMail"
        Me.lblMail.Size = New System.Drawing.Size(29, 13)
        Me.lblMail.TabIndex = 3
        Me.lblMail.Text = "Mail:"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.lblNomeAssistenza)
        Me.GroupBox2.Controls.Add(Me.lblTelefonoAssistenza)
        Me.GroupBox2.Controls.Add(Me.lblMailAssistenza)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 171)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(350, 95)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(9, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 15)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "ASSISTENZA"
        '
        'lblNomeAssistenza
        '
        Me.lblNomeAssistenza.AutoSize = True
        Me.lblNomeAssistenza.Location = New System.Drawing.Point(15, 24)
        Me.lblNomeAssistenza.Name = "lblNomeAssistenza"
        Me.lblNomeAssistenza.Size = New System.Drawing.Size(59, 13)
        Me.lblNomeAssistenza.TabIndex = 1
        Me.lblNomeAssistenza.Text = "Assistenza"
        '
        'lblTelefonoAssistenza
        '
        Me.lblTelefonoAssistenza.AutoSize = True
        Me.lblTelefonoAssistenza.Location = New System.Drawing.Point(15, 46)
        Me.lblTelefonoAssistenza.Name = "lblTelefonoAssistenza"
        Me.lblTelefonoAssistenza.Size = New System.Drawing.Size(52, 13)
        Me.lblTelefonoAssistenza.TabIndex = 2
        Me.lblTelefonoAssistenza.Text = "Telefono:"
        '
        'lblMailAssistenza
        '
        Me.lblMailAssistenza.AutoSize = True
        Me.lblMailAssistenza.Location = New System.Drawing.Point(15, 68)
        Me.lblMailAssistenza.Name = "lblMailAssistenza"
        Me.lblMailAssistenza.Size = New System.Drawing.Size(29, 13)
        Me.lblMailAssistenza.TabIndex = 3
        Me.lblMailAssistenza.Text = "Mail:"
        '
        'btnChiudi
        '
        Me.btnChiudi.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnChiudi.ForeColor = System.Drawing.Color.Red
        Me.btnChiudi.Location = New System.Drawing.Point(287, 276)
        Me.btnChiudi.Name = "btnChiudi"
        Me.btnChiudi.Size = New System.Drawing.Size(75, 31)
        Me.btnChiudi.TabIndex = 4
        Me.btnChiudi.Text = "Chiudi"
        Me.btnChiudi.UseVisualStyleBackColor = True
        '
        'frmInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnChiudi
        Me.ClientSize = New System.Drawing.Size(374, 317)
        Me.Controls.Add(Me.btnChiudi)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lblVersione)
        Me.Controls.Add(Me.lblProdotto)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = My.Resources.Resources.tarsu
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmInfo"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Informazioni sul programma"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblProdotto As System.Windows.Forms.Label
    Friend WithEvents lblVersione As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblIntestatario As System.Windows.Forms.Label
    Friend WithEvents lblComune As System.Windows.Forms.Label
    Friend WithEvents lblMail As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblNomeAssistenza As System.Windows.Forms.Label
    Friend WithEvents lblTelefonoAssistenza As System.Windows.Forms.Label
    Friend WithEvents lblMailAssistenza As System.Windows.Forms.Label
    Friend WithEvents btnChiudi As System.Windows.Forms.Button
End Class
