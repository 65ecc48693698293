<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frContacts
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frContacts))
        Me.TabControl = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.btClearSearch = New System.Windows.Forms.Button()
        Me.ImageList16 = New System.Windows.Forms.ImageList(Me.components)
        Me.txtNumberOfContacts = New System.Windows.Forms.TextBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.txtNote = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.btEmail2 = New System.Windows.Forms.Button()
        Me.btEmail3 = New System.Windows.Forms.Button()
        Me.btEmail1 = New System.Windows.Forms.Button()
        Me.btDeleteContact = New System.Windows.Forms.Button()
        Me.btNewContact = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtMobile = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtEmail3 = New System.Windows.Forms.TextBox()
        Me.txtEmail2 = New System.Windows.Forms.TextBox()
        Me.txtEmail1 = New System.Windows.Forms.TextBox()
        Me.txtFax = New System.Windows.Forms.TextBox()
        Me.txtOrganization = New System.Windows.Forms.TextBox()
        Me.txtPhone = New System.Windows.Forms.TextBox()
        Me.txtFullAddress = New System.Windows.Forms.TextBox()
        Me.txtFullName = New System.Windows.Forms.TextBox()
        Me.lbContacts = New System.Windows.Forms.ListBox()
        Me.txtSearchContact = New System.Windows.Forms.TextBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.btClearSearchGroups = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.btAdd = New System.Windows.Forms.Button()
        Me.btRemove = New System.Windows.Forms.Button()
        Me.btDeleteGroup = New System.Windows.Forms.Button()
        Me.btNewGroup = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbGroups = New System.Windows.Forms.ListBox()
        Me.lbGroupMembers = New System.Windows.Forms.ListBox()
        Me.lbContactsGroups = New System.Windows.Forms.ListBox()
        Me.txtSearchContactGroup = New System.Windows.Forms.TextBox()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.chkEmailsOnly = New System.Windows.Forms.CheckBox()
        Me.txtErrorMsg = New System.Windows.Forms.TextBox()
        Me.lblNumberOfContacts = New System.Windows.Forms.Label()
        Me.ProgressBar = New System.Windows.Forms.ProgressBar()
        Me.btUpdateContacts = New System.Windows.Forms.Button()
        Me.btOutlookContacts = New System.Windows.Forms.Button()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtOutlookContacts = New System.Windows.Forms.TextBox()
        Me.lblHeader = New System.Windows.Forms.Label()
        Me.btClose = New System.Windows.Forms.Button()
        Me.imgHelp = New System.Windows.Forms.PictureBox()
        Me.lblNameHeader = New System.Windows.Forms.Label()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.TabControl.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        CType(Me.imgHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControl
        '
        Me.TabControl.Controls.Add(Me.TabPage1)
        Me.TabControl.Controls.Add(Me.TabPage2)
        Me.TabControl.Controls.Add(Me.TabPage3)
        Me.TabControl.ItemSize = New System.Drawing.Size(60, 20)
        Me.TabControl.Location = New System.Drawing.Point(6, 39)
        Me.TabControl.Margin = New System.Windows.Forms.Padding(12, 3, 12, 3)
        Me.TabControl.Name = "TabControl"
        Me.TabControl.Padding = New System.Drawing.Point(16, 3)
        Me.TabControl.RightToLeftLayout = True
        Me.TabControl.SelectedIndex = 0
        Me.TabControl.Size = New System.Drawing.Size(692, 459)
        Me.TabControl.TabIndex = 0
        Me.TabControl.Tag = "255"
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.TabPage1.Controls.Add(Me.btClearSearch)
        Me.TabPage1.Controls.Add(Me.txtNumberOfContacts)
        Me.TabPage1.Controls.Add(Me.PictureBox2)
        Me.TabPage1.Controls.Add(Me.txtNote)
        Me.TabPage1.Controls.Add(Me.Label12)
        Me.TabPage1.Controls.Add(Me.btEmail2)
        Me.TabPage1.Controls.Add(Me.btEmail3)
        Me.TabPage1.Controls.Add(Me.btEmail1)
        Me.TabPage1.Controls.Add(Me.btDeleteContact)
        Me.TabPage1.Controls.Add(Me.btNewContact)
        Me.TabPage1.Controls.Add(Me.Label11)
        Me.TabPage1.Controls.Add(Me.txtMobile)
        Me.TabPage1.Controls.Add(Me.Label10)
        Me.TabPage1.Controls.Add(Me.Label9)
        Me.TabPage1.Controls.Add(Me.Label8)
        Me.TabPage1.Controls.Add(Me.Label7)
        Me.TabPage1.Controls.Add(Me.Label6)
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.txtEmail3)
        Me.TabPage1.Controls.Add(Me.txtEmail2)
        Me.TabPage1.Controls.Add(Me.txtEmail1)
        Me.TabPage1.Controls.Add(Me.txtFax)
        Me.TabPage1.Controls.Add(Me.txtOrganization)
        Me.TabPage1.Controls.Add(Me.txtPhone)
        Me.TabPage1.Controls.Add(Me.txtFullAddress)
        Me.TabPage1.Controls.Add(Me.txtFullName)
        Me.TabPage1.Controls.Add(Me.lbContacts)
        Me.TabPage1.Controls.Add(Me.txtSearchContact)
        Me.TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(684, 431)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Tag = "13"
        Me.TabPage1.Text = "Contacts"
        '
        'btClearSearch
        '
        Me.btClearSearch.BackColor = System.Drawing.SystemColors.Window
        Me.btClearSearch.FlatAppearance.BorderSize = 0
        Me.btClearSearch.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btClearSearch.ImageKey = "delete2.png"
        Me.btClearSearch.ImageList = Me.ImageList16
        Me.btClearSearch.Location = New System.Drawing.Point(222, 35)
        Me.btClearSearch.Name = "btClearSearch"
        Me.btClearSearch.Size = New System.Drawing.Size(16, 16)
        Me.btClearSearch.TabIndex = 166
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
        Me.ImageList16.Images.SetKeyName(18, "Symbol Search.jpg")
        '
        'txtNumberOfContacts
        '
        Me.txtNumberOfContacts.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.txtNumberOfContacts.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtNumberOfContacts.Enabled = False
        Me.txtNumberOfContacts.Location = New System.Drawing.Point(99, 399)
        Me.txtNumberOfContacts.Name = "txtNumberOfContacts"
        Me.txtNumberOfContacts.Size = New System.Drawing.Size(55, 14)
        Me.txtNumberOfContacts.TabIndex = 164
        Me.txtNumberOfContacts.Text = "0"
        Me.txtNumberOfContacts.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(15, 35)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 163
        Me.PictureBox2.TabStop = False
        '
        'txtNote
        '
        Me.txtNote.Location = New System.Drawing.Point(269, 337)
        Me.txtNote.Multiline = True
        Me.txtNote.Name = "txtNote"
        Me.txtNote.Size = New System.Drawing.Size(385, 50)
        Me.txtNote.TabIndex = 143
        Me.txtNote.Visible = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(15, 16)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(40, 13)
        Me.Label12.TabIndex = 141
        Me.Label12.Tag = "13"
        Me.Label12.Text = "Search"
        '
        'btEmail2
        '
        Me.btEmail2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btEmail2.Location = New System.Drawing.Point(631, 261)
        Me.btEmail2.Name = "btEmail2"
        Me.btEmail2.Size = New System.Drawing.Size(24, 21)
        Me.btEmail2.TabIndex = 140
        Me.btEmail2.TabStop = False
        Me.btEmail2.Text = "..."
        Me.btEmail2.UseVisualStyleBackColor = True
        '
        'btEmail3
        '
        Me.btEmail3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btEmail3.Location = New System.Drawing.Point(631, 302)
        Me.btEmail3.Name = "btEmail3"
        Me.btEmail3.Size = New System.Drawing.Size(24, 21)
        Me.btEmail3.TabIndex = 139
        Me.btEmail3.TabStop = False
        Me.btEmail3.Text = "..."
        Me.btEmail3.UseVisualStyleBackColor = True
        '
        'btEmail1
        '
        Me.btEmail1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btEmail1.Location = New System.Drawing.Point(631, 218)
        Me.btEmail1.Name = "btEmail1"
        Me.btEmail1.Size = New System.Drawing.Size(24, 21)
        Me.btEmail1.TabIndex = 138
        Me.btEmail1.TabStop = False
        Me.btEmail1.Text = "..."
        Me.btEmail1.UseVisualStyleBackColor = True
        '
        'btDeleteContact
        '
        Me.btDeleteContact.Location = New System.Drawing.Point(160, 394)
        Me.btDeleteContact.Name = "btDeleteContact"
        Me.btDeleteContact.Size = New System.Drawing.Size(78, 25)
        Me.btDeleteContact.TabIndex = 137
        Me.btDeleteContact.TabStop = False
        Me.btDeleteContact.Tag = "54"
        Me.btDeleteContact.Text = "delete"
        Me.btDeleteContact.UseVisualStyleBackColor = True
        '
        'btNewContact
        '
        Me.btNewContact.Location = New System.Drawing.Point(15, 394)
        Me.btNewContact.Name = "btNewContact"
        Me.btNewContact.Size = New System.Drawing.Size(78, 25)
        Me.btNewContact.TabIndex = 3
        Me.btNewContact.TabStop = False
        Me.btNewContact.Tag = "49"
        Me.btNewContact.Text = "new contact"
        Me.btNewContact.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(269, 243)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(37, 13)
        Me.Label11.TabIndex = 136
        Me.Label11.Tag = "256"
        Me.Label11.Text = "Mobile"
        '
        'txtMobile
        '
        Me.txtMobile.BackColor = System.Drawing.SystemColors.Window
        Me.txtMobile.Location = New System.Drawing.Point(269, 260)
        Me.txtMobile.Name = "txtMobile"
        Me.txtMobile.Size = New System.Drawing.Size(146, 21)
        Me.txtMobile.TabIndex = 4
        Me.txtMobile.Tag = ""
        Me.txtMobile.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(431, 243)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(40, 13)
        Me.Label10.TabIndex = 134
        Me.Label10.Tag = "259"
        Me.Label10.Text = "Email 2"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(431, 285)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(40, 13)
        Me.Label9.TabIndex = 133
        Me.Label9.Tag = "260"
        Me.Label9.Text = "Email 3"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(269, 57)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(68, 13)
        Me.Label8.TabIndex = 132
        Me.Label8.Tag = "228"
        Me.Label8.Text = "Organization"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(269, 99)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(46, 13)
        Me.Label7.TabIndex = 131
        Me.Label7.Tag = "26"
        Me.Label7.Text = "Address"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(269, 201)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(37, 13)
        Me.Label6.TabIndex = 130
        Me.Label6.Tag = "255"
        Me.Label6.Text = "Phone"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(269, 285)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(25, 13)
        Me.Label5.TabIndex = 129
        Me.Label5.Tag = "257"
        Me.Label5.Text = "Fax"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(431, 201)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(40, 13)
        Me.Label4.TabIndex = 128
        Me.Label4.Tag = "258"
        Me.Label4.Text = "Email 1"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(269, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 13)
        Me.Label3.TabIndex = 127
        Me.Label3.Tag = "25"
        Me.Label3.Text = "Full Name"
        '
        'txtEmail3
        '
        Me.txtEmail3.BackColor = System.Drawing.SystemColors.Window
        Me.txtEmail3.Location = New System.Drawing.Point(431, 302)
        Me.txtEmail3.Name = "txtEmail3"
        Me.txtEmail3.Size = New System.Drawing.Size(194, 21)
        Me.txtEmail3.TabIndex = 8
        Me.txtEmail3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtEmail2
        '
        Me.txtEmail2.BackColor = System.Drawing.SystemColors.Window
        Me.txtEmail2.Location = New System.Drawing.Point(431, 261)
        Me.txtEmail2.Name = "txtEmail2"
        Me.txtEmail2.Size = New System.Drawing.Size(194, 21)
        Me.txtEmail2.TabIndex = 7
        Me.txtEmail2.Tag = ""
        Me.txtEmail2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtEmail1
        '
        Me.txtEmail1.BackColor = System.Drawing.SystemColors.Window
        Me.txtEmail1.Location = New System.Drawing.Point(431, 218)
        Me.txtEmail1.Name = "txtEmail1"
        Me.txtEmail1.Size = New System.Drawing.Size(194, 21)
        Me.txtEmail1.TabIndex = 6
        Me.txtEmail1.Tag = ""
        Me.txtEmail1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtFax
        '
        Me.txtFax.BackColor = System.Drawing.SystemColors.Window
        Me.txtFax.Location = New System.Drawing.Point(269, 302)
        Me.txtFax.Name = "txtFax"
        Me.txtFax.Size = New System.Drawing.Size(146, 21)
        Me.txtFax.TabIndex = 5
        Me.txtFax.Tag = ""
        Me.txtFax.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtOrganization
        '
        Me.txtOrganization.BackColor = System.Drawing.SystemColors.Window
        Me.txtOrganization.Location = New System.Drawing.Point(269, 75)
        Me.txtOrganization.Name = "txtOrganization"
        Me.txtOrganization.Size = New System.Drawing.Size(386, 21)
        Me.txtOrganization.TabIndex = 1
        '
        'txtPhone
        '
        Me.txtPhone.BackColor = System.Drawing.SystemColors.Window
        Me.txtPhone.Location = New System.Drawing.Point(269, 218)
        Me.txtPhone.Name = "txtPhone"
        Me.txtPhone.Size = New System.Drawing.Size(146, 21)
        Me.txtPhone.TabIndex = 3
        Me.txtPhone.Tag = ""
        Me.txtPhone.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtFullAddress
        '
        Me.txtFullAddress.BackColor = System.Drawing.SystemColors.Window
        Me.txtFullAddress.Location = New System.Drawing.Point(269, 117)
        Me.txtFullAddress.Multiline = True
        Me.txtFullAddress.Name = "txtFullAddress"
        Me.txtFullAddress.Size = New System.Drawing.Size(386, 64)
        Me.txtFullAddress.TabIndex = 2
        '
        'txtFullName
        '
        Me.txtFullName.BackColor = System.Drawing.SystemColors.Window
        Me.txtFullName.Location = New System.Drawing.Point(269, 33)
        Me.txtFullName.Name = "txtFullName"
        Me.txtFullName.ReadOnly = True
        Me.txtFullName.Size = New System.Drawing.Size(386, 21)
        Me.txtFullName.TabIndex = 0
        Me.txtFullName.Tag = ""
        '
        'lbContacts
        '
        Me.lbContacts.FormattingEnabled = True
        Me.lbContacts.Location = New System.Drawing.Point(15, 59)
        Me.lbContacts.Name = "lbContacts"
        Me.lbContacts.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lbContacts.Size = New System.Drawing.Size(223, 329)
        Me.lbContacts.Sorted = True
        Me.lbContacts.TabIndex = 115
        Me.lbContacts.TabStop = False
        '
        'txtSearchContact
        '
        Me.txtSearchContact.Location = New System.Drawing.Point(15, 33)
        Me.txtSearchContact.Name = "txtSearchContact"
        Me.txtSearchContact.Size = New System.Drawing.Size(223, 21)
        Me.txtSearchContact.TabIndex = 114
        Me.txtSearchContact.TabStop = False
        Me.txtSearchContact.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.TabPage2.Controls.Add(Me.btClearSearchGroups)
        Me.TabPage2.Controls.Add(Me.PictureBox1)
        Me.TabPage2.Controls.Add(Me.Label13)
        Me.TabPage2.Controls.Add(Me.btAdd)
        Me.TabPage2.Controls.Add(Me.btRemove)
        Me.TabPage2.Controls.Add(Me.btDeleteGroup)
        Me.TabPage2.Controls.Add(Me.btNewGroup)
        Me.TabPage2.Controls.Add(Me.Label2)
        Me.TabPage2.Controls.Add(Me.Label1)
        Me.TabPage2.Controls.Add(Me.lbGroups)
        Me.TabPage2.Controls.Add(Me.lbGroupMembers)
        Me.TabPage2.Controls.Add(Me.lbContactsGroups)
        Me.TabPage2.Controls.Add(Me.txtSearchContactGroup)
        Me.TabPage2.Location = New System.Drawing.Point(4, 24)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(684, 431)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Tag = "163"
        Me.TabPage2.Text = "Groups"
        '
        'btClearSearchGroups
        '
        Me.btClearSearchGroups.BackColor = System.Drawing.SystemColors.Window
        Me.btClearSearchGroups.FlatAppearance.BorderSize = 0
        Me.btClearSearchGroups.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btClearSearchGroups.ImageKey = "delete2.png"
        Me.btClearSearchGroups.ImageList = Me.ImageList16
        Me.btClearSearchGroups.Location = New System.Drawing.Point(653, 39)
        Me.btClearSearchGroups.Name = "btClearSearchGroups"
        Me.btClearSearchGroups.Size = New System.Drawing.Size(16, 16)
        Me.btClearSearchGroups.TabIndex = 167
        Me.btClearSearchGroups.UseVisualStyleBackColor = False
        Me.btClearSearchGroups.Visible = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(471, 39)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 164
        Me.PictureBox1.TabStop = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Location = New System.Drawing.Point(466, 18)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(40, 13)
        Me.Label13.TabIndex = 142
        Me.Label13.Tag = "13"
        Me.Label13.Text = "Search"
        '
        'btAdd
        '
        Me.btAdd.Location = New System.Drawing.Point(431, 160)
        Me.btAdd.Name = "btAdd"
        Me.btAdd.Size = New System.Drawing.Size(32, 25)
        Me.btAdd.TabIndex = 140
        Me.btAdd.TabStop = False
        Me.btAdd.Text = "<"
        Me.btAdd.UseVisualStyleBackColor = True
        '
        'btRemove
        '
        Me.btRemove.Location = New System.Drawing.Point(431, 201)
        Me.btRemove.Name = "btRemove"
        Me.btRemove.Size = New System.Drawing.Size(32, 25)
        Me.btRemove.TabIndex = 139
        Me.btRemove.TabStop = False
        Me.btRemove.Text = ">"
        Me.btRemove.UseVisualStyleBackColor = True
        '
        'btDeleteGroup
        '
        Me.btDeleteGroup.Location = New System.Drawing.Point(149, 396)
        Me.btDeleteGroup.Name = "btDeleteGroup"
        Me.btDeleteGroup.Size = New System.Drawing.Size(66, 25)
        Me.btDeleteGroup.TabIndex = 138
        Me.btDeleteGroup.TabStop = False
        Me.btDeleteGroup.Tag = "54"
        Me.btDeleteGroup.Text = "delete"
        Me.btDeleteGroup.UseVisualStyleBackColor = True
        '
        'btNewGroup
        '
        Me.btNewGroup.Location = New System.Drawing.Point(15, 396)
        Me.btNewGroup.Name = "btNewGroup"
        Me.btNewGroup.Size = New System.Drawing.Size(62, 25)
        Me.btNewGroup.TabIndex = 3
        Me.btNewGroup.Tag = "49"
        Me.btNewGroup.Text = "new "
        Me.btNewGroup.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(15, 18)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 13)
        Me.Label2.TabIndex = 123
        Me.Label2.Tag = "261"
        Me.Label2.Text = "groups"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(225, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(81, 13)
        Me.Label1.TabIndex = 122
        Me.Label1.Tag = "262"
        Me.Label1.Text = "group members"
        '
        'lbGroups
        '
        Me.lbGroups.FormattingEnabled = True
        Me.lbGroups.Location = New System.Drawing.Point(15, 38)
        Me.lbGroups.Name = "lbGroups"
        Me.lbGroups.Size = New System.Drawing.Size(200, 355)
        Me.lbGroups.Sorted = True
        Me.lbGroups.TabIndex = 121
        Me.lbGroups.TabStop = False
        '
        'lbGroupMembers
        '
        Me.lbGroupMembers.FormattingEnabled = True
        Me.lbGroupMembers.Location = New System.Drawing.Point(225, 37)
        Me.lbGroupMembers.Name = "lbGroupMembers"
        Me.lbGroupMembers.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lbGroupMembers.Size = New System.Drawing.Size(200, 355)
        Me.lbGroupMembers.Sorted = True
        Me.lbGroupMembers.TabIndex = 119
        Me.lbGroupMembers.TabStop = False
        '
        'lbContactsGroups
        '
        Me.lbContactsGroups.FormattingEnabled = True
        Me.lbContactsGroups.Location = New System.Drawing.Point(469, 64)
        Me.lbContactsGroups.Name = "lbContactsGroups"
        Me.lbContactsGroups.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lbContactsGroups.Size = New System.Drawing.Size(200, 329)
        Me.lbContactsGroups.Sorted = True
        Me.lbContactsGroups.TabIndex = 117
        Me.lbContactsGroups.TabStop = False
        '
        'txtSearchContactGroup
        '
        Me.txtSearchContactGroup.Location = New System.Drawing.Point(469, 37)
        Me.txtSearchContactGroup.Name = "txtSearchContactGroup"
        Me.txtSearchContactGroup.Size = New System.Drawing.Size(200, 21)
        Me.txtSearchContactGroup.TabIndex = 116
        Me.txtSearchContactGroup.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.TabPage3.Controls.Add(Me.chkEmailsOnly)
        Me.TabPage3.Controls.Add(Me.txtErrorMsg)
        Me.TabPage3.Controls.Add(Me.lblNumberOfContacts)
        Me.TabPage3.Controls.Add(Me.ProgressBar)
        Me.TabPage3.Controls.Add(Me.btUpdateContacts)
        Me.TabPage3.Controls.Add(Me.btOutlookContacts)
        Me.TabPage3.Controls.Add(Me.Label20)
        Me.TabPage3.Controls.Add(Me.txtOutlookContacts)
        Me.TabPage3.Location = New System.Drawing.Point(4, 24)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(684, 431)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Outlook"
        '
        'chkEmailsOnly
        '
        Me.chkEmailsOnly.AutoSize = True
        Me.chkEmailsOnly.ForeColor = System.Drawing.Color.Blue
        Me.chkEmailsOnly.Location = New System.Drawing.Point(153, 116)
        Me.chkEmailsOnly.Name = "chkEmailsOnly"
        Me.chkEmailsOnly.Size = New System.Drawing.Size(78, 17)
        Me.chkEmailsOnly.TabIndex = 37
        Me.chkEmailsOnly.Text = "Emails only"
        Me.chkEmailsOnly.UseVisualStyleBackColor = True
        '
        'txtErrorMsg
        '
        Me.txtErrorMsg.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.txtErrorMsg.Location = New System.Drawing.Point(6, 144)
        Me.txtErrorMsg.Multiline = True
        Me.txtErrorMsg.Name = "txtErrorMsg"
        Me.txtErrorMsg.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtErrorMsg.Size = New System.Drawing.Size(672, 281)
        Me.txtErrorMsg.TabIndex = 36
        Me.txtErrorMsg.Visible = False
        '
        'lblNumberOfContacts
        '
        Me.lblNumberOfContacts.AutoSize = True
        Me.lblNumberOfContacts.Location = New System.Drawing.Point(638, 93)
        Me.lblNumberOfContacts.Name = "lblNumberOfContacts"
        Me.lblNumberOfContacts.Size = New System.Drawing.Size(11, 13)
        Me.lblNumberOfContacts.TabIndex = 35
        Me.lblNumberOfContacts.Text = "-"
        '
        'ProgressBar
        '
        Me.ProgressBar.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.ProgressBar.Location = New System.Drawing.Point(21, 94)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.RightToLeftLayout = True
        Me.ProgressBar.Size = New System.Drawing.Size(611, 11)
        Me.ProgressBar.TabIndex = 34
        Me.ProgressBar.Visible = False
        '
        'btUpdateContacts
        '
        Me.btUpdateContacts.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btUpdateContacts.Location = New System.Drawing.Point(21, 111)
        Me.btUpdateContacts.Name = "btUpdateContacts"
        Me.btUpdateContacts.Size = New System.Drawing.Size(117, 25)
        Me.btUpdateContacts.TabIndex = 33
        Me.btUpdateContacts.Tag = "254"
        Me.btUpdateContacts.Text = "Update Contacts"
        Me.btUpdateContacts.UseVisualStyleBackColor = True
        '
        'btOutlookContacts
        '
        Me.btOutlookContacts.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btOutlookContacts.Location = New System.Drawing.Point(638, 66)
        Me.btOutlookContacts.Name = "btOutlookContacts"
        Me.btOutlookContacts.Size = New System.Drawing.Size(25, 21)
        Me.btOutlookContacts.TabIndex = 32
        Me.btOutlookContacts.Text = "..."
        Me.btOutlookContacts.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.ForeColor = System.Drawing.Color.Blue
        Me.Label20.Location = New System.Drawing.Point(21, 51)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(117, 13)
        Me.Label20.TabIndex = 31
        Me.Label20.Tag = "229"
        Me.Label20.Text = "outlook contacts folder"
        '
        'txtOutlookContacts
        '
        Me.txtOutlookContacts.Location = New System.Drawing.Point(21, 67)
        Me.txtOutlookContacts.Name = "txtOutlookContacts"
        Me.txtOutlookContacts.ReadOnly = True
        Me.txtOutlookContacts.Size = New System.Drawing.Size(611, 21)
        Me.txtOutlookContacts.TabIndex = 30
        Me.txtOutlookContacts.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblHeader
        '
        Me.lblHeader.AutoSize = True
        Me.lblHeader.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeader.ForeColor = System.Drawing.Color.Blue
        Me.lblHeader.Location = New System.Drawing.Point(6, 5)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(81, 23)
        Me.lblHeader.TabIndex = 1
        Me.lblHeader.Tag = "13"
        Me.lblHeader.Text = "Contacts"
        '
        'btClose
        '
        Me.btClose.Location = New System.Drawing.Point(611, 504)
        Me.btClose.Name = "btClose"
        Me.btClose.Size = New System.Drawing.Size(87, 25)
        Me.btClose.TabIndex = 2
        Me.btClose.Tag = "29"
        Me.btClose.Text = "close"
        Me.btClose.UseVisualStyleBackColor = True
        '
        'imgHelp
        '
        Me.imgHelp.Image = CType(resources.GetObject("imgHelp.Image"), System.Drawing.Image)
        Me.imgHelp.Location = New System.Drawing.Point(676, 0)
        Me.imgHelp.Name = "imgHelp"
        Me.imgHelp.Size = New System.Drawing.Size(27, 27)
        Me.imgHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgHelp.TabIndex = 132
        Me.imgHelp.TabStop = False
        '
        'lblNameHeader
        '
        Me.lblNameHeader.AutoSize = True
        Me.lblNameHeader.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNameHeader.ForeColor = System.Drawing.Color.Blue
        Me.lblNameHeader.Location = New System.Drawing.Point(278, 5)
        Me.lblNameHeader.Name = "lblNameHeader"
        Me.lblNameHeader.Size = New System.Drawing.Size(17, 23)
        Me.lblNameHeader.TabIndex = 133
        Me.lblNameHeader.Tag = ""
        Me.lblNameHeader.Text = "-"
        '
        'frContacts
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(703, 536)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblNameHeader)
        Me.Controls.Add(Me.imgHelp)
        Me.Controls.Add(Me.btClose)
        Me.Controls.Add(Me.lblHeader)
        Me.Controls.Add(Me.TabControl)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frContacts"
        Me.RightToLeftLayout = True
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "13"
        Me.Text = "frContacts"
        Me.TabControl.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        CType(Me.imgHelp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TabControl As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents lbContacts As ListBox
    Friend WithEvents txtSearchContact As TextBox
    Friend WithEvents txtEmail3 As TextBox
    Friend WithEvents txtEmail2 As TextBox
    Friend WithEvents txtEmail1 As TextBox
    Friend WithEvents txtFax As TextBox
    Friend WithEvents txtOrganization As TextBox
    Friend WithEvents txtPhone As TextBox
    Friend WithEvents txtFullAddress As TextBox
    Friend WithEvents txtFullName As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents lbGroups As ListBox
    Friend WithEvents lbGroupMembers As ListBox
    Friend WithEvents lbContactsGroups As ListBox
    Friend WithEvents txtSearchContactGroup As TextBox
    Friend WithEvents TabPage3 As TabPage
    Friend WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents btUpdateContacts As Button
    Friend WithEvents btOutlookContacts As Button
    Friend WithEvents Label20 As Label
    Friend WithEvents txtOutlookContacts As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents lblHeader As Label
    Friend WithEvents btClose As Button
    Friend WithEvents btNewContact As Button
    Friend WithEvents Label11 As Label
    Friend WithEvents txtMobile As TextBox
    Friend WithEvents btDeleteContact As Button
    Friend WithEvents btEmail1 As Button
    Friend WithEvents btEmail2 As Button
    Friend WithEvents btEmail3 As Button
    Friend WithEvents Label12 As Label
    Friend WithEvents btNewGroup As Button
    Friend WithEvents btDeleteGroup As Button
    Friend WithEvents btAdd As Button
    Friend WithEvents btRemove As Button
    Friend WithEvents Label13 As Label
    Friend WithEvents txtNote As TextBox
    Friend WithEvents imgHelp As PictureBox
    Friend WithEvents lblNameHeader As Label
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents txtNumberOfContacts As TextBox
    Friend WithEvents lblNumberOfContacts As Label
    Friend WithEvents txtErrorMsg As TextBox
    Friend WithEvents chkEmailsOnly As CheckBox
    Friend WithEvents ImageList16 As ImageList
    Friend WithEvents btClearSearch As Button
    Friend WithEvents btClearSearchGroups As Button
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
End Class
