<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPlanimetrieImport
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
    Me.lstFileImport = New System.Windows.Forms.ListView
    Me.NomeFile = New System.Windows.Forms.ColumnHeader
    Me.Percorso = New System.Windows.Forms.ColumnHeader
    Me.StatoImport = New System.Windows.Forms.ColumnHeader
    Me.IDImport = New System.Windows.Forms.ColumnHeader
    Me.TipoImport = New System.Windows.Forms.ColumnHeader
    Me.btnAggiungiFiles = New System.Windows.Forms.Button
    Me.btnRimuovi = New System.Windows.Forms.Button
    Me.Label1 = New System.Windows.Forms.Label
    Me.GroupBox1 = New System.Windows.Forms.GroupBox
    Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
    Me.btnAvviaImport = New System.Windows.Forms.Button
    Me.btnChiudi = New System.Windows.Forms.Button
    Me.fdlgCatasto = New System.Windows.Forms.OpenFileDialog
    Me.bwkImport = New System.ComponentModel.BackgroundWorker
    Me.GroupBox1.SuspendLayout()
    Me.SuspendLayout()
    '
    'lstFileImport
    '
    Me.lstFileImport.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.NomeFile, Me.Percorso, Me.StatoImport, Me.IDImport, Me.TipoImport})
    Me.lstFileImport.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lstFileImport.FullRowSelect = True
    Me.lstFileImport.GridLines = True
    Me.lstFileImport.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
    Me.lstFileImport.HideSelection = False
    Me.lstFileImport.Location = New System.Drawing.Point(7, 20)
    Me.lstFileImport.Name = "lstFileImport"
    Me.lstFileImport.Size = New System.Drawing.Size(806, 271)
    Me.lstFileImport.TabIndex = 0
    Me.lstFileImport.UseCompatibleStateImageBehavior = False
    Me.lstFileImport.View = System.Windows.Forms.View.Details
    '
    'NomeFile
    '
    Me.NomeFile.Text = "Nome File"
    Me.NomeFile.Width = 90
    '
    'Percorso
    '
    Me.Percorso.Text = "Percorso"
    Me.Percorso.Width = 300
    '
    'StatoImport
    '
    Me.StatoImport.Text = "Stato Import"
    Me.StatoImport.Width = 700
    '
    'IDImport
    '
    Me.IDImport.Width = 0
    '
    'TipoImport
    '
    Me.TipoImport.Text = "TipoImport"
    '
    'btnAggiungiFiles
    '
    Me.btnAggiungiFiles.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnAggiungiFiles.Location = New System.Drawing.Point(320, 294)
    Me.btnAggiungiFiles.Name = "btnAggiungiFiles"
    Me.btnAggiungiFiles.Size = New System.Drawing.Size(181, 27)
    Me.btnAggiungiFiles.TabIndex = 1
    Me.btnAggiungiFiles.Text = "AGGIUNGI"
    Me.btnAggiungiFiles.UseVisualStyleBackColor = True
    '
    'btnRimuovi
    '
    Me.btnRimuovi.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnRimuovi.ForeColor = System.Drawing.Color.Red
    Me.btnRimuovi.Location = New System.Drawing.Point(632, 294)
    Me.btnRimuovi.Name = "btnRimuovi"
    Me.btnRimuovi.Size = New System.Drawing.Size(181, 27)
    Me.btnRimuovi.TabIndex = 2
    Me.btnRimuovi.Text = "RIMUOVI SELEZIONATI"
    Me.btnRimuovi.UseVisualStyleBackColor = True
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label1.Location = New System.Drawing.Point(6, 4)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(408, 15)
    Me.Label1.TabIndex = 3
    Me.Label1.Text = "Lista dei file da importare, fare click su AGGIUNGI per accodare altri file"
    '
    'GroupBox1
    '
    Me.GroupBox1.Controls.Add(Me.ProgressBar1)
    Me.GroupBox1.Controls.Add(Me.btnAvviaImport)
    Me.GroupBox1.Location = New System.Drawing.Point(285, 330)
    Me.GroupBox1.Name = "GroupBox1"
    Me.GroupBox1.Size = New System.Drawing.Size(251, 96)
    Me.GroupBox1.TabIndex = 4
    Me.GroupBox1.TabStop = False
    '
    'ProgressBar1
    '
    Me.ProgressBar1.Location = New System.Drawing.Point(28, 59)
    Me.ProgressBar1.Name = "ProgressBar1"
    Me.ProgressBar1.Size = New System.Drawing.Size(195, 23)
    Me.ProgressBar1.TabIndex = 1
    '
    'btnAvviaImport
    '
    Me.btnAvviaImport.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnAvviaImport.Location = New System.Drawing.Point(28, 19)
    Me.btnAvviaImport.Name = "btnAvviaImport"
    Me.btnAvviaImport.Size = New System.Drawing.Size(195, 40)
    Me.btnAvviaImport.TabIndex = 0
    Me.btnAvviaImport.Text = "AVVIA IMPORT"
    Me.btnAvviaImport.UseVisualStyleBackColor = True
    '
    'btnChiudi
    '
    Me.btnChiudi.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnChiudi.ForeColor = System.Drawing.Color.Red
    Me.btnChiudi.Location = New System.Drawing.Point(729, 403)
    Me.btnChiudi.Name = "btnChiudi"
    Me.btnChiudi.Size = New System.Drawing.Size(84, 30)
    Me.btnChiudi.TabIndex = 2
    Me.btnChiudi.Text = "CHIUDI"
    Me.btnChiudi.UseVisualStyleBackColor = True
    '
    'fdlgCatasto
    '
    Me.fdlgCatasto.Filter = "File immobili fantasma(*.DAT)|*.dat"
    Me.fdlgCatasto.Multiselect = True
    Me.fdlgCatasto.Title = "Selezionare il file con estensione DAT che contiene le planimetrie"
    '
    'bwkImport
    '
    '
    'frmPlanimetrieImport
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(821, 438)
    Me.Controls.Add(Me.btnChiudi)
    Me.Controls.Add(Me.GroupBox1)
    Me.Controls.Add(Me.Label1)
    Me.Controls.Add(Me.btnRimuovi)
    Me.Controls.Add(Me.btnAggiungiFiles)
    Me.Controls.Add(Me.lstFileImport)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
    Me.Icon = My.Resources.Resources.tarsu
    Me.MaximizeBox = False
    Me.Name = "frmPlanimetrieImport"
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "Import delle planimetrie"
    Me.GroupBox1.ResumeLayout(False)
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents lstFileImport As System.Windows.Forms.ListView
  Friend WithEvents btnAggiungiFiles As System.Windows.Forms.Button
  Friend WithEvents btnRimuovi As System.Windows.Forms.Button
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
  Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
  Friend WithEvents btnAvviaImport As System.Windows.Forms.Button
  Friend WithEvents NomeFile As System.Windows.Forms.ColumnHeader
  Friend WithEvents Percorso As System.Windows.Forms.ColumnHeader
  Friend WithEvents StatoImport As System.Windows.Forms.ColumnHeader
  Friend WithEvents fdlgCatasto As System.Windows.Forms.OpenFileDialog
  Friend WithEvents bwkImport As System.ComponentModel.BackgroundWorker
  Friend WithEvents btnChiudi As System.Windows.Forms.Button
  Friend WithEvents IDImport As System.Windows.Forms.ColumnHeader
  Friend WithEvents TipoImport As System.Windows.Forms.ColumnHeader
End Class
