<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frExport
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frExport))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtExportPath = New System.Windows.Forms.TextBox()
        Me.btExport = New System.Windows.Forms.Button()
        Me.btClose = New System.Windows.Forms.Button()
        Me.chkClearLib = New System.Windows.Forms.CheckBox()
        Me.ProgressBar = New System.Windows.Forms.ProgressBar()
        Me.btFolder = New System.Windows.Forms.Button()
        Me.FolderBrowserDialog = New System.Windows.Forms.FolderBrowserDialog()
        Me.lblProgressBar = New System.Windows.Forms.Label()
        Me.imgHelp = New System.Windows.Forms.PictureBox()
        CType(Me.imgHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(6, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(97, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Tag = "328"
        Me.Label1.Text = "Export to this path"
        '
        'txtExportPath
        '
        Me.txtExportPath.Location = New System.Drawing.Point(6, 33)
        Me.txtExportPath.Name = "txtExportPath"
        Me.txtExportPath.ReadOnly = True
        Me.txtExportPath.Size = New System.Drawing.Size(309, 21)
        Me.txtExportPath.TabIndex = 3
        Me.txtExportPath.TabStop = False
        Me.txtExportPath.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btExport
        '
        Me.btExport.Location = New System.Drawing.Point(6, 132)
        Me.btExport.Name = "btExport"
        Me.btExport.Size = New System.Drawing.Size(77, 23)
        Me.btExport.TabIndex = 4
        Me.btExport.TabStop = False
        Me.btExport.Tag = "330"
        Me.btExport.Text = "export"
        Me.btExport.UseVisualStyleBackColor = True
        '
        'btClose
        '
        Me.btClose.Location = New System.Drawing.Point(266, 133)
        Me.btClose.Name = "btClose"
        Me.btClose.Size = New System.Drawing.Size(77, 23)
        Me.btClose.TabIndex = 5
        Me.btClose.Tag = "29"
        Me.btClose.Text = "close"
        Me.btClose.UseVisualStyleBackColor = True
        '
        'chkClearLib
        '
        Me.chkClearLib.AutoSize = True
        Me.chkClearLib.ForeColor = System.Drawing.Color.Blue
        Me.chkClearLib.Location = New System.Drawing.Point(6, 60)
        Me.chkClearLib.Name = "chkClearLib"
        Me.chkClearLib.Size = New System.Drawing.Size(150, 17)
        Me.chkClearLib.TabIndex = 6
        Me.chkClearLib.TabStop = False
        Me.chkClearLib.Tag = "329"
        Me.chkClearLib.Text = "clear target export library"
        Me.chkClearLib.UseVisualStyleBackColor = True
        '
        'ProgressBar
        '
        Me.ProgressBar.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.ProgressBar.Location = New System.Drawing.Point(6, 100)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.RightToLeftLayout = True
        Me.ProgressBar.Size = New System.Drawing.Size(337, 13)
        Me.ProgressBar.TabIndex = 7
        '
        'btFolder
        '
        Me.btFolder.BackColor = System.Drawing.SystemColors.Control
        Me.btFolder.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btFolder.ForeColor = System.Drawing.Color.Black
        Me.btFolder.Location = New System.Drawing.Point(316, 32)
        Me.btFolder.Name = "btFolder"
        Me.btFolder.Size = New System.Drawing.Size(27, 21)
        Me.btFolder.TabIndex = 8
        Me.btFolder.TabStop = False
        Me.btFolder.Text = "..."
        Me.btFolder.UseVisualStyleBackColor = False
        '
        'lblProgressBar
        '
        Me.lblProgressBar.AutoSize = True
        Me.lblProgressBar.BackColor = System.Drawing.Color.Transparent
        Me.lblProgressBar.ForeColor = System.Drawing.Color.Blue
        Me.lblProgressBar.Location = New System.Drawing.Point(12, 116)
        Me.lblProgressBar.Name = "lblProgressBar"
        Me.lblProgressBar.Size = New System.Drawing.Size(0, 13)
        Me.lblProgressBar.TabIndex = 9
        '
        'imgHelp
        '
        Me.imgHelp.Image = CType(resources.GetObject("imgHelp.Image"), System.Drawing.Image)
        Me.imgHelp.Location = New System.Drawing.Point(318, -1)
        Me.imgHelp.Name = "imgHelp"
        Me.imgHelp.Size = New System.Drawing.Size(27, 27)
        Me.imgHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgHelp.TabIndex = 134
        Me.imgHelp.TabStop = False
        '
        'frExport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(349, 165)
        Me.ControlBox = False
        Me.Controls.Add(Me.imgHelp)
        Me.Controls.Add(Me.lblProgressBar)
        Me.Controls.Add(Me.btFolder)
        Me.Controls.Add(Me.ProgressBar)
        Me.Controls.Add(Me.chkClearLib)
        Me.Controls.Add(Me.btClose)
        Me.Controls.Add(Me.btExport)
        Me.Controls.Add(Me.txtExportPath)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frExport"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "frExport"
        CType(Me.imgHelp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtExportPath As System.Windows.Forms.TextBox
    Friend WithEvents btExport As System.Windows.Forms.Button
    Friend WithEvents btClose As System.Windows.Forms.Button
    Friend WithEvents chkClearLib As System.Windows.Forms.CheckBox
    Friend WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents btFolder As System.Windows.Forms.Button
    Friend WithEvents FolderBrowserDialog As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents lblProgressBar As System.Windows.Forms.Label
    Friend WithEvents imgHelp As System.Windows.Forms.PictureBox
End Class
