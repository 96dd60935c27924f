<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBackup
    Inherits BackupForm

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
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.btnBakEsegui = New System.Windows.Forms.Button()
        Me.btnBakSfoglia = New System.Windows.Forms.Button()
        Me.txtBakPath = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnResEsegui = New System.Windows.Forms.Button()
        Me.btnResSfoglia = New System.Windows.Forms.Button()
        Me.txtResPath = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.pnlOperazioneInCorso = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.bckwrkBackup = New System.ComponentModel.BackgroundWorker()
        Me.bckwrkRestore = New System.ComponentModel.BackgroundWorker()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.pnlOperazioneInCorso.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnBakEsegui)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnBakSfoglia)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtBakPath)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label3)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnResEsegui)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnResSfoglia)
        Me.SplitContainer1.Panel2.Controls.Add(Me.txtResPath)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label4)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label2)
        Me.SplitContainer1.Size = New System.Drawing.Size(765, 550)
        Me.SplitContainer1.SplitterDistance = 271
        Me.SplitContainer1.TabIndex = 0
        '
        'btnBakEsegui
        '
        Me.btnBakEsegui.BackColor = System.Drawing.Color.White
        Me.btnBakEsegui.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBakEsegui.Image = My.Resources.Resources.Export
        Me.btnBakEsegui.Location = New System.Drawing.Point(332, 132)
        Me.btnBakEsegui.Name = "btnBakEsegui"
        Me.btnBakEsegui.Size = New System.Drawing.Size(101, 101)
        Me.btnBakEsegui.TabIndex = 4
        Me.btnBakEsegui.Text = "Genera backup"
        Me.btnBakEsegui.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnBakEsegui.UseVisualStyleBackColor = False
        '
        'btnBakSfoglia
        '
        Me.btnBakSfoglia.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBakSfoglia.Location = New System.Drawing.Point(678, 77)
        Me.btnBakSfoglia.Name = "btnBakSfoglia"
        Me.btnBakSfoglia.Size = New System.Drawing.Size(75, 26)
        Me.btnBakSfoglia.TabIndex = 3
        Me.btnBakSfoglia.Text = "Sfoglia"
        Me.btnBakSfoglia.UseVisualStyleBackColor = True
        '
        'txtBakPath
        '
        Me.txtBakPath.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBakPath.Location = New System.Drawing.Point(12, 77)
        Me.txtBakPath.Name = "txtBakPath"
        Me.txtBakPath.ReadOnly = True
        Me.txtBakPath.Size = New System.Drawing.Size(660, 26)
        Me.txtBakPath.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(8, 54)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(455, 20)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Seleziona il percorso in cui vuoi salvare il file di backup generato"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(6, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(111, 31)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Backup"
        '
        'btnResEsegui
        '
        Me.btnResEsegui.BackColor = System.Drawing.Color.White
        Me.btnResEsegui.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnResEsegui.Image = My.Resources.Resources.Import
        Me.btnResEsegui.Location = New System.Drawing.Point(334, 126)
        Me.btnResEsegui.Name = "btnResEsegui"
        Me.btnResEsegui.Size = New System.Drawing.Size(101, 101)
        Me.btnResEsegui.TabIndex = 8
        Me.btnResEsegui.Text = "Ripristina backup"
        Me.btnResEsegui.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnResEsegui.UseVisualStyleBackColor = False
        '
        'btnResSfoglia
        '
        Me.btnResSfoglia.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnResSfoglia.Location = New System.Drawing.Point(680, 71)
        Me.btnResSfoglia.Name = "btnResSfoglia"
        Me.btnResSfoglia.Size = New System.Drawing.Size(75, 26)
        Me.btnResSfoglia.TabIndex = 7
        Me.btnResSfoglia.Text = "Sfoglia"
        Me.btnResSfoglia.UseVisualStyleBackColor = True
        '
        'txtResPath
        '
        Me.txtResPath.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtResPath.Location = New System.Drawing.Point(14, 71)
        Me.txtResPath.Name = "txtResPath"
        Me.txtResPath.ReadOnly = True
        Me.txtResPath.Size = New System.Drawing.Size(660, 26)
        Me.txtResPath.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(10, 48)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(284, 20)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Seleziona il file di backup da ripristinare"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Red
        Me.Label2.Location = New System.Drawing.Point(6, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(117, 31)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Restore"
        '
        'pnlOperazioneInCorso
        '
        Me.pnlOperazioneInCorso.Controls.Add(Me.PictureBox1)
        Me.pnlOperazioneInCorso.Controls.Add(Me.Label5)
        Me.pnlOperazioneInCorso.Location = New System.Drawing.Point(14, 248)
        Me.pnlOperazioneInCorso.Name = "pnlOperazioneInCorso"
        Me.pnlOperazioneInCorso.Size = New System.Drawing.Size(739, 50)
        Me.pnlOperazioneInCorso.TabIndex = 6
        Me.pnlOperazioneInCorso.Visible = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.loading
        Me.PictureBox1.Location = New System.Drawing.Point(42, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(63, 48)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 1
        Me.PictureBox1.TabStop = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(107, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(567, 16)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Operazione in corso... a seconda del tipo di compuer utilizzato potrebbero volerc" & _
            "i diversi minuti"
        '
        'bckwrkBackup
        '
        '
        'bckwrkRestore
        '
        '
        'frmBackup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(765, 550)
        Me.Controls.Add(Me.pnlOperazioneInCorso)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "frmBackup"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Backup"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.pnlOperazioneInCorso.ResumeLayout(False)
        Me.pnlOperazioneInCorso.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents btnBakEsegui As System.Windows.Forms.Button
    Friend WithEvents btnBakSfoglia As System.Windows.Forms.Button
    Friend WithEvents txtBakPath As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnResEsegui As System.Windows.Forms.Button
    Friend WithEvents btnResSfoglia As System.Windows.Forms.Button
    Friend WithEvents txtResPath As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents pnlOperazioneInCorso As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents bckwrkBackup As System.ComponentModel.BackgroundWorker
    Friend WithEvents bckwrkRestore As System.ComponentModel.BackgroundWorker
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
End Class
