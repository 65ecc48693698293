<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frPreferences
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frPreferences))
        Me.btClose = New System.Windows.Forms.Button()
        Me.TabControl = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.chkAuditLog = New System.Windows.Forms.CheckBox()
        Me.lblSearchFolders = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.chkShowSubfolders = New System.Windows.Forms.CheckBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.chkDocType = New System.Windows.Forms.CheckBox()
        Me.chkFolder = New System.Windows.Forms.CheckBox()
        Me.chkCabinet = New System.Windows.Forms.CheckBox()
        Me.chkAutoSizeRow = New System.Windows.Forms.CheckBox()
        Me.cmbCabinet = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtPeriod = New System.Windows.Forms.TextBox()
        Me.lblPeriod = New System.Windows.Forms.Label()
        Me.chkKeywordRequired = New System.Windows.Forms.CheckBox()
        Me.lblAuditPeriod = New System.Windows.Forms.Label()
        Me.chkShowCards = New System.Windows.Forms.CheckBox()
        Me.chkAddKeywordToSubject = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtAuditPeriod = New System.Windows.Forms.TextBox()
        Me.txtOrgName = New System.Windows.Forms.TextBox()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.lblSuffixInt = New System.Windows.Forms.Label()
        Me.btFolderInt = New System.Windows.Forms.Button()
        Me.txtSuffixInt = New System.Windows.Forms.TextBox()
        Me.txtFolderInt = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.cmbClassInt = New System.Windows.Forms.ComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.cmbTemplateInt = New System.Windows.Forms.ComboBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.cmbFileTypeInt = New System.Windows.Forms.ComboBox()
        Me.cmbDocLibInt = New System.Windows.Forms.ComboBox()
        Me.chkRefInt = New System.Windows.Forms.CheckBox()
        Me.btDocLibDefault = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lblSuffixOut = New System.Windows.Forms.Label()
        Me.txtSuffixOut = New System.Windows.Forms.TextBox()
        Me.btFolderOut = New System.Windows.Forms.Button()
        Me.txtFolderOut = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cmbClassOut = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cmbTemplateOut = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cmbFileTypeOut = New System.Windows.Forms.ComboBox()
        Me.cmbDocLibOut = New System.Windows.Forms.ComboBox()
        Me.chkRefOut = New System.Windows.Forms.CheckBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btFolderIn = New System.Windows.Forms.Button()
        Me.txtFolderIn = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.cmbFileTypeIn = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cmbClassIn = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cmbDocLibIn = New System.Windows.Forms.ComboBox()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.lblKeyboard = New System.Windows.Forms.Label()
        Me.cmbKeyboard = New System.Windows.Forms.ComboBox()
        Me.btResetLocale = New System.Windows.Forms.Button()
        Me.lblLocale = New System.Windows.Forms.Label()
        Me.cmbLocale = New System.Windows.Forms.ComboBox()
        Me.lblHeader = New System.Windows.Forms.Label()
        Me.imgHelp = New System.Windows.Forms.PictureBox()
        Me.TabControl.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        CType(Me.imgHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btClose
        '
        Me.btClose.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btClose.Location = New System.Drawing.Point(816, 406)
        Me.btClose.Name = "btClose"
        Me.btClose.Size = New System.Drawing.Size(71, 25)
        Me.btClose.TabIndex = 0
        Me.btClose.Tag = "29"
        Me.btClose.Text = "close"
        Me.btClose.UseVisualStyleBackColor = True
        '
        'TabControl
        '
        Me.TabControl.Controls.Add(Me.TabPage1)
        Me.TabControl.Controls.Add(Me.TabPage3)
        Me.TabControl.Controls.Add(Me.TabPage4)
        Me.TabControl.ItemSize = New System.Drawing.Size(60, 20)
        Me.TabControl.Location = New System.Drawing.Point(11, 38)
        Me.TabControl.Name = "TabControl"
        Me.TabControl.Padding = New System.Drawing.Point(16, 3)
        Me.TabControl.RightToLeftLayout = True
        Me.TabControl.SelectedIndex = 0
        Me.TabControl.Size = New System.Drawing.Size(880, 362)
        Me.TabControl.TabIndex = 1
        Me.TabControl.Tag = "224"
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.TabPage1.Controls.Add(Me.chkAuditLog)
        Me.TabPage1.Controls.Add(Me.lblSearchFolders)
        Me.TabPage1.Controls.Add(Me.Panel4)
        Me.TabPage1.Controls.Add(Me.chkKeywordRequired)
        Me.TabPage1.Controls.Add(Me.lblAuditPeriod)
        Me.TabPage1.Controls.Add(Me.chkShowCards)
        Me.TabPage1.Controls.Add(Me.chkAddKeywordToSubject)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.txtAuditPeriod)
        Me.TabPage1.Controls.Add(Me.txtOrgName)
        Me.TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(872, 334)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Tag = ""
        Me.TabPage1.Text = "General"
        '
        'chkAuditLog
        '
        Me.chkAuditLog.AutoSize = True
        Me.chkAuditLog.ForeColor = System.Drawing.Color.Blue
        Me.chkAuditLog.Location = New System.Drawing.Point(485, 77)
        Me.chkAuditLog.Name = "chkAuditLog"
        Me.chkAuditLog.Size = New System.Drawing.Size(119, 17)
        Me.chkAuditLog.TabIndex = 32
        Me.chkAuditLog.Tag = "377"
        Me.chkAuditLog.Text = "Record in Audit Log"
        Me.chkAuditLog.UseVisualStyleBackColor = True
        '
        'lblSearchFolders
        '
        Me.lblSearchFolders.AutoSize = True
        Me.lblSearchFolders.ForeColor = System.Drawing.Color.Blue
        Me.lblSearchFolders.Location = New System.Drawing.Point(22, 61)
        Me.lblSearchFolders.Name = "lblSearchFolders"
        Me.lblSearchFolders.Size = New System.Drawing.Size(75, 13)
        Me.lblSearchFolders.TabIndex = 31
        Me.lblSearchFolders.Tag = "182"
        Me.lblSearchFolders.Text = "search folders"
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.chkShowSubfolders)
        Me.Panel4.Controls.Add(Me.Label20)
        Me.Panel4.Controls.Add(Me.chkDocType)
        Me.Panel4.Controls.Add(Me.chkFolder)
        Me.Panel4.Controls.Add(Me.chkCabinet)
        Me.Panel4.Controls.Add(Me.chkAutoSizeRow)
        Me.Panel4.Controls.Add(Me.cmbCabinet)
        Me.Panel4.Controls.Add(Me.Label1)
        Me.Panel4.Controls.Add(Me.txtPeriod)
        Me.Panel4.Controls.Add(Me.lblPeriod)
        Me.Panel4.Location = New System.Drawing.Point(25, 77)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(250, 251)
        Me.Panel4.TabIndex = 30
        '
        'chkShowSubfolders
        '
        Me.chkShowSubfolders.AutoSize = True
        Me.chkShowSubfolders.ForeColor = System.Drawing.Color.Blue
        Me.chkShowSubfolders.Location = New System.Drawing.Point(27, 116)
        Me.chkShowSubfolders.Name = "chkShowSubfolders"
        Me.chkShowSubfolders.Size = New System.Drawing.Size(183, 17)
        Me.chkShowSubfolders.TabIndex = 49
        Me.chkShowSubfolders.Tag = "335"
        Me.chkShowSubfolders.Text = "Always show subfolder's content"
        Me.chkShowSubfolders.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.ForeColor = System.Drawing.Color.Blue
        Me.Label20.Location = New System.Drawing.Point(24, 148)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(78, 13)
        Me.Label20.TabIndex = 36
        Me.Label20.Tag = "337"
        Me.Label20.Text = "Remember last"
        '
        'chkDocType
        '
        Me.chkDocType.AutoSize = True
        Me.chkDocType.ForeColor = System.Drawing.Color.Blue
        Me.chkDocType.Location = New System.Drawing.Point(41, 218)
        Me.chkDocType.Name = "chkDocType"
        Me.chkDocType.Size = New System.Drawing.Size(101, 17)
        Me.chkDocType.TabIndex = 35
        Me.chkDocType.Tag = "189"
        Me.chkDocType.Text = "Document Type"
        Me.chkDocType.UseVisualStyleBackColor = True
        '
        'chkFolder
        '
        Me.chkFolder.AutoSize = True
        Me.chkFolder.ForeColor = System.Drawing.Color.Blue
        Me.chkFolder.Location = New System.Drawing.Point(41, 195)
        Me.chkFolder.Name = "chkFolder"
        Me.chkFolder.Size = New System.Drawing.Size(56, 17)
        Me.chkFolder.TabIndex = 34
        Me.chkFolder.Tag = "140"
        Me.chkFolder.Text = "Folder"
        Me.chkFolder.UseVisualStyleBackColor = True
        '
        'chkCabinet
        '
        Me.chkCabinet.AutoSize = True
        Me.chkCabinet.ForeColor = System.Drawing.Color.Blue
        Me.chkCabinet.Location = New System.Drawing.Point(41, 172)
        Me.chkCabinet.Name = "chkCabinet"
        Me.chkCabinet.Size = New System.Drawing.Size(63, 17)
        Me.chkCabinet.TabIndex = 33
        Me.chkCabinet.Tag = "170"
        Me.chkCabinet.Text = "Cabinet"
        Me.chkCabinet.UseVisualStyleBackColor = True
        '
        'chkAutoSizeRow
        '
        Me.chkAutoSizeRow.AutoSize = True
        Me.chkAutoSizeRow.ForeColor = System.Drawing.Color.Blue
        Me.chkAutoSizeRow.Location = New System.Drawing.Point(27, 94)
        Me.chkAutoSizeRow.Name = "chkAutoSizeRow"
        Me.chkAutoSizeRow.Size = New System.Drawing.Size(124, 17)
        Me.chkAutoSizeRow.TabIndex = 32
        Me.chkAutoSizeRow.Tag = "339"
        Me.chkAutoSizeRow.Text = "Auto size row height"
        Me.chkAutoSizeRow.UseVisualStyleBackColor = True
        '
        'cmbCabinet
        '
        Me.cmbCabinet.FormattingEnabled = True
        Me.cmbCabinet.Location = New System.Drawing.Point(27, 65)
        Me.cmbCabinet.Name = "cmbCabinet"
        Me.cmbCabinet.Size = New System.Drawing.Size(191, 21)
        Me.cmbCabinet.Sorted = True
        Me.cmbCabinet.TabIndex = 23
        Me.cmbCabinet.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(27, 49)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(82, 13)
        Me.Label1.TabIndex = 24
        Me.Label1.Tag = "170"
        Me.Label1.Text = "Default Cabinet"
        '
        'txtPeriod
        '
        Me.txtPeriod.Location = New System.Drawing.Point(171, 18)
        Me.txtPeriod.Name = "txtPeriod"
        Me.txtPeriod.Size = New System.Drawing.Size(47, 21)
        Me.txtPeriod.TabIndex = 18
        Me.txtPeriod.TabStop = False
        Me.txtPeriod.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblPeriod
        '
        Me.lblPeriod.AutoSize = True
        Me.lblPeriod.ForeColor = System.Drawing.Color.Blue
        Me.lblPeriod.Location = New System.Drawing.Point(27, 21)
        Me.lblPeriod.Name = "lblPeriod"
        Me.lblPeriod.Size = New System.Drawing.Size(118, 13)
        Me.lblPeriod.TabIndex = 20
        Me.lblPeriod.Tag = "167"
        Me.lblPeriod.Text = "Search period - months"
        '
        'chkKeywordRequired
        '
        Me.chkKeywordRequired.AutoSize = True
        Me.chkKeywordRequired.ForeColor = System.Drawing.Color.Blue
        Me.chkKeywordRequired.Location = New System.Drawing.Point(308, 77)
        Me.chkKeywordRequired.Name = "chkKeywordRequired"
        Me.chkKeywordRequired.Size = New System.Drawing.Size(143, 17)
        Me.chkKeywordRequired.TabIndex = 26
        Me.chkKeywordRequired.Tag = "231"
        Me.chkKeywordRequired.Text = "make keywords required"
        Me.chkKeywordRequired.UseVisualStyleBackColor = True
        '
        'lblAuditPeriod
        '
        Me.lblAuditPeriod.AutoSize = True
        Me.lblAuditPeriod.ForeColor = System.Drawing.Color.Blue
        Me.lblAuditPeriod.Location = New System.Drawing.Point(560, 104)
        Me.lblAuditPeriod.Name = "lblAuditPeriod"
        Me.lblAuditPeriod.Size = New System.Drawing.Size(65, 13)
        Me.lblAuditPeriod.TabIndex = 21
        Me.lblAuditPeriod.Tag = "378"
        Me.lblAuditPeriod.Text = "Last months"
        '
        'chkShowCards
        '
        Me.chkShowCards.AutoSize = True
        Me.chkShowCards.ForeColor = System.Drawing.Color.Blue
        Me.chkShowCards.Location = New System.Drawing.Point(711, 146)
        Me.chkShowCards.Name = "chkShowCards"
        Me.chkShowCards.Size = New System.Drawing.Size(147, 17)
        Me.chkShowCards.TabIndex = 22
        Me.chkShowCards.Text = "Show cards automatically"
        Me.chkShowCards.UseVisualStyleBackColor = True
        Me.chkShowCards.Visible = False
        '
        'chkAddKeywordToSubject
        '
        Me.chkAddKeywordToSubject.AutoSize = True
        Me.chkAddKeywordToSubject.ForeColor = System.Drawing.Color.Blue
        Me.chkAddKeywordToSubject.Location = New System.Drawing.Point(308, 100)
        Me.chkAddKeywordToSubject.Name = "chkAddKeywordToSubject"
        Me.chkAddKeywordToSubject.Size = New System.Drawing.Size(144, 17)
        Me.chkAddKeywordToSubject.TabIndex = 25
        Me.chkAddKeywordToSubject.Tag = "230"
        Me.chkAddKeywordToSubject.Text = "add keywords to subject"
        Me.chkAddKeywordToSubject.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(18, 19)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(98, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Tag = "228"
        Me.Label4.Text = "Organization Name"
        '
        'txtAuditPeriod
        '
        Me.txtAuditPeriod.Location = New System.Drawing.Point(519, 100)
        Me.txtAuditPeriod.Name = "txtAuditPeriod"
        Me.txtAuditPeriod.Size = New System.Drawing.Size(35, 21)
        Me.txtAuditPeriod.TabIndex = 19
        Me.txtAuditPeriod.TabStop = False
        Me.txtAuditPeriod.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtOrgName
        '
        Me.txtOrgName.Location = New System.Drawing.Point(18, 35)
        Me.txtOrgName.Name = "txtOrgName"
        Me.txtOrgName.Size = New System.Drawing.Size(257, 21)
        Me.txtOrgName.TabIndex = 5
        Me.txtOrgName.TabStop = False
        Me.txtOrgName.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.TabPage3.Controls.Add(Me.Panel3)
        Me.TabPage3.Controls.Add(Me.btDocLibDefault)
        Me.TabPage3.Controls.Add(Me.Label7)
        Me.TabPage3.Controls.Add(Me.Label6)
        Me.TabPage3.Controls.Add(Me.Label5)
        Me.TabPage3.Controls.Add(Me.Panel2)
        Me.TabPage3.Controls.Add(Me.Panel1)
        Me.TabPage3.Location = New System.Drawing.Point(4, 24)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(872, 334)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Tag = "226"
        Me.TabPage3.Text = "cards"
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.lblSuffixInt)
        Me.Panel3.Controls.Add(Me.btFolderInt)
        Me.Panel3.Controls.Add(Me.txtSuffixInt)
        Me.Panel3.Controls.Add(Me.txtFolderInt)
        Me.Panel3.Controls.Add(Me.Label15)
        Me.Panel3.Controls.Add(Me.cmbClassInt)
        Me.Panel3.Controls.Add(Me.Label16)
        Me.Panel3.Controls.Add(Me.Label17)
        Me.Panel3.Controls.Add(Me.cmbTemplateInt)
        Me.Panel3.Controls.Add(Me.Label18)
        Me.Panel3.Controls.Add(Me.Label19)
        Me.Panel3.Controls.Add(Me.cmbFileTypeInt)
        Me.Panel3.Controls.Add(Me.cmbDocLibInt)
        Me.Panel3.Controls.Add(Me.chkRefInt)
        Me.Panel3.Location = New System.Drawing.Point(589, 24)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(271, 300)
        Me.Panel3.TabIndex = 29
        '
        'lblSuffixInt
        '
        Me.lblSuffixInt.AutoSize = True
        Me.lblSuffixInt.ForeColor = System.Drawing.Color.Blue
        Me.lblSuffixInt.Location = New System.Drawing.Point(209, 255)
        Me.lblSuffixInt.Name = "lblSuffixInt"
        Me.lblSuffixInt.Size = New System.Drawing.Size(35, 13)
        Me.lblSuffixInt.TabIndex = 39
        Me.lblSuffixInt.Tag = "235"
        Me.lblSuffixInt.Text = "Suffix"
        '
        'btFolderInt
        '
        Me.btFolderInt.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btFolderInt.Location = New System.Drawing.Point(235, 131)
        Me.btFolderInt.Name = "btFolderInt"
        Me.btFolderInt.Size = New System.Drawing.Size(25, 21)
        Me.btFolderInt.TabIndex = 14
        Me.btFolderInt.Text = "..."
        Me.btFolderInt.UseVisualStyleBackColor = True
        '
        'txtSuffixInt
        '
        Me.txtSuffixInt.Location = New System.Drawing.Point(193, 271)
        Me.txtSuffixInt.Name = "txtSuffixInt"
        Me.txtSuffixInt.Size = New System.Drawing.Size(67, 21)
        Me.txtSuffixInt.TabIndex = 18
        Me.txtSuffixInt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtFolderInt
        '
        Me.txtFolderInt.BackColor = System.Drawing.SystemColors.Window
        Me.txtFolderInt.Location = New System.Drawing.Point(9, 132)
        Me.txtFolderInt.Name = "txtFolderInt"
        Me.txtFolderInt.ReadOnly = True
        Me.txtFolderInt.Size = New System.Drawing.Size(221, 21)
        Me.txtFolderInt.TabIndex = 28
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.ForeColor = System.Drawing.Color.Blue
        Me.Label15.Location = New System.Drawing.Point(9, 66)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(67, 13)
        Me.Label15.TabIndex = 27
        Me.Label15.Tag = "63"
        Me.Label15.Text = "classification"
        '
        'cmbClassInt
        '
        Me.cmbClassInt.FormattingEnabled = True
        Me.cmbClassInt.Location = New System.Drawing.Point(9, 82)
        Me.cmbClassInt.Name = "cmbClassInt"
        Me.cmbClassInt.Size = New System.Drawing.Size(251, 21)
        Me.cmbClassInt.TabIndex = 13
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.ForeColor = System.Drawing.Color.Blue
        Me.Label16.Location = New System.Drawing.Point(9, 115)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(99, 13)
        Me.Label16.TabIndex = 9
        Me.Label16.Tag = "140"
        Me.Label16.Text = "folder for new card"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.ForeColor = System.Drawing.Color.Blue
        Me.Label17.Location = New System.Drawing.Point(9, 212)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(49, 13)
        Me.Label17.TabIndex = 25
        Me.Label17.Tag = "154"
        Me.Label17.Text = "template"
        '
        'cmbTemplateInt
        '
        Me.cmbTemplateInt.FormattingEnabled = True
        Me.cmbTemplateInt.Location = New System.Drawing.Point(9, 228)
        Me.cmbTemplateInt.Name = "cmbTemplateInt"
        Me.cmbTemplateInt.Size = New System.Drawing.Size(251, 21)
        Me.cmbTemplateInt.Sorted = True
        Me.cmbTemplateInt.TabIndex = 16
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.ForeColor = System.Drawing.Color.Blue
        Me.Label18.Location = New System.Drawing.Point(9, 165)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(130, 13)
        Me.Label18.TabIndex = 7
        Me.Label18.Tag = "234"
        Me.Label18.Text = "file type to attach to card"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.ForeColor = System.Drawing.Color.Blue
        Me.Label19.Location = New System.Drawing.Point(9, 16)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(37, 13)
        Me.Label19.TabIndex = 23
        Me.Label19.Tag = "143"
        Me.Label19.Text = "doc lib"
        '
        'cmbFileTypeInt
        '
        Me.cmbFileTypeInt.FormattingEnabled = True
        Me.cmbFileTypeInt.Location = New System.Drawing.Point(9, 182)
        Me.cmbFileTypeInt.Name = "cmbFileTypeInt"
        Me.cmbFileTypeInt.Size = New System.Drawing.Size(251, 21)
        Me.cmbFileTypeInt.TabIndex = 15
        '
        'cmbDocLibInt
        '
        Me.cmbDocLibInt.FormattingEnabled = True
        Me.cmbDocLibInt.Location = New System.Drawing.Point(9, 34)
        Me.cmbDocLibInt.Name = "cmbDocLibInt"
        Me.cmbDocLibInt.Size = New System.Drawing.Size(251, 21)
        Me.cmbDocLibInt.TabIndex = 12
        '
        'chkRefInt
        '
        Me.chkRefInt.AutoSize = True
        Me.chkRefInt.ForeColor = System.Drawing.Color.Blue
        Me.chkRefInt.Location = New System.Drawing.Point(9, 269)
        Me.chkRefInt.Name = "chkRefInt"
        Me.chkRefInt.Size = New System.Drawing.Size(65, 17)
        Me.chkRefInt.TabIndex = 17
        Me.chkRefInt.Tag = "236"
        Me.chkRefInt.Text = "auto ref"
        Me.chkRefInt.UseVisualStyleBackColor = True
        '
        'btDocLibDefault
        '
        Me.btDocLibDefault.Location = New System.Drawing.Point(13, 299)
        Me.btDocLibDefault.Name = "btDocLibDefault"
        Me.btDocLibDefault.Size = New System.Drawing.Size(271, 25)
        Me.btDocLibDefault.TabIndex = 34
        Me.btDocLibDefault.Tag = "237"
        Me.btDocLibDefault.Text = "Make Doc Library default for all users"
        Me.btDocLibDefault.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(302, 10)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(28, 13)
        Me.Label7.TabIndex = 31
        Me.Label7.Tag = "2"
        Me.Label7.Text = "OUT"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(589, 8)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(45, 13)
        Me.Label6.TabIndex = 30
        Me.Label6.Tag = "3"
        Me.Label6.Text = "Internal"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(13, 8)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(18, 13)
        Me.Label5.TabIndex = 29
        Me.Label5.Tag = "1"
        Me.Label5.Text = "IN"
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.lblSuffixOut)
        Me.Panel2.Controls.Add(Me.txtSuffixOut)
        Me.Panel2.Controls.Add(Me.btFolderOut)
        Me.Panel2.Controls.Add(Me.txtFolderOut)
        Me.Panel2.Controls.Add(Me.Label11)
        Me.Panel2.Controls.Add(Me.cmbClassOut)
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.Label12)
        Me.Panel2.Controls.Add(Me.cmbTemplateOut)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.Label13)
        Me.Panel2.Controls.Add(Me.cmbFileTypeOut)
        Me.Panel2.Controls.Add(Me.cmbDocLibOut)
        Me.Panel2.Controls.Add(Me.chkRefOut)
        Me.Panel2.Location = New System.Drawing.Point(302, 24)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(271, 300)
        Me.Panel2.TabIndex = 28
        '
        'lblSuffixOut
        '
        Me.lblSuffixOut.AutoSize = True
        Me.lblSuffixOut.ForeColor = System.Drawing.Color.Blue
        Me.lblSuffixOut.Location = New System.Drawing.Point(208, 255)
        Me.lblSuffixOut.Name = "lblSuffixOut"
        Me.lblSuffixOut.Size = New System.Drawing.Size(35, 13)
        Me.lblSuffixOut.TabIndex = 37
        Me.lblSuffixOut.Tag = "235"
        Me.lblSuffixOut.Text = "Suffix"
        '
        'txtSuffixOut
        '
        Me.txtSuffixOut.Location = New System.Drawing.Point(192, 271)
        Me.txtSuffixOut.Name = "txtSuffixOut"
        Me.txtSuffixOut.Size = New System.Drawing.Size(67, 21)
        Me.txtSuffixOut.TabIndex = 11
        Me.txtSuffixOut.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btFolderOut
        '
        Me.btFolderOut.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btFolderOut.Location = New System.Drawing.Point(235, 131)
        Me.btFolderOut.Name = "btFolderOut"
        Me.btFolderOut.Size = New System.Drawing.Size(25, 21)
        Me.btFolderOut.TabIndex = 7
        Me.btFolderOut.Text = "..."
        Me.btFolderOut.UseVisualStyleBackColor = True
        '
        'txtFolderOut
        '
        Me.txtFolderOut.BackColor = System.Drawing.SystemColors.Window
        Me.txtFolderOut.Location = New System.Drawing.Point(9, 132)
        Me.txtFolderOut.Name = "txtFolderOut"
        Me.txtFolderOut.ReadOnly = True
        Me.txtFolderOut.Size = New System.Drawing.Size(221, 21)
        Me.txtFolderOut.TabIndex = 28
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(9, 66)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(67, 13)
        Me.Label11.TabIndex = 27
        Me.Label11.Tag = "63"
        Me.Label11.Text = "classification"
        '
        'cmbClassOut
        '
        Me.cmbClassOut.FormattingEnabled = True
        Me.cmbClassOut.Location = New System.Drawing.Point(9, 82)
        Me.cmbClassOut.Name = "cmbClassOut"
        Me.cmbClassOut.Size = New System.Drawing.Size(251, 21)
        Me.cmbClassOut.TabIndex = 6
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(9, 115)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(99, 13)
        Me.Label3.TabIndex = 9
        Me.Label3.Tag = "140"
        Me.Label3.Text = "folder for new card"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(9, 212)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(49, 13)
        Me.Label12.TabIndex = 25
        Me.Label12.Tag = "154"
        Me.Label12.Text = "template"
        '
        'cmbTemplateOut
        '
        Me.cmbTemplateOut.FormattingEnabled = True
        Me.cmbTemplateOut.Location = New System.Drawing.Point(12, 228)
        Me.cmbTemplateOut.Name = "cmbTemplateOut"
        Me.cmbTemplateOut.Size = New System.Drawing.Size(251, 21)
        Me.cmbTemplateOut.Sorted = True
        Me.cmbTemplateOut.TabIndex = 9
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(9, 165)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(130, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Tag = "234"
        Me.Label2.Text = "file type to attach to card"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Location = New System.Drawing.Point(9, 16)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(37, 13)
        Me.Label13.TabIndex = 23
        Me.Label13.Tag = "143"
        Me.Label13.Text = "doc lib"
        '
        'cmbFileTypeOut
        '
        Me.cmbFileTypeOut.FormattingEnabled = True
        Me.cmbFileTypeOut.Location = New System.Drawing.Point(9, 182)
        Me.cmbFileTypeOut.Name = "cmbFileTypeOut"
        Me.cmbFileTypeOut.Size = New System.Drawing.Size(251, 21)
        Me.cmbFileTypeOut.TabIndex = 8
        '
        'cmbDocLibOut
        '
        Me.cmbDocLibOut.FormattingEnabled = True
        Me.cmbDocLibOut.Location = New System.Drawing.Point(9, 32)
        Me.cmbDocLibOut.Name = "cmbDocLibOut"
        Me.cmbDocLibOut.Size = New System.Drawing.Size(251, 21)
        Me.cmbDocLibOut.TabIndex = 5
        '
        'chkRefOut
        '
        Me.chkRefOut.AutoSize = True
        Me.chkRefOut.ForeColor = System.Drawing.Color.Blue
        Me.chkRefOut.Location = New System.Drawing.Point(12, 269)
        Me.chkRefOut.Name = "chkRefOut"
        Me.chkRefOut.Size = New System.Drawing.Size(65, 17)
        Me.chkRefOut.TabIndex = 10
        Me.chkRefOut.Tag = "236"
        Me.chkRefOut.Text = "auto ref"
        Me.chkRefOut.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.btFolderIn)
        Me.Panel1.Controls.Add(Me.txtFolderIn)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.Label14)
        Me.Panel1.Controls.Add(Me.cmbFileTypeIn)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.cmbClassIn)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.cmbDocLibIn)
        Me.Panel1.Location = New System.Drawing.Point(13, 24)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(271, 300)
        Me.Panel1.TabIndex = 19
        '
        'btFolderIn
        '
        Me.btFolderIn.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btFolderIn.Location = New System.Drawing.Point(235, 131)
        Me.btFolderIn.Name = "btFolderIn"
        Me.btFolderIn.Size = New System.Drawing.Size(25, 21)
        Me.btFolderIn.TabIndex = 3
        Me.btFolderIn.Text = "..."
        Me.btFolderIn.UseVisualStyleBackColor = True
        '
        'txtFolderIn
        '
        Me.txtFolderIn.BackColor = System.Drawing.SystemColors.Window
        Me.txtFolderIn.Location = New System.Drawing.Point(9, 132)
        Me.txtFolderIn.Name = "txtFolderIn"
        Me.txtFolderIn.ReadOnly = True
        Me.txtFolderIn.Size = New System.Drawing.Size(221, 21)
        Me.txtFolderIn.TabIndex = 32
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(9, 115)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(99, 13)
        Me.Label9.TabIndex = 31
        Me.Label9.Tag = "140"
        Me.Label9.Text = "folder for new card"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.ForeColor = System.Drawing.Color.Blue
        Me.Label14.Location = New System.Drawing.Point(9, 165)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(130, 13)
        Me.Label14.TabIndex = 29
        Me.Label14.Tag = "234"
        Me.Label14.Text = "file type to attach to card"
        '
        'cmbFileTypeIn
        '
        Me.cmbFileTypeIn.FormattingEnabled = True
        Me.cmbFileTypeIn.Location = New System.Drawing.Point(9, 182)
        Me.cmbFileTypeIn.Name = "cmbFileTypeIn"
        Me.cmbFileTypeIn.Size = New System.Drawing.Size(251, 21)
        Me.cmbFileTypeIn.TabIndex = 4
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(9, 66)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(67, 13)
        Me.Label8.TabIndex = 27
        Me.Label8.Tag = "63"
        Me.Label8.Text = "classification"
        '
        'cmbClassIn
        '
        Me.cmbClassIn.FormattingEnabled = True
        Me.cmbClassIn.Location = New System.Drawing.Point(9, 82)
        Me.cmbClassIn.Name = "cmbClassIn"
        Me.cmbClassIn.Size = New System.Drawing.Size(251, 21)
        Me.cmbClassIn.TabIndex = 2
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(9, 16)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(37, 13)
        Me.Label10.TabIndex = 23
        Me.Label10.Tag = "143"
        Me.Label10.Text = "doc lib"
        '
        'cmbDocLibIn
        '
        Me.cmbDocLibIn.FormattingEnabled = True
        Me.cmbDocLibIn.Location = New System.Drawing.Point(9, 32)
        Me.cmbDocLibIn.Name = "cmbDocLibIn"
        Me.cmbDocLibIn.Size = New System.Drawing.Size(251, 21)
        Me.cmbDocLibIn.TabIndex = 1
        '
        'TabPage4
        '
        Me.TabPage4.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.TabPage4.Controls.Add(Me.lblKeyboard)
        Me.TabPage4.Controls.Add(Me.cmbKeyboard)
        Me.TabPage4.Controls.Add(Me.btResetLocale)
        Me.TabPage4.Controls.Add(Me.lblLocale)
        Me.TabPage4.Controls.Add(Me.cmbLocale)
        Me.TabPage4.Location = New System.Drawing.Point(4, 24)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(872, 334)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Tag = "224"
        Me.TabPage4.Text = "Language"
        '
        'lblKeyboard
        '
        Me.lblKeyboard.AutoSize = True
        Me.lblKeyboard.ForeColor = System.Drawing.Color.Blue
        Me.lblKeyboard.Location = New System.Drawing.Point(279, 155)
        Me.lblKeyboard.Name = "lblKeyboard"
        Me.lblKeyboard.Size = New System.Drawing.Size(103, 13)
        Me.lblKeyboard.TabIndex = 4
        Me.lblKeyboard.Tag = "253"
        Me.lblKeyboard.Text = "Keyboard Language"
        '
        'cmbKeyboard
        '
        Me.cmbKeyboard.FormattingEnabled = True
        Me.cmbKeyboard.Location = New System.Drawing.Point(279, 171)
        Me.cmbKeyboard.Name = "cmbKeyboard"
        Me.cmbKeyboard.Size = New System.Drawing.Size(240, 21)
        Me.cmbKeyboard.TabIndex = 3
        Me.cmbKeyboard.TabStop = False
        '
        'btResetLocale
        '
        Me.btResetLocale.Location = New System.Drawing.Point(279, 103)
        Me.btResetLocale.Name = "btResetLocale"
        Me.btResetLocale.Size = New System.Drawing.Size(240, 24)
        Me.btResetLocale.TabIndex = 2
        Me.btResetLocale.TabStop = False
        Me.btResetLocale.Tag = "227"
        Me.btResetLocale.Text = "Reset"
        Me.btResetLocale.UseVisualStyleBackColor = True
        '
        'lblLocale
        '
        Me.lblLocale.AutoSize = True
        Me.lblLocale.ForeColor = System.Drawing.Color.Blue
        Me.lblLocale.Location = New System.Drawing.Point(279, 60)
        Me.lblLocale.Name = "lblLocale"
        Me.lblLocale.Size = New System.Drawing.Size(68, 13)
        Me.lblLocale.TabIndex = 1
        Me.lblLocale.Tag = "223"
        Me.lblLocale.Text = "UI Language"
        '
        'cmbLocale
        '
        Me.cmbLocale.FormattingEnabled = True
        Me.cmbLocale.Location = New System.Drawing.Point(279, 76)
        Me.cmbLocale.Name = "cmbLocale"
        Me.cmbLocale.Size = New System.Drawing.Size(240, 21)
        Me.cmbLocale.Sorted = True
        Me.cmbLocale.TabIndex = 0
        Me.cmbLocale.TabStop = False
        '
        'lblHeader
        '
        Me.lblHeader.AutoSize = True
        Me.lblHeader.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblHeader.ForeColor = System.Drawing.Color.Blue
        Me.lblHeader.Location = New System.Drawing.Point(11, 6)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(108, 23)
        Me.lblHeader.TabIndex = 2
        Me.lblHeader.Tag = "233"
        Me.lblHeader.Text = "Preferences"
        '
        'imgHelp
        '
        Me.imgHelp.Image = CType(resources.GetObject("imgHelp.Image"), System.Drawing.Image)
        Me.imgHelp.Location = New System.Drawing.Point(870, 0)
        Me.imgHelp.Name = "imgHelp"
        Me.imgHelp.Size = New System.Drawing.Size(27, 27)
        Me.imgHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgHelp.TabIndex = 134
        Me.imgHelp.TabStop = False
        '
        'frPreferences
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(894, 434)
        Me.ControlBox = False
        Me.Controls.Add(Me.imgHelp)
        Me.Controls.Add(Me.lblHeader)
        Me.Controls.Add(Me.TabControl)
        Me.Controls.Add(Me.btClose)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frPreferences"
        Me.RightToLeftLayout = True
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "21"
        Me.Text = "frPreferences"
        Me.TabControl.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        CType(Me.imgHelp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btClose As System.Windows.Forms.Button
    Friend WithEvents TabControl As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtOrgName As System.Windows.Forms.TextBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents cmbClassInt As System.Windows.Forms.ComboBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents cmbTemplateInt As System.Windows.Forms.ComboBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents cmbFileTypeInt As System.Windows.Forms.ComboBox
    Friend WithEvents cmbDocLibInt As System.Windows.Forms.ComboBox
    Friend WithEvents chkRefInt As System.Windows.Forms.CheckBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cmbClassOut As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents cmbTemplateOut As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents cmbFileTypeOut As System.Windows.Forms.ComboBox
    Friend WithEvents cmbDocLibOut As System.Windows.Forms.ComboBox
    Friend WithEvents chkRefOut As System.Windows.Forms.CheckBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents cmbFileTypeIn As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmbClassIn As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cmbDocLibIn As System.Windows.Forms.ComboBox
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents txtFolderInt As System.Windows.Forms.TextBox
    Friend WithEvents txtFolderOut As System.Windows.Forms.TextBox
    Friend WithEvents txtFolderIn As System.Windows.Forms.TextBox
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents btFolderInt As System.Windows.Forms.Button
    Friend WithEvents btFolderOut As System.Windows.Forms.Button
    Friend WithEvents btFolderIn As System.Windows.Forms.Button
    Friend WithEvents chkKeywordRequired As System.Windows.Forms.CheckBox
    Friend WithEvents chkAddKeywordToSubject As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbCabinet As System.Windows.Forms.ComboBox
    Friend WithEvents chkShowCards As System.Windows.Forms.CheckBox
    Friend WithEvents lblAuditPeriod As System.Windows.Forms.Label
    Friend WithEvents lblPeriod As System.Windows.Forms.Label
    Friend WithEvents txtAuditPeriod As System.Windows.Forms.TextBox
    Friend WithEvents txtPeriod As System.Windows.Forms.TextBox
    Friend WithEvents btDocLibDefault As System.Windows.Forms.Button
    Friend WithEvents lblSuffixInt As System.Windows.Forms.Label
    Friend WithEvents txtSuffixInt As System.Windows.Forms.TextBox
    Friend WithEvents lblSuffixOut As System.Windows.Forms.Label
    Friend WithEvents txtSuffixOut As System.Windows.Forms.TextBox
    Friend WithEvents lblLocale As System.Windows.Forms.Label
    Friend WithEvents cmbLocale As System.Windows.Forms.ComboBox
    Friend WithEvents btResetLocale As System.Windows.Forms.Button
    Friend WithEvents lblKeyboard As System.Windows.Forms.Label
    Friend WithEvents cmbKeyboard As System.Windows.Forms.ComboBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents lblSearchFolders As System.Windows.Forms.Label
    Friend WithEvents chkAutoSizeRow As System.Windows.Forms.CheckBox
    Friend WithEvents imgHelp As System.Windows.Forms.PictureBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents chkDocType As System.Windows.Forms.CheckBox
    Friend WithEvents chkFolder As System.Windows.Forms.CheckBox
    Friend WithEvents chkCabinet As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowSubfolders As System.Windows.Forms.CheckBox
    Friend WithEvents chkAuditLog As System.Windows.Forms.CheckBox
End Class
