<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frExplorerConnector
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frExplorerConnector))
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.rbNoZip = New System.Windows.Forms.RadioButton()
        Me.rbFast = New System.Windows.Forms.RadioButton()
        Me.rbOptimal = New System.Windows.Forms.RadioButton()
        Me.lblFileSize = New System.Windows.Forms.Label()
        Me.chkZip = New System.Windows.Forms.CheckBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txtCabinet = New System.Windows.Forms.TextBox()
        Me.lblcabinet = New System.Windows.Forms.Label()
        Me.lblFolder = New System.Windows.Forms.Label()
        Me.txtFolder = New System.Windows.Forms.TextBox()
        Me.btFolder = New System.Windows.Forms.Button()
        Me.lblTaskDate = New System.Windows.Forms.Label()
        Me.chkAddToTask = New System.Windows.Forms.CheckBox()
        Me.lblDocLib = New System.Windows.Forms.Label()
        Me.cmbDocLib = New System.Windows.Forms.ComboBox()
        Me.lblWriter = New System.Windows.Forms.Label()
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
        Me.chkZip1 = New System.Windows.Forms.CheckBox()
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
        Me.btClose = New System.Windows.Forms.Button()
        Me.lblHeader = New System.Windows.Forms.Label()
        Me.btAddToCyraNia = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btAbout = New System.Windows.Forms.Button()
        Me.LabelVersion = New System.Windows.Forms.Label()
        Me.btOpenDoc = New System.Windows.Forms.Button()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl1.HotTrack = True
        Me.TabControl1.ItemSize = New System.Drawing.Size(150, 25)
        Me.TabControl1.Location = New System.Drawing.Point(13, 35)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.Padding = New System.Drawing.Point(25, 3)
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.ShowToolTips = True
        Me.TabControl1.Size = New System.Drawing.Size(591, 375)
        Me.TabControl1.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.TabControl1.TabIndex = 0
        Me.TabControl1.Tag = "97"
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TabPage1.Controls.Add(Me.GroupBox2)
        Me.TabPage1.Controls.Add(Me.lblFileSize)
        Me.TabPage1.Controls.Add(Me.chkZip)
        Me.TabPage1.Controls.Add(Me.Panel1)
        Me.TabPage1.Controls.Add(Me.lblTaskDate)
        Me.TabPage1.Controls.Add(Me.chkAddToTask)
        Me.TabPage1.Controls.Add(Me.lblDocLib)
        Me.TabPage1.Controls.Add(Me.cmbDocLib)
        Me.TabPage1.Controls.Add(Me.lblWriter)
        Me.TabPage1.Controls.Add(Me.cmbWriter)
        Me.TabPage1.Controls.Add(Me.txtSubject)
        Me.TabPage1.Controls.Add(Me.dtTaskDate)
        Me.TabPage1.Controls.Add(Me.lblSubject)
        Me.TabPage1.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.TabPage1.Location = New System.Drawing.Point(4, 29)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(583, 342)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Tag = "41"
        Me.TabPage1.Text = "TabPage1"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rbNoZip)
        Me.GroupBox2.Controls.Add(Me.rbFast)
        Me.GroupBox2.Controls.Add(Me.rbOptimal)
        Me.GroupBox2.Font = New System.Drawing.Font("Tahoma", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.ForeColor = System.Drawing.Color.Blue
        Me.GroupBox2.Location = New System.Drawing.Point(74, 233)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.GroupBox2.Size = New System.Drawing.Size(261, 50)
        Me.GroupBox2.TabIndex = 23
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Compression Level"
        '
        'rbNoZip
        '
        Me.rbNoZip.AutoSize = True
        Me.rbNoZip.Location = New System.Drawing.Point(180, 22)
        Me.rbNoZip.Name = "rbNoZip"
        Me.rbNoZip.Size = New System.Drawing.Size(61, 21)
        Me.rbNoZip.TabIndex = 2
        Me.rbNoZip.Text = "None"
        Me.rbNoZip.UseVisualStyleBackColor = True
        '
        'rbFast
        '
        Me.rbFast.AutoSize = True
        Me.rbFast.Location = New System.Drawing.Point(106, 22)
        Me.rbFast.Name = "rbFast"
        Me.rbFast.Size = New System.Drawing.Size(54, 21)
        Me.rbFast.TabIndex = 1
        Me.rbFast.Text = "Fast"
        Me.rbFast.UseVisualStyleBackColor = True
        '
        'rbOptimal
        '
        Me.rbOptimal.AutoSize = True
        Me.rbOptimal.Checked = True
        Me.rbOptimal.Location = New System.Drawing.Point(11, 22)
        Me.rbOptimal.Name = "rbOptimal"
        Me.rbOptimal.Size = New System.Drawing.Size(75, 21)
        Me.rbOptimal.TabIndex = 0
        Me.rbOptimal.TabStop = True
        Me.rbOptimal.Text = "Optimal"
        Me.rbOptimal.UseVisualStyleBackColor = True
        '
        'lblFileSize
        '
        Me.lblFileSize.AutoSize = True
        Me.lblFileSize.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.lblFileSize.ForeColor = System.Drawing.Color.Blue
        Me.lblFileSize.Location = New System.Drawing.Point(23, 71)
        Me.lblFileSize.Name = "lblFileSize"
        Me.lblFileSize.Size = New System.Drawing.Size(169, 18)
        Me.lblFileSize.TabIndex = 22
        Me.lblFileSize.Tag = ""
        Me.lblFileSize.Text = "Folder size= 000,000 GB"
        '
        'chkZip
        '
        Me.chkZip.AutoSize = True
        Me.chkZip.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.chkZip.ForeColor = System.Drawing.Color.Blue
        Me.chkZip.Location = New System.Drawing.Point(20, 252)
        Me.chkZip.Name = "chkZip"
        Me.chkZip.Size = New System.Drawing.Size(48, 22)
        Me.chkZip.TabIndex = 21
        Me.chkZip.Tag = ""
        Me.chkZip.Text = "Zip"
        Me.chkZip.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel1.Controls.Add(Me.txtCabinet)
        Me.Panel1.Controls.Add(Me.lblcabinet)
        Me.Panel1.Controls.Add(Me.lblFolder)
        Me.Panel1.Controls.Add(Me.txtFolder)
        Me.Panel1.Controls.Add(Me.btFolder)
        Me.Panel1.Location = New System.Drawing.Point(23, 160)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(537, 67)
        Me.Panel1.TabIndex = 20
        '
        'txtCabinet
        '
        Me.txtCabinet.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.txtCabinet.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCabinet.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCabinet.Location = New System.Drawing.Point(410, 3)
        Me.txtCabinet.Name = "txtCabinet"
        Me.txtCabinet.Size = New System.Drawing.Size(122, 19)
        Me.txtCabinet.TabIndex = 18
        Me.txtCabinet.Text = "---------------"
        Me.txtCabinet.Visible = False
        '
        'lblcabinet
        '
        Me.lblcabinet.AutoSize = True
        Me.lblcabinet.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblcabinet.ForeColor = System.Drawing.Color.Blue
        Me.lblcabinet.Location = New System.Drawing.Point(340, 3)
        Me.lblcabinet.Name = "lblcabinet"
        Me.lblcabinet.Size = New System.Drawing.Size(54, 18)
        Me.lblcabinet.TabIndex = 19
        Me.lblcabinet.Tag = "40"
        Me.lblcabinet.Text = "cabinet"
        Me.lblcabinet.Visible = False
        '
        'lblFolder
        '
        Me.lblFolder.AutoSize = True
        Me.lblFolder.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblFolder.ForeColor = System.Drawing.Color.Blue
        Me.lblFolder.Location = New System.Drawing.Point(18, 4)
        Me.lblFolder.Name = "lblFolder"
        Me.lblFolder.Size = New System.Drawing.Size(47, 18)
        Me.lblFolder.TabIndex = 15
        Me.lblFolder.Tag = "51"
        Me.lblFolder.Text = "Folder"
        '
        'txtFolder
        '
        Me.txtFolder.BackColor = System.Drawing.SystemColors.Window
        Me.txtFolder.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFolder.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.txtFolder.ForeColor = System.Drawing.Color.Blue
        Me.txtFolder.Location = New System.Drawing.Point(18, 21)
        Me.txtFolder.Name = "txtFolder"
        Me.txtFolder.ReadOnly = True
        Me.txtFolder.Size = New System.Drawing.Size(479, 26)
        Me.txtFolder.TabIndex = 7
        '
        'btFolder
        '
        Me.btFolder.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btFolder.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btFolder.Location = New System.Drawing.Point(500, 19)
        Me.btFolder.Name = "btFolder"
        Me.btFolder.Size = New System.Drawing.Size(32, 24)
        Me.btFolder.TabIndex = 12
        Me.btFolder.Text = "..."
        Me.btFolder.UseVisualStyleBackColor = False
        '
        'lblTaskDate
        '
        Me.lblTaskDate.AutoSize = True
        Me.lblTaskDate.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblTaskDate.ForeColor = System.Drawing.Color.Blue
        Me.lblTaskDate.Location = New System.Drawing.Point(300, 305)
        Me.lblTaskDate.Name = "lblTaskDate"
        Me.lblTaskDate.Size = New System.Drawing.Size(86, 18)
        Me.lblTaskDate.TabIndex = 14
        Me.lblTaskDate.Tag = "50"
        Me.lblTaskDate.Text = "Target date"
        Me.lblTaskDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkAddToTask
        '
        Me.chkAddToTask.AutoSize = True
        Me.chkAddToTask.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.chkAddToTask.ForeColor = System.Drawing.Color.Blue
        Me.chkAddToTask.Location = New System.Drawing.Point(20, 303)
        Me.chkAddToTask.Name = "chkAddToTask"
        Me.chkAddToTask.Size = New System.Drawing.Size(177, 22)
        Me.chkAddToTask.TabIndex = 13
        Me.chkAddToTask.Tag = "16"
        Me.chkAddToTask.Text = "Add to outlook task list"
        Me.chkAddToTask.UseVisualStyleBackColor = True
        '
        'lblDocLib
        '
        Me.lblDocLib.AutoSize = True
        Me.lblDocLib.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.lblDocLib.ForeColor = System.Drawing.Color.Blue
        Me.lblDocLib.Location = New System.Drawing.Point(299, 98)
        Me.lblDocLib.Name = "lblDocLib"
        Me.lblDocLib.Size = New System.Drawing.Size(118, 18)
        Me.lblDocLib.TabIndex = 12
        Me.lblDocLib.Tag = "44"
        Me.lblDocLib.Text = "Document library"
        '
        'cmbDocLib
        '
        Me.cmbDocLib.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.cmbDocLib.FormattingEnabled = True
        Me.cmbDocLib.Location = New System.Drawing.Point(302, 117)
        Me.cmbDocLib.MaxDropDownItems = 16
        Me.cmbDocLib.Name = "cmbDocLib"
        Me.cmbDocLib.Size = New System.Drawing.Size(259, 26)
        Me.cmbDocLib.TabIndex = 8
        '
        'lblWriter
        '
        Me.lblWriter.AutoSize = True
        Me.lblWriter.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblWriter.ForeColor = System.Drawing.Color.Blue
        Me.lblWriter.Location = New System.Drawing.Point(21, 98)
        Me.lblWriter.Name = "lblWriter"
        Me.lblWriter.Size = New System.Drawing.Size(47, 18)
        Me.lblWriter.TabIndex = 5
        Me.lblWriter.Tag = "20"
        Me.lblWriter.Text = "Writer"
        '
        'cmbWriter
        '
        Me.cmbWriter.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbWriter.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbWriter.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.cmbWriter.FormattingEnabled = True
        Me.cmbWriter.Location = New System.Drawing.Point(21, 117)
        Me.cmbWriter.MaxDropDownItems = 16
        Me.cmbWriter.Name = "cmbWriter"
        Me.cmbWriter.Size = New System.Drawing.Size(255, 26)
        Me.cmbWriter.TabIndex = 4
        '
        'txtSubject
        '
        Me.txtSubject.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.txtSubject.Location = New System.Drawing.Point(23, 24)
        Me.txtSubject.Multiline = True
        Me.txtSubject.Name = "txtSubject"
        Me.txtSubject.Size = New System.Drawing.Size(537, 44)
        Me.txtSubject.TabIndex = 3
        '
        'dtTaskDate
        '
        Me.dtTaskDate.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.dtTaskDate.Location = New System.Drawing.Point(392, 301)
        Me.dtTaskDate.Name = "dtTaskDate"
        Me.dtTaskDate.Size = New System.Drawing.Size(167, 26)
        Me.dtTaskDate.TabIndex = 1
        '
        'lblSubject
        '
        Me.lblSubject.AutoSize = True
        Me.lblSubject.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblSubject.ForeColor = System.Drawing.Color.Blue
        Me.lblSubject.Location = New System.Drawing.Point(20, 7)
        Me.lblSubject.Name = "lblSubject"
        Me.lblSubject.Size = New System.Drawing.Size(56, 18)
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
        Me.TabPage2.Size = New System.Drawing.Size(583, 342)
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
        Me.btDeleteSearchKeywords.Location = New System.Drawing.Point(19, 69)
        Me.btDeleteSearchKeywords.Name = "btDeleteSearchKeywords"
        Me.btDeleteSearchKeywords.Size = New System.Drawing.Size(16, 16)
        Me.btDeleteSearchKeywords.TabIndex = 149
        Me.btDeleteSearchKeywords.UseVisualStyleBackColor = False
        Me.btDeleteSearchKeywords.Visible = False
        '
        'ImageList16
        '
        Me.ImageList16.ImageStream = CType(resources.GetObject("ImageList16.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList16.TransparentColor = System.Drawing.Color.White
        Me.ImageList16.Images.SetKeyName(0, "folder")
        Me.ImageList16.Images.SetKeyName(1, "data_forbidden.png")
        Me.ImageList16.Images.SetKeyName(2, "lock")
        Me.ImageList16.Images.SetKeyName(3, "Redo.ico")
        Me.ImageList16.Images.SetKeyName(4, "folder.png")
        Me.ImageList16.Images.SetKeyName(5, "folder_orange_open.png")
        Me.ImageList16.Images.SetKeyName(6, "folder_yellow.png")
        Me.ImageList16.Images.SetKeyName(7, "folder_green_open.png")
        Me.ImageList16.Images.SetKeyName(8, "refresh.png")
        Me.ImageList16.Images.SetKeyName(9, "navigate_left.png")
        Me.ImageList16.Images.SetKeyName(10, "navigate_left2.png")
        Me.ImageList16.Images.SetKeyName(11, "navigate_right.png")
        Me.ImageList16.Images.SetKeyName(12, "navigate_right2.png")
        Me.ImageList16.Images.SetKeyName(13, "view.png")
        Me.ImageList16.Images.SetKeyName(14, "Document Restricted.ico")
        Me.ImageList16.Images.SetKeyName(15, "star_red.png")
        Me.ImageList16.Images.SetKeyName(16, "star_yellow.png")
        Me.ImageList16.Images.SetKeyName(17, "delete2.png")
        '
        'btSearchKeywords
        '
        Me.btSearchKeywords.FlatAppearance.BorderSize = 0
        Me.btSearchKeywords.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btSearchKeywords.ImageKey = "view.png"
        Me.btSearchKeywords.ImageList = Me.ImageList16
        Me.btSearchKeywords.Location = New System.Drawing.Point(246, 66)
        Me.btSearchKeywords.Name = "btSearchKeywords"
        Me.btSearchKeywords.Size = New System.Drawing.Size(23, 23)
        Me.btSearchKeywords.TabIndex = 148
        Me.btSearchKeywords.UseVisualStyleBackColor = True
        '
        'txtSearchKeyword
        '
        Me.txtSearchKeyword.Location = New System.Drawing.Point(16, 66)
        Me.txtSearchKeyword.Name = "txtSearchKeyword"
        Me.txtSearchKeyword.Size = New System.Drawing.Size(223, 26)
        Me.txtSearchKeyword.TabIndex = 148
        Me.txtSearchKeyword.TabStop = False
        Me.txtSearchKeyword.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btRemove
        '
        Me.btRemove.Location = New System.Drawing.Point(279, 207)
        Me.btRemove.Name = "btRemove"
        Me.btRemove.Size = New System.Drawing.Size(26, 23)
        Me.btRemove.TabIndex = 6
        Me.btRemove.Text = "<"
        Me.btRemove.UseVisualStyleBackColor = True
        '
        'btAdd
        '
        Me.btAdd.Location = New System.Drawing.Point(279, 178)
        Me.btAdd.Name = "btAdd"
        Me.btAdd.Size = New System.Drawing.Size(26, 23)
        Me.btAdd.TabIndex = 5
        Me.btAdd.Text = ">"
        Me.btAdd.UseVisualStyleBackColor = True
        '
        'lblKeyWordCategories
        '
        Me.lblKeyWordCategories.AutoSize = True
        Me.lblKeyWordCategories.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKeyWordCategories.ForeColor = System.Drawing.Color.Blue
        Me.lblKeyWordCategories.Location = New System.Drawing.Point(16, 15)
        Me.lblKeyWordCategories.Name = "lblKeyWordCategories"
        Me.lblKeyWordCategories.Size = New System.Drawing.Size(49, 18)
        Me.lblKeyWordCategories.TabIndex = 4
        Me.lblKeyWordCategories.Tag = "6"
        Me.lblKeyWordCategories.Text = "Label3"
        '
        'lblDocKeywords
        '
        Me.lblDocKeywords.AutoEllipsis = True
        Me.lblDocKeywords.AutoSize = True
        Me.lblDocKeywords.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDocKeywords.ForeColor = System.Drawing.Color.Blue
        Me.lblDocKeywords.Location = New System.Drawing.Point(317, 74)
        Me.lblDocKeywords.Name = "lblDocKeywords"
        Me.lblDocKeywords.Size = New System.Drawing.Size(49, 18)
        Me.lblDocKeywords.TabIndex = 3
        Me.lblDocKeywords.Tag = "36"
        Me.lblDocKeywords.Text = "Label2"
        '
        'cmbKeyWordCategories
        '
        Me.cmbKeyWordCategories.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbKeyWordCategories.FormattingEnabled = True
        Me.cmbKeyWordCategories.Location = New System.Drawing.Point(16, 33)
        Me.cmbKeyWordCategories.Name = "cmbKeyWordCategories"
        Me.cmbKeyWordCategories.Size = New System.Drawing.Size(253, 26)
        Me.cmbKeyWordCategories.TabIndex = 2
        '
        'lstDocKeywords
        '
        Me.lstDocKeywords.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstDocKeywords.FormattingEnabled = True
        Me.lstDocKeywords.ItemHeight = 18
        Me.lstDocKeywords.Location = New System.Drawing.Point(316, 94)
        Me.lstDocKeywords.Name = "lstDocKeywords"
        Me.lstDocKeywords.Size = New System.Drawing.Size(253, 220)
        Me.lstDocKeywords.TabIndex = 1
        '
        'lstKeywords
        '
        Me.lstKeywords.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstKeywords.FormattingEnabled = True
        Me.lstKeywords.ItemHeight = 18
        Me.lstKeywords.Location = New System.Drawing.Point(16, 94)
        Me.lstKeywords.Name = "lstKeywords"
        Me.lstKeywords.Size = New System.Drawing.Size(253, 220)
        Me.lstKeywords.TabIndex = 0
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage3.Controls.Add(Me.chkZip1)
        Me.TabPage3.Controls.Add(Me.btAddToExistinCard)
        Me.TabPage3.Controls.Add(Me.lblCardID)
        Me.TabPage3.Controls.Add(Me.GroupBox1)
        Me.TabPage3.Controls.Add(Me.btCardID)
        Me.TabPage3.Controls.Add(Me.txtCardID)
        Me.TabPage3.Location = New System.Drawing.Point(4, 29)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(583, 342)
        Me.TabPage3.TabIndex = 4
        Me.TabPage3.Tag = "97"
        Me.TabPage3.Text = "TabPage3"
        '
        'chkZip1
        '
        Me.chkZip1.AutoSize = True
        Me.chkZip1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.chkZip1.ForeColor = System.Drawing.Color.Blue
        Me.chkZip1.Location = New System.Drawing.Point(202, 315)
        Me.chkZip1.Name = "chkZip1"
        Me.chkZip1.Size = New System.Drawing.Size(48, 22)
        Me.chkZip1.TabIndex = 22
        Me.chkZip1.Tag = ""
        Me.chkZip1.Text = "Zip"
        Me.chkZip1.UseVisualStyleBackColor = True
        '
        'btAddToExistinCard
        '
        Me.btAddToExistinCard.AutoEllipsis = True
        Me.btAddToExistinCard.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btAddToExistinCard.Location = New System.Drawing.Point(18, 308)
        Me.btAddToExistinCard.Name = "btAddToExistinCard"
        Me.btAddToExistinCard.Size = New System.Drawing.Size(156, 31)
        Me.btAddToExistinCard.TabIndex = 9
        Me.btAddToExistinCard.TabStop = False
        Me.btAddToExistinCard.Tag = "102"
        Me.btAddToExistinCard.Text = "Add to selected card "
        Me.btAddToExistinCard.UseVisualStyleBackColor = False
        '
        'lblCardID
        '
        Me.lblCardID.AutoSize = True
        Me.lblCardID.ForeColor = System.Drawing.Color.Blue
        Me.lblCardID.Location = New System.Drawing.Point(37, 12)
        Me.lblCardID.Name = "lblCardID"
        Me.lblCardID.Size = New System.Drawing.Size(297, 18)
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
        Me.GroupBox1.Location = New System.Drawing.Point(18, 62)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(541, 243)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        '
        'lblInSubject
        '
        Me.lblInSubject.ForeColor = System.Drawing.Color.Blue
        Me.lblInSubject.Location = New System.Drawing.Point(43, 123)
        Me.lblInSubject.Name = "lblInSubject"
        Me.lblInSubject.Size = New System.Drawing.Size(492, 14)
        Me.lblInSubject.TabIndex = 8
        Me.lblInSubject.Text = "Label7"
        '
        'lblInFolder
        '
        Me.lblInFolder.ForeColor = System.Drawing.Color.Blue
        Me.lblInFolder.Location = New System.Drawing.Point(43, 146)
        Me.lblInFolder.Name = "lblInFolder"
        Me.lblInFolder.Size = New System.Drawing.Size(492, 14)
        Me.lblInFolder.TabIndex = 7
        Me.lblInFolder.Text = "Label6"
        '
        'lblInternalFolder
        '
        Me.lblInternalFolder.ForeColor = System.Drawing.Color.Blue
        Me.lblInternalFolder.Location = New System.Drawing.Point(43, 219)
        Me.lblInternalFolder.Name = "lblInternalFolder"
        Me.lblInternalFolder.Size = New System.Drawing.Size(492, 14)
        Me.lblInternalFolder.TabIndex = 6
        Me.lblInternalFolder.Text = "Label5"
        '
        'lblInternalSubject
        '
        Me.lblInternalSubject.ForeColor = System.Drawing.Color.Blue
        Me.lblInternalSubject.Location = New System.Drawing.Point(43, 196)
        Me.lblInternalSubject.Name = "lblInternalSubject"
        Me.lblInternalSubject.Size = New System.Drawing.Size(492, 14)
        Me.lblInternalSubject.TabIndex = 5
        Me.lblInternalSubject.Text = "Label4"
        '
        'lblOutFolder
        '
        Me.lblOutFolder.ForeColor = System.Drawing.Color.Blue
        Me.lblOutFolder.Location = New System.Drawing.Point(43, 73)
        Me.lblOutFolder.Name = "lblOutFolder"
        Me.lblOutFolder.Size = New System.Drawing.Size(492, 14)
        Me.lblOutFolder.TabIndex = 4
        Me.lblOutFolder.Text = "Label3"
        '
        'lblOutSubject
        '
        Me.lblOutSubject.ForeColor = System.Drawing.Color.Blue
        Me.lblOutSubject.Location = New System.Drawing.Point(43, 50)
        Me.lblOutSubject.Name = "lblOutSubject"
        Me.lblOutSubject.Size = New System.Drawing.Size(492, 14)
        Me.lblOutSubject.TabIndex = 3
        Me.lblOutSubject.Text = "Label2"
        Me.lblOutSubject.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'opInternal
        '
        Me.opInternal.AutoSize = True
        Me.opInternal.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.opInternal.ForeColor = System.Drawing.Color.Black
        Me.opInternal.Location = New System.Drawing.Point(20, 169)
        Me.opInternal.Name = "opInternal"
        Me.opInternal.Size = New System.Drawing.Size(90, 22)
        Me.opInternal.TabIndex = 2
        Me.opInternal.Tag = "99"
        Me.opInternal.Text = "Internal"
        Me.opInternal.UseVisualStyleBackColor = True
        '
        'opIn
        '
        Me.opIn.AutoSize = True
        Me.opIn.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.opIn.ForeColor = System.Drawing.Color.Black
        Me.opIn.Location = New System.Drawing.Point(20, 96)
        Me.opIn.Name = "opIn"
        Me.opIn.Size = New System.Drawing.Size(45, 22)
        Me.opIn.TabIndex = 1
        Me.opIn.Tag = "100"
        Me.opIn.Text = "In"
        Me.opIn.UseVisualStyleBackColor = True
        '
        'opOut
        '
        Me.opOut.AutoSize = True
        Me.opOut.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.opOut.ForeColor = System.Drawing.Color.Black
        Me.opOut.Location = New System.Drawing.Point(20, 23)
        Me.opOut.Name = "opOut"
        Me.opOut.Size = New System.Drawing.Size(56, 22)
        Me.opOut.TabIndex = 0
        Me.opOut.Tag = "101"
        Me.opOut.Text = "Out"
        Me.opOut.UseVisualStyleBackColor = True
        '
        'btCardID
        '
        Me.btCardID.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btCardID.Location = New System.Drawing.Point(182, 32)
        Me.btCardID.Margin = New System.Windows.Forms.Padding(0)
        Me.btCardID.Name = "btCardID"
        Me.btCardID.Size = New System.Drawing.Size(26, 22)
        Me.btCardID.TabIndex = 1
        Me.btCardID.Text = "..."
        Me.btCardID.UseVisualStyleBackColor = True
        '
        'txtCardID
        '
        Me.txtCardID.Location = New System.Drawing.Point(34, 31)
        Me.txtCardID.Name = "txtCardID"
        Me.txtCardID.Size = New System.Drawing.Size(142, 26)
        Me.txtCardID.TabIndex = 1
        Me.txtCardID.TabStop = False
        Me.txtCardID.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btClose
        '
        Me.btClose.Location = New System.Drawing.Point(493, 415)
        Me.btClose.Name = "btClose"
        Me.btClose.Size = New System.Drawing.Size(106, 31)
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
        Me.lblHeader.Location = New System.Drawing.Point(12, 2)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(271, 29)
        Me.lblHeader.TabIndex = 2
        Me.lblHeader.Tag = "32"
        Me.lblHeader.Text = "Internal Document  Card"
        '
        'btAddToCyraNia
        '
        Me.btAddToCyraNia.AutoEllipsis = True
        Me.btAddToCyraNia.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btAddToCyraNia.Location = New System.Drawing.Point(13, 415)
        Me.btAddToCyraNia.Name = "btAddToCyraNia"
        Me.btAddToCyraNia.Size = New System.Drawing.Size(156, 31)
        Me.btAddToCyraNia.TabIndex = 1
        Me.btAddToCyraNia.Tag = "18"
        Me.btAddToCyraNia.Text = "Add to CyraNia"
        Me.btAddToCyraNia.UseVisualStyleBackColor = False
        '
        'ToolTip1
        '
        Me.ToolTip1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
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
        Me.btAbout.Location = New System.Drawing.Point(578, 12)
        Me.btAbout.Name = "btAbout"
        Me.btAbout.Size = New System.Drawing.Size(26, 28)
        Me.btAbout.TabIndex = 3
        Me.btAbout.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolTip1.SetToolTip(Me.btAbout, "Open About")
        Me.btAbout.UseVisualStyleBackColor = False
        Me.btAbout.Visible = False
        '
        'LabelVersion
        '
        Me.LabelVersion.AutoSize = True
        Me.LabelVersion.ForeColor = System.Drawing.SystemColors.AppWorkspace
        Me.LabelVersion.Location = New System.Drawing.Point(541, 9)
        Me.LabelVersion.Name = "LabelVersion"
        Me.LabelVersion.Size = New System.Drawing.Size(54, 18)
        Me.LabelVersion.TabIndex = 4
        Me.LabelVersion.Text = "version"
        '
        'btOpenDoc
        '
        Me.btOpenDoc.Location = New System.Drawing.Point(278, 415)
        Me.btOpenDoc.Name = "btOpenDoc"
        Me.btOpenDoc.Size = New System.Drawing.Size(106, 31)
        Me.btOpenDoc.TabIndex = 5
        Me.btOpenDoc.Tag = "109"
        Me.btOpenDoc.Text = "Open"
        Me.btOpenDoc.UseVisualStyleBackColor = True
        '
        'frExplorerConnector
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 18.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(616, 451)
        Me.ControlBox = False
        Me.Controls.Add(Me.btOpenDoc)
        Me.Controls.Add(Me.LabelVersion)
        Me.Controls.Add(Me.btAbout)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.lblHeader)
        Me.Controls.Add(Me.btAddToCyraNia)
        Me.Controls.Add(Me.btClose)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "frExplorerConnector"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Explorer Connector"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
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
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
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
    Friend WithEvents txtCabinet As System.Windows.Forms.TextBox
    Friend WithEvents lblcabinet As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents LabelVersion As System.Windows.Forms.Label
    Friend WithEvents txtSearchKeyword As System.Windows.Forms.TextBox
    Friend WithEvents btDeleteSearchKeywords As System.Windows.Forms.Button
    Friend WithEvents btSearchKeywords As System.Windows.Forms.Button
    Friend WithEvents ImageList16 As System.Windows.Forms.ImageList
    Friend WithEvents chkZip As System.Windows.Forms.CheckBox
    Friend WithEvents chkZip1 As System.Windows.Forms.CheckBox
    Friend WithEvents lblFileSize As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents rbNoZip As RadioButton
    Friend WithEvents rbFast As RadioButton
    Friend WithEvents rbOptimal As RadioButton
    Friend WithEvents btOpenDoc As Button
End Class
