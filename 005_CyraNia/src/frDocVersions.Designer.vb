<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frDocVersions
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
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frDocVersions))
        Me.btClose = New System.Windows.Forms.Button()
        Me.TabControl = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.chkZip = New System.Windows.Forms.CheckBox()
        Me.ProgressBar = New System.Windows.Forms.ProgressBar()
        Me.btZip = New System.Windows.Forms.Button()
        Me.lblLastModified = New System.Windows.Forms.Label()
        Me.btDelete = New System.Windows.Forms.Button()
        Me.btOpen = New System.Windows.Forms.Button()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.lblNewDescription = New System.Windows.Forms.Label()
        Me.dgDocVersions = New System.Windows.Forms.DataGridView()
        Me.chkOpen = New System.Windows.Forms.CheckBox()
        Me.chkPdf = New System.Windows.Forms.CheckBox()
        Me.btNewVersion = New System.Windows.Forms.Button()
        Me.btRename = New System.Windows.Forms.Button()
        Me.txtNewDescription = New System.Windows.Forms.TextBox()
        Me.txtCurrentDwscription = New System.Windows.Forms.TextBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.btConvert = New System.Windows.Forms.Button()
        Me.GroupBox = New System.Windows.Forms.GroupBox()
        Me.rb4 = New System.Windows.Forms.RadioButton()
        Me.rb2 = New System.Windows.Forms.RadioButton()
        Me.rb1 = New System.Windows.Forms.RadioButton()
        Me.btDuplicate = New System.Windows.Forms.Button()
        Me.lblDocLib = New System.Windows.Forms.Label()
        Me.cmbDocLib = New System.Windows.Forms.ComboBox()
        Me.lblSubject = New System.Windows.Forms.Label()
        Me.txtSubject = New System.Windows.Forms.TextBox()
        Me.lblHeader = New System.Windows.Forms.Label()
        Me.imgHelp = New System.Windows.Forms.PictureBox()
        Me.TabControl.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.dgDocVersions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox.SuspendLayout()
        CType(Me.imgHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btClose
        '
        Me.btClose.Location = New System.Drawing.Point(390, 405)
        Me.btClose.Name = "btClose"
        Me.btClose.Size = New System.Drawing.Size(70, 25)
        Me.btClose.TabIndex = 0
        Me.btClose.Tag = "29"
        Me.btClose.Text = "close"
        Me.btClose.UseVisualStyleBackColor = True
        '
        'TabControl
        '
        Me.TabControl.Controls.Add(Me.TabPage1)
        Me.TabControl.Controls.Add(Me.TabPage2)
        Me.TabControl.ItemSize = New System.Drawing.Size(60, 20)
        Me.TabControl.Location = New System.Drawing.Point(8, 47)
        Me.TabControl.Name = "TabControl"
        Me.TabControl.Padding = New System.Drawing.Point(16, 3)
        Me.TabControl.RightToLeftLayout = True
        Me.TabControl.SelectedIndex = 0
        Me.TabControl.Size = New System.Drawing.Size(456, 356)
        Me.TabControl.TabIndex = 1
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.TabPage1.Controls.Add(Me.chkZip)
        Me.TabPage1.Controls.Add(Me.ProgressBar)
        Me.TabPage1.Controls.Add(Me.btZip)
        Me.TabPage1.Controls.Add(Me.lblLastModified)
        Me.TabPage1.Controls.Add(Me.btDelete)
        Me.TabPage1.Controls.Add(Me.btOpen)
        Me.TabPage1.Controls.Add(Me.lblDescription)
        Me.TabPage1.Controls.Add(Me.lblNewDescription)
        Me.TabPage1.Controls.Add(Me.dgDocVersions)
        Me.TabPage1.Controls.Add(Me.chkOpen)
        Me.TabPage1.Controls.Add(Me.chkPdf)
        Me.TabPage1.Controls.Add(Me.btNewVersion)
        Me.TabPage1.Controls.Add(Me.btRename)
        Me.TabPage1.Controls.Add(Me.txtNewDescription)
        Me.TabPage1.Controls.Add(Me.txtCurrentDwscription)
        Me.TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(448, 328)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Tag = "90"
        Me.TabPage1.Text = "manage versions"
        '
        'chkZip
        '
        Me.chkZip.AutoSize = True
        Me.chkZip.ForeColor = System.Drawing.Color.Blue
        Me.chkZip.Location = New System.Drawing.Point(9, 305)
        Me.chkZip.Name = "chkZip"
        Me.chkZip.Size = New System.Drawing.Size(40, 17)
        Me.chkZip.TabIndex = 136
        Me.chkZip.Tag = ""
        Me.chkZip.Text = "Zip"
        Me.chkZip.UseVisualStyleBackColor = True
        '
        'ProgressBar
        '
        Me.ProgressBar.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.ProgressBar.Location = New System.Drawing.Point(8, 128)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.RightToLeftLayout = True
        Me.ProgressBar.Size = New System.Drawing.Size(432, 8)
        Me.ProgressBar.TabIndex = 135
        Me.ProgressBar.Visible = False
        '
        'btZip
        '
        Me.btZip.Location = New System.Drawing.Point(231, 139)
        Me.btZip.Name = "btZip"
        Me.btZip.Size = New System.Drawing.Size(70, 25)
        Me.btZip.TabIndex = 48
        Me.btZip.Tag = ""
        Me.btZip.Text = "Zip"
        Me.btZip.UseVisualStyleBackColor = True
        '
        'lblLastModified
        '
        Me.lblLastModified.AutoSize = True
        Me.lblLastModified.ForeColor = System.Drawing.Color.Blue
        Me.lblLastModified.Location = New System.Drawing.Point(6, 145)
        Me.lblLastModified.Name = "lblLastModified"
        Me.lblLastModified.Size = New System.Drawing.Size(38, 13)
        Me.lblLastModified.TabIndex = 47
        Me.lblLastModified.Tag = "96"
        Me.lblLastModified.Text = "Label2"
        '
        'btDelete
        '
        Me.btDelete.Location = New System.Drawing.Point(371, 139)
        Me.btDelete.Name = "btDelete"
        Me.btDelete.Size = New System.Drawing.Size(70, 25)
        Me.btDelete.TabIndex = 45
        Me.btDelete.Tag = "54"
        Me.btDelete.Text = "delete"
        Me.btDelete.UseVisualStyleBackColor = True
        '
        'btOpen
        '
        Me.btOpen.Location = New System.Drawing.Point(301, 139)
        Me.btOpen.Name = "btOpen"
        Me.btOpen.Size = New System.Drawing.Size(70, 25)
        Me.btOpen.TabIndex = 44
        Me.btOpen.Tag = "74"
        Me.btOpen.Text = "open"
        Me.btOpen.UseVisualStyleBackColor = True
        '
        'lblDescription
        '
        Me.lblDescription.AutoSize = True
        Me.lblDescription.ForeColor = System.Drawing.Color.Blue
        Me.lblDescription.Location = New System.Drawing.Point(6, 169)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(38, 13)
        Me.lblDescription.TabIndex = 43
        Me.lblDescription.Tag = "96"
        Me.lblDescription.Text = "Label2"
        '
        'lblNewDescription
        '
        Me.lblNewDescription.AutoSize = True
        Me.lblNewDescription.ForeColor = System.Drawing.Color.Blue
        Me.lblNewDescription.Location = New System.Drawing.Point(6, 231)
        Me.lblNewDescription.Name = "lblNewDescription"
        Me.lblNewDescription.Size = New System.Drawing.Size(38, 13)
        Me.lblNewDescription.TabIndex = 42
        Me.lblNewDescription.Tag = "95"
        Me.lblNewDescription.Text = "Label1"
        '
        'dgDocVersions
        '
        Me.dgDocVersions.AllowUserToAddRows = False
        Me.dgDocVersions.AllowUserToDeleteRows = False
        Me.dgDocVersions.AllowUserToResizeColumns = False
        Me.dgDocVersions.AllowUserToResizeRows = False
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.dgDocVersions.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgDocVersions.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgDocVersions.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgDocVersions.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.ActiveCaption
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgDocVersions.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgDocVersions.ColumnHeadersHeight = 25
        Me.dgDocVersions.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgDocVersions.Location = New System.Drawing.Point(6, 6)
        Me.dgDocVersions.MultiSelect = False
        Me.dgDocVersions.Name = "dgDocVersions"
        Me.dgDocVersions.ReadOnly = True
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgDocVersions.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgDocVersions.RowHeadersVisible = False
        Me.dgDocVersions.RowTemplate.Height = 18
        Me.dgDocVersions.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgDocVersions.Size = New System.Drawing.Size(435, 131)
        Me.dgDocVersions.TabIndex = 41
        Me.dgDocVersions.TabStop = False
        '
        'chkOpen
        '
        Me.chkOpen.AutoSize = True
        Me.chkOpen.ForeColor = System.Drawing.Color.Blue
        Me.chkOpen.Location = New System.Drawing.Point(294, 305)
        Me.chkOpen.Name = "chkOpen"
        Me.chkOpen.Size = New System.Drawing.Size(50, 17)
        Me.chkOpen.TabIndex = 5
        Me.chkOpen.Tag = "94"
        Me.chkOpen.Text = "open"
        Me.chkOpen.UseVisualStyleBackColor = True
        '
        'chkPdf
        '
        Me.chkPdf.AutoSize = True
        Me.chkPdf.ForeColor = System.Drawing.Color.Blue
        Me.chkPdf.Location = New System.Drawing.Point(9, 279)
        Me.chkPdf.Name = "chkPdf"
        Me.chkPdf.Size = New System.Drawing.Size(42, 17)
        Me.chkPdf.TabIndex = 4
        Me.chkPdf.Tag = "93"
        Me.chkPdf.Text = "pdf"
        Me.chkPdf.UseVisualStyleBackColor = True
        '
        'btNewVersion
        '
        Me.btNewVersion.Location = New System.Drawing.Point(294, 274)
        Me.btNewVersion.Name = "btNewVersion"
        Me.btNewVersion.Size = New System.Drawing.Size(147, 25)
        Me.btNewVersion.TabIndex = 3
        Me.btNewVersion.Tag = "92"
        Me.btNewVersion.Text = "Create new version"
        Me.btNewVersion.UseVisualStyleBackColor = True
        '
        'btRename
        '
        Me.btRename.Location = New System.Drawing.Point(371, 212)
        Me.btRename.Name = "btRename"
        Me.btRename.Size = New System.Drawing.Size(70, 25)
        Me.btRename.TabIndex = 2
        Me.btRename.Tag = "52"
        Me.btRename.Text = "rename"
        Me.btRename.UseVisualStyleBackColor = True
        '
        'txtNewDescription
        '
        Me.txtNewDescription.Location = New System.Drawing.Point(6, 247)
        Me.txtNewDescription.Name = "txtNewDescription"
        Me.txtNewDescription.Size = New System.Drawing.Size(436, 21)
        Me.txtNewDescription.TabIndex = 1
        '
        'txtCurrentDwscription
        '
        Me.txtCurrentDwscription.Location = New System.Drawing.Point(6, 185)
        Me.txtCurrentDwscription.Name = "txtCurrentDwscription"
        Me.txtCurrentDwscription.Size = New System.Drawing.Size(436, 21)
        Me.txtCurrentDwscription.TabIndex = 0
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.TabPage2.Controls.Add(Me.btConvert)
        Me.TabPage2.Controls.Add(Me.GroupBox)
        Me.TabPage2.Controls.Add(Me.btDuplicate)
        Me.TabPage2.Controls.Add(Me.lblDocLib)
        Me.TabPage2.Controls.Add(Me.cmbDocLib)
        Me.TabPage2.Controls.Add(Me.lblSubject)
        Me.TabPage2.Controls.Add(Me.txtSubject)
        Me.TabPage2.Location = New System.Drawing.Point(4, 24)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(448, 328)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Tag = "91"
        Me.TabPage2.Text = "duplicate card"
        '
        'btConvert
        '
        Me.btConvert.Location = New System.Drawing.Point(313, 190)
        Me.btConvert.Name = "btConvert"
        Me.btConvert.Size = New System.Drawing.Size(99, 27)
        Me.btConvert.TabIndex = 31
        Me.btConvert.Tag = ""
        Me.btConvert.Text = "Convert"
        Me.btConvert.UseVisualStyleBackColor = True
        Me.btConvert.Visible = False
        '
        'GroupBox
        '
        Me.GroupBox.Controls.Add(Me.rb4)
        Me.GroupBox.Controls.Add(Me.rb2)
        Me.GroupBox.Controls.Add(Me.rb1)
        Me.GroupBox.ForeColor = System.Drawing.Color.Blue
        Me.GroupBox.Location = New System.Drawing.Point(28, 121)
        Me.GroupBox.Name = "GroupBox"
        Me.GroupBox.Size = New System.Drawing.Size(384, 49)
        Me.GroupBox.TabIndex = 30
        Me.GroupBox.TabStop = False
        Me.GroupBox.Tag = "97"
        Me.GroupBox.Text = "type of new document"
        '
        'rb4
        '
        Me.rb4.AutoSize = True
        Me.rb4.Location = New System.Drawing.Point(297, 20)
        Me.rb4.Name = "rb4"
        Me.rb4.Size = New System.Drawing.Size(61, 17)
        Me.rb4.TabIndex = 2
        Me.rb4.TabStop = True
        Me.rb4.Tag = "3"
        Me.rb4.Text = "internal"
        Me.rb4.UseVisualStyleBackColor = True
        '
        'rb2
        '
        Me.rb2.AutoSize = True
        Me.rb2.Location = New System.Drawing.Point(162, 20)
        Me.rb2.Name = "rb2"
        Me.rb2.Size = New System.Drawing.Size(41, 17)
        Me.rb2.TabIndex = 1
        Me.rb2.TabStop = True
        Me.rb2.Tag = "2"
        Me.rb2.Text = "out"
        Me.rb2.UseVisualStyleBackColor = True
        '
        'rb1
        '
        Me.rb1.AutoSize = True
        Me.rb1.Location = New System.Drawing.Point(27, 20)
        Me.rb1.Name = "rb1"
        Me.rb1.Size = New System.Drawing.Size(33, 17)
        Me.rb1.TabIndex = 0
        Me.rb1.TabStop = True
        Me.rb1.Tag = "1"
        Me.rb1.Text = "in"
        Me.rb1.UseVisualStyleBackColor = True
        '
        'btDuplicate
        '
        Me.btDuplicate.Location = New System.Drawing.Point(28, 190)
        Me.btDuplicate.Name = "btDuplicate"
        Me.btDuplicate.Size = New System.Drawing.Size(99, 27)
        Me.btDuplicate.TabIndex = 4
        Me.btDuplicate.Tag = "53"
        Me.btDuplicate.Text = "Duplicate"
        Me.btDuplicate.UseVisualStyleBackColor = True
        '
        'lblDocLib
        '
        Me.lblDocLib.AutoSize = True
        Me.lblDocLib.ForeColor = System.Drawing.Color.Blue
        Me.lblDocLib.Location = New System.Drawing.Point(25, 58)
        Me.lblDocLib.Name = "lblDocLib"
        Me.lblDocLib.Size = New System.Drawing.Size(37, 13)
        Me.lblDocLib.TabIndex = 3
        Me.lblDocLib.Tag = "98"
        Me.lblDocLib.Text = "doc lib"
        '
        'cmbDocLib
        '
        Me.cmbDocLib.FormattingEnabled = True
        Me.cmbDocLib.Location = New System.Drawing.Point(25, 74)
        Me.cmbDocLib.Name = "cmbDocLib"
        Me.cmbDocLib.Size = New System.Drawing.Size(392, 21)
        Me.cmbDocLib.TabIndex = 2
        '
        'lblSubject
        '
        Me.lblSubject.AutoSize = True
        Me.lblSubject.ForeColor = System.Drawing.Color.Blue
        Me.lblSubject.Location = New System.Drawing.Point(25, 17)
        Me.lblSubject.Name = "lblSubject"
        Me.lblSubject.Size = New System.Drawing.Size(65, 13)
        Me.lblSubject.TabIndex = 1
        Me.lblSubject.Tag = "88"
        Me.lblSubject.Text = "new subject"
        '
        'txtSubject
        '
        Me.txtSubject.Location = New System.Drawing.Point(25, 33)
        Me.txtSubject.Name = "txtSubject"
        Me.txtSubject.Size = New System.Drawing.Size(391, 21)
        Me.txtSubject.TabIndex = 0
        '
        'lblHeader
        '
        Me.lblHeader.AutoSize = True
        Me.lblHeader.BackColor = System.Drawing.SystemColors.Control
        Me.lblHeader.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblHeader.ForeColor = System.Drawing.Color.Blue
        Me.lblHeader.Location = New System.Drawing.Point(4, 9)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(188, 23)
        Me.lblHeader.TabIndex = 2
        Me.lblHeader.Tag = "89"
        Me.lblHeader.Text = "Version management"
        '
        'imgHelp
        '
        Me.imgHelp.Image = CType(resources.GetObject("imgHelp.Image"), System.Drawing.Image)
        Me.imgHelp.Location = New System.Drawing.Point(443, 0)
        Me.imgHelp.Name = "imgHelp"
        Me.imgHelp.Size = New System.Drawing.Size(27, 27)
        Me.imgHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgHelp.TabIndex = 134
        Me.imgHelp.TabStop = False
        '
        'frDocVersions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(470, 436)
        Me.ControlBox = False
        Me.Controls.Add(Me.imgHelp)
        Me.Controls.Add(Me.lblHeader)
        Me.Controls.Add(Me.TabControl)
        Me.Controls.Add(Me.btClose)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frDocVersions"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "89"
        Me.Text = "frDocVersions"
        Me.TabControl.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.dgDocVersions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.GroupBox.ResumeLayout(False)
        Me.GroupBox.PerformLayout()
        CType(Me.imgHelp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btClose As System.Windows.Forms.Button
    Friend WithEvents TabControl As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents chkOpen As System.Windows.Forms.CheckBox
    Friend WithEvents chkPdf As System.Windows.Forms.CheckBox
    Friend WithEvents btNewVersion As System.Windows.Forms.Button
    Friend WithEvents btRename As System.Windows.Forms.Button
    Friend WithEvents txtNewDescription As System.Windows.Forms.TextBox
    Friend WithEvents txtCurrentDwscription As System.Windows.Forms.TextBox
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents lblNewDescription As System.Windows.Forms.Label
    Friend WithEvents dgDocVersions As System.Windows.Forms.DataGridView
    Friend WithEvents btDelete As System.Windows.Forms.Button
    Friend WithEvents btOpen As System.Windows.Forms.Button
    Friend WithEvents btDuplicate As System.Windows.Forms.Button
    Friend WithEvents lblDocLib As System.Windows.Forms.Label
    Friend WithEvents cmbDocLib As System.Windows.Forms.ComboBox
    Friend WithEvents lblSubject As System.Windows.Forms.Label
    Friend WithEvents txtSubject As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents rb4 As System.Windows.Forms.RadioButton
    Friend WithEvents rb2 As System.Windows.Forms.RadioButton
    Friend WithEvents rb1 As System.Windows.Forms.RadioButton
    Friend WithEvents imgHelp As System.Windows.Forms.PictureBox
    Friend WithEvents lblLastModified As System.Windows.Forms.Label
    Friend WithEvents btConvert As System.Windows.Forms.Button
    Friend WithEvents btZip As System.Windows.Forms.Button
    Friend WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents chkZip As System.Windows.Forms.CheckBox
End Class
