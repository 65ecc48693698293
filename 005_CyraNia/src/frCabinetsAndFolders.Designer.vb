<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frCabinetsAndFolders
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frCabinetsAndFolders))
        Me.tvFolders = New System.Windows.Forms.TreeView()
        Me.btClose = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chkExpandTree = New System.Windows.Forms.CheckBox()
        Me.tvCabinets = New System.Windows.Forms.TreeView()
        Me.chkShowLockedFolders = New System.Windows.Forms.CheckBox()
        Me.btNewCabinet = New System.Windows.Forms.Button()
        Me.btNewFolder = New System.Windows.Forms.Button()
        Me.btCopy = New System.Windows.Forms.Button()
        Me.btMove = New System.Windows.Forms.Button()
        Me.btPaste = New System.Windows.Forms.Button()
        Me.btRename = New System.Windows.Forms.Button()
        Me.lblHeader = New System.Windows.Forms.Label()
        Me.btRenameCabinet = New System.Windows.Forms.Button()
        Me.btDuplicate = New System.Windows.Forms.Button()
        Me.btLockCabinet = New System.Windows.Forms.Button()
        Me.cmbSection = New System.Windows.Forms.ComboBox()
        Me.lblFullPath = New System.Windows.Forms.Label()
        Me.txtFullPath = New System.Windows.Forms.TextBox()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.txtDescription = New System.Windows.Forms.TextBox()
        Me.tvSections = New System.Windows.Forms.TreeView()
        Me.txtFolderID = New System.Windows.Forms.TextBox()
        Me.lblWorkgroup = New System.Windows.Forms.Label()
        Me.lblSharedFolders = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btRefresh = New System.Windows.Forms.Button()
        Me.btDeleteFolder = New System.Windows.Forms.Button()
        Me.btDeleteCabinet = New System.Windows.Forms.Button()
        Me.btLock = New System.Windows.Forms.Button()
        Me.PanelSharedFolders = New System.Windows.Forms.Panel()
        Me.imgHelp = New System.Windows.Forms.PictureBox()
        Me.btClearSearch = New System.Windows.Forms.Button()
        Me.ImageList16 = New System.Windows.Forms.ImageList(Me.components)
        Me.txtSearchFolder = New System.Windows.Forms.TextBox()
        Me.btSearchFolder = New System.Windows.Forms.Button()
        Me.txtSearchCabinets = New System.Windows.Forms.TextBox()
        Me.btSearchCabinets = New System.Windows.Forms.Button()
        Me.btClearCabinetSearch = New System.Windows.Forms.Button()
        Me.chkNewFolder = New System.Windows.Forms.CheckBox()
        Me.btPermissions = New System.Windows.Forms.Button()
        Me.lblNoOfFolders = New System.Windows.Forms.Label()
        Me.lblNoOfcabinets = New System.Windows.Forms.Label()
        CType(Me.imgHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tvFolders
        '
        Me.tvFolders.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.tvFolders.FullRowSelect = True
        Me.tvFolders.HideSelection = False
        Me.tvFolders.HotTracking = True
        Me.tvFolders.ImageKey = "folder_yellow.png"
        Me.tvFolders.Indent = 25
        Me.tvFolders.ItemHeight = 19
        Me.tvFolders.LabelEdit = True
        Me.tvFolders.Location = New System.Drawing.Point(265, 65)
        Me.tvFolders.Name = "tvFolders"
        Me.tvFolders.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.tvFolders.RightToLeftLayout = True
        Me.tvFolders.SelectedImageKey = "folder_green_open.png"
        Me.tvFolders.Size = New System.Drawing.Size(325, 442)
        Me.tvFolders.TabIndex = 1
        '
        'btClose
        '
        Me.btClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btClose.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btClose.Location = New System.Drawing.Point(738, 543)
        Me.btClose.Name = "btClose"
        Me.btClose.Size = New System.Drawing.Size(84, 28)
        Me.btClose.TabIndex = 4
        Me.btClose.TabStop = False
        Me.btClose.Tag = "29"
        Me.btClose.Text = "Close"
        Me.btClose.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(10, 43)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 14)
        Me.Label1.TabIndex = 6
        Me.Label1.Tag = "41"
        Me.Label1.Text = "Cabinets"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(265, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(45, 14)
        Me.Label2.TabIndex = 7
        Me.Label2.Tag = "42"
        Me.Label2.Text = "Folders"
        '
        'chkExpandTree
        '
        Me.chkExpandTree.AutoSize = True
        Me.chkExpandTree.ForeColor = System.Drawing.Color.Blue
        Me.chkExpandTree.Location = New System.Drawing.Point(603, 490)
        Me.chkExpandTree.Name = "chkExpandTree"
        Me.chkExpandTree.Size = New System.Drawing.Size(87, 17)
        Me.chkExpandTree.TabIndex = 9
        Me.chkExpandTree.TabStop = False
        Me.chkExpandTree.Tag = "48"
        Me.chkExpandTree.Text = "Expand Tree"
        Me.chkExpandTree.UseVisualStyleBackColor = True
        '
        'tvCabinets
        '
        Me.tvCabinets.HideSelection = False
        Me.tvCabinets.HotTracking = True
        Me.tvCabinets.ItemHeight = 19
        Me.tvCabinets.Location = New System.Drawing.Point(9, 65)
        Me.tvCabinets.Name = "tvCabinets"
        Me.tvCabinets.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.tvCabinets.RightToLeftLayout = True
        Me.tvCabinets.SelectedImageKey = "folder_orange_open.png"
        Me.tvCabinets.ShowLines = False
        Me.tvCabinets.ShowRootLines = False
        Me.tvCabinets.Size = New System.Drawing.Size(246, 443)
        Me.tvCabinets.TabIndex = 10
        '
        'chkShowLockedFolders
        '
        Me.chkShowLockedFolders.AutoSize = True
        Me.chkShowLockedFolders.ForeColor = System.Drawing.Color.Blue
        Me.chkShowLockedFolders.Location = New System.Drawing.Point(603, 468)
        Me.chkShowLockedFolders.Name = "chkShowLockedFolders"
        Me.chkShowLockedFolders.Size = New System.Drawing.Size(121, 17)
        Me.chkShowLockedFolders.TabIndex = 11
        Me.chkShowLockedFolders.TabStop = False
        Me.chkShowLockedFolders.Tag = "47"
        Me.chkShowLockedFolders.Text = "Show locked folders"
        Me.chkShowLockedFolders.UseVisualStyleBackColor = True
        '
        'btNewCabinet
        '
        Me.btNewCabinet.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btNewCabinet.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btNewCabinet.ImageKey = "Folder 2 Add.jpg"
        Me.btNewCabinet.Location = New System.Drawing.Point(31, 514)
        Me.btNewCabinet.Name = "btNewCabinet"
        Me.btNewCabinet.Size = New System.Drawing.Size(64, 23)
        Me.btNewCabinet.TabIndex = 14
        Me.btNewCabinet.TabStop = False
        Me.btNewCabinet.Tag = "49"
        Me.btNewCabinet.Text = "New"
        Me.btNewCabinet.UseVisualStyleBackColor = True
        '
        'btNewFolder
        '
        Me.btNewFolder.Enabled = False
        Me.btNewFolder.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btNewFolder.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btNewFolder.ImageKey = "Folder Add.jpg"
        Me.btNewFolder.Location = New System.Drawing.Point(296, 513)
        Me.btNewFolder.Name = "btNewFolder"
        Me.btNewFolder.Size = New System.Drawing.Size(64, 23)
        Me.btNewFolder.TabIndex = 15
        Me.btNewFolder.TabStop = False
        Me.btNewFolder.Tag = "49"
        Me.btNewFolder.Text = "New"
        Me.btNewFolder.UseVisualStyleBackColor = True
        '
        'btCopy
        '
        Me.btCopy.Enabled = False
        Me.btCopy.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btCopy.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btCopy.Location = New System.Drawing.Point(296, 543)
        Me.btCopy.Name = "btCopy"
        Me.btCopy.Size = New System.Drawing.Size(64, 23)
        Me.btCopy.TabIndex = 16
        Me.btCopy.TabStop = False
        Me.btCopy.Tag = "55"
        Me.btCopy.Text = "Copy"
        Me.btCopy.UseVisualStyleBackColor = True
        '
        'btMove
        '
        Me.btMove.Enabled = False
        Me.btMove.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btMove.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btMove.Location = New System.Drawing.Point(435, 543)
        Me.btMove.Name = "btMove"
        Me.btMove.Size = New System.Drawing.Size(64, 23)
        Me.btMove.TabIndex = 18
        Me.btMove.TabStop = False
        Me.btMove.Tag = "57"
        Me.btMove.Text = "Move"
        Me.btMove.UseVisualStyleBackColor = True
        Me.btMove.Visible = False
        '
        'btPaste
        '
        Me.btPaste.Enabled = False
        Me.btPaste.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btPaste.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btPaste.Location = New System.Drawing.Point(365, 543)
        Me.btPaste.Name = "btPaste"
        Me.btPaste.Size = New System.Drawing.Size(64, 23)
        Me.btPaste.TabIndex = 20
        Me.btPaste.TabStop = False
        Me.btPaste.Tag = "56"
        Me.btPaste.Text = "Paste"
        Me.btPaste.UseVisualStyleBackColor = True
        '
        'btRename
        '
        Me.btRename.Enabled = False
        Me.btRename.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btRename.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btRename.Location = New System.Drawing.Point(365, 513)
        Me.btRename.Name = "btRename"
        Me.btRename.Size = New System.Drawing.Size(64, 23)
        Me.btRename.TabIndex = 21
        Me.btRename.TabStop = False
        Me.btRename.Tag = "52"
        Me.btRename.Text = "Rename"
        Me.btRename.UseVisualStyleBackColor = True
        '
        'lblHeader
        '
        Me.lblHeader.AutoSize = True
        Me.lblHeader.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblHeader.ForeColor = System.Drawing.Color.Blue
        Me.lblHeader.Location = New System.Drawing.Point(6, 8)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(185, 23)
        Me.lblHeader.TabIndex = 22
        Me.lblHeader.Tag = "12"
        Me.lblHeader.Text = "Cabinets and Folders"
        '
        'btRenameCabinet
        '
        Me.btRenameCabinet.Enabled = False
        Me.btRenameCabinet.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btRenameCabinet.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btRenameCabinet.Location = New System.Drawing.Point(169, 514)
        Me.btRenameCabinet.Name = "btRenameCabinet"
        Me.btRenameCabinet.Size = New System.Drawing.Size(64, 23)
        Me.btRenameCabinet.TabIndex = 23
        Me.btRenameCabinet.TabStop = False
        Me.btRenameCabinet.Tag = "52"
        Me.btRenameCabinet.Text = "Rename"
        Me.btRenameCabinet.UseVisualStyleBackColor = True
        '
        'btDuplicate
        '
        Me.btDuplicate.Enabled = False
        Me.btDuplicate.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btDuplicate.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btDuplicate.Location = New System.Drawing.Point(31, 543)
        Me.btDuplicate.Name = "btDuplicate"
        Me.btDuplicate.Size = New System.Drawing.Size(64, 23)
        Me.btDuplicate.TabIndex = 24
        Me.btDuplicate.TabStop = False
        Me.btDuplicate.Tag = "53"
        Me.btDuplicate.Text = "Duplicate"
        Me.btDuplicate.UseVisualStyleBackColor = True
        '
        'btLockCabinet
        '
        Me.btLockCabinet.Enabled = False
        Me.btLockCabinet.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btLockCabinet.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btLockCabinet.ImageKey = "lock"
        Me.btLockCabinet.Location = New System.Drawing.Point(100, 514)
        Me.btLockCabinet.Name = "btLockCabinet"
        Me.btLockCabinet.Size = New System.Drawing.Size(64, 23)
        Me.btLockCabinet.TabIndex = 25
        Me.btLockCabinet.TabStop = False
        Me.btLockCabinet.Tag = "50"
        Me.btLockCabinet.Text = "Lock"
        Me.btLockCabinet.UseVisualStyleBackColor = True
        '
        'cmbSection
        '
        Me.cmbSection.BackColor = System.Drawing.Color.White
        Me.cmbSection.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.cmbSection.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbSection.FormattingEnabled = True
        Me.cmbSection.Location = New System.Drawing.Point(603, 202)
        Me.cmbSection.Name = "cmbSection"
        Me.cmbSection.Size = New System.Drawing.Size(219, 22)
        Me.cmbSection.Sorted = True
        Me.cmbSection.TabIndex = 26
        Me.cmbSection.TabStop = False
        Me.cmbSection.Visible = False
        '
        'lblFullPath
        '
        Me.lblFullPath.AutoSize = True
        Me.lblFullPath.ForeColor = System.Drawing.Color.Blue
        Me.lblFullPath.Location = New System.Drawing.Point(603, 43)
        Me.lblFullPath.Name = "lblFullPath"
        Me.lblFullPath.Size = New System.Drawing.Size(48, 13)
        Me.lblFullPath.TabIndex = 29
        Me.lblFullPath.Tag = "43"
        Me.lblFullPath.Text = "Full Path"
        '
        'txtFullPath
        '
        Me.txtFullPath.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.txtFullPath.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtFullPath.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.txtFullPath.ForeColor = System.Drawing.Color.Blue
        Me.txtFullPath.Location = New System.Drawing.Point(603, 65)
        Me.txtFullPath.Multiline = True
        Me.txtFullPath.Name = "txtFullPath"
        Me.txtFullPath.ReadOnly = True
        Me.txtFullPath.Size = New System.Drawing.Size(219, 46)
        Me.txtFullPath.TabIndex = 30
        Me.txtFullPath.TabStop = False
        '
        'lblDescription
        '
        Me.lblDescription.AutoSize = True
        Me.lblDescription.ForeColor = System.Drawing.Color.Blue
        Me.lblDescription.Location = New System.Drawing.Point(603, 119)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(60, 13)
        Me.lblDescription.TabIndex = 31
        Me.lblDescription.Tag = "38"
        Me.lblDescription.Text = "Description"
        '
        'txtDescription
        '
        Me.txtDescription.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.txtDescription.Location = New System.Drawing.Point(603, 134)
        Me.txtDescription.Multiline = True
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(219, 43)
        Me.txtDescription.TabIndex = 32
        Me.txtDescription.TabStop = False
        '
        'tvSections
        '
        Me.tvSections.CheckBoxes = True
        Me.tvSections.HideSelection = False
        Me.tvSections.Location = New System.Drawing.Point(603, 249)
        Me.tvSections.Name = "tvSections"
        Me.tvSections.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.tvSections.RightToLeftLayout = True
        Me.tvSections.ShowLines = False
        Me.tvSections.ShowPlusMinus = False
        Me.tvSections.ShowRootLines = False
        Me.tvSections.Size = New System.Drawing.Size(222, 170)
        Me.tvSections.TabIndex = 33
        Me.tvSections.TabStop = False
        Me.tvSections.Visible = False
        '
        'txtFolderID
        '
        Me.txtFolderID.BackColor = System.Drawing.SystemColors.Control
        Me.txtFolderID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFolderID.Enabled = False
        Me.txtFolderID.ForeColor = System.Drawing.SystemColors.InactiveCaption
        Me.txtFolderID.Location = New System.Drawing.Point(603, 5)
        Me.txtFolderID.Name = "txtFolderID"
        Me.txtFolderID.Size = New System.Drawing.Size(196, 21)
        Me.txtFolderID.TabIndex = 34
        Me.txtFolderID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtFolderID.Visible = False
        '
        'lblWorkgroup
        '
        Me.lblWorkgroup.AutoSize = True
        Me.lblWorkgroup.BackColor = System.Drawing.Color.Transparent
        Me.lblWorkgroup.ForeColor = System.Drawing.Color.Blue
        Me.lblWorkgroup.Location = New System.Drawing.Point(603, 186)
        Me.lblWorkgroup.Name = "lblWorkgroup"
        Me.lblWorkgroup.Size = New System.Drawing.Size(98, 13)
        Me.lblWorkgroup.TabIndex = 35
        Me.lblWorkgroup.Tag = "44"
        Me.lblWorkgroup.Text = "folder is owned by "
        Me.lblWorkgroup.Visible = False
        '
        'lblSharedFolders
        '
        Me.lblSharedFolders.AutoSize = True
        Me.lblSharedFolders.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblSharedFolders.ForeColor = System.Drawing.Color.Blue
        Me.lblSharedFolders.Location = New System.Drawing.Point(603, 232)
        Me.lblSharedFolders.Name = "lblSharedFolders"
        Me.lblSharedFolders.Size = New System.Drawing.Size(101, 13)
        Me.lblSharedFolders.TabIndex = 36
        Me.lblSharedFolders.Tag = "45"
        Me.lblSharedFolders.Text = "Folder is shared by "
        Me.lblSharedFolders.Visible = False
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 10000
        Me.ToolTip1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ToolTip1.ForeColor = System.Drawing.Color.Black
        Me.ToolTip1.InitialDelay = 500
        Me.ToolTip1.ReshowDelay = 100
        Me.ToolTip1.ShowAlways = True
        '
        'btRefresh
        '
        Me.btRefresh.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btRefresh.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btRefresh.ImageKey = "Redo.ico"
        Me.btRefresh.Location = New System.Drawing.Point(603, 432)
        Me.btRefresh.Name = "btRefresh"
        Me.btRefresh.Size = New System.Drawing.Size(82, 23)
        Me.btRefresh.TabIndex = 28
        Me.btRefresh.TabStop = False
        Me.btRefresh.Tag = "46"
        Me.btRefresh.Text = "Refresh"
        Me.btRefresh.UseVisualStyleBackColor = True
        '
        'btDeleteFolder
        '
        Me.btDeleteFolder.Enabled = False
        Me.btDeleteFolder.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btDeleteFolder.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btDeleteFolder.ImageKey = "Delete_1.ico"
        Me.btDeleteFolder.Location = New System.Drawing.Point(504, 514)
        Me.btDeleteFolder.Name = "btDeleteFolder"
        Me.btDeleteFolder.Size = New System.Drawing.Size(64, 23)
        Me.btDeleteFolder.TabIndex = 17
        Me.btDeleteFolder.TabStop = False
        Me.btDeleteFolder.Tag = "54"
        Me.btDeleteFolder.Text = "Delete"
        Me.btDeleteFolder.UseVisualStyleBackColor = True
        '
        'btDeleteCabinet
        '
        Me.btDeleteCabinet.Enabled = False
        Me.btDeleteCabinet.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btDeleteCabinet.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btDeleteCabinet.ImageKey = "Delete_1.ico"
        Me.btDeleteCabinet.Location = New System.Drawing.Point(100, 543)
        Me.btDeleteCabinet.Name = "btDeleteCabinet"
        Me.btDeleteCabinet.Size = New System.Drawing.Size(64, 23)
        Me.btDeleteCabinet.TabIndex = 19
        Me.btDeleteCabinet.TabStop = False
        Me.btDeleteCabinet.Tag = "54"
        Me.btDeleteCabinet.Text = "Delete"
        Me.btDeleteCabinet.UseVisualStyleBackColor = True
        '
        'btLock
        '
        Me.btLock.Enabled = False
        Me.btLock.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btLock.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btLock.ImageKey = "lock"
        Me.btLock.Location = New System.Drawing.Point(435, 514)
        Me.btLock.Name = "btLock"
        Me.btLock.Size = New System.Drawing.Size(64, 23)
        Me.btLock.TabIndex = 8
        Me.btLock.TabStop = False
        Me.btLock.Tag = "50"
        Me.btLock.Text = "Lock"
        Me.btLock.UseVisualStyleBackColor = True
        '
        'PanelSharedFolders
        '
        Me.PanelSharedFolders.Location = New System.Drawing.Point(595, 183)
        Me.PanelSharedFolders.Name = "PanelSharedFolders"
        Me.PanelSharedFolders.Size = New System.Drawing.Size(238, 244)
        Me.PanelSharedFolders.TabIndex = 37
        '
        'imgHelp
        '
        Me.imgHelp.Image = CType(resources.GetObject("imgHelp.Image"), System.Drawing.Image)
        Me.imgHelp.Location = New System.Drawing.Point(806, 0)
        Me.imgHelp.Name = "imgHelp"
        Me.imgHelp.Size = New System.Drawing.Size(27, 27)
        Me.imgHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgHelp.TabIndex = 131
        Me.imgHelp.TabStop = False
        '
        'btClearSearch
        '
        Me.btClearSearch.BackColor = System.Drawing.SystemColors.Window
        Me.btClearSearch.FlatAppearance.BorderSize = 0
        Me.btClearSearch.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btClearSearch.ImageKey = "delete2.png"
        Me.btClearSearch.ImageList = Me.ImageList16
        Me.btClearSearch.Location = New System.Drawing.Point(568, 43)
        Me.btClearSearch.Name = "btClearSearch"
        Me.btClearSearch.Size = New System.Drawing.Size(16, 16)
        Me.btClearSearch.TabIndex = 154
        Me.btClearSearch.TabStop = False
        Me.btClearSearch.UseVisualStyleBackColor = False
        Me.btClearSearch.Visible = False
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
        'txtSearchFolder
        '
        Me.txtSearchFolder.Location = New System.Drawing.Point(379, 41)
        Me.txtSearchFolder.Name = "txtSearchFolder"
        Me.txtSearchFolder.Size = New System.Drawing.Size(211, 21)
        Me.txtSearchFolder.TabIndex = 153
        Me.txtSearchFolder.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btSearchFolder
        '
        Me.btSearchFolder.BackColor = System.Drawing.SystemColors.Window
        Me.btSearchFolder.FlatAppearance.BorderSize = 0
        Me.btSearchFolder.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btSearchFolder.ImageKey = "view.png"
        Me.btSearchFolder.ImageList = Me.ImageList16
        Me.btSearchFolder.Location = New System.Drawing.Point(381, 43)
        Me.btSearchFolder.Name = "btSearchFolder"
        Me.btSearchFolder.Size = New System.Drawing.Size(16, 16)
        Me.btSearchFolder.TabIndex = 156
        Me.btSearchFolder.TabStop = False
        Me.btSearchFolder.UseVisualStyleBackColor = False
        '
        'txtSearchCabinets
        '
        Me.txtSearchCabinets.Location = New System.Drawing.Point(100, 41)
        Me.txtSearchCabinets.Name = "txtSearchCabinets"
        Me.txtSearchCabinets.Size = New System.Drawing.Size(155, 21)
        Me.txtSearchCabinets.TabIndex = 157
        Me.txtSearchCabinets.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btSearchCabinets
        '
        Me.btSearchCabinets.BackColor = System.Drawing.SystemColors.Window
        Me.btSearchCabinets.FlatAppearance.BorderSize = 0
        Me.btSearchCabinets.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btSearchCabinets.ImageKey = "view.png"
        Me.btSearchCabinets.ImageList = Me.ImageList16
        Me.btSearchCabinets.Location = New System.Drawing.Point(102, 43)
        Me.btSearchCabinets.Name = "btSearchCabinets"
        Me.btSearchCabinets.Size = New System.Drawing.Size(16, 16)
        Me.btSearchCabinets.TabIndex = 158
        Me.btSearchCabinets.TabStop = False
        Me.btSearchCabinets.UseVisualStyleBackColor = False
        '
        'btClearCabinetSearch
        '
        Me.btClearCabinetSearch.BackColor = System.Drawing.SystemColors.Window
        Me.btClearCabinetSearch.FlatAppearance.BorderSize = 0
        Me.btClearCabinetSearch.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btClearCabinetSearch.ImageKey = "delete2.png"
        Me.btClearCabinetSearch.ImageList = Me.ImageList16
        Me.btClearCabinetSearch.Location = New System.Drawing.Point(236, 43)
        Me.btClearCabinetSearch.Name = "btClearCabinetSearch"
        Me.btClearCabinetSearch.Size = New System.Drawing.Size(16, 16)
        Me.btClearCabinetSearch.TabIndex = 159
        Me.btClearCabinetSearch.TabStop = False
        Me.btClearCabinetSearch.UseVisualStyleBackColor = False
        Me.btClearCabinetSearch.Visible = False
        '
        'chkNewFolder
        '
        Me.chkNewFolder.AutoSize = True
        Me.chkNewFolder.ForeColor = System.Drawing.Color.Blue
        Me.chkNewFolder.Location = New System.Drawing.Point(603, 514)
        Me.chkNewFolder.Name = "chkNewFolder"
        Me.chkNewFolder.Size = New System.Drawing.Size(132, 17)
        Me.chkNewFolder.TabIndex = 160
        Me.chkNewFolder.Tag = "373"
        Me.chkNewFolder.Text = "Stay on parent folder "
        Me.chkNewFolder.UseVisualStyleBackColor = True
        '
        'btPermissions
        '
        Me.btPermissions.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btPermissions.Location = New System.Drawing.Point(738, 433)
        Me.btPermissions.Name = "btPermissions"
        Me.btPermissions.Size = New System.Drawing.Size(87, 23)
        Me.btPermissions.TabIndex = 161
        Me.btPermissions.Tag = "60"
        Me.btPermissions.Text = "Permissions"
        Me.btPermissions.UseVisualStyleBackColor = True
        Me.btPermissions.Visible = False
        '
        'lblNoOfFolders
        '
        Me.lblNoOfFolders.AutoSize = True
        Me.lblNoOfFolders.ForeColor = System.Drawing.Color.Black
        Me.lblNoOfFolders.Location = New System.Drawing.Point(509, 545)
        Me.lblNoOfFolders.Name = "lblNoOfFolders"
        Me.lblNoOfFolders.Size = New System.Drawing.Size(13, 13)
        Me.lblNoOfFolders.TabIndex = 162
        Me.lblNoOfFolders.Tag = "43"
        Me.lblNoOfFolders.Text = "0"
        Me.lblNoOfFolders.Visible = False
        '
        'lblNoOfcabinets
        '
        Me.lblNoOfcabinets.AutoSize = True
        Me.lblNoOfcabinets.ForeColor = System.Drawing.Color.Black
        Me.lblNoOfcabinets.Location = New System.Drawing.Point(170, 549)
        Me.lblNoOfcabinets.Name = "lblNoOfcabinets"
        Me.lblNoOfcabinets.Size = New System.Drawing.Size(13, 13)
        Me.lblNoOfcabinets.TabIndex = 163
        Me.lblNoOfcabinets.Tag = "43"
        Me.lblNoOfcabinets.Text = "0"
        Me.lblNoOfcabinets.Visible = False
        '
        'frCabinetsAndFolders
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(835, 575)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblNoOfcabinets)
        Me.Controls.Add(Me.lblNoOfFolders)
        Me.Controls.Add(Me.btClearCabinetSearch)
        Me.Controls.Add(Me.btSearchCabinets)
        Me.Controls.Add(Me.txtSearchCabinets)
        Me.Controls.Add(Me.btSearchFolder)
        Me.Controls.Add(Me.btClearSearch)
        Me.Controls.Add(Me.txtSearchFolder)
        Me.Controls.Add(Me.btPermissions)
        Me.Controls.Add(Me.chkNewFolder)
        Me.Controls.Add(Me.imgHelp)
        Me.Controls.Add(Me.lblSharedFolders)
        Me.Controls.Add(Me.tvSections)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.btRefresh)
        Me.Controls.Add(Me.lblDescription)
        Me.Controls.Add(Me.txtFullPath)
        Me.Controls.Add(Me.txtFolderID)
        Me.Controls.Add(Me.btLockCabinet)
        Me.Controls.Add(Me.lblHeader)
        Me.Controls.Add(Me.lblFullPath)
        Me.Controls.Add(Me.btRenameCabinet)
        Me.Controls.Add(Me.btDuplicate)
        Me.Controls.Add(Me.btRename)
        Me.Controls.Add(Me.btPaste)
        Me.Controls.Add(Me.btDeleteFolder)
        Me.Controls.Add(Me.btDeleteCabinet)
        Me.Controls.Add(Me.cmbSection)
        Me.Controls.Add(Me.btMove)
        Me.Controls.Add(Me.btNewCabinet)
        Me.Controls.Add(Me.btNewFolder)
        Me.Controls.Add(Me.btCopy)
        Me.Controls.Add(Me.tvCabinets)
        Me.Controls.Add(Me.chkShowLockedFolders)
        Me.Controls.Add(Me.chkExpandTree)
        Me.Controls.Add(Me.btLock)
        Me.Controls.Add(Me.btClose)
        Me.Controls.Add(Me.tvFolders)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblWorkgroup)
        Me.Controls.Add(Me.PanelSharedFolders)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(100, 100)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frCabinetsAndFolders"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "12"
        Me.Text = "Cabinets and Folders"
        CType(Me.imgHelp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tvFolders As System.Windows.Forms.TreeView
    Friend WithEvents btClose As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btLock As System.Windows.Forms.Button
    Friend WithEvents chkExpandTree As System.Windows.Forms.CheckBox
    Friend WithEvents tvCabinets As System.Windows.Forms.TreeView
    Friend WithEvents chkShowLockedFolders As System.Windows.Forms.CheckBox
    Friend WithEvents btNewCabinet As System.Windows.Forms.Button
    Friend WithEvents btNewFolder As System.Windows.Forms.Button
    Friend WithEvents btCopy As System.Windows.Forms.Button
    Friend WithEvents btDeleteFolder As System.Windows.Forms.Button
    Friend WithEvents btMove As System.Windows.Forms.Button
    Friend WithEvents btDeleteCabinet As System.Windows.Forms.Button
    Friend WithEvents btPaste As System.Windows.Forms.Button
    Friend WithEvents btRename As System.Windows.Forms.Button
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents btRenameCabinet As System.Windows.Forms.Button
    Friend WithEvents btDuplicate As System.Windows.Forms.Button
    Friend WithEvents btLockCabinet As System.Windows.Forms.Button
    Friend WithEvents cmbSection As System.Windows.Forms.ComboBox
    Friend WithEvents btRefresh As System.Windows.Forms.Button
    Friend WithEvents lblFullPath As System.Windows.Forms.Label
    Friend WithEvents txtFullPath As System.Windows.Forms.TextBox
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents txtDescription As System.Windows.Forms.TextBox
    Friend WithEvents tvSections As System.Windows.Forms.TreeView
    Friend WithEvents txtFolderID As System.Windows.Forms.TextBox
    Friend WithEvents lblWorkgroup As System.Windows.Forms.Label
    Friend WithEvents lblSharedFolders As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents PanelSharedFolders As System.Windows.Forms.Panel
    Friend WithEvents imgHelp As System.Windows.Forms.PictureBox
    Friend WithEvents btClearSearch As System.Windows.Forms.Button
    Friend WithEvents txtSearchFolder As System.Windows.Forms.TextBox
    Friend WithEvents btSearchFolder As System.Windows.Forms.Button
    Friend WithEvents txtSearchCabinets As System.Windows.Forms.TextBox
    Friend WithEvents btSearchCabinets As System.Windows.Forms.Button
    Friend WithEvents btClearCabinetSearch As System.Windows.Forms.Button
    Friend WithEvents chkNewFolder As System.Windows.Forms.CheckBox
    Friend WithEvents ImageList16 As System.Windows.Forms.ImageList
    Friend WithEvents btPermissions As System.Windows.Forms.Button
    Friend WithEvents lblNoOfFolders As System.Windows.Forms.Label
    Friend WithEvents lblNoOfcabinets As System.Windows.Forms.Label
End Class
