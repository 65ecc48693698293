<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frOutletter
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frOutletter))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btNew = New System.Windows.Forms.Button()
        Me.ImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.btOpenDoc = New System.Windows.Forms.Button()
        Me.btClose = New System.Windows.Forms.Button()
        Me.btWord = New System.Windows.Forms.Button()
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
        Me.TabControl = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.txtAddresseeID = New System.Windows.Forms.TextBox()
        Me.lblEmail = New System.Windows.Forms.Label()
        Me.lblAddress = New System.Windows.Forms.Label()
        Me.txtEmail = New System.Windows.Forms.TextBox()
        Me.txtAddress = New System.Windows.Forms.TextBox()
        Me.lblAddresse = New System.Windows.Forms.Label()
        Me.txtAddressee = New System.Windows.Forms.TextBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.btRemoveAddressee = New System.Windows.Forms.Button()
        Me.btAddNewAddresse = New System.Windows.Forms.Button()
        Me.lbAddressees = New System.Windows.Forms.ListBox()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.btClearSearchContacts = New System.Windows.Forms.Button()
        Me.ImageList16 = New System.Windows.Forms.ImageList(Me.components)
        Me.pbSearch = New System.Windows.Forms.PictureBox()
        Me.chkContacts = New System.Windows.Forms.CheckBox()
        Me.lblSearchContact = New System.Windows.Forms.Label()
        Me.btAddToAddressee = New System.Windows.Forms.Button()
        Me.lbContacts = New System.Windows.Forms.ListBox()
        Me.txtSearchContact = New System.Windows.Forms.TextBox()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.btClearSearchGroup = New System.Windows.Forms.Button()
        Me.pbSearchGroup = New System.Windows.Forms.PictureBox()
        Me.btAddGroupToAddress = New System.Windows.Forms.Button()
        Me.lblSearchGroups = New System.Windows.Forms.Label()
        Me.txtSearchContactGroup = New System.Windows.Forms.TextBox()
        Me.lbGroups = New System.Windows.Forms.ListBox()
        Me.chkAddresseeList = New System.Windows.Forms.CheckBox()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.btMore = New System.Windows.Forms.PictureBox()
        Me.imgAlert1 = New System.Windows.Forms.PictureBox()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.imgHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        CType(Me.pbSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage4.SuspendLayout()
        CType(Me.pbSearchGroup, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.Panel1.Controls.Add(Me.btDelete)
        Me.Panel1.Controls.Add(Me.btSendMail)
        Me.Panel1.Controls.Add(Me.btAlert)
        Me.Panel1.Controls.Add(Me.btImport)
        Me.Panel1.Controls.Add(Me.btRevisions)
        Me.Panel1.Controls.Add(Me.btScan)
        Me.Panel1.Location = New System.Drawing.Point(0, 452)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(748, 41)
        Me.Panel1.TabIndex = 55
        '
        'btNew
        '
        Me.btNew.ImageKey = "document_new.png"
        Me.btNew.ImageList = Me.ImageList
        Me.btNew.Location = New System.Drawing.Point(76, 0)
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
        Me.btOpenDoc.Location = New System.Drawing.Point(337, 1)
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
        Me.btClose.Location = New System.Drawing.Point(688, 0)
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
        Me.btWord.Location = New System.Drawing.Point(150, 0)
        Me.btWord.Margin = New System.Windows.Forms.Padding(1, 5, 1, 5)
        Me.btWord.Name = "btWord"
        Me.btWord.Size = New System.Drawing.Size(40, 40)
        Me.btWord.TabIndex = 11
        Me.btWord.TabStop = False
        Me.btWord.UseVisualStyleBackColor = True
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
        Me.btSendMail.Location = New System.Drawing.Point(532, 0)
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
        Me.btAlert.Location = New System.Drawing.Point(490, 0)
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
        Me.btImport.Location = New System.Drawing.Point(192, 0)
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
        Me.btRevisions.Location = New System.Drawing.Point(448, 0)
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
        Me.btScan.Location = New System.Drawing.Point(234, 0)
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
        Me.Panel2.Size = New System.Drawing.Size(741, 38)
        Me.Panel2.TabIndex = 81
        '
        'imgHelp
        '
        Me.imgHelp.Image = CType(resources.GetObject("imgHelp.Image"),System.Drawing.Image)
        Me.imgHelp.Location = New System.Drawing.Point(714, 0)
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
        Me.txtID.Location = New System.Drawing.Point(638, 8)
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
        Me.lblSN.Location = New System.Drawing.Point(548, 11)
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
        Me.lblHeader.Size = New System.Drawing.Size(179, 23)
        Me.lblHeader.TabIndex = 1
        Me.lblHeader.Tag = "156"
        Me.lblHeader.Text = "Outgoing letter card"
        '
        'lblWorkgroup
        '
        Me.lblWorkgroup.AutoSize = True
        Me.lblWorkgroup.ForeColor = System.Drawing.Color.Blue
        Me.lblWorkgroup.Location = New System.Drawing.Point(550, 414)
        Me.lblWorkgroup.Name = "lblWorkgroup"
        Me.lblWorkgroup.Size = New System.Drawing.Size(60, 13)
        Me.lblWorkgroup.TabIndex = 108
        Me.lblWorkgroup.Text = "Workgroup"
        Me.lblWorkgroup.Visible = False
        '
        'cmbWorkgroup
        '
        Me.cmbWorkgroup.FormattingEnabled = True
        Me.cmbWorkgroup.Location = New System.Drawing.Point(621, 411)
        Me.cmbWorkgroup.Name = "cmbWorkgroup"
        Me.cmbWorkgroup.Size = New System.Drawing.Size(96, 21)
        Me.cmbWorkgroup.TabIndex = 107
        Me.cmbWorkgroup.Visible = False
        '
        'cmbClassification
        '
        Me.cmbClassification.BackColor = System.Drawing.SystemColors.Window
        Me.cmbClassification.FormattingEnabled = True
        Me.cmbClassification.Location = New System.Drawing.Point(252, 264)
        Me.cmbClassification.Name = "cmbClassification"
        Me.cmbClassification.Size = New System.Drawing.Size(165, 21)
        Me.cmbClassification.TabIndex = 7
        '
        'btKeywords
        '
        Me.btKeywords.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177,Byte))
        Me.btKeywords.ForeColor = System.Drawing.Color.Black
        Me.btKeywords.Location = New System.Drawing.Point(390, 220)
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
        Me.btFolders.Location = New System.Drawing.Point(390, 159)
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
        Me.txtKeywords.Size = New System.Drawing.Size(362, 21)
        Me.txtKeywords.TabIndex = 99
        Me.txtKeywords.TabStop = False
        '
        'txtNote
        '
        Me.txtNote.Location = New System.Drawing.Point(25, 304)
        Me.txtNote.Multiline = True
        Me.txtNote.Name = "txtNote"
        Me.txtNote.Size = New System.Drawing.Size(392, 21)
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
        Me.txtFolder.Size = New System.Drawing.Size(362, 21)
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
        Me.cmbTemplate.Size = New System.Drawing.Size(244, 21)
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
        Me.cmbDocLib.Size = New System.Drawing.Size(384, 21)
        Me.cmbDocLib.Sorted = True
        Me.cmbDocLib.TabIndex = 11
        '
        'txtSubject
        '
        Me.txtSubject.BackColor = System.Drawing.Color.Yellow
        Me.txtSubject.Location = New System.Drawing.Point(25, 104)
        Me.txtSubject.Multiline = True
        Me.txtSubject.Name = "txtSubject"
        Me.txtSubject.Size = New System.Drawing.Size(392, 36)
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
        Me.PanelPermission.Size = New System.Drawing.Size(744, 6)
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
        'TabControl
        '
        Me.TabControl.Controls.Add(Me.TabPage1)
        Me.TabControl.Controls.Add(Me.TabPage3)
        Me.TabControl.Controls.Add(Me.TabPage4)
        Me.TabControl.HotTrack = True
        Me.TabControl.Location = New System.Drawing.Point(423, 49)
        Me.TabControl.Margin = New System.Windows.Forms.Padding(0)
        Me.TabControl.Name = "TabControl"
        Me.TabControl.Padding = New System.Drawing.Point(0, 0)
        Me.TabControl.RightToLeftLayout = True
        Me.TabControl.SelectedIndex = 0
        Me.TabControl.Size = New System.Drawing.Size(305, 352)
        Me.TabControl.TabIndex = 110
        Me.TabControl.TabStop = False
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.TabPage1.Controls.Add(Me.Panel4)
        Me.TabPage1.Controls.Add(Me.Panel3)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(297, 326)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Tag = "160"
        Me.TabPage1.Text = "addresse"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.txtAddresseeID)
        Me.Panel4.Controls.Add(Me.lblEmail)
        Me.Panel4.Controls.Add(Me.lblAddress)
        Me.Panel4.Controls.Add(Me.txtEmail)
        Me.Panel4.Controls.Add(Me.txtAddress)
        Me.Panel4.Controls.Add(Me.lblAddresse)
        Me.Panel4.Controls.Add(Me.txtAddressee)
        Me.Panel4.Location = New System.Drawing.Point(6, 12)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(137, 309)
        Me.Panel4.TabIndex = 13
        '
        'txtAddresseeID
        '
        Me.txtAddresseeID.Location = New System.Drawing.Point(8, 238)
        Me.txtAddresseeID.Name = "txtAddresseeID"
        Me.txtAddresseeID.Size = New System.Drawing.Size(82, 21)
        Me.txtAddresseeID.TabIndex = 6
        Me.txtAddresseeID.Visible = False
        '
        'lblEmail
        '
        Me.lblEmail.AutoSize = True
        Me.lblEmail.ForeColor = System.Drawing.Color.Blue
        Me.lblEmail.Location = New System.Drawing.Point(8, 180)
        Me.lblEmail.Name = "lblEmail"
        Me.lblEmail.Size = New System.Drawing.Size(31, 13)
        Me.lblEmail.TabIndex = 5
        Me.lblEmail.Tag = "27"
        Me.lblEmail.Text = "email"
        '
        'lblAddress
        '
        Me.lblAddress.AutoSize = True
        Me.lblAddress.ForeColor = System.Drawing.Color.Blue
        Me.lblAddress.Location = New System.Drawing.Point(8, 71)
        Me.lblAddress.Name = "lblAddress"
        Me.lblAddress.Size = New System.Drawing.Size(45, 13)
        Me.lblAddress.TabIndex = 4
        Me.lblAddress.Tag = "26"
        Me.lblAddress.Text = "address"
        '
        'txtEmail
        '
        Me.txtEmail.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.txtEmail.Location = New System.Drawing.Point(8, 196)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(121, 21)
        Me.txtEmail.TabIndex = 2
        Me.txtEmail.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtAddress
        '
        Me.txtAddress.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.txtAddress.Location = New System.Drawing.Point(8, 87)
        Me.txtAddress.Multiline = True
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.Size = New System.Drawing.Size(121, 75)
        Me.txtAddress.TabIndex = 1
        '
        'lblAddresse
        '
        Me.lblAddresse.AutoSize = True
        Me.lblAddresse.ForeColor = System.Drawing.Color.Blue
        Me.lblAddresse.Location = New System.Drawing.Point(8, 17)
        Me.lblAddresse.Name = "lblAddresse"
        Me.lblAddresse.Size = New System.Drawing.Size(50, 13)
        Me.lblAddresse.TabIndex = 3
        Me.lblAddresse.Tag = "25"
        Me.lblAddresse.Text = "full name"
        '
        'txtAddressee
        '
        Me.txtAddressee.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.txtAddressee.Location = New System.Drawing.Point(8, 33)
        Me.txtAddressee.Name = "txtAddressee"
        Me.txtAddressee.Size = New System.Drawing.Size(121, 21)
        Me.txtAddressee.TabIndex = 0
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.btRemoveAddressee)
        Me.Panel3.Controls.Add(Me.btAddNewAddresse)
        Me.Panel3.Controls.Add(Me.lbAddressees)
        Me.Panel3.Location = New System.Drawing.Point(6, 12)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(284, 309)
        Me.Panel3.TabIndex = 12
        Me.Panel3.Visible = False
        '
        'btRemoveAddressee
        '
        Me.btRemoveAddressee.Location = New System.Drawing.Point(158, 285)
        Me.btRemoveAddressee.Name = "btRemoveAddressee"
        Me.btRemoveAddressee.Size = New System.Drawing.Size(56, 21)
        Me.btRemoveAddressee.TabIndex = 8
        Me.btRemoveAddressee.Tag = "158"
        Me.btRemoveAddressee.Text = "Remove"
        Me.btRemoveAddressee.UseVisualStyleBackColor = True
        '
        'btAddNewAddresse
        '
        Me.btAddNewAddresse.Location = New System.Drawing.Point(220, 285)
        Me.btAddNewAddresse.Name = "btAddNewAddresse"
        Me.btAddNewAddresse.Size = New System.Drawing.Size(56, 21)
        Me.btAddNewAddresse.TabIndex = 7
        Me.btAddNewAddresse.Tag = "28"
        Me.btAddNewAddresse.Text = "add"
        Me.btAddNewAddresse.UseVisualStyleBackColor = True
        '
        'lbAddressees
        '
        Me.lbAddressees.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.lbAddressees.FormattingEnabled = True
        Me.lbAddressees.Location = New System.Drawing.Point(8, 7)
        Me.lbAddressees.Name = "lbAddressees"
        Me.lbAddressees.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lbAddressees.Size = New System.Drawing.Size(268, 277)
        Me.lbAddressees.Sorted = True
        Me.lbAddressees.TabIndex = 6
        Me.lbAddressees.TabStop = False
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.TabPage3.Controls.Add(Me.btClearSearchContacts)
        Me.TabPage3.Controls.Add(Me.pbSearch)
        Me.TabPage3.Controls.Add(Me.chkContacts)
        Me.TabPage3.Controls.Add(Me.lblSearchContact)
        Me.TabPage3.Controls.Add(Me.btAddToAddressee)
        Me.TabPage3.Controls.Add(Me.lbContacts)
        Me.TabPage3.Controls.Add(Me.txtSearchContact)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(297, 326)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Tag = "162"
        Me.TabPage3.Text = "contacts"
        '
        'btClearSearchContacts
        '
        Me.btClearSearchContacts.BackColor = System.Drawing.SystemColors.Window
        Me.btClearSearchContacts.FlatAppearance.BorderSize = 0
        Me.btClearSearchContacts.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btClearSearchContacts.ImageKey = "delete2.png"
        Me.btClearSearchContacts.ImageList = Me.ImageList16
        Me.btClearSearchContacts.Location = New System.Drawing.Point(266, 16)
        Me.btClearSearchContacts.Name = "btClearSearchContacts"
        Me.btClearSearchContacts.Size = New System.Drawing.Size(19, 19)
        Me.btClearSearchContacts.TabIndex = 165
        Me.btClearSearchContacts.UseVisualStyleBackColor = False
        Me.btClearSearchContacts.Visible = False
        '
        'ImageList16
        '
        Me.ImageList16.ImageStream = CType(resources.GetObject("ImageList16.ImageStream"),System.Windows.Forms.ImageListStreamer)
        Me.ImageList16.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList16.Images.SetKeyName(0, "delete2.png")
        '
        'pbSearch
        '
        Me.pbSearch.Image = CType(resources.GetObject("pbSearch.Image"),System.Drawing.Image)
        Me.pbSearch.Location = New System.Drawing.Point(13, 17)
        Me.pbSearch.Name = "pbSearch"
        Me.pbSearch.Size = New System.Drawing.Size(16, 16)
        Me.pbSearch.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbSearch.TabIndex = 164
        Me.pbSearch.TabStop = False
        '
        'chkContacts
        '
        Me.chkContacts.AutoSize = True
        Me.chkContacts.ForeColor = System.Drawing.Color.Blue
        Me.chkContacts.Location = New System.Drawing.Point(72, 302)
        Me.chkContacts.Name = "chkContacts"
        Me.chkContacts.Size = New System.Drawing.Size(119, 17)
        Me.chkContacts.TabIndex = 116
        Me.chkContacts.Tag = "331"
        Me.chkContacts.Text = "Show contacts only"
        Me.chkContacts.UseVisualStyleBackColor = True
        '
        'lblSearchContact
        '
        Me.lblSearchContact.AutoSize = True
        Me.lblSearchContact.ForeColor = System.Drawing.Color.Blue
        Me.lblSearchContact.Location = New System.Drawing.Point(242, 1)
        Me.lblSearchContact.Name = "lblSearchContact"
        Me.lblSearchContact.Size = New System.Drawing.Size(40, 13)
        Me.lblSearchContact.TabIndex = 115
        Me.lblSearchContact.Tag = "159"
        Me.lblSearchContact.Text = "Search"
        Me.lblSearchContact.Visible = False
        '
        'btAddToAddressee
        '
        Me.btAddToAddressee.Location = New System.Drawing.Point(10, 299)
        Me.btAddToAddressee.Name = "btAddToAddressee"
        Me.btAddToAddressee.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.btAddToAddressee.Size = New System.Drawing.Size(52, 21)
        Me.btAddToAddressee.TabIndex = 114
        Me.btAddToAddressee.Tag = "28"
        Me.btAddToAddressee.Text = "Add"
        Me.btAddToAddressee.UseVisualStyleBackColor = True
        '
        'lbContacts
        '
        Me.lbContacts.FormattingEnabled = True
        Me.lbContacts.Location = New System.Drawing.Point(10, 42)
        Me.lbContacts.Name = "lbContacts"
        Me.lbContacts.Size = New System.Drawing.Size(277, 251)
        Me.lbContacts.Sorted = True
        Me.lbContacts.TabIndex = 113
        '
        'txtSearchContact
        '
        Me.txtSearchContact.Location = New System.Drawing.Point(10, 15)
        Me.txtSearchContact.Name = "txtSearchContact"
        Me.txtSearchContact.Size = New System.Drawing.Size(277, 21)
        Me.txtSearchContact.TabIndex = 10
        Me.txtSearchContact.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TabPage4
        '
        Me.TabPage4.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage4.Controls.Add(Me.btClearSearchGroup)
        Me.TabPage4.Controls.Add(Me.pbSearchGroup)
        Me.TabPage4.Controls.Add(Me.btAddGroupToAddress)
        Me.TabPage4.Controls.Add(Me.lblSearchGroups)
        Me.TabPage4.Controls.Add(Me.txtSearchContactGroup)
        Me.TabPage4.Controls.Add(Me.lbGroups)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Margin = New System.Windows.Forms.Padding(0)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(297, 326)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Tag = "163"
        Me.TabPage4.Text = "groups and groups"
        '
        'btClearSearchGroup
        '
        Me.btClearSearchGroup.BackColor = System.Drawing.SystemColors.Window
        Me.btClearSearchGroup.FlatAppearance.BorderSize = 0
        Me.btClearSearchGroup.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btClearSearchGroup.ImageKey = "delete2.png"
        Me.btClearSearchGroup.ImageList = Me.ImageList16
        Me.btClearSearchGroup.Location = New System.Drawing.Point(268, 16)
        Me.btClearSearchGroup.Name = "btClearSearchGroup"
        Me.btClearSearchGroup.Size = New System.Drawing.Size(19, 19)
        Me.btClearSearchGroup.TabIndex = 166
        Me.btClearSearchGroup.UseVisualStyleBackColor = False
        Me.btClearSearchGroup.Visible = False
        '
        'pbSearchGroup
        '
        Me.pbSearchGroup.Image = CType(resources.GetObject("pbSearchGroup.Image"),System.Drawing.Image)
        Me.pbSearchGroup.Location = New System.Drawing.Point(10, 17)
        Me.pbSearchGroup.Name = "pbSearchGroup"
        Me.pbSearchGroup.Size = New System.Drawing.Size(16, 16)
        Me.pbSearchGroup.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbSearchGroup.TabIndex = 165
        Me.pbSearchGroup.TabStop = False
        '
        'btAddGroupToAddress
        '
        Me.btAddGroupToAddress.Location = New System.Drawing.Point(10, 299)
        Me.btAddGroupToAddress.Name = "btAddGroupToAddress"
        Me.btAddGroupToAddress.Size = New System.Drawing.Size(52, 21)
        Me.btAddGroupToAddress.TabIndex = 145
        Me.btAddGroupToAddress.Tag = "28"
        Me.btAddGroupToAddress.Text = "Add"
        Me.btAddGroupToAddress.UseVisualStyleBackColor = True
        '
        'lblSearchGroups
        '
        Me.lblSearchGroups.AutoSize = True
        Me.lblSearchGroups.ForeColor = System.Drawing.Color.Blue
        Me.lblSearchGroups.Location = New System.Drawing.Point(250, -1)
        Me.lblSearchGroups.Name = "lblSearchGroups"
        Me.lblSearchGroups.Size = New System.Drawing.Size(40, 13)
        Me.lblSearchGroups.TabIndex = 144
        Me.lblSearchGroups.Tag = "159"
        Me.lblSearchGroups.Text = "Search"
        Me.lblSearchGroups.Visible = False
        '
        'txtSearchContactGroup
        '
        Me.txtSearchContactGroup.Location = New System.Drawing.Point(10, 15)
        Me.txtSearchContactGroup.Name = "txtSearchContactGroup"
        Me.txtSearchContactGroup.Size = New System.Drawing.Size(277, 21)
        Me.txtSearchContactGroup.TabIndex = 143
        Me.txtSearchContactGroup.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbGroups
        '
        Me.lbGroups.FormattingEnabled = True
        Me.lbGroups.Location = New System.Drawing.Point(10, 42)
        Me.lbGroups.Name = "lbGroups"
        Me.lbGroups.Size = New System.Drawing.Size(277, 251)
        Me.lbGroups.Sorted = True
        Me.lbGroups.TabIndex = 122
        Me.lbGroups.TabStop = False
        '
        'chkAddresseeList
        '
        Me.chkAddresseeList.AutoSize = True
        Me.chkAddresseeList.ForeColor = System.Drawing.Color.Blue
        Me.chkAddresseeList.Location = New System.Drawing.Point(423, 406)
        Me.chkAddresseeList.Name = "chkAddresseeList"
        Me.chkAddresseeList.Size = New System.Drawing.Size(73, 17)
        Me.chkAddresseeList.TabIndex = 112
        Me.chkAddresseeList.TabStop = False
        Me.chkAddresseeList.Tag = "157"
        Me.chkAddresseeList.Text = "create list"
        Me.chkAddresseeList.UseVisualStyleBackColor = True
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.Panel5.Location = New System.Drawing.Point(15, 338)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(402, 102)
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
        'frOutletter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(743, 492)
        Me.ControlBox = False
        Me.Controls.Add(Me.imgAlert1)
        Me.Controls.Add(Me.btMore)
        Me.Controls.Add(Me.TabControl)
        Me.Controls.Add(Me.lblFolderDescription)
        Me.Controls.Add(Me.chkAddresseeList)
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
        Me.Name = "frOutletter"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frOutLetter"
        Me.Panel1.ResumeLayout(false)
        Me.Panel2.ResumeLayout(false)
        Me.Panel2.PerformLayout
        CType(Me.imgHelp,System.ComponentModel.ISupportInitialize).EndInit
        Me.TabControl.ResumeLayout(false)
        Me.TabPage1.ResumeLayout(false)
        Me.Panel4.ResumeLayout(false)
        Me.Panel4.PerformLayout
        Me.Panel3.ResumeLayout(false)
        Me.TabPage3.ResumeLayout(false)
        Me.TabPage3.PerformLayout
        CType(Me.pbSearch,System.ComponentModel.ISupportInitialize).EndInit
        Me.TabPage4.ResumeLayout(false)
        Me.TabPage4.PerformLayout
        CType(Me.pbSearchGroup,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.btMore,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.imgAlert1,System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Friend WithEvents btNew As System.Windows.Forms.Button
    Friend WithEvents btOpenDoc As System.Windows.Forms.Button
    Friend WithEvents btClose As System.Windows.Forms.Button
    Friend WithEvents btWord As System.Windows.Forms.Button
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
    Friend WithEvents TabControl As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents txtAddress As System.Windows.Forms.TextBox
    Friend WithEvents txtAddressee As System.Windows.Forms.TextBox
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents lblEmail As System.Windows.Forms.Label
    Friend WithEvents lblAddress As System.Windows.Forms.Label
    Friend WithEvents lblAddresse As System.Windows.Forms.Label
    Friend WithEvents chkAddresseeList As System.Windows.Forms.CheckBox
    Friend WithEvents txtSearchContact As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents lbAddressees As System.Windows.Forms.ListBox
    Friend WithEvents lbContacts As System.Windows.Forms.ListBox
    Friend WithEvents btAddToAddressee As System.Windows.Forms.Button
    Friend WithEvents btRemoveAddressee As System.Windows.Forms.Button
    Friend WithEvents btAddNewAddresse As System.Windows.Forms.Button
    Friend WithEvents txtAddresseeID As System.Windows.Forms.TextBox
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents lblSearchContact As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lbGroups As System.Windows.Forms.ListBox
    Friend WithEvents lblSearchGroups As System.Windows.Forms.Label
    Friend WithEvents txtSearchContactGroup As System.Windows.Forms.TextBox
    Friend WithEvents btAddGroupToAddress As System.Windows.Forms.Button
    Friend WithEvents btMore As System.Windows.Forms.PictureBox
    Friend WithEvents imgAlert1 As System.Windows.Forms.PictureBox
    Friend WithEvents imgHelp As System.Windows.Forms.PictureBox
    Friend WithEvents chkContacts As System.Windows.Forms.CheckBox
    Friend WithEvents pbSearch As System.Windows.Forms.PictureBox
    Friend WithEvents btClearSearchContacts As System.Windows.Forms.Button
    Friend WithEvents ImageList16 As System.Windows.Forms.ImageList
    Friend WithEvents btClearSearchGroup As System.Windows.Forms.Button
    Friend WithEvents pbSearchGroup As System.Windows.Forms.PictureBox
End Class
