<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConfigureLink
    Inherits LicenseManagerForm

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
        Me.repConnection = New Microsoft.VisualBasic.PowerPacks.DataRepeater()
        Me.btnClean = New System.Windows.Forms.Button()
        Me.btnSfoglia = New System.Windows.Forms.Button()
        Me.txtDatabaseExe = New System.Windows.Forms.TextBox()
        Me.lblProductName = New System.Windows.Forms.Label()
        Me.pbxProductIcon = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.btnChiudi = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnAutoConfiguraTutti = New System.Windows.Forms.Button()
        Me.repConnection.ItemTemplate.SuspendLayout()
        Me.repConnection.SuspendLayout()
        CType(Me.pbxProductIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'repConnection
        '
        Me.repConnection.AllowUserToAddItems = False
        Me.repConnection.AllowUserToDeleteItems = False
        Me.repConnection.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.repConnection.BackColor = System.Drawing.Color.White
        Me.repConnection.ItemHeaderVisible = False
        '
        'repConnection.ItemTemplate
        '
        Me.repConnection.ItemTemplate.Controls.Add(Me.btnClean)
        Me.repConnection.ItemTemplate.Controls.Add(Me.btnSfoglia)
        Me.repConnection.ItemTemplate.Controls.Add(Me.txtDatabaseExe)
        Me.repConnection.ItemTemplate.Controls.Add(Me.lblProductName)
        Me.repConnection.ItemTemplate.Controls.Add(Me.pbxProductIcon)
        Me.repConnection.ItemTemplate.Size = New System.Drawing.Size(531, 66)
        Me.repConnection.Location = New System.Drawing.Point(0, 140)
        Me.repConnection.Name = "repConnection"
        Me.repConnection.Size = New System.Drawing.Size(539, 435)
        Me.repConnection.TabIndex = 0
        Me.repConnection.Text = "DataRepeater1"
        '
        'btnClean
        '
        Me.btnClean.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClean.ForeColor = System.Drawing.Color.Red
        Me.btnClean.Location = New System.Drawing.Point(481, 23)
        Me.btnClean.Name = "btnClean"
        Me.btnClean.Size = New System.Drawing.Size(24, 23)
        Me.btnClean.TabIndex = 6
        Me.btnClean.Text = "C"
        Me.btnClean.UseVisualStyleBackColor = True
        '
        'btnSfoglia
        '
        Me.btnSfoglia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSfoglia.Location = New System.Drawing.Point(407, 23)
        Me.btnSfoglia.Name = "btnSfoglia"
        Me.btnSfoglia.Size = New System.Drawing.Size(75, 23)
        Me.btnSfoglia.TabIndex = 3
        Me.btnSfoglia.Text = "Sfoglia..."
        Me.btnSfoglia.UseVisualStyleBackColor = True
        '
        'txtDatabaseExe
        '
        Me.txtDatabaseExe.Location = New System.Drawing.Point(57, 24)
        Me.txtDatabaseExe.Name = "txtDatabaseExe"
        Me.txtDatabaseExe.ReadOnly = True
        Me.txtDatabaseExe.Size = New System.Drawing.Size(349, 20)
        Me.txtDatabaseExe.TabIndex = 2
        Me.txtDatabaseExe.Text = "C:\Progam Files\Misanor\Product\Product.exe"
        '
        'lblProductName
        '
        Me.lblProductName.AutoSize = True
        Me.lblProductName.Font = New System.Drawing.Font("Verdana", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProductName.ForeColor = System.Drawing.Color.MediumBlue
        Me.lblProductName.Location = New System.Drawing.Point(57, 3)
        Me.lblProductName.Name = "lblProductName"
        Me.lblProductName.Size = New System.Drawing.Size(142, 18)
        Me.lblProductName.TabIndex = 1
        Me.lblProductName.Text = "PRODUCT NAME"
        '
        'pbxProductIcon
        '
        Me.pbxProductIcon.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pbxProductIcon.Location = New System.Drawing.Point(3, 3)
        Me.pbxProductIcon.Name = "pbxProductIcon"
        Me.pbxProductIcon.Size = New System.Drawing.Size(48, 48)
        Me.pbxProductIcon.TabIndex = 0
        Me.pbxProductIcon.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.confgepra
        Me.PictureBox1.Location = New System.Drawing.Point(0, -1)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(550, 103)
        Me.PictureBox1.TabIndex = 47
        Me.PictureBox1.TabStop = False
        '
        'btnChiudi
        '
        Me.btnChiudi.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnChiudi.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnChiudi.ForeColor = System.Drawing.Color.Red
        Me.btnChiudi.Location = New System.Drawing.Point(199, 582)
        Me.btnChiudi.Name = "btnChiudi"
        Me.btnChiudi.Size = New System.Drawing.Size(143, 29)
        Me.btnChiudi.TabIndex = 48
        Me.btnChiudi.Text = "CHIUDI"
        Me.btnChiudi.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(0, -1)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(539, 486)
        Me.Panel1.TabIndex = 50
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 106)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(532, 32)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Da questa schermata è possibile configurare i collegamenti ad altri prodotti MISANOR al fine di garantire maggiore integrazione tra le funzionalità."
        '
        'btnAutoConfiguraTutti
        '
        Me.btnAutoConfiguraTutti.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnAutoConfiguraTutti.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAutoConfiguraTutti.ForeColor = System.Drawing.Color.Black
        Me.btnAutoConfiguraTutti.Location = New System.Drawing.Point(4, 582)
        Me.btnAutoConfiguraTutti.Name = "btnAutoConfiguraTutti"
        Me.btnAutoConfiguraTutti.Size = New System.Drawing.Size(143, 29)
        Me.btnAutoConfiguraTutti.TabIndex = 52
        Me.btnAutoConfiguraTutti.Text = "Autoconfigura tutti"
        Me.btnAutoConfiguraTutti.UseVisualStyleBackColor = True
        '
        'frmConfigureLink
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(540, 618)
        Me.Controls.Add(Me.btnAutoConfiguraTutti)
        Me.Controls.Add(Me.btnChiudi)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.repConnection)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmConfigureLink"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configura Collegamenti"
        Me.repConnection.ItemTemplate.ResumeLayout(False)
        Me.repConnection.ItemTemplate.PerformLayout()
        Me.repConnection.ResumeLayout(False)
        CType(Me.pbxProductIcon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents repConnection As Microsoft.VisualBasic.PowerPacks.DataRepeater
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents btnChiudi As System.Windows.Forms.Button
    Friend WithEvents pbxProductIcon As System.Windows.Forms.PictureBox
    Friend WithEvents btnSfoglia As System.Windows.Forms.Button
    Friend WithEvents txtDatabaseExe As System.Windows.Forms.TextBox
    Friend WithEvents lblProductName As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnClean As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnAutoConfiguraTutti As System.Windows.Forms.Button
End Class
