<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frMoveFiles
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frMoveFiles))
        Me.TabControl = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.txtFolderDescription = New System.Windows.Forms.TextBox()
        Me.txtFolderName = New System.Windows.Forms.TextBox()
        Me.lblFolders = New System.Windows.Forms.Label()
        Me.lblCabinets = New System.Windows.Forms.Label()
        Me.tvFolders = New System.Windows.Forms.TreeView()
        Me.lstCabinets = New System.Windows.Forms.ListBox()
        Me.btAdd = New System.Windows.Forms.Button()
        Me.btRemove = New System.Windows.Forms.Button()
        Me.btCopy = New System.Windows.Forms.Button()
        Me.btMove = New System.Windows.Forms.Button()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.lblDocLibWarning = New System.Windows.Forms.Label()
        Me.lblDocLibMove = New System.Windows.Forms.Label()
        Me.btMoveToLib = New System.Windows.Forms.Button()
        Me.cmbDocLib = New System.Windows.Forms.ComboBox()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.lblDelete = New System.Windows.Forms.Label()
        Me.btDelete = New System.Windows.Forms.Button()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.btMoveToSection = New System.Windows.Forms.Button()
        Me.lblWorkgroups = New System.Windows.Forms.Label()
        Me.cmbWorkgroup = New System.Windows.Forms.ComboBox()
        Me.lblFolders1 = New System.Windows.Forms.Label()
        Me.lblCabinets1 = New System.Windows.Forms.Label()
        Me.tvFolders1 = New System.Windows.Forms.TreeView()
        Me.lstCabinets1 = New System.Windows.Forms.ListBox()
        Me.btCancel = New System.Windows.Forms.Button()
        Me.lblHeader = New System.Windows.Forms.Label()
        Me.lblProgressBar = New System.Windows.Forms.Label()
        Me.ProgressBar = New System.Windows.Forms.ProgressBar()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.imgHelp = New System.Windows.Forms.PictureBox()
        Me.TabControlHidden = New System.Windows.Forms.TabControl()
        Me.TabControl.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        CType(Me.imgHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControl
        '
        Me.TabControl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl.Controls.Add(Me.TabPage1)
        Me.TabControl.Controls.Add(Me.TabPage2)
        Me.TabControl.Controls.Add(Me.TabPage3)
        Me.TabControl.Controls.Add(Me.TabPage4)
        Me.TabControl.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.TabControl.HotTrack = True
        Me.TabControl.ItemSize = New System.Drawing.Size(60, 20)
        Me.TabControl.Location = New System.Drawing.Point(6, 35)
        Me.TabControl.MinimumSize = New System.Drawing.Size(60, 20)
        Me.TabControl.Name = "TabControl"
        Me.TabControl.Padding = New System.Drawing.Point(16, 3)
        Me.TabControl.RightToLeftLayout = True
        Me.TabControl.SelectedIndex = 0
        Me.TabControl.Size = New System.Drawing.Size(507, 389)
        Me.TabControl.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.TabControl.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.TabPage1.Controls.Add(Me.txtFolderDescription)
        Me.TabPage1.Controls.Add(Me.txtFolderName)
        Me.TabPage1.Controls.Add(Me.lblFolders)
        Me.TabPage1.Controls.Add(Me.lblCabinets)
        Me.TabPage1.Controls.Add(Me.tvFolders)
        Me.TabPage1.Controls.Add(Me.lstCabinets)
        Me.TabPage1.Controls.Add(Me.btAdd)
        Me.TabPage1.Controls.Add(Me.btRemove)
        Me.TabPage1.Controls.Add(Me.btCopy)
        Me.TabPage1.Controls.Add(Me.btMove)
        Me.TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(499, 361)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Tag = "201"
        Me.TabPage1.Text = "Folders"
        '
        'txtFolderDescription
        '
        Me.txtFolderDescription.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.txtFolderDescription.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtFolderDescription.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.txtFolderDescription.ForeColor = System.Drawing.Color.Blue
        Me.txtFolderDescription.Location = New System.Drawing.Point(6, 303)
        Me.txtFolderDescription.Name = "txtFolderDescription"
        Me.txtFolderDescription.ReadOnly = True
        Me.txtFolderDescription.Size = New System.Drawing.Size(488, 14)
        Me.txtFolderDescription.TabIndex = 39
        '
        'txtFolderName
        '
        Me.txtFolderName.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.txtFolderName.Location = New System.Drawing.Point(6, 281)
        Me.txtFolderName.Name = "txtFolderName"
        Me.txtFolderName.ReadOnly = True
        Me.txtFolderName.Size = New System.Drawing.Size(488, 21)
        Me.txtFolderName.TabIndex = 38
        '
        'lblFolders
        '
        Me.lblFolders.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblFolders.ForeColor = System.Drawing.Color.Blue
        Me.lblFolders.Location = New System.Drawing.Point(210, 7)
        Me.lblFolders.Name = "lblFolders"
        Me.lblFolders.Size = New System.Drawing.Size(284, 14)
        Me.lblFolders.TabIndex = 37
        Me.lblFolders.Tag = "129"
        Me.lblFolders.Text = "Select a Folder"
        '
        'lblCabinets
        '
        Me.lblCabinets.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblCabinets.ForeColor = System.Drawing.Color.Blue
        Me.lblCabinets.Location = New System.Drawing.Point(6, 7)
        Me.lblCabinets.Name = "lblCabinets"
        Me.lblCabinets.Size = New System.Drawing.Size(197, 14)
        Me.lblCabinets.TabIndex = 36
        Me.lblCabinets.Tag = "130"
        Me.lblCabinets.Text = "Select a Cabinet"
        '
        'tvFolders
        '
        Me.tvFolders.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.tvFolders.FullRowSelect = True
        Me.tvFolders.HideSelection = False
        Me.tvFolders.HotTracking = True
        Me.tvFolders.Location = New System.Drawing.Point(209, 24)
        Me.tvFolders.Name = "tvFolders"
        Me.tvFolders.RightToLeftLayout = True
        Me.tvFolders.Size = New System.Drawing.Size(285, 251)
        Me.tvFolders.TabIndex = 34
        '
        'lstCabinets
        '
        Me.lstCabinets.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lstCabinets.FormattingEnabled = True
        Me.lstCabinets.HorizontalScrollbar = True
        Me.lstCabinets.Location = New System.Drawing.Point(6, 24)
        Me.lstCabinets.Name = "lstCabinets"
        Me.lstCabinets.Size = New System.Drawing.Size(197, 251)
        Me.lstCabinets.Sorted = True
        Me.lstCabinets.TabIndex = 35
        Me.lstCabinets.TabStop = False
        '
        'btAdd
        '
        Me.btAdd.Enabled = False
        Me.btAdd.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btAdd.Location = New System.Drawing.Point(297, 330)
        Me.btAdd.Name = "btAdd"
        Me.btAdd.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.btAdd.Size = New System.Drawing.Size(90, 25)
        Me.btAdd.TabIndex = 32
        Me.btAdd.Tag = "28"
        Me.btAdd.Text = "add"
        Me.btAdd.UseVisualStyleBackColor = True
        '
        'btRemove
        '
        Me.btRemove.Enabled = False
        Me.btRemove.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btRemove.Location = New System.Drawing.Point(404, 330)
        Me.btRemove.Name = "btRemove"
        Me.btRemove.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.btRemove.Size = New System.Drawing.Size(90, 25)
        Me.btRemove.TabIndex = 31
        Me.btRemove.Tag = "158"
        Me.btRemove.Text = "remove"
        Me.btRemove.UseVisualStyleBackColor = True
        '
        'btCopy
        '
        Me.btCopy.Enabled = False
        Me.btCopy.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btCopy.Location = New System.Drawing.Point(113, 330)
        Me.btCopy.Name = "btCopy"
        Me.btCopy.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.btCopy.Size = New System.Drawing.Size(90, 25)
        Me.btCopy.TabIndex = 30
        Me.btCopy.Tag = "55"
        Me.btCopy.Text = "copy"
        Me.btCopy.UseVisualStyleBackColor = True
        '
        'btMove
        '
        Me.btMove.Enabled = False
        Me.btMove.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btMove.Location = New System.Drawing.Point(6, 330)
        Me.btMove.Name = "btMove"
        Me.btMove.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.btMove.Size = New System.Drawing.Size(90, 25)
        Me.btMove.TabIndex = 29
        Me.btMove.Tag = "57"
        Me.btMove.Text = "move"
        Me.btMove.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.TabPage2.Controls.Add(Me.lblDocLibWarning)
        Me.TabPage2.Controls.Add(Me.lblDocLibMove)
        Me.TabPage2.Controls.Add(Me.btMoveToLib)
        Me.TabPage2.Controls.Add(Me.cmbDocLib)
        Me.TabPage2.Location = New System.Drawing.Point(4, 24)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(499, 361)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Tag = "202"
        Me.TabPage2.Text = "to new doc lib"
        '
        'lblDocLibWarning
        '
        Me.lblDocLibWarning.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblDocLibWarning.ForeColor = System.Drawing.Color.Blue
        Me.lblDocLibWarning.Location = New System.Drawing.Point(35, 105)
        Me.lblDocLibWarning.Name = "lblDocLibWarning"
        Me.lblDocLibWarning.Size = New System.Drawing.Size(432, 70)
        Me.lblDocLibWarning.TabIndex = 3
        Me.lblDocLibWarning.Text = "Label1"
        '
        'lblDocLibMove
        '
        Me.lblDocLibMove.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblDocLibMove.ForeColor = System.Drawing.Color.Blue
        Me.lblDocLibMove.Location = New System.Drawing.Point(35, 37)
        Me.lblDocLibMove.Name = "lblDocLibMove"
        Me.lblDocLibMove.Size = New System.Drawing.Size(432, 14)
        Me.lblDocLibMove.TabIndex = 2
        Me.lblDocLibMove.Tag = "204"
        Me.lblDocLibMove.Text = "Label1"
        '
        'btMoveToLib
        '
        Me.btMoveToLib.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btMoveToLib.Location = New System.Drawing.Point(176, 213)
        Me.btMoveToLib.Name = "btMoveToLib"
        Me.btMoveToLib.Size = New System.Drawing.Size(147, 25)
        Me.btMoveToLib.TabIndex = 1
        Me.btMoveToLib.Tag = "205"
        Me.btMoveToLib.Text = "Move to new library"
        Me.btMoveToLib.UseVisualStyleBackColor = True
        '
        'cmbDocLib
        '
        Me.cmbDocLib.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.cmbDocLib.FormattingEnabled = True
        Me.cmbDocLib.Location = New System.Drawing.Point(33, 54)
        Me.cmbDocLib.Name = "cmbDocLib"
        Me.cmbDocLib.Size = New System.Drawing.Size(434, 21)
        Me.cmbDocLib.TabIndex = 0
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.TabPage3.Controls.Add(Me.lblDelete)
        Me.TabPage3.Controls.Add(Me.btDelete)
        Me.TabPage3.Location = New System.Drawing.Point(4, 24)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(499, 361)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Tag = "54"
        Me.TabPage3.Text = "Delete"
        '
        'lblDelete
        '
        Me.lblDelete.AutoEllipsis = True
        Me.lblDelete.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblDelete.ForeColor = System.Drawing.Color.Blue
        Me.lblDelete.Location = New System.Drawing.Point(21, 34)
        Me.lblDelete.Name = "lblDelete"
        Me.lblDelete.Size = New System.Drawing.Size(451, 71)
        Me.lblDelete.TabIndex = 1
        Me.lblDelete.Text = "warning"
        '
        'btDelete
        '
        Me.btDelete.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btDelete.Location = New System.Drawing.Point(201, 206)
        Me.btDelete.Name = "btDelete"
        Me.btDelete.Size = New System.Drawing.Size(96, 25)
        Me.btDelete.TabIndex = 0
        Me.btDelete.Tag = "54"
        Me.btDelete.Text = "Delete"
        Me.btDelete.UseVisualStyleBackColor = True
        '
        'TabPage4
        '
        Me.TabPage4.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.TabPage4.Controls.Add(Me.btMoveToSection)
        Me.TabPage4.Controls.Add(Me.lblWorkgroups)
        Me.TabPage4.Controls.Add(Me.cmbWorkgroup)
        Me.TabPage4.Controls.Add(Me.lblFolders1)
        Me.TabPage4.Controls.Add(Me.lblCabinets1)
        Me.TabPage4.Controls.Add(Me.tvFolders1)
        Me.TabPage4.Controls.Add(Me.lstCabinets1)
        Me.TabPage4.Location = New System.Drawing.Point(4, 24)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(499, 361)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Tag = "203"
        Me.TabPage4.Text = "to section"
        '
        'btMoveToSection
        '
        Me.btMoveToSection.Enabled = False
        Me.btMoveToSection.Location = New System.Drawing.Point(404, 330)
        Me.btMoveToSection.Name = "btMoveToSection"
        Me.btMoveToSection.Size = New System.Drawing.Size(88, 25)
        Me.btMoveToSection.TabIndex = 44
        Me.btMoveToSection.Tag = "57"
        Me.btMoveToSection.Text = "move"
        Me.btMoveToSection.UseVisualStyleBackColor = True
        '
        'lblWorkgroups
        '
        Me.lblWorkgroups.AutoSize = True
        Me.lblWorkgroups.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblWorkgroups.ForeColor = System.Drawing.Color.Blue
        Me.lblWorkgroups.Location = New System.Drawing.Point(5, 7)
        Me.lblWorkgroups.Name = "lblWorkgroups"
        Me.lblWorkgroups.Size = New System.Drawing.Size(154, 13)
        Me.lblWorkgroups.TabIndex = 43
        Me.lblWorkgroups.Text = "Select a workgroup to move to"
        '
        'cmbWorkgroup
        '
        Me.cmbWorkgroup.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.cmbWorkgroup.FormattingEnabled = True
        Me.cmbWorkgroup.Location = New System.Drawing.Point(5, 23)
        Me.cmbWorkgroup.Name = "cmbWorkgroup"
        Me.cmbWorkgroup.Size = New System.Drawing.Size(193, 21)
        Me.cmbWorkgroup.TabIndex = 42
        '
        'lblFolders1
        '
        Me.lblFolders1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblFolders1.ForeColor = System.Drawing.Color.Blue
        Me.lblFolders1.Location = New System.Drawing.Point(208, 55)
        Me.lblFolders1.Name = "lblFolders1"
        Me.lblFolders1.Size = New System.Drawing.Size(284, 14)
        Me.lblFolders1.TabIndex = 41
        Me.lblFolders1.Tag = "129"
        Me.lblFolders1.Text = "Select a Folder"
        '
        'lblCabinets1
        '
        Me.lblCabinets1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblCabinets1.ForeColor = System.Drawing.Color.Blue
        Me.lblCabinets1.Location = New System.Drawing.Point(5, 55)
        Me.lblCabinets1.Name = "lblCabinets1"
        Me.lblCabinets1.Size = New System.Drawing.Size(197, 14)
        Me.lblCabinets1.TabIndex = 40
        Me.lblCabinets1.Tag = "130"
        Me.lblCabinets1.Text = "Select a Cabinet"
        '
        'tvFolders1
        '
        Me.tvFolders1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.tvFolders1.FullRowSelect = True
        Me.tvFolders1.HideSelection = False
        Me.tvFolders1.HotTracking = True
        Me.tvFolders1.Location = New System.Drawing.Point(208, 72)
        Me.tvFolders1.Name = "tvFolders1"
        Me.tvFolders1.RightToLeftLayout = True
        Me.tvFolders1.Size = New System.Drawing.Size(285, 252)
        Me.tvFolders1.TabIndex = 38
        '
        'lstCabinets1
        '
        Me.lstCabinets1.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lstCabinets1.FormattingEnabled = True
        Me.lstCabinets1.HorizontalScrollbar = True
        Me.lstCabinets1.Location = New System.Drawing.Point(5, 72)
        Me.lstCabinets1.Name = "lstCabinets1"
        Me.lstCabinets1.Size = New System.Drawing.Size(197, 251)
        Me.lstCabinets1.Sorted = True
        Me.lstCabinets1.TabIndex = 39
        Me.lstCabinets1.TabStop = False
        '
        'btCancel
        '
        Me.btCancel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btCancel.Location = New System.Drawing.Point(423, 430)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(90, 25)
        Me.btCancel.TabIndex = 1
        Me.btCancel.Tag = "29"
        Me.btCancel.Text = "cancel"
        Me.btCancel.UseVisualStyleBackColor = True
        '
        'lblHeader
        '
        Me.lblHeader.AutoSize = True
        Me.lblHeader.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblHeader.ForeColor = System.Drawing.Color.Blue
        Me.lblHeader.Location = New System.Drawing.Point(6, 5)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(64, 23)
        Me.lblHeader.TabIndex = 2
        Me.lblHeader.Tag = "191"
        Me.lblHeader.Text = "Label1"
        '
        'lblProgressBar
        '
        Me.lblProgressBar.AutoSize = True
        Me.lblProgressBar.BackColor = System.Drawing.Color.Transparent
        Me.lblProgressBar.ForeColor = System.Drawing.Color.Blue
        Me.lblProgressBar.Location = New System.Drawing.Point(7, 443)
        Me.lblProgressBar.Name = "lblProgressBar"
        Me.lblProgressBar.Size = New System.Drawing.Size(38, 13)
        Me.lblProgressBar.TabIndex = 5
        Me.lblProgressBar.Text = "Label1"
        '
        'ProgressBar
        '
        Me.ProgressBar.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.ProgressBar.Location = New System.Drawing.Point(6, 430)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.RightToLeftLayout = True
        Me.ProgressBar.Size = New System.Drawing.Size(392, 10)
        Me.ProgressBar.TabIndex = 4
        '
        'imgHelp
        '
        Me.imgHelp.Image = CType(resources.GetObject("imgHelp.Image"), System.Drawing.Image)
        Me.imgHelp.Location = New System.Drawing.Point(494, 0)
        Me.imgHelp.Name = "imgHelp"
        Me.imgHelp.Size = New System.Drawing.Size(27, 27)
        Me.imgHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgHelp.TabIndex = 31
        Me.imgHelp.TabStop = False
        Me.ToolTip.SetToolTip(Me.imgHelp, "Help")
        '
        'TabControlHidden
        '
        Me.TabControlHidden.Location = New System.Drawing.Point(351, 12)
        Me.TabControlHidden.Name = "TabControlHidden"
        Me.TabControlHidden.SelectedIndex = 0
        Me.TabControlHidden.Size = New System.Drawing.Size(153, 28)
        Me.TabControlHidden.TabIndex = 6
        Me.TabControlHidden.Visible = False
        '
        'frMoveFiles
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(518, 461)
        Me.ControlBox = False
        Me.Controls.Add(Me.imgHelp)
        Me.Controls.Add(Me.TabControlHidden)
        Me.Controls.Add(Me.lblProgressBar)
        Me.Controls.Add(Me.lblHeader)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.TabControl)
        Me.Controls.Add(Me.ProgressBar)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frMoveFiles"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "191"
        Me.Text = "Form1"
        Me.TabControl.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        CType(Me.imgHelp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TabControl As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents lblDelete As System.Windows.Forms.Label
    Friend WithEvents btDelete As System.Windows.Forms.Button
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents lblProgressBar As System.Windows.Forms.Label
    Friend WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents btMoveToLib As System.Windows.Forms.Button
    Friend WithEvents cmbDocLib As System.Windows.Forms.ComboBox
    Friend WithEvents lblDocLibMove As System.Windows.Forms.Label
    Friend WithEvents lblDocLibWarning As System.Windows.Forms.Label
    Friend WithEvents btAdd As System.Windows.Forms.Button
    Friend WithEvents btRemove As System.Windows.Forms.Button
    Friend WithEvents btCopy As System.Windows.Forms.Button
    Friend WithEvents btMove As System.Windows.Forms.Button
    Friend WithEvents lblFolders As System.Windows.Forms.Label
    Friend WithEvents lblCabinets As System.Windows.Forms.Label
    Friend WithEvents tvFolders As System.Windows.Forms.TreeView
    Friend WithEvents lstCabinets As System.Windows.Forms.ListBox
    Friend WithEvents txtFolderName As System.Windows.Forms.TextBox
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents lblWorkgroups As System.Windows.Forms.Label
    Friend WithEvents cmbWorkgroup As System.Windows.Forms.ComboBox
    Friend WithEvents lblFolders1 As System.Windows.Forms.Label
    Friend WithEvents lblCabinets1 As System.Windows.Forms.Label
    Friend WithEvents tvFolders1 As System.Windows.Forms.TreeView
    Friend WithEvents lstCabinets1 As System.Windows.Forms.ListBox
    Friend WithEvents btMoveToSection As System.Windows.Forms.Button
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents TabControlHidden As TabControl
    Friend WithEvents imgHelp As PictureBox
    Friend WithEvents txtFolderDescription As TextBox
End Class
