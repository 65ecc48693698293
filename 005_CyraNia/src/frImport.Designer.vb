<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frImport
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frImport))
        Me.btClose = New System.Windows.Forms.Button()
        Me.FolderBrowserDialog = New System.Windows.Forms.FolderBrowserDialog()
        Me.btSelectFolder = New System.Windows.Forms.Button()
        Me.txtSourceFolder = New System.Windows.Forms.TextBox()
        Me.lstFiles = New System.Windows.Forms.ListBox()
        Me.cmbDocLib = New System.Windows.Forms.ComboBox()
        Me.btFolders = New System.Windows.Forms.Button()
        Me.txtFolder = New System.Windows.Forms.TextBox()
        Me.btKeywords = New System.Windows.Forms.Button()
        Me.txtKeywords = New System.Windows.Forms.TextBox()
        Me.cmbWriter = New System.Windows.Forms.ComboBox()
        Me.lblFileList = New System.Windows.Forms.Label()
        Me.lblSourceFolder = New System.Windows.Forms.Label()
        Me.lblDocLib = New System.Windows.Forms.Label()
        Me.lblFolder = New System.Windows.Forms.Label()
        Me.lblKeywords = New System.Windows.Forms.Label()
        Me.lblWriter = New System.Windows.Forms.Label()
        Me.btImport = New System.Windows.Forms.Button()
        Me.lblHeader = New System.Windows.Forms.Label()
        Me.cmbDocType = New System.Windows.Forms.ComboBox()
        Me.lblDocType = New System.Windows.Forms.Label()
        Me.chkCabinet = New System.Windows.Forms.CheckBox()
        Me.chkSinglecard = New System.Windows.Forms.CheckBox()
        Me.cmbCabinet = New System.Windows.Forms.ComboBox()
        Me.lblCabinet = New System.Windows.Forms.Label()
        Me.chkFolder = New System.Windows.Forms.CheckBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cmbWorkgroup = New System.Windows.Forms.ComboBox()
        Me.lblWorkgroup = New System.Windows.Forms.Label()
        Me.lblRequiredSpace = New System.Windows.Forms.Label()
        Me.lblFreeSpace = New System.Windows.Forms.Label()
        Me.ProgressBar = New System.Windows.Forms.ProgressBar()
        Me.imgHelp = New System.Windows.Forms.PictureBox()
        Me.chkSubDirectories = New System.Windows.Forms.CheckBox()
        Me.Panel1.SuspendLayout()
        CType(Me.imgHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btClose
        '
        Me.btClose.Location = New System.Drawing.Point(12, 526)
        Me.btClose.Name = "btClose"
        Me.btClose.Size = New System.Drawing.Size(88, 25)
        Me.btClose.TabIndex = 0
        Me.btClose.Tag = "29"
        Me.btClose.Text = "Close"
        Me.btClose.UseVisualStyleBackColor = True
        '
        'FolderBrowserDialog
        '
        Me.FolderBrowserDialog.ShowNewFolderButton = False
        '
        'btSelectFolder
        '
        Me.btSelectFolder.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btSelectFolder.Location = New System.Drawing.Point(376, 69)
        Me.btSelectFolder.Name = "btSelectFolder"
        Me.btSelectFolder.Size = New System.Drawing.Size(27, 21)
        Me.btSelectFolder.TabIndex = 1
        Me.btSelectFolder.Text = "..."
        Me.btSelectFolder.UseVisualStyleBackColor = True
        '
        'txtSourceFolder
        '
        Me.txtSourceFolder.BackColor = System.Drawing.SystemColors.Window
        Me.txtSourceFolder.Location = New System.Drawing.Point(12, 69)
        Me.txtSourceFolder.Name = "txtSourceFolder"
        Me.txtSourceFolder.ReadOnly = True
        Me.txtSourceFolder.Size = New System.Drawing.Size(362, 21)
        Me.txtSourceFolder.TabIndex = 2
        Me.txtSourceFolder.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lstFiles
        '
        Me.lstFiles.FormattingEnabled = True
        Me.lstFiles.HorizontalScrollbar = True
        Me.lstFiles.Location = New System.Drawing.Point(431, 69)
        Me.lstFiles.Name = "lstFiles"
        Me.lstFiles.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstFiles.Size = New System.Drawing.Size(327, 446)
        Me.lstFiles.TabIndex = 3
        '
        'cmbDocLib
        '
        Me.cmbDocLib.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbDocLib.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbDocLib.FormattingEnabled = True
        Me.cmbDocLib.Location = New System.Drawing.Point(12, 116)
        Me.cmbDocLib.MaxDropDownItems = 16
        Me.cmbDocLib.Name = "cmbDocLib"
        Me.cmbDocLib.Size = New System.Drawing.Size(362, 21)
        Me.cmbDocLib.Sorted = True
        Me.cmbDocLib.TabIndex = 98
        Me.cmbDocLib.TabStop = False
        '
        'btFolders
        '
        Me.btFolders.BackColor = System.Drawing.SystemColors.Control
        Me.btFolders.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btFolders.ForeColor = System.Drawing.Color.Black
        Me.btFolders.Location = New System.Drawing.Point(367, 102)
        Me.btFolders.Name = "btFolders"
        Me.btFolders.Size = New System.Drawing.Size(27, 21)
        Me.btFolders.TabIndex = 104
        Me.btFolders.TabStop = False
        Me.btFolders.Text = "..."
        Me.btFolders.UseVisualStyleBackColor = False
        '
        'txtFolder
        '
        Me.txtFolder.BackColor = System.Drawing.SystemColors.Window
        Me.txtFolder.Location = New System.Drawing.Point(13, 101)
        Me.txtFolder.Name = "txtFolder"
        Me.txtFolder.ReadOnly = True
        Me.txtFolder.Size = New System.Drawing.Size(353, 21)
        Me.txtFolder.TabIndex = 103
        Me.txtFolder.TabStop = False
        '
        'btKeywords
        '
        Me.btKeywords.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btKeywords.ForeColor = System.Drawing.Color.Black
        Me.btKeywords.Location = New System.Drawing.Point(375, 436)
        Me.btKeywords.Name = "btKeywords"
        Me.btKeywords.Size = New System.Drawing.Size(27, 21)
        Me.btKeywords.TabIndex = 107
        Me.btKeywords.TabStop = False
        Me.btKeywords.Text = "..."
        Me.btKeywords.UseVisualStyleBackColor = True
        '
        'txtKeywords
        '
        Me.txtKeywords.BackColor = System.Drawing.SystemColors.Window
        Me.txtKeywords.Location = New System.Drawing.Point(11, 436)
        Me.txtKeywords.Name = "txtKeywords"
        Me.txtKeywords.ReadOnly = True
        Me.txtKeywords.Size = New System.Drawing.Size(362, 21)
        Me.txtKeywords.TabIndex = 106
        Me.txtKeywords.TabStop = False
        '
        'cmbWriter
        '
        Me.cmbWriter.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbWriter.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbWriter.BackColor = System.Drawing.SystemColors.Window
        Me.cmbWriter.FormattingEnabled = True
        Me.cmbWriter.Location = New System.Drawing.Point(165, 387)
        Me.cmbWriter.Name = "cmbWriter"
        Me.cmbWriter.Size = New System.Drawing.Size(237, 21)
        Me.cmbWriter.Sorted = True
        Me.cmbWriter.TabIndex = 108
        Me.cmbWriter.TabStop = False
        '
        'lblFileList
        '
        Me.lblFileList.AutoSize = True
        Me.lblFileList.ForeColor = System.Drawing.Color.Blue
        Me.lblFileList.Location = New System.Drawing.Point(431, 53)
        Me.lblFileList.Name = "lblFileList"
        Me.lblFileList.Size = New System.Drawing.Size(156, 13)
        Me.lblFileList.TabIndex = 109
        Me.lblFileList.Tag = "271"
        Me.lblFileList.Text = "Select the documents to import"
        '
        'lblSourceFolder
        '
        Me.lblSourceFolder.AutoSize = True
        Me.lblSourceFolder.ForeColor = System.Drawing.Color.Blue
        Me.lblSourceFolder.Location = New System.Drawing.Point(12, 53)
        Me.lblSourceFolder.Name = "lblSourceFolder"
        Me.lblSourceFolder.Size = New System.Drawing.Size(117, 13)
        Me.lblSourceFolder.TabIndex = 110
        Me.lblSourceFolder.Tag = "264"
        Me.lblSourceFolder.Text = "Select source directory"
        '
        'lblDocLib
        '
        Me.lblDocLib.AutoSize = True
        Me.lblDocLib.ForeColor = System.Drawing.Color.Blue
        Me.lblDocLib.Location = New System.Drawing.Point(12, 100)
        Me.lblDocLib.Name = "lblDocLib"
        Me.lblDocLib.Size = New System.Drawing.Size(152, 13)
        Me.lblDocLib.TabIndex = 111
        Me.lblDocLib.Tag = "265"
        Me.lblDocLib.Text = "Select target document library"
        '
        'lblFolder
        '
        Me.lblFolder.AutoSize = True
        Me.lblFolder.ForeColor = System.Drawing.Color.Blue
        Me.lblFolder.Location = New System.Drawing.Point(13, 85)
        Me.lblFolder.Name = "lblFolder"
        Me.lblFolder.Size = New System.Drawing.Size(70, 13)
        Me.lblFolder.TabIndex = 112
        Me.lblFolder.Tag = "268"
        Me.lblFolder.Text = "Target folder"
        '
        'lblKeywords
        '
        Me.lblKeywords.AutoSize = True
        Me.lblKeywords.ForeColor = System.Drawing.Color.Blue
        Me.lblKeywords.Location = New System.Drawing.Point(11, 420)
        Me.lblKeywords.Name = "lblKeywords"
        Me.lblKeywords.Size = New System.Drawing.Size(54, 13)
        Me.lblKeywords.TabIndex = 113
        Me.lblKeywords.Tag = "15"
        Me.lblKeywords.Text = "Keywords"
        '
        'lblWriter
        '
        Me.lblWriter.AutoSize = True
        Me.lblWriter.ForeColor = System.Drawing.Color.Blue
        Me.lblWriter.Location = New System.Drawing.Point(165, 371)
        Me.lblWriter.Name = "lblWriter"
        Me.lblWriter.Size = New System.Drawing.Size(37, 13)
        Me.lblWriter.TabIndex = 114
        Me.lblWriter.Tag = "139"
        Me.lblWriter.Text = "Writer"
        '
        'btImport
        '
        Me.btImport.Location = New System.Drawing.Point(431, 526)
        Me.btImport.Name = "btImport"
        Me.btImport.Size = New System.Drawing.Size(327, 25)
        Me.btImport.TabIndex = 115
        Me.btImport.Tag = "275"
        Me.btImport.Text = "Import"
        Me.btImport.UseVisualStyleBackColor = True
        '
        'lblHeader
        '
        Me.lblHeader.AutoSize = True
        Me.lblHeader.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblHeader.ForeColor = System.Drawing.Color.Blue
        Me.lblHeader.Location = New System.Drawing.Point(9, 9)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(167, 23)
        Me.lblHeader.TabIndex = 116
        Me.lblHeader.Tag = "263"
        Me.lblHeader.Text = "Import Documents"
        '
        'cmbDocType
        '
        Me.cmbDocType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbDocType.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbDocType.BackColor = System.Drawing.SystemColors.Window
        Me.cmbDocType.FormattingEnabled = True
        Me.cmbDocType.Location = New System.Drawing.Point(11, 387)
        Me.cmbDocType.Name = "cmbDocType"
        Me.cmbDocType.Size = New System.Drawing.Size(143, 21)
        Me.cmbDocType.Sorted = True
        Me.cmbDocType.TabIndex = 117
        Me.cmbDocType.TabStop = False
        '
        'lblDocType
        '
        Me.lblDocType.AutoSize = True
        Me.lblDocType.ForeColor = System.Drawing.Color.Blue
        Me.lblDocType.Location = New System.Drawing.Point(11, 371)
        Me.lblDocType.Name = "lblDocType"
        Me.lblDocType.Size = New System.Drawing.Size(50, 13)
        Me.lblDocType.TabIndex = 118
        Me.lblDocType.Tag = "189"
        Me.lblDocType.Text = "Doc type"
        '
        'chkCabinet
        '
        Me.chkCabinet.AutoSize = True
        Me.chkCabinet.ForeColor = System.Drawing.Color.Blue
        Me.chkCabinet.Location = New System.Drawing.Point(13, 55)
        Me.chkCabinet.Name = "chkCabinet"
        Me.chkCabinet.Size = New System.Drawing.Size(211, 17)
        Me.chkCabinet.TabIndex = 119
        Me.chkCabinet.Tag = "267"
        Me.chkCabinet.Text = "Create a new folder under this cabinet"
        Me.chkCabinet.UseVisualStyleBackColor = True
        '
        'chkSinglecard
        '
        Me.chkSinglecard.AutoSize = True
        Me.chkSinglecard.ForeColor = System.Drawing.Color.Blue
        Me.chkSinglecard.Location = New System.Drawing.Point(12, 469)
        Me.chkSinglecard.Name = "chkSinglecard"
        Me.chkSinglecard.Size = New System.Drawing.Size(121, 17)
        Me.chkSinglecard.TabIndex = 120
        Me.chkSinglecard.Tag = "270"
        Me.chkSinglecard.Text = "Add to a single card"
        Me.chkSinglecard.UseVisualStyleBackColor = True
        '
        'cmbCabinet
        '
        Me.cmbCabinet.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbCabinet.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbCabinet.BackColor = System.Drawing.SystemColors.Window
        Me.cmbCabinet.FormattingEnabled = True
        Me.cmbCabinet.Location = New System.Drawing.Point(13, 28)
        Me.cmbCabinet.Name = "cmbCabinet"
        Me.cmbCabinet.Size = New System.Drawing.Size(352, 21)
        Me.cmbCabinet.Sorted = True
        Me.cmbCabinet.TabIndex = 121
        Me.cmbCabinet.TabStop = False
        '
        'lblCabinet
        '
        Me.lblCabinet.AutoSize = True
        Me.lblCabinet.ForeColor = System.Drawing.Color.Blue
        Me.lblCabinet.Location = New System.Drawing.Point(13, 12)
        Me.lblCabinet.Name = "lblCabinet"
        Me.lblCabinet.Size = New System.Drawing.Size(76, 13)
        Me.lblCabinet.TabIndex = 122
        Me.lblCabinet.Tag = "266"
        Me.lblCabinet.Text = "TargetCabinet"
        '
        'chkFolder
        '
        Me.chkFolder.AutoSize = True
        Me.chkFolder.ForeColor = System.Drawing.Color.Blue
        Me.chkFolder.Location = New System.Drawing.Point(13, 128)
        Me.chkFolder.Name = "chkFolder"
        Me.chkFolder.Size = New System.Drawing.Size(204, 17)
        Me.chkFolder.TabIndex = 123
        Me.chkFolder.Tag = "269"
        Me.chkFolder.Text = "Create a new folder under this folder"
        Me.chkFolder.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.Panel1.Controls.Add(Me.lblCabinet)
        Me.Panel1.Controls.Add(Me.chkFolder)
        Me.Panel1.Controls.Add(Me.cmbCabinet)
        Me.Panel1.Controls.Add(Me.chkCabinet)
        Me.Panel1.Controls.Add(Me.lblFolder)
        Me.Panel1.Controls.Add(Me.txtFolder)
        Me.Panel1.Controls.Add(Me.btFolders)
        Me.Panel1.Location = New System.Drawing.Point(12, 203)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(404, 154)
        Me.Panel1.TabIndex = 124
        '
        'cmbWorkgroup
        '
        Me.cmbWorkgroup.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbWorkgroup.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbWorkgroup.FormattingEnabled = True
        Me.cmbWorkgroup.Location = New System.Drawing.Point(12, 163)
        Me.cmbWorkgroup.MaxDropDownItems = 16
        Me.cmbWorkgroup.Name = "cmbWorkgroup"
        Me.cmbWorkgroup.Size = New System.Drawing.Size(362, 21)
        Me.cmbWorkgroup.Sorted = True
        Me.cmbWorkgroup.TabIndex = 125
        Me.cmbWorkgroup.TabStop = False
        '
        'lblWorkgroup
        '
        Me.lblWorkgroup.AutoSize = True
        Me.lblWorkgroup.ForeColor = System.Drawing.Color.Blue
        Me.lblWorkgroup.Location = New System.Drawing.Point(14, 147)
        Me.lblWorkgroup.Name = "lblWorkgroup"
        Me.lblWorkgroup.Size = New System.Drawing.Size(60, 13)
        Me.lblWorkgroup.TabIndex = 126
        Me.lblWorkgroup.Tag = "217"
        Me.lblWorkgroup.Text = "Workgroup"
        '
        'lblRequiredSpace
        '
        Me.lblRequiredSpace.AutoSize = True
        Me.lblRequiredSpace.ForeColor = System.Drawing.Color.Blue
        Me.lblRequiredSpace.Location = New System.Drawing.Point(129, 537)
        Me.lblRequiredSpace.Name = "lblRequiredSpace"
        Me.lblRequiredSpace.Size = New System.Drawing.Size(47, 13)
        Me.lblRequiredSpace.TabIndex = 127
        Me.lblRequiredSpace.Text = "required"
        '
        'lblFreeSpace
        '
        Me.lblFreeSpace.AutoSize = True
        Me.lblFreeSpace.ForeColor = System.Drawing.Color.Blue
        Me.lblFreeSpace.Location = New System.Drawing.Point(128, 514)
        Me.lblFreeSpace.Name = "lblFreeSpace"
        Me.lblFreeSpace.Size = New System.Drawing.Size(27, 13)
        Me.lblFreeSpace.TabIndex = 128
        Me.lblFreeSpace.Text = "free"
        '
        'ProgressBar
        '
        Me.ProgressBar.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.ProgressBar.Location = New System.Drawing.Point(431, 515)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.RightToLeftLayout = True
        Me.ProgressBar.Size = New System.Drawing.Size(327, 10)
        Me.ProgressBar.TabIndex = 129
        '
        'imgHelp
        '
        Me.imgHelp.Image = CType(resources.GetObject("imgHelp.Image"), System.Drawing.Image)
        Me.imgHelp.Location = New System.Drawing.Point(747, -1)
        Me.imgHelp.Name = "imgHelp"
        Me.imgHelp.Size = New System.Drawing.Size(27, 27)
        Me.imgHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgHelp.TabIndex = 130
        Me.imgHelp.TabStop = False
        '
        'chkSubDirectories
        '
        Me.chkSubDirectories.AutoSize = True
        Me.chkSubDirectories.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.chkSubDirectories.ForeColor = System.Drawing.Color.Blue
        Me.chkSubDirectories.Location = New System.Drawing.Point(434, 14)
        Me.chkSubDirectories.Name = "chkSubDirectories"
        Me.chkSubDirectories.Size = New System.Drawing.Size(180, 20)
        Me.chkSubDirectories.TabIndex = 131
        Me.chkSubDirectories.Tag = "379"
        Me.chkSubDirectories.Text = "Include alll  sub directories"
        Me.chkSubDirectories.UseVisualStyleBackColor = True
        '
        'frImport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(772, 559)
        Me.ControlBox = False
        Me.Controls.Add(Me.chkSubDirectories)
        Me.Controls.Add(Me.imgHelp)
        Me.Controls.Add(Me.ProgressBar)
        Me.Controls.Add(Me.lblFreeSpace)
        Me.Controls.Add(Me.lblRequiredSpace)
        Me.Controls.Add(Me.lblWorkgroup)
        Me.Controls.Add(Me.cmbWorkgroup)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.chkSinglecard)
        Me.Controls.Add(Me.lblDocType)
        Me.Controls.Add(Me.cmbDocType)
        Me.Controls.Add(Me.lblHeader)
        Me.Controls.Add(Me.btImport)
        Me.Controls.Add(Me.lblWriter)
        Me.Controls.Add(Me.lblKeywords)
        Me.Controls.Add(Me.lblDocLib)
        Me.Controls.Add(Me.lblSourceFolder)
        Me.Controls.Add(Me.lblFileList)
        Me.Controls.Add(Me.cmbWriter)
        Me.Controls.Add(Me.btKeywords)
        Me.Controls.Add(Me.txtKeywords)
        Me.Controls.Add(Me.cmbDocLib)
        Me.Controls.Add(Me.lstFiles)
        Me.Controls.Add(Me.txtSourceFolder)
        Me.Controls.Add(Me.btSelectFolder)
        Me.Controls.Add(Me.btClose)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frImport"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "263"
        Me.Text = "frImport"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.imgHelp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btClose As System.Windows.Forms.Button
    Friend WithEvents FolderBrowserDialog As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents btSelectFolder As System.Windows.Forms.Button
    Friend WithEvents txtSourceFolder As System.Windows.Forms.TextBox
    Friend WithEvents lstFiles As System.Windows.Forms.ListBox
    Friend WithEvents cmbDocLib As System.Windows.Forms.ComboBox
    Friend WithEvents btFolders As System.Windows.Forms.Button
    Friend WithEvents txtFolder As System.Windows.Forms.TextBox
    Friend WithEvents btKeywords As System.Windows.Forms.Button
    Friend WithEvents txtKeywords As System.Windows.Forms.TextBox
    Friend WithEvents cmbWriter As System.Windows.Forms.ComboBox
    Friend WithEvents lblFileList As System.Windows.Forms.Label
    Friend WithEvents lblSourceFolder As System.Windows.Forms.Label
    Friend WithEvents lblDocLib As System.Windows.Forms.Label
    Friend WithEvents lblFolder As System.Windows.Forms.Label
    Friend WithEvents lblKeywords As System.Windows.Forms.Label
    Friend WithEvents lblWriter As System.Windows.Forms.Label
    Friend WithEvents btImport As System.Windows.Forms.Button
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents cmbDocType As System.Windows.Forms.ComboBox
    Friend WithEvents lblDocType As System.Windows.Forms.Label
    Friend WithEvents chkCabinet As System.Windows.Forms.CheckBox
    Friend WithEvents chkSinglecard As System.Windows.Forms.CheckBox
    Friend WithEvents cmbCabinet As System.Windows.Forms.ComboBox
    Friend WithEvents lblCabinet As System.Windows.Forms.Label
    Friend WithEvents chkFolder As System.Windows.Forms.CheckBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cmbWorkgroup As System.Windows.Forms.ComboBox
    Friend WithEvents lblWorkgroup As System.Windows.Forms.Label
    Friend WithEvents lblRequiredSpace As System.Windows.Forms.Label
    Friend WithEvents lblFreeSpace As System.Windows.Forms.Label
    Friend WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents imgHelp As System.Windows.Forms.PictureBox
    Friend WithEvents chkSubDirectories As System.Windows.Forms.CheckBox
End Class
