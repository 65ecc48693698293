<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frInitialize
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frInitialize))
        Me.btTest = New System.Windows.Forms.Button()
        Me.btClose = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtPW = New System.Windows.Forms.TextBox()
        Me.txtUserName = New System.Windows.Forms.TextBox()
        Me.chkSqlAuthentication = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmbServer = New System.Windows.Forms.ComboBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.cmbDbList = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btAttachDbase = New System.Windows.Forms.Button()
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.btDetachDbase = New System.Windows.Forms.Button()
        Me.btInstallSQL = New System.Windows.Forms.Button()
        Me.btBackup = New System.Windows.Forms.Button()
        Me.cmbLocale = New System.Windows.Forms.ComboBox()
        Me.lblVer = New System.Windows.Forms.Label()
        Me.lblCollation = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.btRestore = New System.Windows.Forms.Button()
        Me.btImport = New System.Windows.Forms.Button()
        Me.btStartBrowser = New System.Windows.Forms.Button()
        Me.btDbCollation = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.imgHelp = New System.Windows.Forms.PictureBox()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.chkICheckIntegrity = New System.Windows.Forms.CheckBox()
        Me.btConManager = New System.Windows.Forms.Button()
        Me.btReg = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.imgHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btTest
        '
        Me.btTest.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.btTest.Location = New System.Drawing.Point(7, 251)
        Me.btTest.Name = "btTest"
        Me.btTest.Size = New System.Drawing.Size(205, 27)
        Me.btTest.TabIndex = 0
        Me.btTest.Text = "Link to Data Source "
        Me.ToolTip.SetToolTip(Me.btTest, "Create a link to CyraNia on the SQL server")
        Me.btTest.UseVisualStyleBackColor = False
        '
        'btClose
        '
        Me.btClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btClose.Location = New System.Drawing.Point(369, 471)
        Me.btClose.Name = "btClose"
        Me.btClose.Size = New System.Drawing.Size(65, 25)
        Me.btClose.TabIndex = 1
        Me.btClose.Text = "Close"
        Me.btClose.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(15, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(91, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "SQL Server Name"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(15, 56)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(67, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Dbase Name"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(8, 10)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(59, 13)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "User Name"
        '
        'txtPW
        '
        Me.txtPW.Location = New System.Drawing.Point(11, 74)
        Me.txtPW.Name = "txtPW"
        Me.txtPW.Size = New System.Drawing.Size(179, 21)
        Me.txtPW.TabIndex = 10
        Me.txtPW.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtUserName
        '
        Me.txtUserName.Location = New System.Drawing.Point(11, 26)
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.Size = New System.Drawing.Size(179, 21)
        Me.txtUserName.TabIndex = 9
        Me.txtUserName.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'chkSqlAuthentication
        '
        Me.chkSqlAuthentication.AutoSize = True
        Me.chkSqlAuthentication.ForeColor = System.Drawing.Color.Blue
        Me.chkSqlAuthentication.Location = New System.Drawing.Point(229, 68)
        Me.chkSqlAuthentication.Name = "chkSqlAuthentication"
        Me.chkSqlAuthentication.Size = New System.Drawing.Size(118, 17)
        Me.chkSqlAuthentication.TabIndex = 12
        Me.chkSqlAuthentication.Text = "SQL Authentication"
        Me.chkSqlAuthentication.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(11, 58)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(53, 13)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "Password"
        '
        'cmbServer
        '
        Me.cmbServer.FormattingEnabled = True
        Me.cmbServer.Location = New System.Drawing.Point(15, 27)
        Me.cmbServer.Name = "cmbServer"
        Me.cmbServer.Size = New System.Drawing.Size(174, 21)
        Me.cmbServer.Sorted = True
        Me.cmbServer.TabIndex = 14
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.Panel1.Controls.Add(Me.txtUserName)
        Me.Panel1.Controls.Add(Me.txtPW)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Location = New System.Drawing.Point(229, 86)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(205, 104)
        Me.Panel1.TabIndex = 16
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.Panel2.Controls.Add(Me.cmbDbList)
        Me.Panel2.Controls.Add(Me.cmbServer)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Location = New System.Drawing.Point(9, 86)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(205, 104)
        Me.Panel2.TabIndex = 17
        '
        'cmbDbList
        '
        Me.cmbDbList.FormattingEnabled = True
        Me.cmbDbList.Location = New System.Drawing.Point(15, 72)
        Me.cmbDbList.Name = "cmbDbList"
        Me.cmbDbList.Size = New System.Drawing.Size(174, 21)
        Me.cmbDbList.Sorted = True
        Me.cmbDbList.TabIndex = 21
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(12, 70)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(125, 13)
        Me.Label2.TabIndex = 18
        Me.Label2.Text = "Window's Authentication"
        '
        'btAttachDbase
        '
        Me.btAttachDbase.Location = New System.Drawing.Point(18, 16)
        Me.btAttachDbase.Name = "btAttachDbase"
        Me.btAttachDbase.Size = New System.Drawing.Size(71, 25)
        Me.btAttachDbase.TabIndex = 21
        Me.btAttachDbase.Text = "Attach "
        Me.btAttachDbase.UseVisualStyleBackColor = True
        Me.btAttachDbase.Visible = False
        '
        'OpenFileDialog
        '
        Me.OpenFileDialog.FileName = "OpenFileDialog1"
        '
        'btDetachDbase
        '
        Me.btDetachDbase.Location = New System.Drawing.Point(95, 16)
        Me.btDetachDbase.Name = "btDetachDbase"
        Me.btDetachDbase.Size = New System.Drawing.Size(71, 25)
        Me.btDetachDbase.TabIndex = 22
        Me.btDetachDbase.Text = "Detach"
        Me.btDetachDbase.UseVisualStyleBackColor = True
        Me.btDetachDbase.Visible = False
        '
        'btInstallSQL
        '
        Me.btInstallSQL.Location = New System.Drawing.Point(18, 51)
        Me.btInstallSQL.Name = "btInstallSQL"
        Me.btInstallSQL.Size = New System.Drawing.Size(148, 25)
        Me.btInstallSQL.TabIndex = 23
        Me.btInstallSQL.Text = "Install Local Server"
        Me.btInstallSQL.UseVisualStyleBackColor = True
        '
        'btBackup
        '
        Me.btBackup.Location = New System.Drawing.Point(302, 16)
        Me.btBackup.Name = "btBackup"
        Me.btBackup.Size = New System.Drawing.Size(108, 25)
        Me.btBackup.TabIndex = 24
        Me.btBackup.Text = "Backup"
        Me.btBackup.UseVisualStyleBackColor = True
        Me.btBackup.Visible = False
        '
        'cmbLocale
        '
        Me.cmbLocale.FormattingEnabled = True
        Me.cmbLocale.Items.AddRange(New Object() {"Arabic", "English", "Hebrew", "Spanish", "German", "Italian", "Dutch", "French", "Russian", "Chinese"})
        Me.cmbLocale.Location = New System.Drawing.Point(82, 198)
        Me.cmbLocale.Name = "cmbLocale"
        Me.cmbLocale.Size = New System.Drawing.Size(75, 21)
        Me.cmbLocale.TabIndex = 25
        '
        'lblVer
        '
        Me.lblVer.AutoSize = True
        Me.lblVer.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblVer.Location = New System.Drawing.Point(391, 44)
        Me.lblVer.Name = "lblVer"
        Me.lblVer.Size = New System.Drawing.Size(43, 13)
        Me.lblVer.TabIndex = 26
        Me.lblVer.Text = "0.0.0.0"
        '
        'lblCollation
        '
        Me.lblCollation.AutoSize = True
        Me.lblCollation.ForeColor = System.Drawing.Color.Blue
        Me.lblCollation.Location = New System.Drawing.Point(9, 202)
        Me.lblCollation.Name = "lblCollation"
        Me.lblCollation.Size = New System.Drawing.Size(70, 13)
        Me.lblCollation.TabIndex = 27
        Me.lblCollation.Text = "SQL Collation"
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.Panel3.Controls.Add(Me.btRestore)
        Me.Panel3.Controls.Add(Me.btImport)
        Me.Panel3.Controls.Add(Me.btStartBrowser)
        Me.Panel3.Controls.Add(Me.btAttachDbase)
        Me.Panel3.Controls.Add(Me.btInstallSQL)
        Me.Panel3.Controls.Add(Me.btDetachDbase)
        Me.Panel3.Controls.Add(Me.btBackup)
        Me.Panel3.Location = New System.Drawing.Point(9, 331)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(422, 124)
        Me.Panel3.TabIndex = 28
        '
        'btRestore
        '
        Me.btRestore.Location = New System.Drawing.Point(302, 51)
        Me.btRestore.Name = "btRestore"
        Me.btRestore.Size = New System.Drawing.Size(108, 25)
        Me.btRestore.TabIndex = 32
        Me.btRestore.Text = "Restore"
        Me.btRestore.UseVisualStyleBackColor = True
        '
        'btImport
        '
        Me.btImport.Location = New System.Drawing.Point(17, 82)
        Me.btImport.Name = "btImport"
        Me.btImport.Size = New System.Drawing.Size(148, 25)
        Me.btImport.TabIndex = 31
        Me.btImport.Text = "Import from Access"
        Me.ToolTip.SetToolTip(Me.btImport, "Import data from CyraNia Personal")
        Me.btImport.UseVisualStyleBackColor = True
        '
        'btStartBrowser
        '
        Me.btStartBrowser.Location = New System.Drawing.Point(302, 82)
        Me.btStartBrowser.Name = "btStartBrowser"
        Me.btStartBrowser.Size = New System.Drawing.Size(108, 25)
        Me.btStartBrowser.TabIndex = 29
        Me.btStartBrowser.Text = "SQL browser"
        Me.btStartBrowser.UseVisualStyleBackColor = True
        '
        'btDbCollation
        '
        Me.btDbCollation.Location = New System.Drawing.Point(165, 196)
        Me.btDbCollation.Name = "btDbCollation"
        Me.btDbCollation.Size = New System.Drawing.Size(49, 25)
        Me.btDbCollation.TabIndex = 28
        Me.btDbCollation.Text = "Set "
        Me.btDbCollation.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(9, 315)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(128, 13)
        Me.Label7.TabIndex = 29
        Me.Label7.Text = "Setup a Local SQL Server"
        '
        'imgHelp
        '
        Me.imgHelp.Image = CType(resources.GetObject("imgHelp.Image"), System.Drawing.Image)
        Me.imgHelp.Location = New System.Drawing.Point(418, 0)
        Me.imgHelp.Name = "imgHelp"
        Me.imgHelp.Size = New System.Drawing.Size(27, 27)
        Me.imgHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgHelp.TabIndex = 30
        Me.imgHelp.TabStop = False
        Me.ToolTip.SetToolTip(Me.imgHelp, "Help")
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(9, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(110, 60)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 15
        Me.PictureBox1.TabStop = False
        '
        'lblInfo
        '
        Me.lblInfo.AutoSize = True
        Me.lblInfo.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblInfo.ForeColor = System.Drawing.Color.Blue
        Me.lblInfo.Location = New System.Drawing.Point(131, 31)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(83, 23)
        Me.lblInfo.TabIndex = 20
        Me.lblInfo.Text = "CyraNia"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(131, 8)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(142, 23)
        Me.Label6.TabIndex = 31
        Me.Label6.Text = "Data Source for"
        '
        'chkICheckIntegrity
        '
        Me.chkICheckIntegrity.AutoSize = True
        Me.chkICheckIntegrity.ForeColor = System.Drawing.Color.Blue
        Me.chkICheckIntegrity.Location = New System.Drawing.Point(10, 233)
        Me.chkICheckIntegrity.Name = "chkICheckIntegrity"
        Me.chkICheckIntegrity.Size = New System.Drawing.Size(100, 17)
        Me.chkICheckIntegrity.TabIndex = 32
        Me.chkICheckIntegrity.Text = "Check Integrity"
        Me.chkICheckIntegrity.UseVisualStyleBackColor = True
        '
        'btConManager
        '
        Me.btConManager.Location = New System.Drawing.Point(229, 253)
        Me.btConManager.Name = "btConManager"
        Me.btConManager.Size = New System.Drawing.Size(113, 25)
        Me.btConManager.TabIndex = 33
        Me.btConManager.Text = "Connector Manager"
        Me.btConManager.UseVisualStyleBackColor = True
        '
        'btReg
        '
        Me.btReg.Location = New System.Drawing.Point(279, 212)
        Me.btReg.Name = "btReg"
        Me.btReg.Size = New System.Drawing.Size(108, 25)
        Me.btReg.TabIndex = 33
        Me.btReg.Text = "Export Reg"
        Me.btReg.UseVisualStyleBackColor = True
        Me.btReg.Visible = False
        '
        'frInitialize
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(443, 506)
        Me.ControlBox = False
        Me.Controls.Add(Me.btReg)
        Me.Controls.Add(Me.btConManager)
        Me.Controls.Add(Me.chkICheckIntegrity)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.imgHelp)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.btDbCollation)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.lblCollation)
        Me.Controls.Add(Me.cmbLocale)
        Me.Controls.Add(Me.lblVer)
        Me.Controls.Add(Me.lblInfo)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.chkSqlAuthentication)
        Me.Controls.Add(Me.btClose)
        Me.Controls.Add(Me.btTest)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frInitialize"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Data Source"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        CType(Me.imgHelp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btTest As System.Windows.Forms.Button
    Friend WithEvents btClose As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtPW As System.Windows.Forms.TextBox
    Friend WithEvents txtUserName As System.Windows.Forms.TextBox
    Friend WithEvents chkSqlAuthentication As System.Windows.Forms.CheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmbServer As System.Windows.Forms.ComboBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbDbList As System.Windows.Forms.ComboBox
    Friend WithEvents btAttachDbase As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btDetachDbase As System.Windows.Forms.Button
    Friend WithEvents btInstallSQL As System.Windows.Forms.Button
    Friend WithEvents btBackup As System.Windows.Forms.Button
    Friend WithEvents cmbLocale As System.Windows.Forms.ComboBox
    Friend WithEvents lblVer As System.Windows.Forms.Label
    Friend WithEvents lblCollation As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btStartBrowser As System.Windows.Forms.Button
    Friend WithEvents btDbCollation As System.Windows.Forms.Button
    Friend WithEvents imgHelp As System.Windows.Forms.PictureBox
    Friend WithEvents btImport As System.Windows.Forms.Button
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents btRestore As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents chkICheckIntegrity As System.Windows.Forms.CheckBox
    Friend WithEvents btConManager As System.Windows.Forms.Button
    Friend WithEvents btReg As System.Windows.Forms.Button
End Class
