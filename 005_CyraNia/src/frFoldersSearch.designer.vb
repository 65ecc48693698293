Partial Class frFoldersSearch
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frFoldersSearch))
        Me.dgView = New System.Windows.Forms.DataGridView
        Me.CMS = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsBySelection = New System.Windows.Forms.ToolStripMenuItem
        Me.tsExcludingSelection = New System.Windows.Forms.ToolStripMenuItem
        Me.tsFind = New System.Windows.Forms.ToolStripMenuItem
        Me.tsRemove = New System.Windows.Forms.ToolStripMenuItem
        Me.SplitContainer = New System.Windows.Forms.SplitContainer
        Me.TableLayoutCabinets = New System.Windows.Forms.TableLayoutPanel
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.chkShowSubfolders = New System.Windows.Forms.CheckBox
        Me.chkLocks = New System.Windows.Forms.CheckBox
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.btSearchFolder = New System.Windows.Forms.Button
        Me.ImageList16 = New System.Windows.Forms.ImageList(Me.components)
        Me.btClearSearch = New System.Windows.Forms.Button
        Me.txtSearchFolder = New System.Windows.Forms.TextBox
        Me.cmbCabinets = New System.Windows.Forms.ComboBox
        Me.lblCabinets = New System.Windows.Forms.Label
        Me.tvFolders = New System.Windows.Forms.TreeView
        Me.TableLayoutFolders = New System.Windows.Forms.TableLayoutPanel
        Me.lblFolderFullPath = New System.Windows.Forms.Label
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.lblRecordCount = New System.Windows.Forms.Label
        Me.txtPageNo = New System.Windows.Forms.TextBox
        Me.btGotoFirstPage = New System.Windows.Forms.Button
        Me.btGotoLastPage = New System.Windows.Forms.Button
        Me.btPrevious = New System.Windows.Forms.Button
        Me.btNext = New System.Windows.Forms.Button
        Me.lblHeader = New System.Windows.Forms.Label
        Me.TableLayoutPanelMain = New System.Windows.Forms.TableLayoutPanel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btCreateExcelReport = New System.Windows.Forms.Button
        Me.btExportToExcel = New System.Windows.Forms.Button
        Me.btKeywords = New System.Windows.Forms.Button
        Me.btExport = New System.Windows.Forms.Button
        Me.btSendTo = New System.Windows.Forms.Button
        Me.btMove = New System.Windows.Forms.Button
        Me.btOpenDoc = New System.Windows.Forms.Button
        Me.btPrint = New System.Windows.Forms.Button
        Me.btOpenCard = New System.Windows.Forms.Button
        Me.btClose = New System.Windows.Forms.Button
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.imgHelp = New System.Windows.Forms.PictureBox
        Me.lbKeywords = New System.Windows.Forms.ListBox
        Me.lblKeywords = New System.Windows.Forms.Label
        Me.cmbKeyword = New System.Windows.Forms.ComboBox
        Me.gbDocType = New System.Windows.Forms.GroupBox
        Me.rbInternal = New System.Windows.Forms.RadioButton
        Me.rbIn = New System.Windows.Forms.RadioButton
        Me.rbAll = New System.Windows.Forms.RadioButton
        Me.rbOut = New System.Windows.Forms.RadioButton
        Me.cmbCareOf = New System.Windows.Forms.ComboBox
        Me.txtAddressee = New System.Windows.Forms.TextBox
        Me.txtWriter = New System.Windows.Forms.TextBox
        Me.btFavorites = New System.Windows.Forms.Button
        Me.lblCareOf = New System.Windows.Forms.Label
        Me.lblAddressee = New System.Windows.Forms.Label
        Me.lblWriter = New System.Windows.Forms.Label
        Me.pbDefaults = New System.Windows.Forms.PictureBox
        Me.gbSearchType = New System.Windows.Forms.GroupBox
        Me.rbWhole = New System.Windows.Forms.RadioButton
        Me.txtSubject = New System.Windows.Forms.TextBox
        Me.rbSimilar = New System.Windows.Forms.RadioButton
        Me.rbPart = New System.Windows.Forms.RadioButton
        Me.lblToDate = New System.Windows.Forms.Label
        Me.lblFromDate = New System.Windows.Forms.Label
        Me.lblDocDate = New System.Windows.Forms.Label
        Me.btReset = New System.Windows.Forms.Button
        Me.DateTimeTo = New System.Windows.Forms.DateTimePicker
        Me.DateTimeFrom = New System.Windows.Forms.DateTimePicker
        Me.btSearch = New System.Windows.Forms.Button
        Me.ImageList48 = New System.Windows.Forms.ImageList(Me.components)
        CType(Me.dgView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CMS.SuspendLayout()
        CType(Me.SplitContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer.Panel1.SuspendLayout()
        Me.SplitContainer.Panel2.SuspendLayout()
        Me.SplitContainer.SuspendLayout()
        Me.TableLayoutCabinets.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.TableLayoutFolders.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.TableLayoutPanelMain.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.imgHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbDocType.SuspendLayout()
        CType(Me.pbDefaults, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbSearchType.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgView
        '
        Me.dgView.AllowUserToAddRows = False
        Me.dgView.AllowUserToDeleteRows = False
        Me.dgView.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgView.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgView.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgView.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText
        Me.dgView.ColumnHeadersHeight = 25
        Me.dgView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgView.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgView.EnableHeadersVisualStyles = False
        Me.dgView.Location = New System.Drawing.Point(3, 28)
        Me.dgView.Name = "dgView"
        Me.dgView.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.AutoSizeToDisplayedHeaders
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgView.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgView.Size = New System.Drawing.Size(274, 202)
        Me.dgView.TabIndex = 0
        Me.dgView.TabStop = False
        '
        'CMS
        '
        Me.CMS.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsBySelection, Me.tsExcludingSelection, Me.tsFind, Me.tsRemove})
        Me.CMS.Name = "CMS"
        Me.CMS.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.CMS.Size = New System.Drawing.Size(184, 92)
        '
        'tsBySelection
        '
        Me.tsBySelection.Name = "tsBySelection"
        Me.tsBySelection.Size = New System.Drawing.Size(183, 22)
        Me.tsBySelection.Text = "FilterBySelection"
        '
        'tsExcludingSelection
        '
        Me.tsExcludingSelection.Name = "tsExcludingSelection"
        Me.tsExcludingSelection.Size = New System.Drawing.Size(183, 22)
        Me.tsExcludingSelection.Text = "ToolStripMenuItem1"
        '
        'tsFind
        '
        Me.tsFind.Name = "tsFind"
        Me.tsFind.Size = New System.Drawing.Size(183, 22)
        Me.tsFind.Text = "Find"
        '
        'tsRemove
        '
        Me.tsRemove.Name = "tsRemove"
        Me.tsRemove.Size = New System.Drawing.Size(183, 22)
        Me.tsRemove.Text = "ToolStripMenuItem1"
        '
        'SplitContainer
        '
        Me.SplitContainer.Location = New System.Drawing.Point(4, 155)
        Me.SplitContainer.Name = "SplitContainer"
        '
        'SplitContainer.Panel1
        '
        Me.SplitContainer.Panel1.Controls.Add(Me.TableLayoutCabinets)
        Me.SplitContainer.Panel1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SplitContainer.Panel1MinSize = 200
        '
        'SplitContainer.Panel2
        '
        Me.SplitContainer.Panel2.Controls.Add(Me.TableLayoutFolders)
        Me.SplitContainer.Panel2.Controls.Add(Me.txtPageNo)
        Me.SplitContainer.Panel2.Controls.Add(Me.btGotoFirstPage)
        Me.SplitContainer.Panel2.Controls.Add(Me.btGotoLastPage)
        Me.SplitContainer.Panel2.Controls.Add(Me.btPrevious)
        Me.SplitContainer.Panel2.Controls.Add(Me.btNext)
        Me.SplitContainer.Panel2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SplitContainer.Size = New System.Drawing.Size(955, 308)
        Me.SplitContainer.SplitterDistance = 202
        Me.SplitContainer.TabIndex = 2
        '
        'TableLayoutCabinets
        '
        Me.TableLayoutCabinets.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.TableLayoutCabinets.ColumnCount = 1
        Me.TableLayoutCabinets.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutCabinets.Controls.Add(Me.Panel5, 0, 4)
        Me.TableLayoutCabinets.Controls.Add(Me.Panel4, 0, 2)
        Me.TableLayoutCabinets.Controls.Add(Me.cmbCabinets, 0, 1)
        Me.TableLayoutCabinets.Controls.Add(Me.lblCabinets, 0, 0)
        Me.TableLayoutCabinets.Controls.Add(Me.tvFolders, 0, 3)
        Me.TableLayoutCabinets.Location = New System.Drawing.Point(24, 20)
        Me.TableLayoutCabinets.Name = "TableLayoutCabinets"
        Me.TableLayoutCabinets.RowCount = 5
        Me.TableLayoutCabinets.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutCabinets.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutCabinets.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutCabinets.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutCabinets.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.TableLayoutCabinets.Size = New System.Drawing.Size(160, 263)
        Me.TableLayoutCabinets.TabIndex = 0
        '
        'Panel5
        '
        Me.Panel5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel5.BackColor = System.Drawing.SystemColors.Control
        Me.Panel5.Controls.Add(Me.chkShowSubfolders)
        Me.Panel5.Controls.Add(Me.chkLocks)
        Me.Panel5.Location = New System.Drawing.Point(3, 221)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(154, 39)
        Me.Panel5.TabIndex = 1
        '
        'chkShowSubfolders
        '
        Me.chkShowSubfolders.AutoSize = True
        Me.chkShowSubfolders.ForeColor = System.Drawing.Color.Blue
        Me.chkShowSubfolders.Location = New System.Drawing.Point(3, 3)
        Me.chkShowSubfolders.Name = "chkShowSubfolders"
        Me.chkShowSubfolders.Size = New System.Drawing.Size(163, 17)
        Me.chkShowSubfolders.TabIndex = 1
        Me.chkShowSubfolders.Tag = "335"
        Me.chkShowSubfolders.Text = "Show contents of subfolders"
        Me.chkShowSubfolders.UseVisualStyleBackColor = True
        '
        'chkLocks
        '
        Me.chkLocks.AutoSize = True
        Me.chkLocks.ForeColor = System.Drawing.Color.Blue
        Me.chkLocks.Location = New System.Drawing.Point(3, 20)
        Me.chkLocks.Name = "chkLocks"
        Me.chkLocks.Size = New System.Drawing.Size(121, 17)
        Me.chkLocks.TabIndex = 2
        Me.chkLocks.Tag = "47"
        Me.chkLocks.Text = "Show locked folders"
        Me.chkLocks.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.btSearchFolder)
        Me.Panel4.Controls.Add(Me.btClearSearch)
        Me.Panel4.Controls.Add(Me.txtSearchFolder)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(3, 53)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(154, 19)
        Me.Panel4.TabIndex = 3
        '
        'btSearchFolder
        '
        Me.btSearchFolder.BackColor = System.Drawing.SystemColors.Window
        Me.btSearchFolder.FlatAppearance.BorderSize = 0
        Me.btSearchFolder.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btSearchFolder.ImageKey = "view.png"
        Me.btSearchFolder.ImageList = Me.ImageList16
        Me.btSearchFolder.Location = New System.Drawing.Point(0, 2)
        Me.btSearchFolder.Name = "btSearchFolder"
        Me.btSearchFolder.Size = New System.Drawing.Size(14, 14)
        Me.btSearchFolder.TabIndex = 152
        Me.btSearchFolder.TabStop = False
        Me.btSearchFolder.UseVisualStyleBackColor = False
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
        'btClearSearch
        '
        Me.btClearSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btClearSearch.BackColor = System.Drawing.SystemColors.Window
        Me.btClearSearch.FlatAppearance.BorderSize = 0
        Me.btClearSearch.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btClearSearch.ImageKey = "delete2.png"
        Me.btClearSearch.ImageList = Me.ImageList16
        Me.btClearSearch.Location = New System.Drawing.Point(140, 2)
        Me.btClearSearch.Name = "btClearSearch"
        Me.btClearSearch.Size = New System.Drawing.Size(14, 14)
        Me.btClearSearch.TabIndex = 151
        Me.btClearSearch.TabStop = False
        Me.btClearSearch.UseVisualStyleBackColor = False
        '
        'txtSearchFolder
        '
        Me.txtSearchFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSearchFolder.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtSearchFolder.Location = New System.Drawing.Point(0, 2)
        Me.txtSearchFolder.Name = "txtSearchFolder"
        Me.txtSearchFolder.Size = New System.Drawing.Size(154, 14)
        Me.txtSearchFolder.TabIndex = 3
        Me.txtSearchFolder.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmbCabinets
        '
        Me.cmbCabinets.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cmbCabinets.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbCabinets.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbCabinets.BackColor = System.Drawing.Color.White
        Me.cmbCabinets.DropDownHeight = 400
        Me.cmbCabinets.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.cmbCabinets.FormattingEnabled = True
        Me.cmbCabinets.IntegralHeight = False
        Me.cmbCabinets.Location = New System.Drawing.Point(3, 28)
        Me.cmbCabinets.Name = "cmbCabinets"
        Me.cmbCabinets.Size = New System.Drawing.Size(136, 21)
        Me.cmbCabinets.Sorted = True
        Me.cmbCabinets.TabIndex = 1
        '
        'lblCabinets
        '
        Me.lblCabinets.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblCabinets.AutoSize = True
        Me.lblCabinets.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCabinets.ForeColor = System.Drawing.Color.Blue
        Me.lblCabinets.Location = New System.Drawing.Point(3, 5)
        Me.lblCabinets.Name = "lblCabinets"
        Me.lblCabinets.Size = New System.Drawing.Size(95, 14)
        Me.lblCabinets.TabIndex = 1
        Me.lblCabinets.Tag = "130"
        Me.lblCabinets.Text = "Select a cabinet"
        '
        'tvFolders
        '
        Me.tvFolders.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tvFolders.FullRowSelect = True
        Me.tvFolders.HideSelection = False
        Me.tvFolders.HotTracking = True
        Me.tvFolders.ImageKey = "folder_yellow.png"
        Me.tvFolders.ImageList = Me.ImageList16
        Me.tvFolders.Location = New System.Drawing.Point(3, 78)
        Me.tvFolders.Name = "tvFolders"
        Me.tvFolders.RightToLeftLayout = True
        Me.tvFolders.SelectedImageKey = "folder_green_open.png"
        Me.tvFolders.Size = New System.Drawing.Size(132, 137)
        Me.tvFolders.StateImageList = Me.ImageList16
        Me.tvFolders.TabIndex = 1
        '
        'TableLayoutFolders
        '
        Me.TableLayoutFolders.ColumnCount = 1
        Me.TableLayoutFolders.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutFolders.Controls.Add(Me.dgView, 0, 1)
        Me.TableLayoutFolders.Controls.Add(Me.lblFolderFullPath, 0, 0)
        Me.TableLayoutFolders.Controls.Add(Me.Panel3, 0, 2)
        Me.TableLayoutFolders.Location = New System.Drawing.Point(17, 20)
        Me.TableLayoutFolders.Name = "TableLayoutFolders"
        Me.TableLayoutFolders.RowCount = 3
        Me.TableLayoutFolders.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutFolders.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutFolders.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutFolders.Size = New System.Drawing.Size(534, 266)
        Me.TableLayoutFolders.TabIndex = 0
        '
        'lblFolderFullPath
        '
        Me.lblFolderFullPath.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblFolderFullPath.AutoSize = True
        Me.lblFolderFullPath.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFolderFullPath.ForeColor = System.Drawing.Color.Blue
        Me.lblFolderFullPath.Location = New System.Drawing.Point(3, 5)
        Me.lblFolderFullPath.Name = "lblFolderFullPath"
        Me.lblFolderFullPath.Size = New System.Drawing.Size(42, 14)
        Me.lblFolderFullPath.TabIndex = 1
        Me.lblFolderFullPath.Text = "Label1"
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel3.BackColor = System.Drawing.SystemColors.Control
        Me.Panel3.Controls.Add(Me.lblRecordCount)
        Me.Panel3.Location = New System.Drawing.Point(3, 244)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(528, 19)
        Me.Panel3.TabIndex = 2
        '
        'lblRecordCount
        '
        Me.lblRecordCount.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblRecordCount.AutoSize = True
        Me.lblRecordCount.ForeColor = System.Drawing.Color.Blue
        Me.lblRecordCount.Location = New System.Drawing.Point(3, 3)
        Me.lblRecordCount.Name = "lblRecordCount"
        Me.lblRecordCount.Size = New System.Drawing.Size(38, 13)
        Me.lblRecordCount.TabIndex = 2
        Me.lblRecordCount.Text = "Label1"
        Me.lblRecordCount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtPageNo
        '
        Me.txtPageNo.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtPageNo.Location = New System.Drawing.Point(640, 266)
        Me.txtPageNo.Name = "txtPageNo"
        Me.txtPageNo.Size = New System.Drawing.Size(42, 21)
        Me.txtPageNo.TabIndex = 13
        Me.txtPageNo.Text = "1"
        Me.txtPageNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtPageNo.Visible = False
        '
        'btGotoFirstPage
        '
        Me.btGotoFirstPage.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btGotoFirstPage.ImageKey = "navigate_left2.png"
        Me.btGotoFirstPage.ImageList = Me.ImageList16
        Me.btGotoFirstPage.Location = New System.Drawing.Point(625, 262)
        Me.btGotoFirstPage.Name = "btGotoFirstPage"
        Me.btGotoFirstPage.Size = New System.Drawing.Size(21, 21)
        Me.btGotoFirstPage.TabIndex = 9
        Me.btGotoFirstPage.UseVisualStyleBackColor = True
        Me.btGotoFirstPage.Visible = False
        '
        'btGotoLastPage
        '
        Me.btGotoLastPage.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btGotoLastPage.ImageKey = "navigate_right2.png"
        Me.btGotoLastPage.ImageList = Me.ImageList16
        Me.btGotoLastPage.Location = New System.Drawing.Point(699, 265)
        Me.btGotoLastPage.Name = "btGotoLastPage"
        Me.btGotoLastPage.Size = New System.Drawing.Size(21, 21)
        Me.btGotoLastPage.TabIndex = 12
        Me.btGotoLastPage.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btGotoLastPage.UseVisualStyleBackColor = True
        Me.btGotoLastPage.Visible = False
        '
        'btPrevious
        '
        Me.btPrevious.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btPrevious.Enabled = False
        Me.btPrevious.ImageKey = "navigate_left.png"
        Me.btPrevious.ImageList = Me.ImageList16
        Me.btPrevious.Location = New System.Drawing.Point(598, 263)
        Me.btPrevious.Name = "btPrevious"
        Me.btPrevious.Size = New System.Drawing.Size(21, 21)
        Me.btPrevious.TabIndex = 10
        Me.btPrevious.UseVisualStyleBackColor = True
        Me.btPrevious.Visible = False
        '
        'btNext
        '
        Me.btNext.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btNext.ImageKey = "navigate_right.png"
        Me.btNext.ImageList = Me.ImageList16
        Me.btNext.Location = New System.Drawing.Point(672, 265)
        Me.btNext.Name = "btNext"
        Me.btNext.Size = New System.Drawing.Size(21, 21)
        Me.btNext.TabIndex = 11
        Me.btNext.UseVisualStyleBackColor = True
        Me.btNext.Visible = False
        '
        'lblHeader
        '
        Me.lblHeader.AutoSize = True
        Me.lblHeader.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblHeader.ForeColor = System.Drawing.Color.Blue
        Me.lblHeader.Location = New System.Drawing.Point(0, 2)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHeader.Size = New System.Drawing.Size(249, 23)
        Me.lblHeader.TabIndex = 3
        Me.lblHeader.Tag = "182"
        Me.lblHeader.Text = "Search Cabinets and Folders"
        Me.lblHeader.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TableLayoutPanelMain
        '
        Me.TableLayoutPanelMain.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.TableLayoutPanelMain.ColumnCount = 1
        Me.TableLayoutPanelMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanelMain.Controls.Add(Me.Panel1, 0, 2)
        Me.TableLayoutPanelMain.Controls.Add(Me.Panel2, 0, 0)
        Me.TableLayoutPanelMain.Controls.Add(Me.SplitContainer, 0, 1)
        Me.TableLayoutPanelMain.Location = New System.Drawing.Point(7, 8)
        Me.TableLayoutPanelMain.Name = "TableLayoutPanelMain"
        Me.TableLayoutPanelMain.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TableLayoutPanelMain.RowCount = 3
        Me.TableLayoutPanelMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 150.0!))
        Me.TableLayoutPanelMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanelMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayoutPanelMain.Size = New System.Drawing.Size(1070, 583)
        Me.TableLayoutPanelMain.TabIndex = 4
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btCreateExcelReport)
        Me.Panel1.Controls.Add(Me.btExportToExcel)
        Me.Panel1.Controls.Add(Me.btKeywords)
        Me.Panel1.Controls.Add(Me.btExport)
        Me.Panel1.Controls.Add(Me.btSendTo)
        Me.Panel1.Controls.Add(Me.btMove)
        Me.Panel1.Controls.Add(Me.btOpenDoc)
        Me.Panel1.Controls.Add(Me.btPrint)
        Me.Panel1.Controls.Add(Me.btOpenCard)
        Me.Panel1.Controls.Add(Me.btClose)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(4, 545)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1062, 34)
        Me.Panel1.TabIndex = 3
        '
        'btCreateExcelReport
        '
        Me.btCreateExcelReport.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btCreateExcelReport.Location = New System.Drawing.Point(596, 6)
        Me.btCreateExcelReport.Name = "btCreateExcelReport"
        Me.btCreateExcelReport.Size = New System.Drawing.Size(88, 25)
        Me.btCreateExcelReport.TabIndex = 10
        Me.btCreateExcelReport.Tag = "334"
        Me.btCreateExcelReport.Text = "Export to Excel"
        Me.btCreateExcelReport.UseVisualStyleBackColor = True
        '
        'btExportToExcel
        '
        Me.btExportToExcel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btExportToExcel.Location = New System.Drawing.Point(690, 6)
        Me.btExportToExcel.Name = "btExportToExcel"
        Me.btExportToExcel.Size = New System.Drawing.Size(124, 25)
        Me.btExportToExcel.TabIndex = 9
        Me.btExportToExcel.Text = "יצוא לאקסל  TALVENOR"
        Me.btExportToExcel.UseVisualStyleBackColor = True
        '
        'btKeywords
        '
        Me.btKeywords.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btKeywords.Location = New System.Drawing.Point(473, 6)
        Me.btKeywords.Name = "btKeywords"
        Me.btKeywords.Size = New System.Drawing.Size(117, 25)
        Me.btKeywords.TabIndex = 8
        Me.btKeywords.TabStop = False
        Me.btKeywords.Tag = "195"
        Me.btKeywords.Text = "Manage Keywords"
        Me.btKeywords.UseVisualStyleBackColor = True
        '
        'btExport
        '
        Me.btExport.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btExport.Location = New System.Drawing.Point(387, 6)
        Me.btExport.Name = "btExport"
        Me.btExport.Size = New System.Drawing.Size(83, 25)
        Me.btExport.TabIndex = 7
        Me.btExport.TabStop = False
        Me.btExport.Tag = "194"
        Me.btExport.Text = "Export"
        Me.btExport.UseVisualStyleBackColor = True
        '
        'btSendTo
        '
        Me.btSendTo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btSendTo.Location = New System.Drawing.Point(176, 6)
        Me.btSendTo.Name = "btSendTo"
        Me.btSendTo.Size = New System.Drawing.Size(83, 25)
        Me.btSendTo.TabIndex = 6
        Me.btSendTo.TabStop = False
        Me.btSendTo.Tag = "172"
        Me.btSendTo.Text = "Send to"
        Me.btSendTo.UseVisualStyleBackColor = True
        '
        'btMove
        '
        Me.btMove.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btMove.Location = New System.Drawing.Point(262, 6)
        Me.btMove.Name = "btMove"
        Me.btMove.Size = New System.Drawing.Size(122, 25)
        Me.btMove.TabIndex = 5
        Me.btMove.TabStop = False
        Me.btMove.Tag = "193"
        Me.btMove.Text = "Move"
        Me.btMove.UseVisualStyleBackColor = True
        '
        'btOpenDoc
        '
        Me.btOpenDoc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btOpenDoc.Location = New System.Drawing.Point(90, 6)
        Me.btOpenDoc.Name = "btOpenDoc"
        Me.btOpenDoc.Size = New System.Drawing.Size(83, 25)
        Me.btOpenDoc.TabIndex = 4
        Me.btOpenDoc.TabStop = False
        Me.btOpenDoc.Tag = "171"
        Me.btOpenDoc.Text = "Open Doc"
        Me.btOpenDoc.UseVisualStyleBackColor = True
        '
        'btPrint
        '
        Me.btPrint.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btPrint.Location = New System.Drawing.Point(887, 6)
        Me.btPrint.Name = "btPrint"
        Me.btPrint.Size = New System.Drawing.Size(83, 25)
        Me.btPrint.TabIndex = 2
        Me.btPrint.TabStop = False
        Me.btPrint.Tag = "196"
        Me.btPrint.Text = "Print"
        Me.btPrint.UseVisualStyleBackColor = True
        Me.btPrint.Visible = False
        '
        'btOpenCard
        '
        Me.btOpenCard.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btOpenCard.Location = New System.Drawing.Point(4, 6)
        Me.btOpenCard.Name = "btOpenCard"
        Me.btOpenCard.Size = New System.Drawing.Size(83, 25)
        Me.btOpenCard.TabIndex = 1
        Me.btOpenCard.TabStop = False
        Me.btOpenCard.Tag = "192"
        Me.btOpenCard.Text = "Show card"
        Me.btOpenCard.UseVisualStyleBackColor = True
        '
        'btClose
        '
        Me.btClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btClose.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.btClose.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btClose.Location = New System.Drawing.Point(976, 6)
        Me.btClose.Name = "btClose"
        Me.btClose.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.btClose.Size = New System.Drawing.Size(83, 25)
        Me.btClose.TabIndex = 0
        Me.btClose.Tag = "29"
        Me.btClose.Text = "Close"
        Me.btClose.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel2.Controls.Add(Me.imgHelp)
        Me.Panel2.Controls.Add(Me.lbKeywords)
        Me.Panel2.Controls.Add(Me.lblKeywords)
        Me.Panel2.Controls.Add(Me.cmbKeyword)
        Me.Panel2.Controls.Add(Me.gbDocType)
        Me.Panel2.Controls.Add(Me.cmbCareOf)
        Me.Panel2.Controls.Add(Me.txtAddressee)
        Me.Panel2.Controls.Add(Me.txtWriter)
        Me.Panel2.Controls.Add(Me.btFavorites)
        Me.Panel2.Controls.Add(Me.lblCareOf)
        Me.Panel2.Controls.Add(Me.lblAddressee)
        Me.Panel2.Controls.Add(Me.lblWriter)
        Me.Panel2.Controls.Add(Me.pbDefaults)
        Me.Panel2.Controls.Add(Me.gbSearchType)
        Me.Panel2.Controls.Add(Me.lblToDate)
        Me.Panel2.Controls.Add(Me.lblFromDate)
        Me.Panel2.Controls.Add(Me.lblDocDate)
        Me.Panel2.Controls.Add(Me.btReset)
        Me.Panel2.Controls.Add(Me.DateTimeTo)
        Me.Panel2.Controls.Add(Me.DateTimeFrom)
        Me.Panel2.Controls.Add(Me.btSearch)
        Me.Panel2.Controls.Add(Me.lblHeader)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(4, 4)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1062, 144)
        Me.Panel2.TabIndex = 4
        '
        'imgHelp
        '
        Me.imgHelp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.imgHelp.Image = CType(resources.GetObject("imgHelp.Image"), System.Drawing.Image)
        Me.imgHelp.Location = New System.Drawing.Point(1032, 3)
        Me.imgHelp.Name = "imgHelp"
        Me.imgHelp.Size = New System.Drawing.Size(27, 27)
        Me.imgHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgHelp.TabIndex = 135
        Me.imgHelp.TabStop = False
        '
        'lbKeywords
        '
        Me.lbKeywords.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbKeywords.FormattingEnabled = True
        Me.lbKeywords.Location = New System.Drawing.Point(680, 53)
        Me.lbKeywords.Name = "lbKeywords"
        Me.lbKeywords.Size = New System.Drawing.Size(160, 67)
        Me.lbKeywords.TabIndex = 148
        '
        'lblKeywords
        '
        Me.lblKeywords.AutoSize = True
        Me.lblKeywords.ForeColor = System.Drawing.Color.Blue
        Me.lblKeywords.Location = New System.Drawing.Point(680, 14)
        Me.lblKeywords.Name = "lblKeywords"
        Me.lblKeywords.Size = New System.Drawing.Size(54, 13)
        Me.lblKeywords.TabIndex = 147
        Me.lblKeywords.Tag = "190"
        Me.lblKeywords.Text = "Keywords"
        '
        'cmbKeyword
        '
        Me.cmbKeyword.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbKeyword.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbKeyword.DropDownWidth = 250
        Me.cmbKeyword.FormattingEnabled = True
        Me.cmbKeyword.Location = New System.Drawing.Point(680, 28)
        Me.cmbKeyword.MaxDropDownItems = 16
        Me.cmbKeyword.Name = "cmbKeyword"
        Me.cmbKeyword.Size = New System.Drawing.Size(160, 21)
        Me.cmbKeyword.Sorted = True
        Me.cmbKeyword.TabIndex = 144
        '
        'gbDocType
        '
        Me.gbDocType.Controls.Add(Me.rbInternal)
        Me.gbDocType.Controls.Add(Me.rbIn)
        Me.gbDocType.Controls.Add(Me.rbAll)
        Me.gbDocType.Controls.Add(Me.rbOut)
        Me.gbDocType.ForeColor = System.Drawing.Color.Blue
        Me.gbDocType.Location = New System.Drawing.Point(271, 10)
        Me.gbDocType.Name = "gbDocType"
        Me.gbDocType.Size = New System.Drawing.Size(104, 128)
        Me.gbDocType.TabIndex = 34
        Me.gbDocType.TabStop = False
        Me.gbDocType.Tag = "189"
        Me.gbDocType.Text = "Document type"
        '
        'rbInternal
        '
        Me.rbInternal.AutoSize = True
        Me.rbInternal.Checked = True
        Me.rbInternal.Location = New System.Drawing.Point(19, 97)
        Me.rbInternal.Name = "rbInternal"
        Me.rbInternal.Size = New System.Drawing.Size(63, 17)
        Me.rbInternal.TabIndex = 3
        Me.rbInternal.TabStop = True
        Me.rbInternal.Tag = "3"
        Me.rbInternal.Text = "Internal"
        Me.rbInternal.UseVisualStyleBackColor = True
        '
        'rbIn
        '
        Me.rbIn.AutoSize = True
        Me.rbIn.Location = New System.Drawing.Point(19, 49)
        Me.rbIn.Name = "rbIn"
        Me.rbIn.Size = New System.Drawing.Size(35, 17)
        Me.rbIn.TabIndex = 1
        Me.rbIn.Tag = "1"
        Me.rbIn.Text = "In"
        Me.rbIn.UseVisualStyleBackColor = True
        '
        'rbAll
        '
        Me.rbAll.AutoSize = True
        Me.rbAll.Location = New System.Drawing.Point(18, 25)
        Me.rbAll.Name = "rbAll"
        Me.rbAll.Size = New System.Drawing.Size(36, 17)
        Me.rbAll.TabIndex = 0
        Me.rbAll.Tag = "188"
        Me.rbAll.Text = "All"
        Me.rbAll.UseVisualStyleBackColor = True
        '
        'rbOut
        '
        Me.rbOut.AutoSize = True
        Me.rbOut.Location = New System.Drawing.Point(19, 73)
        Me.rbOut.Name = "rbOut"
        Me.rbOut.Size = New System.Drawing.Size(43, 17)
        Me.rbOut.TabIndex = 2
        Me.rbOut.Tag = "2"
        Me.rbOut.Text = "Out"
        Me.rbOut.UseVisualStyleBackColor = True
        '
        'cmbCareOf
        '
        Me.cmbCareOf.DropDownWidth = 160
        Me.cmbCareOf.FormattingEnabled = True
        Me.cmbCareOf.Location = New System.Drawing.Point(549, 71)
        Me.cmbCareOf.MaxDropDownItems = 24
        Me.cmbCareOf.Name = "cmbCareOf"
        Me.cmbCareOf.Size = New System.Drawing.Size(106, 21)
        Me.cmbCareOf.TabIndex = 32
        Me.cmbCareOf.TabStop = False
        '
        'txtAddressee
        '
        Me.txtAddressee.Location = New System.Drawing.Point(549, 114)
        Me.txtAddressee.Name = "txtAddressee"
        Me.txtAddressee.Size = New System.Drawing.Size(106, 21)
        Me.txtAddressee.TabIndex = 30
        Me.txtAddressee.TabStop = False
        Me.txtAddressee.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtWriter
        '
        Me.txtWriter.Location = New System.Drawing.Point(549, 28)
        Me.txtWriter.Name = "txtWriter"
        Me.txtWriter.Size = New System.Drawing.Size(106, 21)
        Me.txtWriter.TabIndex = 29
        Me.txtWriter.TabStop = False
        Me.txtWriter.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btFavorites
        '
        Me.btFavorites.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btFavorites.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btFavorites.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btFavorites.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btFavorites.FlatAppearance.BorderSize = 0
        Me.btFavorites.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightBlue
        Me.btFavorites.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btFavorites.ImageKey = "star_red.png"
        Me.btFavorites.ImageList = Me.ImageList16
        Me.btFavorites.Location = New System.Drawing.Point(1028, 76)
        Me.btFavorites.Name = "btFavorites"
        Me.btFavorites.Size = New System.Drawing.Size(27, 27)
        Me.btFavorites.TabIndex = 28
        Me.btFavorites.TabStop = False
        Me.btFavorites.UseVisualStyleBackColor = False
        '
        'lblCareOf
        '
        Me.lblCareOf.AutoSize = True
        Me.lblCareOf.ForeColor = System.Drawing.Color.Blue
        Me.lblCareOf.Location = New System.Drawing.Point(549, 55)
        Me.lblCareOf.Name = "lblCareOf"
        Me.lblCareOf.Size = New System.Drawing.Size(41, 13)
        Me.lblCareOf.TabIndex = 25
        Me.lblCareOf.Tag = "145"
        Me.lblCareOf.Text = "care of"
        '
        'lblAddressee
        '
        Me.lblAddressee.AutoSize = True
        Me.lblAddressee.ForeColor = System.Drawing.Color.Blue
        Me.lblAddressee.Location = New System.Drawing.Point(549, 98)
        Me.lblAddressee.Name = "lblAddressee"
        Me.lblAddressee.Size = New System.Drawing.Size(57, 13)
        Me.lblAddressee.TabIndex = 24
        Me.lblAddressee.Tag = "160"
        Me.lblAddressee.Text = "addressee"
        '
        'lblWriter
        '
        Me.lblWriter.AutoSize = True
        Me.lblWriter.ForeColor = System.Drawing.Color.Blue
        Me.lblWriter.Location = New System.Drawing.Point(549, 12)
        Me.lblWriter.Name = "lblWriter"
        Me.lblWriter.Size = New System.Drawing.Size(37, 13)
        Me.lblWriter.TabIndex = 23
        Me.lblWriter.Tag = "139"
        Me.lblWriter.Text = "Writer"
        '
        'pbDefaults
        '
        Me.pbDefaults.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbDefaults.Image = My.Resources.Resources.gear
        Me.pbDefaults.Location = New System.Drawing.Point(1023, 109)
        Me.pbDefaults.Name = "pbDefaults"
        Me.pbDefaults.Size = New System.Drawing.Size(36, 26)
        Me.pbDefaults.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pbDefaults.TabIndex = 19
        Me.pbDefaults.TabStop = False
        '
        'gbSearchType
        '
        Me.gbSearchType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.gbSearchType.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.gbSearchType.Controls.Add(Me.rbWhole)
        Me.gbSearchType.Controls.Add(Me.txtSubject)
        Me.gbSearchType.Controls.Add(Me.rbSimilar)
        Me.gbSearchType.Controls.Add(Me.rbPart)
        Me.gbSearchType.ForeColor = System.Drawing.Color.Blue
        Me.gbSearchType.Location = New System.Drawing.Point(391, 10)
        Me.gbSearchType.Name = "gbSearchType"
        Me.gbSearchType.Size = New System.Drawing.Size(137, 128)
        Me.gbSearchType.TabIndex = 9
        Me.gbSearchType.TabStop = False
        Me.gbSearchType.Tag = "197"
        Me.gbSearchType.Text = "Search in Subject"
        '
        'rbWhole
        '
        Me.rbWhole.AutoSize = True
        Me.rbWhole.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbWhole.ForeColor = System.Drawing.Color.Blue
        Me.rbWhole.Location = New System.Drawing.Point(10, 44)
        Me.rbWhole.Name = "rbWhole"
        Me.rbWhole.Size = New System.Drawing.Size(82, 17)
        Me.rbWhole.TabIndex = 2
        Me.rbWhole.Tag = "185"
        Me.rbWhole.Text = "Whole word"
        Me.rbWhole.UseVisualStyleBackColor = True
        '
        'txtSubject
        '
        Me.txtSubject.Location = New System.Drawing.Point(10, 18)
        Me.txtSubject.Name = "txtSubject"
        Me.txtSubject.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSubject.Size = New System.Drawing.Size(118, 21)
        Me.txtSubject.TabIndex = 6
        Me.txtSubject.TabStop = False
        Me.txtSubject.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'rbSimilar
        '
        Me.rbSimilar.AutoSize = True
        Me.rbSimilar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbSimilar.ForeColor = System.Drawing.Color.Blue
        Me.rbSimilar.Location = New System.Drawing.Point(10, 98)
        Me.rbSimilar.Name = "rbSimilar"
        Me.rbSimilar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.rbSimilar.Size = New System.Drawing.Size(87, 17)
        Me.rbSimilar.TabIndex = 1
        Me.rbSimilar.Tag = "187"
        Me.rbSimilar.Text = "Similar words"
        Me.rbSimilar.UseVisualStyleBackColor = True
        '
        'rbPart
        '
        Me.rbPart.AutoSize = True
        Me.rbPart.Checked = True
        Me.rbPart.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbPart.ForeColor = System.Drawing.Color.Blue
        Me.rbPart.Location = New System.Drawing.Point(10, 70)
        Me.rbPart.Name = "rbPart"
        Me.rbPart.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.rbPart.Size = New System.Drawing.Size(85, 17)
        Me.rbPart.TabIndex = 0
        Me.rbPart.TabStop = True
        Me.rbPart.Tag = "186"
        Me.rbPart.Text = "Part of word"
        Me.rbPart.UseVisualStyleBackColor = True
        '
        'lblToDate
        '
        Me.lblToDate.AutoSize = True
        Me.lblToDate.ForeColor = System.Drawing.Color.Blue
        Me.lblToDate.Location = New System.Drawing.Point(54, 83)
        Me.lblToDate.Name = "lblToDate"
        Me.lblToDate.Size = New System.Drawing.Size(19, 13)
        Me.lblToDate.TabIndex = 18
        Me.lblToDate.Tag = "184"
        Me.lblToDate.Text = "To"
        '
        'lblFromDate
        '
        Me.lblFromDate.AutoSize = True
        Me.lblFromDate.ForeColor = System.Drawing.Color.Blue
        Me.lblFromDate.Location = New System.Drawing.Point(53, 61)
        Me.lblFromDate.Name = "lblFromDate"
        Me.lblFromDate.Size = New System.Drawing.Size(31, 13)
        Me.lblFromDate.TabIndex = 17
        Me.lblFromDate.Tag = "183"
        Me.lblFromDate.Text = "From"
        '
        'lblDocDate
        '
        Me.lblDocDate.AutoSize = True
        Me.lblDocDate.ForeColor = System.Drawing.Color.Blue
        Me.lblDocDate.Location = New System.Drawing.Point(106, 39)
        Me.lblDocDate.Name = "lblDocDate"
        Me.lblDocDate.Size = New System.Drawing.Size(50, 13)
        Me.lblDocDate.TabIndex = 16
        Me.lblDocDate.Tag = "137"
        Me.lblDocDate.Text = "Doc date"
        '
        'btReset
        '
        Me.btReset.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btReset.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btReset.FlatAppearance.BorderSize = 0
        Me.btReset.ImageKey = "(none)"
        Me.btReset.ImageList = Me.ImageList16
        Me.btReset.Location = New System.Drawing.Point(861, 105)
        Me.btReset.Name = "btReset"
        Me.btReset.Size = New System.Drawing.Size(77, 30)
        Me.btReset.TabIndex = 14
        Me.btReset.Tag = "46"
        Me.btReset.Text = "Reset"
        Me.btReset.UseVisualStyleBackColor = False
        '
        'DateTimeTo
        '
        Me.DateTimeTo.CustomFormat = "dd MMM yyyy"
        Me.DateTimeTo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimeTo.Location = New System.Drawing.Point(106, 79)
        Me.DateTimeTo.Name = "DateTimeTo"
        Me.DateTimeTo.Size = New System.Drawing.Size(112, 21)
        Me.DateTimeTo.TabIndex = 5
        Me.DateTimeTo.TabStop = False
        '
        'DateTimeFrom
        '
        Me.DateTimeFrom.CustomFormat = "dd MMM yyyy"
        Me.DateTimeFrom.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimeFrom.Location = New System.Drawing.Point(106, 55)
        Me.DateTimeFrom.Name = "DateTimeFrom"
        Me.DateTimeFrom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DateTimeFrom.RightToLeftLayout = True
        Me.DateTimeFrom.Size = New System.Drawing.Size(112, 21)
        Me.DateTimeFrom.TabIndex = 4
        Me.DateTimeFrom.TabStop = False
        '
        'btSearch
        '
        Me.btSearch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btSearch.FlatAppearance.BorderSize = 0
        Me.btSearch.FlatAppearance.MouseDownBackColor = System.Drawing.Color.LightBlue
        Me.btSearch.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightBlue
        Me.btSearch.ImageKey = "view.png"
        Me.btSearch.ImageList = Me.ImageList48
        Me.btSearch.Location = New System.Drawing.Point(861, 28)
        Me.btSearch.Name = "btSearch"
        Me.btSearch.Size = New System.Drawing.Size(77, 67)
        Me.btSearch.TabIndex = 3
        Me.btSearch.UseVisualStyleBackColor = False
        '
        'ImageList48
        '
        Me.ImageList48.ImageStream = CType(resources.GetObject("ImageList48.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList48.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList48.Images.SetKeyName(0, "view.png")
        '
        'frFoldersSearch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1100, 604)
        Me.Controls.Add(Me.TableLayoutPanelMain)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "frFoldersSearch"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RightToLeftLayout = True
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "182"
        Me.Text = "frFoldersSearch"
        CType(Me.dgView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CMS.ResumeLayout(False)
        Me.SplitContainer.Panel1.ResumeLayout(False)
        Me.SplitContainer.Panel2.ResumeLayout(False)
        Me.SplitContainer.Panel2.PerformLayout()
        CType(Me.SplitContainer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer.ResumeLayout(False)
        Me.TableLayoutCabinets.ResumeLayout(False)
        Me.TableLayoutCabinets.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.TableLayoutFolders.ResumeLayout(False)
        Me.TableLayoutFolders.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.TableLayoutPanelMain.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.imgHelp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbDocType.ResumeLayout(False)
        Me.gbDocType.PerformLayout()
        CType(Me.pbDefaults, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbSearchType.ResumeLayout(False)
        Me.gbSearchType.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
