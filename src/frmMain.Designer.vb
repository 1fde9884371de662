<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.cmdExport = New System.Windows.Forms.Button
        Me.SiusFile = New System.Windows.Forms.TextBox
        Me.cmdImport = New System.Windows.Forms.Button
        Me.ExportFile = New System.Windows.Forms.TextBox
        Me.cmdUmwandeln = New System.Windows.Forms.Button
        Me.lstImport = New System.Windows.Forms.DataGridView
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.sa3 = New System.Windows.Forms.CheckBox
        Me.sa2 = New System.Windows.Forms.CheckBox
        Me.sa1 = New System.Windows.Forms.CheckBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.fa3 = New System.Windows.Forms.CheckBox
        Me.fa2 = New System.Windows.Forms.CheckBox
        Me.fa1 = New System.Windows.Forms.CheckBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.lt3 = New System.Windows.Forms.CheckBox
        Me.lt2 = New System.Windows.Forms.CheckBox
        Me.lt1 = New System.Windows.Forms.CheckBox
        Me.cmdAktu = New System.Windows.Forms.Button
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.Ds3 = New System.Windows.Forms.CheckBox
        Me.Ds2 = New System.Windows.Forms.CheckBox
        Me.Ds1 = New System.Windows.Forms.CheckBox
        Me.chkZehner = New System.Windows.Forms.CheckBox
        Me.Label1 = New System.Windows.Forms.Label
        CType(Me.lstImport, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdExport
        '
        Me.cmdExport.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdExport.Image = CType(resources.GetObject("cmdExport.Image"), System.Drawing.Image)
        Me.cmdExport.Location = New System.Drawing.Point(648, 37)
        Me.cmdExport.Name = "cmdExport"
        Me.cmdExport.Size = New System.Drawing.Size(34, 20)
        Me.cmdExport.TabIndex = 5
        Me.cmdExport.UseVisualStyleBackColor = True
        '
        'SiusFile
        '
        Me.SiusFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SiusFile.Location = New System.Drawing.Point(93, 12)
        Me.SiusFile.MaxLength = 150
        Me.SiusFile.Name = "SiusFile"
        Me.SiusFile.Size = New System.Drawing.Size(553, 20)
        Me.SiusFile.TabIndex = 2
        '
        'cmdImport
        '
        Me.cmdImport.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdImport.Image = CType(resources.GetObject("cmdImport.Image"), System.Drawing.Image)
        Me.cmdImport.Location = New System.Drawing.Point(648, 11)
        Me.cmdImport.Name = "cmdImport"
        Me.cmdImport.Size = New System.Drawing.Size(34, 20)
        Me.cmdImport.TabIndex = 3
        Me.cmdImport.UseVisualStyleBackColor = True
        '
        'ExportFile
        '
        Me.ExportFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ExportFile.Location = New System.Drawing.Point(93, 38)
        Me.ExportFile.MaxLength = 150
        Me.ExportFile.Name = "ExportFile"
        Me.ExportFile.Size = New System.Drawing.Size(553, 20)
        Me.ExportFile.TabIndex = 4
        '
        'cmdUmwandeln
        '
        Me.cmdUmwandeln.Location = New System.Drawing.Point(12, 37)
        Me.cmdUmwandeln.Name = "cmdUmwandeln"
        Me.cmdUmwandeln.Size = New System.Drawing.Size(75, 25)
        Me.cmdUmwandeln.TabIndex = 1
        Me.cmdUmwandeln.Text = "Export"
        Me.cmdUmwandeln.UseVisualStyleBackColor = True
        '
        'lstImport
        '
        Me.lstImport.AllowUserToAddRows = False
        Me.lstImport.AllowUserToOrderColumns = True
        Me.lstImport.AllowUserToResizeRows = False
        Me.lstImport.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstImport.BackgroundColor = System.Drawing.Color.White
        Me.lstImport.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.lstImport.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.lstImport.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.lstImport.Location = New System.Drawing.Point(12, 164)
        Me.lstImport.Name = "lstImport"
        Me.lstImport.ReadOnly = True
        Me.lstImport.RowHeadersVisible = False
        Me.lstImport.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.lstImport.ShowEditingIcon = False
        Me.lstImport.ShowRowErrors = False
        Me.lstImport.Size = New System.Drawing.Size(674, 412)
        Me.lstImport.StandardTab = True
        Me.lstImport.TabIndex = 9
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.sa3)
        Me.GroupBox1.Controls.Add(Me.sa2)
        Me.GroupBox1.Controls.Add(Me.sa1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 68)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(113, 90)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Shoot"
        '
        'sa3
        '
        Me.sa3.AutoSize = True
        Me.sa3.Checked = True
        Me.sa3.CheckState = System.Windows.Forms.CheckState.Checked
        Me.sa3.Location = New System.Drawing.Point(6, 65)
        Me.sa3.Name = "sa3"
        Me.sa3.Size = New System.Drawing.Size(63, 17)
        Me.sa3.TabIndex = 2
        Me.sa3.Text = "Final (8)"
        Me.sa3.UseVisualStyleBackColor = True
        '
        'sa2
        '
        Me.sa2.AutoSize = True
        Me.sa2.Checked = True
        Me.sa2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.sa2.Location = New System.Drawing.Point(6, 42)
        Me.sa2.Name = "sa2"
        Me.sa2.Size = New System.Drawing.Size(71, 17)
        Me.sa2.TabIndex = 1
        Me.sa2.Text = "Match (1)"
        Me.sa2.UseVisualStyleBackColor = True
        '
        'sa1
        '
        Me.sa1.AutoSize = True
        Me.sa1.Location = New System.Drawing.Point(6, 19)
        Me.sa1.Name = "sa1"
        Me.sa1.Size = New System.Drawing.Size(79, 17)
        Me.sa1.TabIndex = 0
        Me.sa1.Text = "Sighting (0)"
        Me.sa1.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.fa3)
        Me.GroupBox2.Controls.Add(Me.fa2)
        Me.GroupBox2.Controls.Add(Me.fa1)
        Me.GroupBox2.Location = New System.Drawing.Point(131, 68)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(109, 90)
        Me.GroupBox2.TabIndex = 7
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Fireing"
        '
        'fa3
        '
        Me.fa3.AutoSize = True
        Me.fa3.Checked = True
        Me.fa3.CheckState = System.Windows.Forms.CheckState.Checked
        Me.fa3.Location = New System.Drawing.Point(6, 65)
        Me.fa3.Name = "fa3"
        Me.fa3.Size = New System.Drawing.Size(65, 17)
        Me.fa3.TabIndex = 2
        Me.fa3.Text = "Serie (2)"
        Me.fa3.UseVisualStyleBackColor = True
        '
        'fa2
        '
        Me.fa2.AutoSize = True
        Me.fa2.Checked = True
        Me.fa2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.fa2.Location = New System.Drawing.Point(6, 42)
        Me.fa2.Name = "fa2"
        Me.fa2.Size = New System.Drawing.Size(70, 17)
        Me.fa2.TabIndex = 1
        Me.fa2.Text = "Single (1)"
        Me.fa2.UseVisualStyleBackColor = True
        '
        'fa1
        '
        Me.fa1.AutoSize = True
        Me.fa1.Location = New System.Drawing.Point(6, 19)
        Me.fa1.Name = "fa1"
        Me.fa1.Size = New System.Drawing.Size(79, 17)
        Me.fa1.TabIndex = 0
        Me.fa1.Text = "Sighting (0)"
        Me.fa1.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.lt3)
        Me.GroupBox3.Controls.Add(Me.lt2)
        Me.GroupBox3.Controls.Add(Me.lt1)
        Me.GroupBox3.Location = New System.Drawing.Point(246, 68)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(141, 90)
        Me.GroupBox3.TabIndex = 8
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "LogTyp"
        '
        'lt3
        '
        Me.lt3.AutoSize = True
        Me.lt3.Checked = True
        Me.lt3.CheckState = System.Windows.Forms.CheckState.Checked
        Me.lt3.Location = New System.Drawing.Point(6, 65)
        Me.lt3.Name = "lt3"
        Me.lt3.Size = New System.Drawing.Size(103, 17)
        Me.lt3.TabIndex = 2
        Me.lt3.Text = "Illegal shoot (12)"
        Me.lt3.UseVisualStyleBackColor = True
        '
        'lt2
        '
        Me.lt2.AutoSize = True
        Me.lt2.Location = New System.Drawing.Point(6, 42)
        Me.lt2.Name = "lt2"
        Me.lt2.Size = New System.Drawing.Size(99, 17)
        Me.lt2.TabIndex = 1
        Me.lt2.Text = "Cross shoot(10)"
        Me.lt2.UseVisualStyleBackColor = True
        '
        'lt1
        '
        Me.lt1.AutoSize = True
        Me.lt1.Checked = True
        Me.lt1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.lt1.Location = New System.Drawing.Point(6, 19)
        Me.lt1.Name = "lt1"
        Me.lt1.Size = New System.Drawing.Size(92, 17)
        Me.lt1.TabIndex = 0
        Me.lt1.Text = "Own shoot (3)"
        Me.lt1.UseVisualStyleBackColor = True
        '
        'cmdAktu
        '
        Me.cmdAktu.Location = New System.Drawing.Point(12, 6)
        Me.cmdAktu.Name = "cmdAktu"
        Me.cmdAktu.Size = New System.Drawing.Size(75, 25)
        Me.cmdAktu.TabIndex = 0
        Me.cmdAktu.Text = "Import"
        Me.cmdAktu.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Ds3)
        Me.GroupBox4.Controls.Add(Me.Ds2)
        Me.GroupBox4.Controls.Add(Me.Ds1)
        Me.GroupBox4.Location = New System.Drawing.Point(393, 68)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(119, 90)
        Me.GroupBox4.TabIndex = 9
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Data"
        '
        'Ds3
        '
        Me.Ds3.AutoSize = True
        Me.Ds3.Location = New System.Drawing.Point(6, 65)
        Me.Ds3.Name = "Ds3"
        Me.Ds3.Size = New System.Drawing.Size(71, 17)
        Me.Ds3.TabIndex = 2
        Me.Ds3.Text = "Ignore (2)"
        Me.Ds3.UseVisualStyleBackColor = True
        '
        'Ds2
        '
        Me.Ds2.AutoSize = True
        Me.Ds2.Checked = True
        Me.Ds2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Ds2.Location = New System.Drawing.Point(6, 42)
        Me.Ds2.Name = "Ds2"
        Me.Ds2.Size = New System.Drawing.Size(76, 17)
        Me.Ds2.TabIndex = 1
        Me.Ds2.Text = "Manual (1)"
        Me.Ds2.UseVisualStyleBackColor = True
        '
        'Ds1
        '
        Me.Ds1.AutoSize = True
        Me.Ds1.Checked = True
        Me.Ds1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Ds1.Location = New System.Drawing.Point(6, 19)
        Me.Ds1.Name = "Ds1"
        Me.Ds1.Size = New System.Drawing.Size(84, 17)
        Me.Ds1.TabIndex = 0
        Me.Ds1.Text = "Standard (0)"
        Me.Ds1.UseVisualStyleBackColor = True
        '
        'chkZehner
        '
        Me.chkZehner.AutoSize = True
        Me.chkZehner.Location = New System.Drawing.Point(518, 141)
        Me.chkZehner.Name = "chkZehner"
        Me.chkZehner.Size = New System.Drawing.Size(105, 17)
        Me.chkZehner.TabIndex = 3
        Me.chkZehner.Text = "Inner Ten Export"
        Me.chkZehner.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(619, 68)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 13)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Version: 1.5"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(684, 580)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.chkZehner)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.cmdAktu)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lstImport)
        Me.Controls.Add(Me.cmdUmwandeln)
        Me.Controls.Add(Me.cmdImport)
        Me.Controls.Add(Me.ExportFile)
        Me.Controls.Add(Me.cmdExport)
        Me.Controls.Add(Me.SiusFile)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximumSize = New System.Drawing.Size(700, 1200)
        Me.MinimumSize = New System.Drawing.Size(700, 614)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SiusData-Import"
        CType(Me.lstImport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdExport As System.Windows.Forms.Button
    Friend WithEvents SiusFile As System.Windows.Forms.TextBox
    Friend WithEvents cmdImport As System.Windows.Forms.Button
    Friend WithEvents ExportFile As System.Windows.Forms.TextBox
    Friend WithEvents cmdUmwandeln As System.Windows.Forms.Button
    Friend WithEvents lstImport As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents sa3 As System.Windows.Forms.CheckBox
    Friend WithEvents sa2 As System.Windows.Forms.CheckBox
    Friend WithEvents sa1 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents fa3 As System.Windows.Forms.CheckBox
    Friend WithEvents fa2 As System.Windows.Forms.CheckBox
    Friend WithEvents fa1 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents lt3 As System.Windows.Forms.CheckBox
    Friend WithEvents lt2 As System.Windows.Forms.CheckBox
    Friend WithEvents lt1 As System.Windows.Forms.CheckBox
    Friend WithEvents cmdAktu As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Ds3 As System.Windows.Forms.CheckBox
    Friend WithEvents Ds2 As System.Windows.Forms.CheckBox
    Friend WithEvents Ds1 As System.Windows.Forms.CheckBox
    Friend WithEvents chkZehner As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
