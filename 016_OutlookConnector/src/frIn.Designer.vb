<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frIn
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frIn))
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.chkEmail = New System.Windows.Forms.CheckBox()
        Me.lblCareOf = New System.Windows.Forms.Label()
        Me.cmbCareOf = New System.Windows.Forms.ComboBox()
        Me.lblClassification = New System.Windows.Forms.Label()
        Me.cmbClassification = New System.Windows.Forms.ComboBox()
        Me.lblRef = New System.Windows.Forms.Label()
        Me.txtRef = New System.Windows.Forms.TextBox()
        Me.chkAttachments = New System.Windows.Forms.CheckBox()
        Me.lblSender = New System.Windows.Forms.Label()
        Me.txtSender = New System.Windows.Forms.TextBox()
        Me.lblReceivedDate = New System.Windows.Forms.Label()
        Me.dtReceived = New System.Windows.Forms.DateTimePicker()
        Me.lblMailDate = New System.Windows.Forms.Label()
        Me.dtEmail = New System.Windows.Forms.DateTimePicker()
        Me.lblFolderDescription = New System.Windows.Forms.Label()
        Me.lblTaskDate = New System.Windows.Forms.Label()
        Me.txtFolder = New System.Windows.Forms.TextBox()
        Me.txtCabinet = New System.Windows.Forms.TextBox()
        Me.chkAddToTask = New System.Windows.Forms.CheckBox()
        Me.btFolder = New System.Windows.Forms.Button()
        Me.cmbDocLib = New System.Windows.Forms.ComboBox()
        Me.lblDocLib = New System.Windows.Forms.Label()
        Me.lblWriter = New System.Windows.Forms.Label()
        Me.lblFolder = New System.Windows.Forms.Label()
        Me.cmbWriter = New System.Windows.Forms.ComboBox()
        Me.txtSubject = New System.Windows.Forms.TextBox()
        Me.dtTaskDate = New System.Windows.Forms.DateTimePicker()
        Me.lblSubject = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.btDeleteSearchKeywords = New System.Windows.Forms.Button()
        Me.ImageList16 = New System.Windows.Forms.ImageList(Me.components)
        Me.btSearchKeywords = New System.Windows.Forms.Button()
        Me.txtSearchKeyword = New System.Windows.Forms.TextBox()
        Me.btRemove = New System.Windows.Forms.Button()
        Me.btAdd = New System.Windows.Forms.Button()
        Me.lblKeyWordCategories = New System.Windows.Forms.Label()
        Me.lblDocKeywords = New System.Windows.Forms.Label()
        Me.cmbKeyWordCategories = New System.Windows.Forms.ComboBox()
        Me.lstDocKeywords = New System.Windows.Forms.ListBox()
        Me.lstKeywords = New System.Windows.Forms.ListBox()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.btAddToExistinCard = New System.Windows.Forms.Button()
        Me.lblCardID = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblInSubject = New System.Windows.Forms.Label()
        Me.lblInFolder = New System.Windows.Forms.Label()
        Me.lblInternalFolder = New System.Windows.Forms.Label()
        Me.lblInternalSubject = New System.Windows.Forms.Label()
        Me.lblOutFolder = New System.Windows.Forms.Label()
        Me.lblOutSubject = New System.Windows.Forms.Label()
        Me.opInternal = New System.Windows.Forms.RadioButton()
        Me.opIn = New System.Windows.Forms.RadioButton()
        Me.opOut = New System.Windows.Forms.RadioButton()
        Me.btCardID = New System.Windows.Forms.Button()
        Me.txtCardID = New System.Windows.Forms.TextBox()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.lstAttachments = New System.Windows.Forms.ListBox()
        Me.btTasks = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.rbHTML = New System.Windows.Forms.RadioButton()
        Me.rbMSG = New System.Windows.Forms.RadioButton()
        Me.rbTXT = New System.Windows.Forms.RadioButton()
        Me.btClose = New System.Windows.Forms.Button()
        Me.lblHeader = New System.Windows.Forms.Label()
        Me.btAddToCyraNia = New System.Windows.Forms.Button()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.btAbout = New System.Windows.Forms.Button()
        Me.LabelVersion = New System.Windows.Forms.Label()
        Me.chkZip = New System.Windows.Forms.CheckBox()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl1.HotTrack = True
        Me.TabControl1.ItemSize = New System.Drawing.Size(150, 25)
        Me.TabControl1.Location = New System.Drawing.Point(8, 32)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.Padding = New System.Drawing.Point(25, 3)
        Me.TabControl1.RightToLeftLayout = True
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.ShowToolTips = True
        Me.TabControl1.Size = New System.Drawing.Size(599, 380)
        Me.TabControl1.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.TabControl1.TabIndex = 0
        Me.TabControl1.Tag = "97"
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TabPage1.Controls.Add(Me.chkEmail)
        Me.TabPage1.Controls.Add(Me.lblCareOf)
        Me.TabPage1.Controls.Add(Me.cmbCareOf)
        Me.TabPage1.Controls.Add(Me.lblClassification)
        Me.TabPage1.Controls.Add(Me.cmbClassification)
        Me.TabPage1.Controls.Add(Me.lblRef)
        Me.TabPage1.Controls.Add(Me.txtRef)
        Me.TabPage1.Controls.Add(Me.chkAttachments)
        Me.TabPage1.Controls.Add(Me.lblSender)
        Me.TabPage1.Controls.Add(Me.txtSender)
        Me.TabPage1.Controls.Add(Me.lblReceivedDate)
        Me.TabPage1.Controls.Add(Me.dtReceived)
        Me.TabPage1.Controls.Add(Me.lblMailDate)
        Me.TabPage1.Controls.Add(Me.dtEmail)
        Me.TabPage1.Controls.Add(Me.lblFolderDescription)
        Me.TabPage1.Controls.Add(Me.lblTaskDate)
        Me.TabPage1.Controls.Add(Me.txtFolder)
        Me.TabPage1.Controls.Add(Me.txtCabinet)
        Me.TabPage1.Controls.Add(Me.chkAddToTask)
        Me.TabPage1.Controls.Add(Me.btFolder)
        Me.TabPage1.Controls.Add(Me.cmbDocLib)
        Me.TabPage1.Controls.Add(Me.lblDocLib)
        Me.TabPage1.Controls.Add(Me.lblWriter)
        Me.TabPage1.Controls.Add(Me.lblFolder)
        Me.TabPage1.Controls.Add(Me.cmbWriter)
        Me.TabPage1.Controls.Add(Me.txtSubject)
        Me.TabPage1.Controls.Add(Me.dtTaskDate)
        Me.TabPage1.Controls.Add(Me.lblSubject)
        Me.TabPage1.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.TabPage1.Location = New System.Drawing.Point(4, 29)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(591, 347)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Tag = "41"
        Me.TabPage1.Text = "TabPage1"
        '
        'chkEmail
        '
        Me.chkEmail.AutoCheck = False
        Me.chkEmail.AutoSize = True
        Me.chkEmail.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEmail.ForeColor = System.Drawing.Color.Blue
        Me.chkEmail.Location = New System.Drawing.Point(15, 291)
        Me.chkEmail.Name = "chkEmail"
        Me.chkEmail.Size = New System.Drawing.Size(94, 17)
        Me.chkEmail.TabIndex = 31
        Me.chkEmail.Tag = "108"
        Me.chkEmail.Text = "add email only"
        Me.chkEmail.UseVisualStyleBackColor = True
        '
        'lblCareOf
        '
        Me.lblCareOf.AutoSize = True
        Me.lblCareOf.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblCareOf.ForeColor = System.Drawing.Color.Blue
        Me.lblCareOf.Location = New System.Drawing.Point(432, 236)
        Me.lblCareOf.Name = "lblCareOf"
        Me.lblCareOf.Size = New System.Drawing.Size(45, 13)
        Me.lblCareOf.TabIndex = 30
        Me.lblCareOf.Tag = "11"
        Me.lblCareOf.Text = "Care Of"
        '
        'cmbCareOf
        '
        Me.cmbCareOf.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.cmbCareOf.FormattingEnabled = True
        Me.cmbCareOf.Location = New System.Drawing.Point(434, 254)
        Me.cmbCareOf.MaxDropDownItems = 16
        Me.cmbCareOf.Name = "cmbCareOf"
        Me.cmbCareOf.Size = New System.Drawing.Size(141, 21)
        Me.cmbCareOf.Sorted = True
        Me.cmbCareOf.TabIndex = 29
        Me.cmbCareOf.Tag = ""
        '
        'lblClassification
        '
        Me.lblClassification.AutoSize = True
        Me.lblClassification.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblClassification.ForeColor = System.Drawing.Color.Blue
        Me.lblClassification.Location = New System.Drawing.Point(208, 236)
        Me.lblClassification.Name = "lblClassification"
        Me.lblClassification.Size = New System.Drawing.Size(69, 13)
        Me.lblClassification.TabIndex = 28
        Me.lblClassification.Tag = "104"
        Me.lblClassification.Text = "Classification"
        '
        'cmbClassification
        '
        Me.cmbClassification.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.cmbClassification.FormattingEnabled = True
        Me.cmbClassification.Location = New System.Drawing.Point(208, 254)
        Me.cmbClassification.MaxDropDownItems = 16
        Me.cmbClassification.Name = "cmbClassification"
        Me.cmbClassification.Size = New System.Drawing.Size(202, 21)
        Me.cmbClassification.Sorted = True
        Me.cmbClassification.TabIndex = 27
        Me.cmbClassification.Tag = ""
        '
        'lblRef
        '
        Me.lblRef.AutoSize = True
        Me.lblRef.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblRef.ForeColor = System.Drawing.Color.Blue
        Me.lblRef.Location = New System.Drawing.Point(15, 183)
        Me.lblRef.Name = "lblRef"
        Me.lblRef.Size = New System.Drawing.Size(57, 13)
        Me.lblRef.TabIndex = 26
        Me.lblRef.Tag = "43"
        Me.lblRef.Text = "Reference"
        Me.lblRef.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtRef
        '
        Me.txtRef.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.txtRef.Location = New System.Drawing.Point(15, 202)
        Me.txtRef.Name = "txtRef"
        Me.txtRef.Size = New System.Drawing.Size(220, 21)
        Me.txtRef.TabIndex = 25
        Me.txtRef.Text = "test"
        '
        'chkAttachments
        '
        Me.chkAttachments.AutoCheck = False
        Me.chkAttachments.AutoSize = True
        Me.chkAttachments.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAttachments.ForeColor = System.Drawing.Color.Blue
        Me.chkAttachments.Location = New System.Drawing.Point(15, 314)
        Me.chkAttachments.Name = "chkAttachments"
        Me.chkAttachments.Size = New System.Drawing.Size(130, 17)
        Me.chkAttachments.TabIndex = 9
        Me.chkAttachments.Tag = "19"
        Me.chkAttachments.Text = "add attachments only"
        Me.chkAttachments.UseVisualStyleBackColor = True
        '
        'lblSender
        '
        Me.lblSender.AutoSize = True
        Me.lblSender.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblSender.ForeColor = System.Drawing.Color.Blue
        Me.lblSender.Location = New System.Drawing.Point(20, 71)
        Me.lblSender.Name = "lblSender"
        Me.lblSender.Size = New System.Drawing.Size(41, 13)
        Me.lblSender.TabIndex = 24
        Me.lblSender.Tag = "24"
        Me.lblSender.Text = "Sender"
        '
        'txtSender
        '
        Me.txtSender.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.txtSender.Location = New System.Drawing.Point(18, 89)
        Me.txtSender.Name = "txtSender"
        Me.txtSender.Size = New System.Drawing.Size(554, 21)
        Me.txtSender.TabIndex = 1
        Me.txtSender.Text = "test"
        '
        'lblReceivedDate
        '
        Me.lblReceivedDate.AutoSize = True
        Me.lblReceivedDate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblReceivedDate.ForeColor = System.Drawing.Color.Blue
        Me.lblReceivedDate.Location = New System.Drawing.Point(431, 184)
        Me.lblReceivedDate.Name = "lblReceivedDate"
        Me.lblReceivedDate.Size = New System.Drawing.Size(66, 13)
        Me.lblReceivedDate.TabIndex = 22
        Me.lblReceivedDate.Tag = "96"
        Me.lblReceivedDate.Text = "Received on"
        Me.lblReceivedDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dtReceived
        '
        Me.dtReceived.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.dtReceived.Location = New System.Drawing.Point(431, 202)
        Me.dtReceived.Name = "dtReceived"
        Me.dtReceived.Size = New System.Drawing.Size(144, 21)
        Me.dtReceived.TabIndex = 6
        '
        'lblMailDate
        '
        Me.lblMailDate.AutoSize = True
        Me.lblMailDate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblMailDate.ForeColor = System.Drawing.Color.Blue
        Me.lblMailDate.Location = New System.Drawing.Point(266, 184)
        Me.lblMailDate.Name = "lblMailDate"
        Me.lblMailDate.Size = New System.Drawing.Size(56, 13)
        Me.lblMailDate.TabIndex = 20
        Me.lblMailDate.Tag = "95"
        Me.lblMailDate.Text = "Email date"
        Me.lblMailDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dtEmail
        '
        Me.dtEmail.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.dtEmail.Location = New System.Drawing.Point(266, 202)
        Me.dtEmail.Name = "dtEmail"
        Me.dtEmail.Size = New System.Drawing.Size(144, 21)
        Me.dtEmail.TabIndex = 5
        '
        'lblFolderDescription
        '
        Me.lblFolderDescription.AutoSize = True
        Me.lblFolderDescription.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblFolderDescription.ForeColor = System.Drawing.Color.Blue
        Me.lblFolderDescription.Location = New System.Drawing.Point(18, 160)
        Me.lblFolderDescription.Name = "lblFolderDescription"
        Me.lblFolderDescription.Size = New System.Drawing.Size(92, 13)
        Me.lblFolderDescription.TabIndex = 17
        Me.lblFolderDescription.Tag = ""
        Me.lblFolderDescription.Text = "Folder description"
        '
        'lblTaskDate
        '
        Me.lblTaskDate.AutoSize = True
        Me.lblTaskDate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblTaskDate.ForeColor = System.Drawing.Color.Blue
        Me.lblTaskDate.Location = New System.Drawing.Point(431, 296)
        Me.lblTaskDate.Name = "lblTaskDate"
        Me.lblTaskDate.Size = New System.Drawing.Size(64, 13)
        Me.lblTaskDate.TabIndex = 14
        Me.lblTaskDate.Tag = "50"
        Me.lblTaskDate.Text = "Target date"
        Me.lblTaskDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtFolder
        '
        Me.txtFolder.BackColor = System.Drawing.SystemColors.Window
        Me.txtFolder.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.txtFolder.ForeColor = System.Drawing.Color.Blue
        Me.txtFolder.Location = New System.Drawing.Point(18, 136)
        Me.txtFolder.Name = "txtFolder"
        Me.txtFolder.ReadOnly = True
        Me.txtFolder.Size = New System.Drawing.Size(523, 21)
        Me.txtFolder.TabIndex = 3
        '
        'txtCabinet
        '
        Me.txtCabinet.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.txtCabinet.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCabinet.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCabinet.Location = New System.Drawing.Point(469, 116)
        Me.txtCabinet.Name = "txtCabinet"
        Me.txtCabinet.Size = New System.Drawing.Size(103, 15)
        Me.txtCabinet.TabIndex = 18
        Me.txtCabinet.Visible = False
        '
        'chkAddToTask
        '
        Me.chkAddToTask.AutoSize = True
        Me.chkAddToTask.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.chkAddToTask.ForeColor = System.Drawing.Color.Blue
        Me.chkAddToTask.Location = New System.Drawing.Point(290, 316)
        Me.chkAddToTask.Name = "chkAddToTask"
        Me.chkAddToTask.Size = New System.Drawing.Size(135, 17)
        Me.chkAddToTask.TabIndex = 7
        Me.chkAddToTask.Tag = "16"
        Me.chkAddToTask.Text = "Add to outlook task list"
        Me.chkAddToTask.UseVisualStyleBackColor = True
        '
        'btFolder
        '
        Me.btFolder.AutoSize = True
        Me.btFolder.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btFolder.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btFolder.Location = New System.Drawing.Point(545, 135)
        Me.btFolder.Name = "btFolder"
        Me.btFolder.Size = New System.Drawing.Size(27, 23)
        Me.btFolder.TabIndex = 12
        Me.btFolder.Text = "..."
        Me.btFolder.UseVisualStyleBackColor = False
        '
        'cmbDocLib
        '
        Me.cmbDocLib.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.cmbDocLib.FormattingEnabled = True
        Me.cmbDocLib.Location = New System.Drawing.Point(15, 254)
        Me.cmbDocLib.MaxDropDownItems = 16
        Me.cmbDocLib.Name = "cmbDocLib"
        Me.cmbDocLib.Size = New System.Drawing.Size(174, 21)
        Me.cmbDocLib.Sorted = True
        Me.cmbDocLib.TabIndex = 4
        '
        'lblDocLib
        '
        Me.lblDocLib.AutoSize = True
        Me.lblDocLib.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblDocLib.ForeColor = System.Drawing.Color.Blue
        Me.lblDocLib.Location = New System.Drawing.Point(18, 236)
        Me.lblDocLib.Name = "lblDocLib"
        Me.lblDocLib.Size = New System.Drawing.Size(88, 13)
        Me.lblDocLib.TabIndex = 12
        Me.lblDocLib.Tag = "44"
        Me.lblDocLib.Text = "Document library"
        '
        'lblWriter
        '
        Me.lblWriter.AutoSize = True
        Me.lblWriter.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblWriter.ForeColor = System.Drawing.Color.Blue
        Me.lblWriter.Location = New System.Drawing.Point(18, 71)
        Me.lblWriter.Name = "lblWriter"
        Me.lblWriter.Size = New System.Drawing.Size(37, 13)
        Me.lblWriter.TabIndex = 5
        Me.lblWriter.Tag = "20"
        Me.lblWriter.Text = "Writer"
        '
        'lblFolder
        '
        Me.lblFolder.AutoSize = True
        Me.lblFolder.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblFolder.ForeColor = System.Drawing.Color.Blue
        Me.lblFolder.Location = New System.Drawing.Point(18, 121)
        Me.lblFolder.Name = "lblFolder"
        Me.lblFolder.Size = New System.Drawing.Size(37, 13)
        Me.lblFolder.TabIndex = 15
        Me.lblFolder.Tag = "51"
        Me.lblFolder.Text = "Folder"
        '
        'cmbWriter
        '
        Me.cmbWriter.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbWriter.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbWriter.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.cmbWriter.FormattingEnabled = True
        Me.cmbWriter.Location = New System.Drawing.Point(18, 89)
        Me.cmbWriter.MaxDropDownItems = 16
        Me.cmbWriter.Name = "cmbWriter"
        Me.cmbWriter.Size = New System.Drawing.Size(554, 21)
        Me.cmbWriter.TabIndex = 2
        '
        'txtSubject
        '
        Me.txtSubject.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.txtSubject.Location = New System.Drawing.Point(18, 22)
        Me.txtSubject.Multiline = True
        Me.txtSubject.Name = "txtSubject"
        Me.txtSubject.Size = New System.Drawing.Size(554, 41)
        Me.txtSubject.TabIndex = 0
        Me.txtSubject.Text = "test"
        '
        'dtTaskDate
        '
        Me.dtTaskDate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.dtTaskDate.Location = New System.Drawing.Point(431, 314)
        Me.dtTaskDate.Name = "dtTaskDate"
        Me.dtTaskDate.Size = New System.Drawing.Size(144, 21)
        Me.dtTaskDate.TabIndex = 8
        '
        'lblSubject
        '
        Me.lblSubject.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblSubject.ForeColor = System.Drawing.Color.Blue
        Me.lblSubject.Location = New System.Drawing.Point(18, 6)
        Me.lblSubject.Name = "lblSubject"
        Me.lblSubject.Size = New System.Drawing.Size(43, 13)
        Me.lblSubject.TabIndex = 0
        Me.lblSubject.Tag = "21"
        Me.lblSubject.Text = "Subject"
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage2.Controls.Add(Me.btDeleteSearchKeywords)
        Me.TabPage2.Controls.Add(Me.btSearchKeywords)
        Me.TabPage2.Controls.Add(Me.txtSearchKeyword)
        Me.TabPage2.Controls.Add(Me.btRemove)
        Me.TabPage2.Controls.Add(Me.btAdd)
        Me.TabPage2.Controls.Add(Me.lblKeyWordCategories)
        Me.TabPage2.Controls.Add(Me.lblDocKeywords)
        Me.TabPage2.Controls.Add(Me.cmbKeyWordCategories)
        Me.TabPage2.Controls.Add(Me.lstDocKeywords)
        Me.TabPage2.Controls.Add(Me.lstKeywords)
        Me.TabPage2.Location = New System.Drawing.Point(4, 29)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(591, 347)
        Me.TabPage2.TabIndex = 3
        Me.TabPage2.Tag = "37"
        Me.TabPage2.Text = "TabPage2"
        '
        'btDeleteSearchKeywords
        '
        Me.btDeleteSearchKeywords.BackColor = System.Drawing.SystemColors.Window
        Me.btDeleteSearchKeywords.FlatAppearance.BorderSize = 0
        Me.btDeleteSearchKeywords.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btDeleteSearchKeywords.ImageKey = "delete2.png"
        Me.btDeleteSearchKeywords.ImageList = Me.ImageList16
        Me.btDeleteSearchKeywords.Location = New System.Drawing.Point(16, 50)
        Me.btDeleteSearchKeywords.Name = "btDeleteSearchKeywords"
        Me.btDeleteSearchKeywords.Size = New System.Drawing.Size(16, 16)
        Me.btDeleteSearchKeywords.TabIndex = 147
        Me.btDeleteSearchKeywords.UseVisualStyleBackColor = False
        Me.btDeleteSearchKeywords.Visible = False
        '
        'ImageList16
        '
        Me.ImageList16.ImageStream = CType(resources.GetObject("ImageList16.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList16.TransparentColor = System.Drawing.Color.White
        Me.ImageList16.Images.SetKeyName(0, "folder")
        Me.ImageList16.Images.SetKeyName(1, "Delete_1.ico")
        Me.ImageList16.Images.SetKeyName(2, "Redo.ico")
        Me.ImageList16.Images.SetKeyName(3, "folder.png")
        Me.ImageList16.Images.SetKeyName(4, "folder_orange_open.png")
        Me.ImageList16.Images.SetKeyName(5, "folder_yellow.png")
        Me.ImageList16.Images.SetKeyName(6, "folder_green_open.png")
        Me.ImageList16.Images.SetKeyName(7, "lock")
        Me.ImageList16.Images.SetKeyName(8, "data_forbidden.png")
        Me.ImageList16.Images.SetKeyName(9, "delete2.png")
        Me.ImageList16.Images.SetKeyName(10, "view.png")
        '
        'btSearchKeywords
        '
        Me.btSearchKeywords.FlatAppearance.BorderSize = 0
        Me.btSearchKeywords.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btSearchKeywords.ImageKey = "view.png"
        Me.btSearchKeywords.ImageList = Me.ImageList16
        Me.btSearchKeywords.Location = New System.Drawing.Point(253, 46)
        Me.btSearchKeywords.Name = "btSearchKeywords"
        Me.btSearchKeywords.Size = New System.Drawing.Size(23, 23)
        Me.btSearchKeywords.TabIndex = 146
        Me.btSearchKeywords.UseVisualStyleBackColor = True
        '
        'txtSearchKeyword
        '
        Me.txtSearchKeyword.Location = New System.Drawing.Point(16, 48)
        Me.txtSearchKeyword.Name = "txtSearchKeyword"
        Me.txtSearchKeyword.Size = New System.Drawing.Size(231, 21)
        Me.txtSearchKeyword.TabIndex = 144
        Me.txtSearchKeyword.TabStop = False
        Me.txtSearchKeyword.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btRemove
        '
        Me.btRemove.Location = New System.Drawing.Point(286, 197)
        Me.btRemove.Name = "btRemove"
        Me.btRemove.Size = New System.Drawing.Size(22, 21)
        Me.btRemove.TabIndex = 6
        Me.btRemove.Text = "<"
        Me.btRemove.UseVisualStyleBackColor = True
        '
        'btAdd
        '
        Me.btAdd.Location = New System.Drawing.Point(286, 170)
        Me.btAdd.Name = "btAdd"
        Me.btAdd.Size = New System.Drawing.Size(22, 21)
        Me.btAdd.TabIndex = 5
        Me.btAdd.Text = ">"
        Me.btAdd.UseVisualStyleBackColor = True
        '
        'lblKeyWordCategories
        '
        Me.lblKeyWordCategories.AutoSize = True
        Me.lblKeyWordCategories.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKeyWordCategories.ForeColor = System.Drawing.Color.Blue
        Me.lblKeyWordCategories.Location = New System.Drawing.Point(16, 5)
        Me.lblKeyWordCategories.Name = "lblKeyWordCategories"
        Me.lblKeyWordCategories.Size = New System.Drawing.Size(38, 13)
        Me.lblKeyWordCategories.TabIndex = 4
        Me.lblKeyWordCategories.Tag = "6"
        Me.lblKeyWordCategories.Text = "Label3"
        '
        'lblDocKeywords
        '
        Me.lblDocKeywords.AutoEllipsis = True
        Me.lblDocKeywords.AutoSize = True
        Me.lblDocKeywords.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDocKeywords.ForeColor = System.Drawing.Color.Blue
        Me.lblDocKeywords.Location = New System.Drawing.Point(318, 75)
        Me.lblDocKeywords.Name = "lblDocKeywords"
        Me.lblDocKeywords.Size = New System.Drawing.Size(38, 13)
        Me.lblDocKeywords.TabIndex = 3
        Me.lblDocKeywords.Tag = "36"
        Me.lblDocKeywords.Text = "Label2"
        '
        'cmbKeyWordCategories
        '
        Me.cmbKeyWordCategories.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbKeyWordCategories.FormattingEnabled = True
        Me.cmbKeyWordCategories.Location = New System.Drawing.Point(16, 24)
        Me.cmbKeyWordCategories.Name = "cmbKeyWordCategories"
        Me.cmbKeyWordCategories.Size = New System.Drawing.Size(260, 21)
        Me.cmbKeyWordCategories.TabIndex = 2
        '
        'lstDocKeywords
        '
        Me.lstDocKeywords.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstDocKeywords.FormattingEnabled = True
        Me.lstDocKeywords.Location = New System.Drawing.Point(318, 93)
        Me.lstDocKeywords.Name = "lstDocKeywords"
        Me.lstDocKeywords.Size = New System.Drawing.Size(260, 225)
        Me.lstDocKeywords.TabIndex = 1
        '
        'lstKeywords
        '
        Me.lstKeywords.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstKeywords.FormattingEnabled = True
        Me.lstKeywords.Location = New System.Drawing.Point(16, 93)
        Me.lstKeywords.Name = "lstKeywords"
        Me.lstKeywords.Size = New System.Drawing.Size(260, 225)
        Me.lstKeywords.TabIndex = 0
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TabPage3.Controls.Add(Me.btAddToExistinCard)
        Me.TabPage3.Controls.Add(Me.lblCardID)
        Me.TabPage3.Controls.Add(Me.GroupBox1)
        Me.TabPage3.Controls.Add(Me.btCardID)
        Me.TabPage3.Controls.Add(Me.txtCardID)
        Me.TabPage3.Location = New System.Drawing.Point(4, 29)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(591, 347)
        Me.TabPage3.TabIndex = 4
        Me.TabPage3.Tag = "97"
        Me.TabPage3.Text = "TabPage3"
        '
        'btAddToExistinCard
        '
        Me.btAddToExistinCard.AutoEllipsis = True
        Me.btAddToExistinCard.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btAddToExistinCard.Location = New System.Drawing.Point(34, 302)
        Me.btAddToExistinCard.Name = "btAddToExistinCard"
        Me.btAddToExistinCard.Size = New System.Drawing.Size(134, 29)
        Me.btAddToExistinCard.TabIndex = 9
        Me.btAddToExistinCard.TabStop = False
        Me.btAddToExistinCard.Tag = "102"
        Me.btAddToExistinCard.Text = "Add to selected card "
        Me.btAddToExistinCard.UseVisualStyleBackColor = False
        '
        'lblCardID
        '
        Me.lblCardID.AutoSize = True
        Me.lblCardID.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCardID.ForeColor = System.Drawing.Color.Blue
        Me.lblCardID.Location = New System.Drawing.Point(37, 25)
        Me.lblCardID.Name = "lblCardID"
        Me.lblCardID.Size = New System.Drawing.Size(217, 13)
        Me.lblCardID.TabIndex = 3
        Me.lblCardID.Tag = "98"
        Me.lblCardID.Text = "Type the SN of the Card and select it's type"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox1.CausesValidation = False
        Me.GroupBox1.Controls.Add(Me.lblInSubject)
        Me.GroupBox1.Controls.Add(Me.lblInFolder)
        Me.GroupBox1.Controls.Add(Me.lblInternalFolder)
        Me.GroupBox1.Controls.Add(Me.lblInternalSubject)
        Me.GroupBox1.Controls.Add(Me.lblOutFolder)
        Me.GroupBox1.Controls.Add(Me.lblOutSubject)
        Me.GroupBox1.Controls.Add(Me.opInternal)
        Me.GroupBox1.Controls.Add(Me.opIn)
        Me.GroupBox1.Controls.Add(Me.opOut)
        Me.GroupBox1.ForeColor = System.Drawing.Color.Blue
        Me.GroupBox1.Location = New System.Drawing.Point(34, 70)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(533, 226)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        '
        'lblInSubject
        '
        Me.lblInSubject.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInSubject.ForeColor = System.Drawing.Color.Blue
        Me.lblInSubject.Location = New System.Drawing.Point(37, 114)
        Me.lblInSubject.Name = "lblInSubject"
        Me.lblInSubject.Size = New System.Drawing.Size(422, 13)
        Me.lblInSubject.TabIndex = 8
        Me.lblInSubject.Text = "Label7"
        '
        'lblInFolder
        '
        Me.lblInFolder.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInFolder.ForeColor = System.Drawing.Color.Blue
        Me.lblInFolder.Location = New System.Drawing.Point(37, 136)
        Me.lblInFolder.Name = "lblInFolder"
        Me.lblInFolder.Size = New System.Drawing.Size(422, 13)
        Me.lblInFolder.TabIndex = 7
        Me.lblInFolder.Text = "Label6"
        '
        'lblInternalFolder
        '
        Me.lblInternalFolder.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInternalFolder.ForeColor = System.Drawing.Color.Blue
        Me.lblInternalFolder.Location = New System.Drawing.Point(37, 203)
        Me.lblInternalFolder.Name = "lblInternalFolder"
        Me.lblInternalFolder.Size = New System.Drawing.Size(422, 13)
        Me.lblInternalFolder.TabIndex = 6
        Me.lblInternalFolder.Text = "Label5"
        '
        'lblInternalSubject
        '
        Me.lblInternalSubject.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInternalSubject.ForeColor = System.Drawing.Color.Blue
        Me.lblInternalSubject.Location = New System.Drawing.Point(37, 182)
        Me.lblInternalSubject.Name = "lblInternalSubject"
        Me.lblInternalSubject.Size = New System.Drawing.Size(422, 13)
        Me.lblInternalSubject.TabIndex = 5
        Me.lblInternalSubject.Text = "Label4"
        '
        'lblOutFolder
        '
        Me.lblOutFolder.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOutFolder.ForeColor = System.Drawing.Color.Blue
        Me.lblOutFolder.Location = New System.Drawing.Point(37, 68)
        Me.lblOutFolder.Name = "lblOutFolder"
        Me.lblOutFolder.Size = New System.Drawing.Size(422, 13)
        Me.lblOutFolder.TabIndex = 4
        Me.lblOutFolder.Text = "Label3"
        '
        'lblOutSubject
        '
        Me.lblOutSubject.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOutSubject.ForeColor = System.Drawing.Color.Blue
        Me.lblOutSubject.Location = New System.Drawing.Point(37, 46)
        Me.lblOutSubject.Name = "lblOutSubject"
        Me.lblOutSubject.Size = New System.Drawing.Size(422, 13)
        Me.lblOutSubject.TabIndex = 3
        Me.lblOutSubject.Text = "Label2"
        Me.lblOutSubject.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'opInternal
        '
        Me.opInternal.AutoSize = True
        Me.opInternal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.opInternal.ForeColor = System.Drawing.Color.Black
        Me.opInternal.Location = New System.Drawing.Point(17, 157)
        Me.opInternal.Name = "opInternal"
        Me.opInternal.Size = New System.Drawing.Size(71, 17)
        Me.opInternal.TabIndex = 2
        Me.opInternal.Tag = "99"
        Me.opInternal.Text = "Internal"
        Me.opInternal.UseVisualStyleBackColor = True
        '
        'opIn
        '
        Me.opIn.AutoSize = True
        Me.opIn.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.opIn.ForeColor = System.Drawing.Color.Black
        Me.opIn.Location = New System.Drawing.Point(17, 89)
        Me.opIn.Name = "opIn"
        Me.opIn.Size = New System.Drawing.Size(37, 17)
        Me.opIn.TabIndex = 1
        Me.opIn.Tag = "100"
        Me.opIn.Text = "In"
        Me.opIn.UseVisualStyleBackColor = True
        '
        'opOut
        '
        Me.opOut.AutoSize = True
        Me.opOut.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.opOut.ForeColor = System.Drawing.Color.Black
        Me.opOut.Location = New System.Drawing.Point(17, 21)
        Me.opOut.Name = "opOut"
        Me.opOut.Size = New System.Drawing.Size(45, 17)
        Me.opOut.TabIndex = 0
        Me.opOut.Tag = "101"
        Me.opOut.Text = "Out"
        Me.opOut.UseVisualStyleBackColor = True
        '
        'btCardID
        '
        Me.btCardID.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btCardID.Location = New System.Drawing.Point(161, 44)
        Me.btCardID.Margin = New System.Windows.Forms.Padding(0)
        Me.btCardID.Name = "btCardID"
        Me.btCardID.Size = New System.Drawing.Size(26, 20)
        Me.btCardID.TabIndex = 1
        Me.btCardID.Text = "..."
        Me.btCardID.UseVisualStyleBackColor = True
        '
        'txtCardID
        '
        Me.txtCardID.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCardID.Location = New System.Drawing.Point(34, 43)
        Me.txtCardID.Name = "txtCardID"
        Me.txtCardID.Size = New System.Drawing.Size(122, 21)
        Me.txtCardID.TabIndex = 1
        Me.txtCardID.TabStop = False
        Me.txtCardID.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TabPage4
        '
        Me.TabPage4.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage4.Controls.Add(Me.lstAttachments)
        Me.TabPage4.Location = New System.Drawing.Point(4, 29)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(591, 347)
        Me.TabPage4.TabIndex = 5
        Me.TabPage4.Tag = "38"
        Me.TabPage4.Text = "TabPage4"
        '
        'lstAttachments
        '
        Me.lstAttachments.FormattingEnabled = True
        Me.lstAttachments.Location = New System.Drawing.Point(21, 27)
        Me.lstAttachments.Name = "lstAttachments"
        Me.lstAttachments.Size = New System.Drawing.Size(554, 290)
        Me.lstAttachments.TabIndex = 0
        '
        'btTasks
        '
        Me.btTasks.AutoSize = True
        Me.btTasks.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btTasks.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btTasks.Location = New System.Drawing.Point(399, 429)
        Me.btTasks.Name = "btTasks"
        Me.btTasks.Size = New System.Drawing.Size(107, 29)
        Me.btTasks.TabIndex = 31
        Me.btTasks.Tag = "105"
        Me.btTasks.Text = "Alerts and Tasks"
        Me.btTasks.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(160, 419)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(68, 13)
        Me.Label3.TabIndex = 28
        Me.Label3.Tag = "49"
        Me.Label3.Text = "Save Format"
        '
        'rbHTML
        '
        Me.rbHTML.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbHTML.ForeColor = System.Drawing.Color.Blue
        Me.rbHTML.Location = New System.Drawing.Point(163, 435)
        Me.rbHTML.Name = "rbHTML"
        Me.rbHTML.Size = New System.Drawing.Size(45, 17)
        Me.rbHTML.TabIndex = 27
        Me.rbHTML.Text = "html"
        Me.rbHTML.UseVisualStyleBackColor = True
        '
        'rbMSG
        '
        Me.rbMSG.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbMSG.ForeColor = System.Drawing.Color.Blue
        Me.rbMSG.Location = New System.Drawing.Point(263, 435)
        Me.rbMSG.Name = "rbMSG"
        Me.rbMSG.Size = New System.Drawing.Size(44, 17)
        Me.rbMSG.TabIndex = 26
        Me.rbMSG.Text = "msg"
        Me.rbMSG.UseVisualStyleBackColor = True
        '
        'rbTXT
        '
        Me.rbTXT.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbTXT.ForeColor = System.Drawing.Color.Blue
        Me.rbTXT.Location = New System.Drawing.Point(216, 435)
        Me.rbTXT.Name = "rbTXT"
        Me.rbTXT.Size = New System.Drawing.Size(39, 17)
        Me.rbTXT.TabIndex = 25
        Me.rbTXT.Text = "txt"
        Me.rbTXT.UseVisualStyleBackColor = True
        '
        'btClose
        '
        Me.btClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btClose.AutoSize = True
        Me.btClose.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btClose.Location = New System.Drawing.Point(512, 429)
        Me.btClose.Name = "btClose"
        Me.btClose.Size = New System.Drawing.Size(91, 29)
        Me.btClose.TabIndex = 1
        Me.btClose.Tag = "12"
        Me.btClose.Text = "Close"
        Me.btClose.UseVisualStyleBackColor = True
        '
        'lblHeader
        '
        Me.lblHeader.AutoSize = True
        Me.lblHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.lblHeader.ForeColor = System.Drawing.Color.Blue
        Me.lblHeader.Location = New System.Drawing.Point(10, 2)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(213, 24)
        Me.lblHeader.TabIndex = 2
        Me.lblHeader.Tag = "32"
        Me.lblHeader.Text = "Internal Document  Card"
        '
        'btAddToCyraNia
        '
        Me.btAddToCyraNia.AutoSize = True
        Me.btAddToCyraNia.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btAddToCyraNia.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btAddToCyraNia.Location = New System.Drawing.Point(11, 429)
        Me.btAddToCyraNia.Name = "btAddToCyraNia"
        Me.btAddToCyraNia.Size = New System.Drawing.Size(134, 29)
        Me.btAddToCyraNia.TabIndex = 1
        Me.btAddToCyraNia.Tag = "18"
        Me.btAddToCyraNia.Text = "Add to CyraNia"
        Me.btAddToCyraNia.UseVisualStyleBackColor = False
        '
        'ToolTip
        '
        Me.ToolTip.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'btAbout
        '
        Me.btAbout.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btAbout.BackColor = System.Drawing.SystemColors.Control
        Me.btAbout.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btAbout.FlatAppearance.BorderColor = System.Drawing.SystemColors.Control
        Me.btAbout.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btAbout.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btAbout.ImageKey = "Help.ico"
        Me.btAbout.ImageList = Me.ImageList16
        Me.btAbout.Location = New System.Drawing.Point(542, 2)
        Me.btAbout.Name = "btAbout"
        Me.btAbout.Size = New System.Drawing.Size(22, 26)
        Me.btAbout.TabIndex = 3
        Me.btAbout.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolTip.SetToolTip(Me.btAbout, "Open About")
        Me.btAbout.UseVisualStyleBackColor = False
        Me.btAbout.Visible = False
        '
        'LabelVersion
        '
        Me.LabelVersion.AutoSize = True
        Me.LabelVersion.ForeColor = System.Drawing.SystemColors.AppWorkspace
        Me.LabelVersion.Location = New System.Drawing.Point(570, 3)
        Me.LabelVersion.Name = "LabelVersion"
        Me.LabelVersion.Size = New System.Drawing.Size(42, 13)
        Me.LabelVersion.TabIndex = 4
        Me.LabelVersion.Text = "version"
        '
        'chkZip
        '
        Me.chkZip.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkZip.ForeColor = System.Drawing.Color.Blue
        Me.chkZip.Location = New System.Drawing.Point(332, 435)
        Me.chkZip.Name = "chkZip"
        Me.chkZip.Size = New System.Drawing.Size(42, 17)
        Me.chkZip.TabIndex = 33
        Me.chkZip.Tag = ""
        Me.chkZip.Text = "ZIP"
        Me.chkZip.UseVisualStyleBackColor = True
        '
        'frIn
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(616, 469)
        Me.ControlBox = False
        Me.Controls.Add(Me.chkZip)
        Me.Controls.Add(Me.btTasks)
        Me.Controls.Add(Me.LabelVersion)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btAbout)
        Me.Controls.Add(Me.rbHTML)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.rbMSG)
        Me.Controls.Add(Me.lblHeader)
        Me.Controls.Add(Me.rbTXT)
        Me.Controls.Add(Me.btAddToCyraNia)
        Me.Controls.Add(Me.btClose)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "frIn"
        Me.RightToLeftLayout = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "OL Connector"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents btClose As System.Windows.Forms.Button
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents lblSubject As System.Windows.Forms.Label
    Friend WithEvents dtTaskDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtSubject As System.Windows.Forms.TextBox
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents cmbKeyWordCategories As System.Windows.Forms.ComboBox
    Friend WithEvents lstDocKeywords As System.Windows.Forms.ListBox
    Friend WithEvents lstKeywords As System.Windows.Forms.ListBox
    Friend WithEvents cmbWriter As System.Windows.Forms.ComboBox
    Friend WithEvents lblWriter As System.Windows.Forms.Label
    Friend WithEvents txtFolder As System.Windows.Forms.TextBox
    Friend WithEvents cmbDocLib As System.Windows.Forms.ComboBox
    Friend WithEvents lblTaskDate As System.Windows.Forms.Label
    Friend WithEvents chkAddToTask As System.Windows.Forms.CheckBox
    Friend WithEvents lblDocLib As System.Windows.Forms.Label
    Friend WithEvents btFolder As System.Windows.Forms.Button
    Friend WithEvents btAddToCyraNia As System.Windows.Forms.Button
    Friend WithEvents lblDocKeywords As System.Windows.Forms.Label
    Friend WithEvents lblKeyWordCategories As System.Windows.Forms.Label
    Friend WithEvents btRemove As System.Windows.Forms.Button
    Friend WithEvents btAdd As System.Windows.Forms.Button
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents btAbout As System.Windows.Forms.Button
    Friend WithEvents btCardID As System.Windows.Forms.Button
    Friend WithEvents txtCardID As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblInSubject As System.Windows.Forms.Label
    Friend WithEvents lblInFolder As System.Windows.Forms.Label
    Friend WithEvents lblInternalFolder As System.Windows.Forms.Label
    Friend WithEvents lblInternalSubject As System.Windows.Forms.Label
    Friend WithEvents lblOutFolder As System.Windows.Forms.Label
    Friend WithEvents lblOutSubject As System.Windows.Forms.Label
    Friend WithEvents opInternal As System.Windows.Forms.RadioButton
    Friend WithEvents opIn As System.Windows.Forms.RadioButton
    Friend WithEvents opOut As System.Windows.Forms.RadioButton
    Friend WithEvents lblCardID As System.Windows.Forms.Label
    Friend WithEvents btAddToExistinCard As System.Windows.Forms.Button
    Friend WithEvents lblFolder As System.Windows.Forms.Label
    Friend WithEvents lblFolderDescription As System.Windows.Forms.Label
    Friend WithEvents txtCabinet As System.Windows.Forms.TextBox
    Friend WithEvents LabelVersion As System.Windows.Forms.Label
    Friend WithEvents lblReceivedDate As System.Windows.Forms.Label
    Friend WithEvents dtReceived As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblMailDate As System.Windows.Forms.Label
    Friend WithEvents dtEmail As System.Windows.Forms.DateTimePicker
    Friend WithEvents rbHTML As System.Windows.Forms.RadioButton
    Friend WithEvents rbMSG As System.Windows.Forms.RadioButton
    Friend WithEvents rbTXT As System.Windows.Forms.RadioButton
    Friend WithEvents lblSender As System.Windows.Forms.Label
    Friend WithEvents txtSender As System.Windows.Forms.TextBox
    Friend WithEvents chkAttachments As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtSearchKeyword As System.Windows.Forms.TextBox
    Friend WithEvents lblRef As System.Windows.Forms.Label
    Friend WithEvents txtRef As System.Windows.Forms.TextBox
    Friend WithEvents lblClassification As System.Windows.Forms.Label
    Friend WithEvents cmbClassification As System.Windows.Forms.ComboBox
    Friend WithEvents lblCareOf As System.Windows.Forms.Label
    Friend WithEvents cmbCareOf As System.Windows.Forms.ComboBox
    Friend WithEvents btTasks As System.Windows.Forms.Button
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents lstAttachments As System.Windows.Forms.ListBox
    Friend WithEvents btSearchKeywords As System.Windows.Forms.Button
    Friend WithEvents btDeleteSearchKeywords As System.Windows.Forms.Button
    Friend WithEvents ImageList16 As System.Windows.Forms.ImageList
    Friend WithEvents chkEmail As System.Windows.Forms.CheckBox
    Friend WithEvents chkZip As System.Windows.Forms.CheckBox

End Class
