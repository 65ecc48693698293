<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frInternalDoc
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frInternalDoc))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btNew = New System.Windows.Forms.Button()
        Me.ImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.btOpenDoc = New System.Windows.Forms.Button()
        Me.btClose = New System.Windows.Forms.Button()
        Me.btWord = New System.Windows.Forms.Button()
        Me.btExcel = New System.Windows.Forms.Button()
        Me.btPowerpoint = New System.Windows.Forms.Button()
        Me.btDelete = New System.Windows.Forms.Button()
        Me.btSendMail = New System.Windows.Forms.Button()
        Me.btAlert = New System.Windows.Forms.Button()
        Me.btImport = New System.Windows.Forms.Button()
        Me.btRevisions = New System.Windows.Forms.Button()
        Me.btScan = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.imgHelp = New System.Windows.Forms.PictureBox()
        Me.txtID = New System.Windows.Forms.TextBox()
        Me.lblSN = New System.Windows.Forms.Label()
        Me.lblHeader = New System.Windows.Forms.Label()
        Me.lblWorkgroup = New System.Windows.Forms.Label()
        Me.cmbWorkgroup = New System.Windows.Forms.ComboBox()
        Me.cmbClassification = New System.Windows.Forms.ComboBox()
        Me.btKeywords = New System.Windows.Forms.Button()
        Me.txtDate = New System.Windows.Forms.DateTimePicker()
        Me.btFolders = New System.Windows.Forms.Button()
        Me.lblKeywords = New System.Windows.Forms.Label()
        Me.lblNotes = New System.Windows.Forms.Label()
        Me.txtKeywords = New System.Windows.Forms.TextBox()
        Me.txtNote = New System.Windows.Forms.TextBox()
        Me.lblDocLib = New System.Windows.Forms.Label()
        Me.lblTemplate = New System.Windows.Forms.Label()
        Me.lblTemplateType = New System.Windows.Forms.Label()
        Me.lblClassification = New System.Windows.Forms.Label()
        Me.lblRef = New System.Windows.Forms.Label()
        Me.lblFolder = New System.Windows.Forms.Label()
        Me.lblSubject = New System.Windows.Forms.Label()
        Me.lblWriter = New System.Windows.Forms.Label()
        Me.lblDate = New System.Windows.Forms.Label()
        Me.cmbWriter = New System.Windows.Forms.ComboBox()
        Me.txtFolder = New System.Windows.Forms.TextBox()
        Me.cmbTemplateType = New System.Windows.Forms.ComboBox()
        Me.cmbTemplate = New System.Windows.Forms.ComboBox()
        Me.txtRef = New System.Windows.Forms.TextBox()
        Me.cmbDocLib = New System.Windows.Forms.ComboBox()
        Me.txtSubject = New System.Windows.Forms.TextBox()
        Me.PanelPermission = New System.Windows.Forms.Panel()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblFolderDescription = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.btMore = New System.Windows.Forms.PictureBox()
        Me.imgAlert1 = New System.Windows.Forms.PictureBox()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.imgHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btMore, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgAlert1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.Gainsboro
        Me.Panel1.Controls.Add(Me.btNew)
        Me.Panel1.Controls.Add(Me.btOpenDoc)
        Me.Panel1.Controls.Add(Me.btClose)
        Me.Panel1.Controls.Add(Me.btWord)
        Me.Panel1.Controls.Add(Me.btExcel)
        Me.Panel1.Controls.Add(Me.btPowerpoint)
        Me.Panel1.Controls.Add(Me.btDelete)
        Me.Panel1.Controls.Add(Me.btSendMail)
        Me.Panel1.Controls.Add(Me.btAlert)
        Me.Panel1.Controls.Add(Me.btImport)
        Me.Panel1.Controls.Add(Me.btRevisions)
        Me.Panel1.Controls.Add(Me.btScan)
        Me.Panel1.Location = New System.Drawing.Point(0, 452)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(560, 41)
        Me.Panel1.TabIndex = 55
        '
        'btNew
        '
        Me.btNew.ImageKey = "document_new.png"
        Me.btNew.ImageList = Me.ImageList
        Me.btNew.Location = New System.Drawing.Point(52, 0)
        Me.btNew.Margin = New System.Windows.Forms.Padding(1, 5, 1, 5)
        Me.btNew.Name = "btNew"
        Me.btNew.Size = New System.Drawing.Size(40, 40)
        Me.btNew.TabIndex = 48
        Me.btNew.TabStop = False
        Me.btNew.UseVisualStyleBackColor = True
        '
        'ImageList
        '
        Me.ImageList.ImageStream = CType(resources.GetObject("ImageList.ImageStream"),System.Windows.Forms.ImageListStreamer)
        Me.ImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList.Images.SetKeyName(0, "attach.ico")
        Me.ImageList.Images.SetKeyName(1, "scanner.png")
        Me.ImageList.Images.SetKeyName(2, "mail_new.png")
        Me.ImageList.Images.SetKeyName(3, "mail_out.png")
        Me.ImageList.Images.SetKeyName(4, "document_new.png")
        Me.ImageList.Images.SetKeyName(5, "document_view.png")
        Me.ImageList.Images.SetKeyName(6, "bell.png")
        Me.ImageList.Images.SetKeyName(7, "view_02_32.ico")
        Me.ImageList.Images.SetKeyName(8, "word_32.ico")
        Me.ImageList.Images.SetKeyName(9, "excel_32.ico")
        Me.ImageList.Images.SetKeyName(10, "ppt_32.ico")
        Me.ImageList.Images.SetKeyName(11, "duplicate_02_32.ico")
        Me.ImageList.Images.SetKeyName(12, "send_link_02_32.ico")
        Me.ImageList.Images.SetKeyName(13, "exit.png")
        Me.ImageList.Images.SetKeyName(14, "fileclose.png")
        Me.ImageList.Images.SetKeyName(15, "note_delete.png")
        '
        'btOpenDoc
        '
        Me.btOpenDoc.BackColor = System.Drawing.Color.Lime
        Me.btOpenDoc.ImageKey = "document_view.png"
        Me.btOpenDoc.ImageList = Me.ImageList
        Me.btOpenDoc.Location = New System.Drawing.Point(304, 1)
        Me.btOpenDoc.Margin = New System.Windows.Forms.Padding(1, 5, 1, 5)
        Me.btOpenDoc.Name = "btOpenDoc"
        Me.btOpenDoc.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.btOpenDoc.Size = New System.Drawing.Size(66, 40)
        Me.btOpenDoc.TabIndex = 53
        Me.btOpenDoc.TabStop = False
        Me.btOpenDoc.UseVisualStyleBackColor = False
        '
        'btClose
        '
        Me.btClose.ImageKey = "exit.png"
        Me.btClose.ImageList = Me.ImageList
        Me.btClose.Location = New System.Drawing.Point(508, 0)
        Me.btClose.Margin = New System.Windows.Forms.Padding(1, 5, 1, 5)
        Me.btClose.Name = "btClose"
        Me.btClose.Size = New System.Drawing.Size(40, 40)
        Me.btClose.TabIndex = 47
        Me.btClose.TabStop = False
        Me.btClose.UseVisualStyleBackColor = True
        '
        'btWord
        '
        Me.btWord.ImageKey = "word_32.ico"
        Me.btWord.ImageList = Me.ImageList
        Me.btWord.Location = New System.Drawing.Point(94, 0)
        Me.btWord.Margin = New System.Windows.Forms.Padding(1, 5, 1, 5)
        Me.btWord.Name = "btWord"
        Me.btWord.Size = New System.Drawing.Size(40, 40)
        Me.btWord.TabIndex = 11
        Me.btWord.TabStop = False
        Me.btWord.UseVisualStyleBackColor = True
        '
        'btExcel
        '
        Me.btExcel.ImageKey = "excel_32.ico"
        Me.btExcel.ImageList = Me.ImageList
        Me.btExcel.Location = New System.Drawing.Point(136, 0)
        Me.btExcel.Margin = New System.Windows.Forms.Padding(1, 5, 1, 5)
        Me.btExcel.Name = "btExcel"
        Me.btExcel.Size = New System.Drawing.Size(40, 40)
        Me.btExcel.TabIndex = 12
        Me.btExcel.TabStop = False
        Me.btExcel.UseVisualStyleBackColor = True
        '
        'btPowerpoint
        '
        Me.btPowerpoint.ImageKey = "ppt_32.ico"
        Me.btPowerpoint.ImageList = Me.ImageList
        Me.btPowerpoint.Location = New System.Drawing.Point(178, 0)
        Me.btPowerpoint.Margin = New System.Windows.Forms.Padding(1, 5, 1, 5)
        Me.btPowerpoint.Name = "btPowerpoint"
        Me.btPowerpoint.Size = New System.Drawing.Size(40, 40)
        Me.btPowerpoint.TabIndex = 13
        Me.btPowerpoint.TabStop = False
        Me.btPowerpoint.UseVisualStyleBackColor = True
        '
        'btDelete
        '
        Me.btDelete.ImageKey = "note_delete.png"
        Me.btDelete.ImageList = Me.ImageList
        Me.btDelete.Location = New System.Drawing.Point(10, 0)
        Me.btDelete.Margin = New System.Windows.Forms.Padding(1, 5, 1, 5)
        Me.btDelete.Name = "btDelete"
        Me.btDelete.Size = New System.Drawing.Size(40, 40)
        Me.btDelete.TabIndex = 43
        Me.btDelete.TabStop = False
        Me.btDelete.UseVisualStyleBackColor = True
        '
        'btSendMail
        '
        Me.btSendMail.ImageKey = "mail_new.png"
        Me.btSendMail.ImageList = Me.ImageList
        Me.btSendMail.Location = New System.Drawing.Point(456, 0)
        Me.btSendMail.Margin = New System.Windows.Forms.Padding(1, 5, 1, 5)
        Me.btSendMail.Name = "btSendMail"
        Me.btSendMail.Size = New System.Drawing.Size(40, 40)
        Me.btSendMail.TabIndex = 41
        Me.btSendMail.TabStop = False
        Me.btSendMail.UseVisualStyleBackColor = True
        '
        'btAlert
        '
        Me.btAlert.ImageKey = "bell.png"
        Me.btAlert.ImageList = Me.ImageList
        Me.btAlert.Location = New System.Drawing.Point(414, 0)
        Me.btAlert.Margin = New System.Windows.Forms.Padding(1, 5, 1, 5)
        Me.btAlert.Name = "btAlert"
        Me.btAlert.Size = New System.Drawing.Size(40, 40)
        Me.btAlert.TabIndex = 39
        Me.btAlert.TabStop = False
        Me.btAlert.UseVisualStyleBackColor = True
        '
        'btImport
        '
        Me.btImport.ImageKey = "attach.ico"
        Me.btImport.ImageList = Me.ImageList
        Me.btImport.Location = New System.Drawing.Point(220, 0)
        Me.btImport.Margin = New System.Windows.Forms.Padding(1, 5, 1, 5)
        Me.btImport.Name = "btImport"
        Me.btImport.Size = New System.Drawing.Size(40, 40)
        Me.btImport.TabIndex = 44
        Me.btImport.TabStop = False
        Me.btImport.UseVisualStyleBackColor = True
        '
        'btRevisions
        '
        Me.btRevisions.ImageKey = "duplicate_02_32.ico"
        Me.btRevisions.ImageList = Me.ImageList
        Me.btRevisions.Location = New System.Drawing.Point(372, 0)
        Me.btRevisions.Margin = New System.Windows.Forms.Padding(1, 5, 1, 5)
        Me.btRevisions.Name = "btRevisions"
        Me.btRevisions.Size = New System.Drawing.Size(40, 40)
        Me.btRevisions.TabIndex = 45
        Me.btRevisions.TabStop = False
        Me.btRevisions.UseVisualStyleBackColor = True
        '
        'btScan
        '
        Me.btScan.ImageKey = "Scanner.png"
        Me.btScan.ImageList = Me.ImageList
        Me.btScan.Location = New System.Drawing.Point(262, 0)
        Me.btScan.Margin = New System.Windows.Forms.Padding(1, 5, 1, 5)
        Me.btScan.Name = "btScan"
        Me.btScan.Size = New System.Drawing.Size(40, 40)
        Me.btScan.TabIndex = 36
        Me.btScan.TabStop = False
        Me.btScan.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(255,Byte),Integer), CType(CType(192,Byte),Integer))
        Me.Panel2.Controls.Add(Me.imgHelp)
        Me.Panel2.Controls.Add(Me.txtID)
        Me.Panel2.Controls.Add(Me.lblSN)
        Me.Panel2.Controls.Add(Me.lblHeader)
        Me.Panel2.Location = New System.Drawing.Point(2, 1)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(556, 38)
        Me.Panel2.TabIndex = 81
        '
        'imgHelp
        '
        Me.imgHelp.Image = CType(resources.GetObject("imgHelp.Image"),System.Drawing.Image)
        Me.imgHelp.Location = New System.Drawing.Point(529, 0)
        Me.imgHelp.Name = "imgHelp"
        Me.imgHelp.Size = New System.Drawing.Size(27, 27)
        Me.imgHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgHelp.TabIndex = 159
        Me.imgHelp.TabStop = False
        '
        'txtID
        '
        Me.txtID.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.txtID.BackColor = System.Drawing.SystemColors.Window
        Me.txtID.Location = New System.Drawing.Point(453, 8)
        Me.txtID.Name = "txtID"
        Me.txtID.Size = New System.Drawing.Size(69, 21)
        Me.txtID.TabIndex = 0
        Me.txtID.TabStop = False
        Me.txtID.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblSN
        '
        Me.lblSN.AutoSize = True
        Me.lblSN.BackColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(255,Byte),Integer), CType(CType(192,Byte),Integer))
        Me.lblSN.ForeColor = System.Drawing.Color.Blue
        Me.lblSN.Location = New System.Drawing.Point(363, 11)
        Me.lblSN.Name = "lblSN"
        Me.lblSN.Size = New System.Drawing.Size(73, 13)
        Me.lblSN.TabIndex = 51
        Me.lblSN.Tag = "136"
        Me.lblSN.Text = "Serial Number"
        '
        'lblHeader
        '
        Me.lblHeader.AutoSize = True
        Me.lblHeader.BackColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(255,Byte),Integer), CType(CType(192,Byte),Integer))
        Me.lblHeader.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177,Byte))
        Me.lblHeader.ForeColor = System.Drawing.Color.Blue
        Me.lblHeader.Location = New System.Drawing.Point(9, 6)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(205, 23)
        Me.lblHeader.TabIndex = 1
        Me.lblHeader.Text = "Internal document card"
        '
        'lblWorkgroup
        '
        Me.lblWorkgroup.AutoSize = True
        Me.lblWorkgroup.ForeColor = System.Drawing.Color.Blue
        Me.lblWorkgroup.Location = New System.Drawing.Point(423, 48)
        Me.lblWorkgroup.Name = "lblWorkgroup"
        Me.lblWorkgroup.Size = New System.Drawing.Size(60, 13)
        Me.lblWorkgroup.TabIndex = 108
        Me.lblWorkgroup.Text = "Workgroup"
        Me.lblWorkgroup.Visible = False
        '
        'cmbWorkgroup
        '
        Me.cmbWorkgroup.FormattingEnabled = True
        Me.cmbWorkgroup.Location = New System.Drawing.Point(423, 64)
        Me.cmbWorkgroup.Name = "cmbWorkgroup"
        Me.cmbWorkgroup.Size = New System.Drawing.Size(112, 21)
        Me.cmbWorkgroup.TabIndex = 107
        Me.cmbWorkgroup.Visible = False
        '
        'cmbClassification
        '
        Me.cmbClassification.BackColor = System.Drawing.SystemColors.Window
        Me.cmbClassification.FormattingEnabled = True
        Me.cmbClassification.Location = New System.Drawing.Point(252, 264)
        Me.cmbClassification.Name = "cmbClassification"
        Me.cmbClassification.Size = New System.Drawing.Size(283, 21)
        Me.cmbClassification.TabIndex = 7
        '
        'btKeywords
        '
        Me.btKeywords.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177,Byte))
        Me.btKeywords.ForeColor = System.Drawing.Color.Black
        Me.btKeywords.Location = New System.Drawing.Point(508, 220)
        Me.btKeywords.Name = "btKeywords"
        Me.btKeywords.Size = New System.Drawing.Size(27, 21)
        Me.btKeywords.TabIndex = 5
        Me.btKeywords.Text = "..."
        Me.btKeywords.UseVisualStyleBackColor = True
        '
        'txtDate
        '
        Me.txtDate.CustomFormat = ""
        Me.txtDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.txtDate.Location = New System.Drawing.Point(292, 64)
        Me.txtDate.Name = "txtDate"
        Me.txtDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDate.RightToLeftLayout = True
        Me.txtDate.Size = New System.Drawing.Size(101, 21)
        Me.txtDate.TabIndex = 2
        '
        'btFolders
        '
        Me.btFolders.BackColor = System.Drawing.SystemColors.Control
        Me.btFolders.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177,Byte))
        Me.btFolders.ForeColor = System.Drawing.Color.Black
        Me.btFolders.Location = New System.Drawing.Point(508, 159)
        Me.btFolders.Name = "btFolders"
        Me.btFolders.Size = New System.Drawing.Size(27, 21)
        Me.btFolders.TabIndex = 4
        Me.btFolders.Text = "..."
        Me.btFolders.UseVisualStyleBackColor = False
        '
        'lblKeywords
        '
        Me.lblKeywords.AutoSize = True
        Me.lblKeywords.ForeColor = System.Drawing.Color.Blue
        Me.lblKeywords.Location = New System.Drawing.Point(25, 205)
        Me.lblKeywords.Name = "lblKeywords"
        Me.lblKeywords.Size = New System.Drawing.Size(53, 13)
        Me.lblKeywords.TabIndex = 101
        Me.lblKeywords.Tag = "15"
        Me.lblKeywords.Text = "keywords"
        '
        'lblNotes
        '
        Me.lblNotes.AutoSize = True
        Me.lblNotes.ForeColor = System.Drawing.Color.Blue
        Me.lblNotes.Location = New System.Drawing.Point(25, 288)
        Me.lblNotes.Name = "lblNotes"
        Me.lblNotes.Size = New System.Drawing.Size(34, 13)
        Me.lblNotes.TabIndex = 100
        Me.lblNotes.Tag = "142"
        Me.lblNotes.Text = "notes"
        '
        'txtKeywords
        '
        Me.txtKeywords.BackColor = System.Drawing.SystemColors.Window
        Me.txtKeywords.Location = New System.Drawing.Point(25, 221)
        Me.txtKeywords.Name = "txtKeywords"
        Me.txtKeywords.ReadOnly = True
        Me.txtKeywords.Size = New System.Drawing.Size(480, 21)
        Me.txtKeywords.TabIndex = 99
        Me.txtKeywords.TabStop = False
        '
        'txtNote
        '
        Me.txtNote.Location = New System.Drawing.Point(25, 304)
        Me.txtNote.Multiline = True
        Me.txtNote.Name = "txtNote"
        Me.txtNote.Size = New System.Drawing.Size(510, 21)
        Me.txtNote.TabIndex = 8
        '
        'lblDocLib
        '
        Me.lblDocLib.AutoSize = True
        Me.lblDocLib.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.lblDocLib.ForeColor = System.Drawing.Color.Blue
        Me.lblDocLib.Location = New System.Drawing.Point(25, 390)
        Me.lblDocLib.Name = "lblDocLib"
        Me.lblDocLib.Size = New System.Drawing.Size(57, 13)
        Me.lblDocLib.TabIndex = 97
        Me.lblDocLib.Tag = "143"
        Me.lblDocLib.Text = "doc library"
        '
        'lblTemplate
        '
        Me.lblTemplate.AutoSize = True
        Me.lblTemplate.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.lblTemplate.ForeColor = System.Drawing.Color.Blue
        Me.lblTemplate.Location = New System.Drawing.Point(165, 345)
        Me.lblTemplate.Name = "lblTemplate"
        Me.lblTemplate.Size = New System.Drawing.Size(49, 13)
        Me.lblTemplate.TabIndex = 96
        Me.lblTemplate.Tag = "154"
        Me.lblTemplate.Text = "template"
        '
        'lblTemplateType
        '
        Me.lblTemplateType.AutoSize = True
        Me.lblTemplateType.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.lblTemplateType.ForeColor = System.Drawing.Color.Blue
        Me.lblTemplateType.Location = New System.Drawing.Point(25, 345)
        Me.lblTemplateType.Name = "lblTemplateType"
        Me.lblTemplateType.Size = New System.Drawing.Size(74, 13)
        Me.lblTemplateType.TabIndex = 95
        Me.lblTemplateType.Tag = "87"
        Me.lblTemplateType.Text = "template type"
        '
        'lblClassification
        '
        Me.lblClassification.AutoSize = True
        Me.lblClassification.ForeColor = System.Drawing.Color.Blue
        Me.lblClassification.Location = New System.Drawing.Point(252, 248)
        Me.lblClassification.Name = "lblClassification"
        Me.lblClassification.Size = New System.Drawing.Size(67, 13)
        Me.lblClassification.TabIndex = 94
        Me.lblClassification.Tag = "63"
        Me.lblClassification.Text = "classification"
        '
        'lblRef
        '
        Me.lblRef.AutoSize = True
        Me.lblRef.ForeColor = System.Drawing.Color.Blue
        Me.lblRef.Location = New System.Drawing.Point(25, 248)
        Me.lblRef.Name = "lblRef"
        Me.lblRef.Size = New System.Drawing.Size(54, 13)
        Me.lblRef.TabIndex = 93
        Me.lblRef.Tag = "141"
        Me.lblRef.Text = "reference"
        '
        'lblFolder
        '
        Me.lblFolder.AutoSize = True
        Me.lblFolder.ForeColor = System.Drawing.Color.Blue
        Me.lblFolder.Location = New System.Drawing.Point(25, 143)
        Me.lblFolder.Name = "lblFolder"
        Me.lblFolder.Size = New System.Drawing.Size(35, 13)
        Me.lblFolder.TabIndex = 92
        Me.lblFolder.Tag = "140"
        Me.lblFolder.Text = "folder"
        '
        'lblSubject
        '
        Me.lblSubject.AutoSize = True
        Me.lblSubject.ForeColor = System.Drawing.Color.Blue
        Me.lblSubject.Location = New System.Drawing.Point(25, 88)
        Me.lblSubject.Name = "lblSubject"
        Me.lblSubject.Size = New System.Drawing.Size(42, 13)
        Me.lblSubject.TabIndex = 91
        Me.lblSubject.Tag = "148"
        Me.lblSubject.Text = "subject"
        '
        'lblWriter
        '
        Me.lblWriter.AutoSize = True
        Me.lblWriter.ForeColor = System.Drawing.Color.Blue
        Me.lblWriter.Location = New System.Drawing.Point(25, 48)
        Me.lblWriter.Name = "lblWriter"
        Me.lblWriter.Size = New System.Drawing.Size(35, 13)
        Me.lblWriter.TabIndex = 90
        Me.lblWriter.Tag = "139"
        Me.lblWriter.Text = "writer"
        '
        'lblDate
        '
        Me.lblDate.AutoSize = True
        Me.lblDate.ForeColor = System.Drawing.Color.Blue
        Me.lblDate.Location = New System.Drawing.Point(288, 48)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Size = New System.Drawing.Size(29, 13)
        Me.lblDate.TabIndex = 89
        Me.lblDate.Tag = "137"
        Me.lblDate.Text = "date"
        '
        'cmbWriter
        '
        Me.cmbWriter.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbWriter.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbWriter.BackColor = System.Drawing.Color.Yellow
        Me.cmbWriter.Enabled = False
        Me.cmbWriter.FormattingEnabled = True
        Me.cmbWriter.Location = New System.Drawing.Point(25, 64)
        Me.cmbWriter.Name = "cmbWriter"
        Me.cmbWriter.Size = New System.Drawing.Size(241, 21)
        Me.cmbWriter.Sorted = True
        Me.cmbWriter.TabIndex = 1
        '
        'txtFolder
        '
        Me.txtFolder.BackColor = System.Drawing.SystemColors.Window
        Me.txtFolder.Location = New System.Drawing.Point(25, 159)
        Me.txtFolder.Name = "txtFolder"
        Me.txtFolder.ReadOnly = True
        Me.txtFolder.Size = New System.Drawing.Size(480, 21)
        Me.txtFolder.TabIndex = 87
        Me.txtFolder.TabStop = False
        '
        'cmbTemplateType
        '
        Me.cmbTemplateType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbTemplateType.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbTemplateType.FormattingEnabled = True
        Me.cmbTemplateType.Location = New System.Drawing.Point(25, 361)
        Me.cmbTemplateType.Name = "cmbTemplateType"
        Me.cmbTemplateType.Size = New System.Drawing.Size(130, 21)
        Me.cmbTemplateType.Sorted = True
        Me.cmbTemplateType.TabIndex = 9
        '
        'cmbTemplate
        '
        Me.cmbTemplate.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbTemplate.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbTemplate.FormattingEnabled = True
        Me.cmbTemplate.Location = New System.Drawing.Point(165, 361)
        Me.cmbTemplate.Name = "cmbTemplate"
        Me.cmbTemplate.Size = New System.Drawing.Size(362, 21)
        Me.cmbTemplate.Sorted = True
        Me.cmbTemplate.TabIndex = 10
        '
        'txtRef
        '
        Me.txtRef.BackColor = System.Drawing.SystemColors.Window
        Me.txtRef.Location = New System.Drawing.Point(25, 264)
        Me.txtRef.Name = "txtRef"
        Me.txtRef.Size = New System.Drawing.Size(212, 21)
        Me.txtRef.TabIndex = 6
        Me.txtRef.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmbDocLib
        '
        Me.cmbDocLib.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbDocLib.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbDocLib.FormattingEnabled = True
        Me.cmbDocLib.Location = New System.Drawing.Point(25, 406)
        Me.cmbDocLib.MaxDropDownItems = 16
        Me.cmbDocLib.Name = "cmbDocLib"
        Me.cmbDocLib.Size = New System.Drawing.Size(502, 21)
        Me.cmbDocLib.Sorted = True
        Me.cmbDocLib.TabIndex = 11
        '
        'txtSubject
        '
        Me.txtSubject.BackColor = System.Drawing.Color.Yellow
        Me.txtSubject.Location = New System.Drawing.Point(25, 104)
        Me.txtSubject.Multiline = True
        Me.txtSubject.Name = "txtSubject"
        Me.txtSubject.Size = New System.Drawing.Size(510, 36)
        Me.txtSubject.TabIndex = 3
        '
        'PanelPermission
        '
        Me.PanelPermission.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelPermission.BackColor = System.Drawing.Color.Lime
        Me.PanelPermission.Location = New System.Drawing.Point(1, 445)
        Me.PanelPermission.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelPermission.Name = "PanelPermission"
        Me.PanelPermission.Size = New System.Drawing.Size(558, 6)
        Me.PanelPermission.TabIndex = 104
        '
        'lblFolderDescription
        '
        Me.lblFolderDescription.AutoSize = True
        Me.lblFolderDescription.ForeColor = System.Drawing.Color.Gray
        Me.lblFolderDescription.Location = New System.Drawing.Point(25, 183)
        Me.lblFolderDescription.Name = "lblFolderDescription"
        Me.lblFolderDescription.Size = New System.Drawing.Size(38, 13)
        Me.lblFolderDescription.TabIndex = 109
        Me.lblFolderDescription.Text = "Label1"
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.Panel5.Location = New System.Drawing.Point(15, 338)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(530, 102)
        Me.Panel5.TabIndex = 113
        '
        'OpenFileDialog
        '
        Me.OpenFileDialog.Multiselect = True
        Me.OpenFileDialog.Title = "Select files"
        '
        'btMore
        '
        Me.btMore.Image = My.Resources.Resources.navigate_left2
        Me.btMore.Location = New System.Drawing.Point(6, 104)
        Me.btMore.Name = "btMore"
        Me.btMore.Size = New System.Drawing.Size(16, 16)
        Me.btMore.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.btMore.TabIndex = 157
        Me.btMore.TabStop = False
        '
        'imgAlert1
        '
        Me.imgAlert1.Image = My.Resources.Resources._Error
        Me.imgAlert1.Location = New System.Drawing.Point(6, 124)
        Me.imgAlert1.Name = "imgAlert1"
        Me.imgAlert1.Size = New System.Drawing.Size(16, 16)
        Me.imgAlert1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgAlert1.TabIndex = 158
        Me.imgAlert1.TabStop = False
        Me.imgAlert1.Visible = False
        '
        'frInternalDoc
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(560, 492)
        Me.ControlBox = False
        Me.Controls.Add(Me.imgAlert1)
        Me.Controls.Add(Me.btMore)
        Me.Controls.Add(Me.lblFolderDescription)
        Me.Controls.Add(Me.lblWorkgroup)
        Me.Controls.Add(Me.cmbWorkgroup)
        Me.Controls.Add(Me.cmbClassification)
        Me.Controls.Add(Me.btKeywords)
        Me.Controls.Add(Me.txtDate)
        Me.Controls.Add(Me.btFolders)
        Me.Controls.Add(Me.lblKeywords)
        Me.Controls.Add(Me.lblNotes)
        Me.Controls.Add(Me.txtKeywords)
        Me.Controls.Add(Me.txtNote)
        Me.Controls.Add(Me.lblDocLib)
        Me.Controls.Add(Me.lblTemplate)
        Me.Controls.Add(Me.lblTemplateType)
        Me.Controls.Add(Me.lblClassification)
        Me.Controls.Add(Me.lblRef)
        Me.Controls.Add(Me.lblFolder)
        Me.Controls.Add(Me.lblSubject)
        Me.Controls.Add(Me.lblWriter)
        Me.Controls.Add(Me.lblDate)
        Me.Controls.Add(Me.cmbWriter)
        Me.Controls.Add(Me.txtFolder)
        Me.Controls.Add(Me.cmbTemplateType)
        Me.Controls.Add(Me.cmbTemplate)
        Me.Controls.Add(Me.txtRef)
        Me.Controls.Add(Me.cmbDocLib)
        Me.Controls.Add(Me.txtSubject)
        Me.Controls.Add(Me.PanelPermission)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel5)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177,Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frInternalDoc"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frInternalDoc"
        Me.Panel1.ResumeLayout(false)
        Me.Panel2.ResumeLayout(false)
        Me.Panel2.PerformLayout
        CType(Me.imgHelp,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.btMore,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.imgAlert1,System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Friend WithEvents btNew As System.Windows.Forms.Button
    Friend WithEvents btOpenDoc As System.Windows.Forms.Button
    Friend WithEvents btClose As System.Windows.Forms.Button
    Friend WithEvents btWord As System.Windows.Forms.Button
    Friend WithEvents btExcel As System.Windows.Forms.Button
    Friend WithEvents btPowerpoint As System.Windows.Forms.Button
    Friend WithEvents btDelete As System.Windows.Forms.Button
    Friend WithEvents btSendMail As System.Windows.Forms.Button
    Friend WithEvents btAlert As System.Windows.Forms.Button
    Friend WithEvents btImport As System.Windows.Forms.Button
    Friend WithEvents btRevisions As System.Windows.Forms.Button
    Friend WithEvents btScan As System.Windows.Forms.Button
    Friend WithEvents ImageList As System.Windows.Forms.ImageList
    Friend WithEvents txtID As System.Windows.Forms.TextBox
    Friend WithEvents lblSN As System.Windows.Forms.Label
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents lblWorkgroup As System.Windows.Forms.Label
    Friend WithEvents cmbWorkgroup As System.Windows.Forms.ComboBox
    Friend WithEvents cmbClassification As System.Windows.Forms.ComboBox
    Friend WithEvents btKeywords As System.Windows.Forms.Button
    Friend WithEvents txtDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents btFolders As System.Windows.Forms.Button
    Friend WithEvents lblKeywords As System.Windows.Forms.Label
    Friend WithEvents lblNotes As System.Windows.Forms.Label
    Friend WithEvents txtKeywords As System.Windows.Forms.TextBox
    Friend WithEvents txtNote As System.Windows.Forms.TextBox
    Friend WithEvents lblDocLib As System.Windows.Forms.Label
    Friend WithEvents lblTemplate As System.Windows.Forms.Label
    Friend WithEvents lblTemplateType As System.Windows.Forms.Label
    Friend WithEvents lblClassification As System.Windows.Forms.Label
    Friend WithEvents lblRef As System.Windows.Forms.Label
    Friend WithEvents lblFolder As System.Windows.Forms.Label
    Friend WithEvents lblSubject As System.Windows.Forms.Label
    Friend WithEvents lblWriter As System.Windows.Forms.Label
    Friend WithEvents lblDate As System.Windows.Forms.Label
    Friend WithEvents cmbWriter As System.Windows.Forms.ComboBox
    Friend WithEvents txtFolder As System.Windows.Forms.TextBox
    Friend WithEvents cmbTemplateType As System.Windows.Forms.ComboBox
    Friend WithEvents cmbTemplate As System.Windows.Forms.ComboBox
    Friend WithEvents txtRef As System.Windows.Forms.TextBox
    Friend WithEvents cmbDocLib As System.Windows.Forms.ComboBox
    Friend WithEvents txtSubject As System.Windows.Forms.TextBox
    Friend WithEvents PanelPermission As System.Windows.Forms.Panel
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents lblFolderDescription As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btMore As System.Windows.Forms.PictureBox
    Friend WithEvents imgAlert1 As System.Windows.Forms.PictureBox
    Friend WithEvents imgHelp As System.Windows.Forms.PictureBox
End Class
