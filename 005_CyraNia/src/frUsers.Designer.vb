<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frUsers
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frUsers))
        Me.dgUsers = New System.Windows.Forms.DataGridView()
        Me.panelDeatils = New System.Windows.Forms.Panel()
        Me.lblRole = New System.Windows.Forms.Label()
        Me.txtRole = New System.Windows.Forms.TextBox()
        Me.lblEmail = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.chkWindowsAuthentication = New System.Windows.Forms.CheckBox()
        Me.lblLname = New System.Windows.Forms.Label()
        Me.lblFname = New System.Windows.Forms.Label()
        Me.lblUser = New System.Windows.Forms.Label()
        Me.txtEmail = New System.Windows.Forms.TextBox()
        Me.txtTitle = New System.Windows.Forms.TextBox()
        Me.txtUserName = New System.Windows.Forms.TextBox()
        Me.chkActive = New System.Windows.Forms.CheckBox()
        Me.txtLname = New System.Windows.Forms.TextBox()
        Me.txtFname = New System.Windows.Forms.TextBox()
        Me.txtID = New System.Windows.Forms.TextBox()
        Me.cmbSection = New System.Windows.Forms.ComboBox()
        Me.lblSection = New System.Windows.Forms.Label()
        Me.lblPW = New System.Windows.Forms.Label()
        Me.txtPW = New System.Windows.Forms.TextBox()
        Me.panelSecurity = New System.Windows.Forms.Panel()
        Me.btApplyPW = New System.Windows.Forms.Button()
        Me.btDocLib = New System.Windows.Forms.Button()
        Me.btPreferences = New System.Windows.Forms.Button()
        Me.btPermissions = New System.Windows.Forms.Button()
        Me.btResetPermissions = New System.Windows.Forms.Button()
        Me.btAdminPW = New System.Windows.Forms.Button()
        Me.lblSecurityLevel = New System.Windows.Forms.Label()
        Me.cmbSecurityLevel = New System.Windows.Forms.ComboBox()
        Me.lblHeader = New System.Windows.Forms.Label()
        Me.lblDetails = New System.Windows.Forms.Label()
        Me.lblSecurity = New System.Windows.Forms.Label()
        Me.txtSEctionID = New System.Windows.Forms.TextBox()
        Me.btClose = New System.Windows.Forms.Button()
        Me.btNew = New System.Windows.Forms.Button()
        Me.btDelete = New System.Windows.Forms.Button()
        Me.cmbWorkgroup = New System.Windows.Forms.ComboBox()
        Me.imgHelp = New System.Windows.Forms.PictureBox()
        Me.lblLang = New System.Windows.Forms.Label()
        CType(Me.dgUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelDeatils.SuspendLayout()
        Me.panelSecurity.SuspendLayout()
        CType(Me.imgHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgUsers
        '
        Me.dgUsers.AllowUserToResizeColumns = False
        Me.dgUsers.AllowUserToResizeRows = False
        Me.dgUsers.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgUsers.BackgroundColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgUsers.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgUsers.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgUsers.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.dgUsers.Location = New System.Drawing.Point(11, 40)
        Me.dgUsers.MultiSelect = False
        Me.dgUsers.Name = "dgUsers"
        Me.dgUsers.ReadOnly = True
        Me.dgUsers.RowHeadersVisible = False
        Me.dgUsers.RowHeadersWidth = 25
        Me.dgUsers.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgUsers.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgUsers.Size = New System.Drawing.Size(347, 333)
        Me.dgUsers.StandardTab = True
        Me.dgUsers.TabIndex = 0
        Me.dgUsers.TabStop = False
        '
        'panelDeatils
        '
        Me.panelDeatils.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.panelDeatils.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panelDeatils.Controls.Add(Me.lblRole)
        Me.panelDeatils.Controls.Add(Me.txtRole)
        Me.panelDeatils.Controls.Add(Me.lblEmail)
        Me.panelDeatils.Controls.Add(Me.lblTitle)
        Me.panelDeatils.Controls.Add(Me.chkWindowsAuthentication)
        Me.panelDeatils.Controls.Add(Me.lblLname)
        Me.panelDeatils.Controls.Add(Me.lblFname)
        Me.panelDeatils.Controls.Add(Me.lblUser)
        Me.panelDeatils.Controls.Add(Me.txtEmail)
        Me.panelDeatils.Controls.Add(Me.txtTitle)
        Me.panelDeatils.Controls.Add(Me.txtUserName)
        Me.panelDeatils.Controls.Add(Me.chkActive)
        Me.panelDeatils.Controls.Add(Me.txtLname)
        Me.panelDeatils.Controls.Add(Me.txtFname)
        Me.panelDeatils.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.panelDeatils.Location = New System.Drawing.Point(369, 40)
        Me.panelDeatils.Margin = New System.Windows.Forms.Padding(0)
        Me.panelDeatils.Name = "panelDeatils"
        Me.panelDeatils.Size = New System.Drawing.Size(226, 333)
        Me.panelDeatils.TabIndex = 1
        Me.panelDeatils.TabStop = True
        '
        'lblRole
        '
        Me.lblRole.AutoSize = True
        Me.lblRole.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblRole.ForeColor = System.Drawing.Color.Blue
        Me.lblRole.Location = New System.Drawing.Point(16, 221)
        Me.lblRole.Name = "lblRole"
        Me.lblRole.Size = New System.Drawing.Size(44, 13)
        Me.lblRole.TabIndex = 15
        Me.lblRole.Tag = "213"
        Me.lblRole.Text = "Position"
        '
        'txtRole
        '
        Me.txtRole.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.txtRole.Location = New System.Drawing.Point(16, 239)
        Me.txtRole.Name = "txtRole"
        Me.txtRole.Size = New System.Drawing.Size(193, 21)
        Me.txtRole.TabIndex = 6
        Me.txtRole.WordWrap = False
        '
        'lblEmail
        '
        Me.lblEmail.AutoSize = True
        Me.lblEmail.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblEmail.ForeColor = System.Drawing.Color.Blue
        Me.lblEmail.Location = New System.Drawing.Point(16, 174)
        Me.lblEmail.Name = "lblEmail"
        Me.lblEmail.Size = New System.Drawing.Size(31, 13)
        Me.lblEmail.TabIndex = 12
        Me.lblEmail.Tag = "27"
        Me.lblEmail.Text = "Email"
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblTitle.ForeColor = System.Drawing.Color.Blue
        Me.lblTitle.Location = New System.Drawing.Point(16, 127)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(27, 13)
        Me.lblTitle.TabIndex = 11
        Me.lblTitle.Tag = "212"
        Me.lblTitle.Text = "Title"
        '
        'chkWindowsAuthentication
        '
        Me.chkWindowsAuthentication.AutoSize = True
        Me.chkWindowsAuthentication.ForeColor = System.Drawing.Color.Blue
        Me.chkWindowsAuthentication.Location = New System.Drawing.Point(80, 8)
        Me.chkWindowsAuthentication.Name = "chkWindowsAuthentication"
        Me.chkWindowsAuthentication.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkWindowsAuthentication.Size = New System.Drawing.Size(141, 17)
        Me.chkWindowsAuthentication.TabIndex = 23
        Me.chkWindowsAuthentication.Text = "Windows authentication"
        Me.chkWindowsAuthentication.UseVisualStyleBackColor = True
        Me.chkWindowsAuthentication.Visible = False
        '
        'lblLname
        '
        Me.lblLname.AutoSize = True
        Me.lblLname.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblLname.ForeColor = System.Drawing.Color.Blue
        Me.lblLname.Location = New System.Drawing.Point(16, 80)
        Me.lblLname.Name = "lblLname"
        Me.lblLname.Size = New System.Drawing.Size(56, 13)
        Me.lblLname.TabIndex = 10
        Me.lblLname.Tag = "210"
        Me.lblLname.Text = "Last name"
        '
        'lblFname
        '
        Me.lblFname.AutoSize = True
        Me.lblFname.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblFname.ForeColor = System.Drawing.Color.Blue
        Me.lblFname.Location = New System.Drawing.Point(16, 33)
        Me.lblFname.Name = "lblFname"
        Me.lblFname.Size = New System.Drawing.Size(58, 13)
        Me.lblFname.TabIndex = 9
        Me.lblFname.Tag = "209"
        Me.lblFname.Text = "First Name"
        '
        'lblUser
        '
        Me.lblUser.AutoSize = True
        Me.lblUser.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblUser.ForeColor = System.Drawing.Color.Blue
        Me.lblUser.Location = New System.Drawing.Point(16, 278)
        Me.lblUser.Name = "lblUser"
        Me.lblUser.Size = New System.Drawing.Size(190, 13)
        Me.lblUser.TabIndex = 8
        Me.lblUser.Tag = ""
        Me.lblUser.Text = "Windows authentication - Log in Name"
        '
        'txtEmail
        '
        Me.txtEmail.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.txtEmail.Location = New System.Drawing.Point(16, 192)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(193, 21)
        Me.txtEmail.TabIndex = 5
        Me.txtEmail.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtEmail.WordWrap = False
        '
        'txtTitle
        '
        Me.txtTitle.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.txtTitle.Location = New System.Drawing.Point(16, 145)
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(193, 21)
        Me.txtTitle.TabIndex = 4
        Me.txtTitle.WordWrap = False
        '
        'txtUserName
        '
        Me.txtUserName.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.txtUserName.Location = New System.Drawing.Point(16, 294)
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.Size = New System.Drawing.Size(193, 21)
        Me.txtUserName.TabIndex = 1
        Me.txtUserName.TabStop = False
        Me.txtUserName.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtUserName.WordWrap = False
        '
        'chkActive
        '
        Me.chkActive.AutoSize = True
        Me.chkActive.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.chkActive.ForeColor = System.Drawing.Color.Blue
        Me.chkActive.Location = New System.Drawing.Point(17, 6)
        Me.chkActive.Name = "chkActive"
        Me.chkActive.Size = New System.Drawing.Size(56, 17)
        Me.chkActive.TabIndex = 1
        Me.chkActive.TabStop = False
        Me.chkActive.Tag = "211"
        Me.chkActive.Text = "Active"
        Me.chkActive.UseVisualStyleBackColor = True
        '
        'txtLname
        '
        Me.txtLname.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.txtLname.Location = New System.Drawing.Point(16, 98)
        Me.txtLname.Name = "txtLname"
        Me.txtLname.Size = New System.Drawing.Size(193, 21)
        Me.txtLname.TabIndex = 3
        Me.txtLname.WordWrap = False
        '
        'txtFname
        '
        Me.txtFname.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.txtFname.Location = New System.Drawing.Point(16, 51)
        Me.txtFname.Name = "txtFname"
        Me.txtFname.Size = New System.Drawing.Size(193, 21)
        Me.txtFname.TabIndex = 2
        Me.txtFname.WordWrap = False
        '
        'txtID
        '
        Me.txtID.Location = New System.Drawing.Point(478, 10)
        Me.txtID.Name = "txtID"
        Me.txtID.Size = New System.Drawing.Size(71, 21)
        Me.txtID.TabIndex = 7
        Me.txtID.Visible = False
        '
        'cmbSection
        '
        Me.cmbSection.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbSection.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbSection.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.cmbSection.FormattingEnabled = True
        Me.cmbSection.Location = New System.Drawing.Point(16, 202)
        Me.cmbSection.Name = "cmbSection"
        Me.cmbSection.Size = New System.Drawing.Size(156, 21)
        Me.cmbSection.Sorted = True
        Me.cmbSection.TabIndex = 10
        '
        'lblSection
        '
        Me.lblSection.AutoSize = True
        Me.lblSection.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblSection.ForeColor = System.Drawing.Color.Blue
        Me.lblSection.Location = New System.Drawing.Point(16, 186)
        Me.lblSection.Name = "lblSection"
        Me.lblSection.Size = New System.Drawing.Size(60, 13)
        Me.lblSection.TabIndex = 13
        Me.lblSection.Tag = "217"
        Me.lblSection.Text = "Workgroup"
        '
        'lblPW
        '
        Me.lblPW.AutoSize = True
        Me.lblPW.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblPW.ForeColor = System.Drawing.Color.Blue
        Me.lblPW.Location = New System.Drawing.Point(16, 8)
        Me.lblPW.Name = "lblPW"
        Me.lblPW.Size = New System.Drawing.Size(53, 13)
        Me.lblPW.TabIndex = 17
        Me.lblPW.Tag = "165"
        Me.lblPW.Text = "Password"
        '
        'txtPW
        '
        Me.txtPW.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.txtPW.Location = New System.Drawing.Point(16, 24)
        Me.txtPW.Name = "txtPW"
        Me.txtPW.Size = New System.Drawing.Size(79, 21)
        Me.txtPW.TabIndex = 7
        Me.txtPW.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtPW.WordWrap = False
        '
        'panelSecurity
        '
        Me.panelSecurity.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.panelSecurity.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panelSecurity.Controls.Add(Me.btApplyPW)
        Me.panelSecurity.Controls.Add(Me.btDocLib)
        Me.panelSecurity.Controls.Add(Me.btPreferences)
        Me.panelSecurity.Controls.Add(Me.btPermissions)
        Me.panelSecurity.Controls.Add(Me.btResetPermissions)
        Me.panelSecurity.Controls.Add(Me.btAdminPW)
        Me.panelSecurity.Controls.Add(Me.lblSecurityLevel)
        Me.panelSecurity.Controls.Add(Me.cmbSection)
        Me.panelSecurity.Controls.Add(Me.cmbSecurityLevel)
        Me.panelSecurity.Controls.Add(Me.lblPW)
        Me.panelSecurity.Controls.Add(Me.lblSection)
        Me.panelSecurity.Controls.Add(Me.txtPW)
        Me.panelSecurity.Location = New System.Drawing.Point(606, 40)
        Me.panelSecurity.Margin = New System.Windows.Forms.Padding(0)
        Me.panelSecurity.Name = "panelSecurity"
        Me.panelSecurity.Size = New System.Drawing.Size(196, 333)
        Me.panelSecurity.TabIndex = 2
        Me.panelSecurity.TabStop = True
        '
        'btApplyPW
        '
        Me.btApplyPW.Location = New System.Drawing.Point(101, 21)
        Me.btApplyPW.Name = "btApplyPW"
        Me.btApplyPW.Size = New System.Drawing.Size(71, 25)
        Me.btApplyPW.TabIndex = 29
        Me.btApplyPW.Tag = "215"
        Me.btApplyPW.Text = "Apply"
        Me.btApplyPW.UseVisualStyleBackColor = True
        '
        'btDocLib
        '
        Me.btDocLib.Location = New System.Drawing.Point(16, 129)
        Me.btDocLib.Name = "btDocLib"
        Me.btDocLib.Size = New System.Drawing.Size(159, 25)
        Me.btDocLib.TabIndex = 27
        Me.btDocLib.Tag = "17"
        Me.btDocLib.Text = "Document libraries"
        Me.btDocLib.UseVisualStyleBackColor = True
        '
        'btPreferences
        '
        Me.btPreferences.Location = New System.Drawing.Point(16, 98)
        Me.btPreferences.Name = "btPreferences"
        Me.btPreferences.Size = New System.Drawing.Size(159, 25)
        Me.btPreferences.TabIndex = 26
        Me.btPreferences.Tag = "21"
        Me.btPreferences.Text = "Preferences"
        Me.btPreferences.UseVisualStyleBackColor = True
        '
        'btPermissions
        '
        Me.btPermissions.Location = New System.Drawing.Point(16, 230)
        Me.btPermissions.Name = "btPermissions"
        Me.btPermissions.Size = New System.Drawing.Size(159, 25)
        Me.btPermissions.TabIndex = 25
        Me.btPermissions.Tag = "107"
        Me.btPermissions.Text = "Permissions"
        Me.btPermissions.UseVisualStyleBackColor = True
        '
        'btResetPermissions
        '
        Me.btResetPermissions.Location = New System.Drawing.Point(16, 262)
        Me.btResetPermissions.Name = "btResetPermissions"
        Me.btResetPermissions.Size = New System.Drawing.Size(159, 25)
        Me.btResetPermissions.TabIndex = 24
        Me.btResetPermissions.Tag = "218"
        Me.btResetPermissions.Text = "Reset permissions"
        Me.btResetPermissions.UseVisualStyleBackColor = True
        Me.btResetPermissions.Visible = False
        '
        'btAdminPW
        '
        Me.btAdminPW.Location = New System.Drawing.Point(16, 294)
        Me.btAdminPW.Name = "btAdminPW"
        Me.btAdminPW.Size = New System.Drawing.Size(159, 25)
        Me.btAdminPW.TabIndex = 22
        Me.btAdminPW.Tag = "219"
        Me.btAdminPW.Text = "Set Admin password"
        Me.btAdminPW.UseVisualStyleBackColor = True
        '
        'lblSecurityLevel
        '
        Me.lblSecurityLevel.AutoSize = True
        Me.lblSecurityLevel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSecurityLevel.ForeColor = System.Drawing.Color.Blue
        Me.lblSecurityLevel.Location = New System.Drawing.Point(16, 55)
        Me.lblSecurityLevel.Name = "lblSecurityLevel"
        Me.lblSecurityLevel.Size = New System.Drawing.Size(71, 13)
        Me.lblSecurityLevel.TabIndex = 21
        Me.lblSecurityLevel.Tag = "216"
        Me.lblSecurityLevel.Text = "Security level"
        '
        'cmbSecurityLevel
        '
        Me.cmbSecurityLevel.BackColor = System.Drawing.SystemColors.Window
        Me.cmbSecurityLevel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbSecurityLevel.FormattingEnabled = True
        Me.cmbSecurityLevel.Location = New System.Drawing.Point(16, 71)
        Me.cmbSecurityLevel.Name = "cmbSecurityLevel"
        Me.cmbSecurityLevel.Size = New System.Drawing.Size(156, 21)
        Me.cmbSecurityLevel.TabIndex = 9
        '
        'lblHeader
        '
        Me.lblHeader.AutoEllipsis = True
        Me.lblHeader.AutoSize = True
        Me.lblHeader.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeader.ForeColor = System.Drawing.Color.Blue
        Me.lblHeader.Location = New System.Drawing.Point(12, 10)
        Me.lblHeader.MaximumSize = New System.Drawing.Size(347, 0)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(128, 23)
        Me.lblHeader.TabIndex = 3
        Me.lblHeader.Tag = "206"
        Me.lblHeader.Text = "User Accounts"
        '
        'lblDetails
        '
        Me.lblDetails.AutoSize = True
        Me.lblDetails.ForeColor = System.Drawing.Color.Blue
        Me.lblDetails.Location = New System.Drawing.Point(372, 20)
        Me.lblDetails.Name = "lblDetails"
        Me.lblDetails.Size = New System.Drawing.Size(39, 13)
        Me.lblDetails.TabIndex = 5
        Me.lblDetails.Tag = "207"
        Me.lblDetails.Text = "Details"
        '
        'lblSecurity
        '
        Me.lblSecurity.AutoSize = True
        Me.lblSecurity.ForeColor = System.Drawing.Color.Blue
        Me.lblSecurity.Location = New System.Drawing.Point(609, 20)
        Me.lblSecurity.Name = "lblSecurity"
        Me.lblSecurity.Size = New System.Drawing.Size(46, 13)
        Me.lblSecurity.TabIndex = 6
        Me.lblSecurity.Tag = "208"
        Me.lblSecurity.Text = "Security"
        '
        'txtSEctionID
        '
        Me.txtSEctionID.Location = New System.Drawing.Point(417, 10)
        Me.txtSEctionID.Name = "txtSEctionID"
        Me.txtSEctionID.Size = New System.Drawing.Size(55, 21)
        Me.txtSEctionID.TabIndex = 11
        Me.txtSEctionID.TabStop = False
        Me.txtSEctionID.Visible = False
        '
        'btClose
        '
        Me.btClose.Location = New System.Drawing.Point(280, 379)
        Me.btClose.Name = "btClose"
        Me.btClose.Size = New System.Drawing.Size(78, 25)
        Me.btClose.TabIndex = 12
        Me.btClose.Tag = "29"
        Me.btClose.Text = "Close"
        Me.btClose.UseVisualStyleBackColor = True
        '
        'btNew
        '
        Me.btNew.Location = New System.Drawing.Point(11, 379)
        Me.btNew.Name = "btNew"
        Me.btNew.Size = New System.Drawing.Size(78, 25)
        Me.btNew.TabIndex = 14
        Me.btNew.Tag = "49"
        Me.btNew.Text = "New"
        Me.btNew.UseVisualStyleBackColor = True
        '
        'btDelete
        '
        Me.btDelete.Location = New System.Drawing.Point(100, 379)
        Me.btDelete.Name = "btDelete"
        Me.btDelete.Size = New System.Drawing.Size(78, 25)
        Me.btDelete.TabIndex = 15
        Me.btDelete.Tag = "54"
        Me.btDelete.Text = "Delete"
        Me.btDelete.UseVisualStyleBackColor = True
        '
        'cmbWorkgroup
        '
        Me.cmbWorkgroup.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbWorkgroup.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbWorkgroup.FormattingEnabled = True
        Me.cmbWorkgroup.Location = New System.Drawing.Point(205, 12)
        Me.cmbWorkgroup.Name = "cmbWorkgroup"
        Me.cmbWorkgroup.Size = New System.Drawing.Size(153, 21)
        Me.cmbWorkgroup.Sorted = True
        Me.cmbWorkgroup.TabIndex = 16
        '
        'imgHelp
        '
        Me.imgHelp.Image = CType(resources.GetObject("imgHelp.Image"), System.Drawing.Image)
        Me.imgHelp.Location = New System.Drawing.Point(784, 0)
        Me.imgHelp.Name = "imgHelp"
        Me.imgHelp.Size = New System.Drawing.Size(27, 27)
        Me.imgHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgHelp.TabIndex = 134
        Me.imgHelp.TabStop = False
        '
        'lblLang
        '
        Me.lblLang.AutoSize = True
        Me.lblLang.BackColor = System.Drawing.SystemColors.MenuHighlight
        Me.lblLang.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLang.ForeColor = System.Drawing.SystemColors.Window
        Me.lblLang.Location = New System.Drawing.Point(780, 384)
        Me.lblLang.Name = "lblLang"
        Me.lblLang.Size = New System.Drawing.Size(21, 14)
        Me.lblLang.TabIndex = 135
        Me.lblLang.Text = "EN"
        Me.lblLang.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frUsers
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(810, 409)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblLang)
        Me.Controls.Add(Me.imgHelp)
        Me.Controls.Add(Me.cmbWorkgroup)
        Me.Controls.Add(Me.btDelete)
        Me.Controls.Add(Me.btNew)
        Me.Controls.Add(Me.btClose)
        Me.Controls.Add(Me.txtSEctionID)
        Me.Controls.Add(Me.lblSecurity)
        Me.Controls.Add(Me.lblDetails)
        Me.Controls.Add(Me.lblHeader)
        Me.Controls.Add(Me.panelSecurity)
        Me.Controls.Add(Me.dgUsers)
        Me.Controls.Add(Me.panelDeatils)
        Me.Controls.Add(Me.txtID)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(100, 100)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frUsers"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = ""
        Me.Text = "Form2"
        CType(Me.dgUsers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelDeatils.ResumeLayout(False)
        Me.panelDeatils.PerformLayout()
        Me.panelSecurity.ResumeLayout(False)
        Me.panelSecurity.PerformLayout()
        CType(Me.imgHelp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgUsers As System.Windows.Forms.DataGridView
    Friend WithEvents panelDeatils As System.Windows.Forms.Panel
    Friend WithEvents txtUserName As System.Windows.Forms.TextBox
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents txtTitle As System.Windows.Forms.TextBox
    Friend WithEvents txtLname As System.Windows.Forms.TextBox
    Friend WithEvents txtFname As System.Windows.Forms.TextBox
    Friend WithEvents cmbSection As System.Windows.Forms.ComboBox
    Friend WithEvents chkActive As System.Windows.Forms.CheckBox
    Friend WithEvents txtID As System.Windows.Forms.TextBox
    Friend WithEvents lblRole As System.Windows.Forms.Label
    Friend WithEvents txtRole As System.Windows.Forms.TextBox
    Friend WithEvents lblSection As System.Windows.Forms.Label
    Friend WithEvents lblEmail As System.Windows.Forms.Label
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblLname As System.Windows.Forms.Label
    Friend WithEvents lblFname As System.Windows.Forms.Label
    Friend WithEvents lblUser As System.Windows.Forms.Label
    Friend WithEvents lblPW As System.Windows.Forms.Label
    Friend WithEvents txtPW As System.Windows.Forms.TextBox
    Friend WithEvents panelSecurity As System.Windows.Forms.Panel
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents lblDetails As System.Windows.Forms.Label
    Friend WithEvents lblSecurity As System.Windows.Forms.Label
    Friend WithEvents lblSecurityLevel As System.Windows.Forms.Label
    Friend WithEvents cmbSecurityLevel As System.Windows.Forms.ComboBox
    Friend WithEvents btAdminPW As System.Windows.Forms.Button
    Friend WithEvents chkWindowsAuthentication As System.Windows.Forms.CheckBox
    Friend WithEvents txtSEctionID As System.Windows.Forms.TextBox
    Friend WithEvents btDocLib As System.Windows.Forms.Button
    Friend WithEvents btPreferences As System.Windows.Forms.Button
    Friend WithEvents btPermissions As System.Windows.Forms.Button
    Friend WithEvents btResetPermissions As System.Windows.Forms.Button
    Friend WithEvents btApplyPW As System.Windows.Forms.Button
    Friend WithEvents btClose As System.Windows.Forms.Button
    Friend WithEvents btNew As System.Windows.Forms.Button
    Friend WithEvents btDelete As System.Windows.Forms.Button
    Friend WithEvents cmbWorkgroup As System.Windows.Forms.ComboBox
    Friend WithEvents imgHelp As System.Windows.Forms.PictureBox
    Friend WithEvents lblLang As System.Windows.Forms.Label
End Class
