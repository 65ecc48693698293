<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frFolders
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frFolders))
        Me.lstCabinets = New System.Windows.Forms.ListBox()
        Me.tvFolders = New System.Windows.Forms.TreeView()
        Me.txtMainFolder = New System.Windows.Forms.TextBox()
        Me.lstMoreFolders = New System.Windows.Forms.ListBox()
        Me.btClose = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btAddToMain = New System.Windows.Forms.Button()
        Me.btAddMore = New System.Windows.Forms.Button()
        Me.btRemove = New System.Windows.Forms.Button()
        Me.chkExpand = New System.Windows.Forms.CheckBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.btClearSearchCabinet = New System.Windows.Forms.Button()
        Me.ImageList16 = New System.Windows.Forms.ImageList(Me.components)
        Me.txtSearchCabinet = New System.Windows.Forms.TextBox()
        Me.btClearSearch = New System.Windows.Forms.Button()
        Me.txtSearchFolder = New System.Windows.Forms.TextBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lstCabinets
        '
        Me.lstCabinets.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lstCabinets.FormattingEnabled = True
        Me.lstCabinets.HorizontalScrollbar = True
        Me.lstCabinets.Location = New System.Drawing.Point(8, 32)
        Me.lstCabinets.Name = "lstCabinets"
        Me.lstCabinets.Size = New System.Drawing.Size(228, 251)
        Me.lstCabinets.Sorted = True
        Me.lstCabinets.TabIndex = 1
        Me.lstCabinets.TabStop = False
        '
        'tvFolders
        '
        Me.tvFolders.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.tvFolders.FullRowSelect = True
        Me.tvFolders.HideSelection = False
        Me.tvFolders.HotTracking = True
        Me.tvFolders.Location = New System.Drawing.Point(242, 31)
        Me.tvFolders.Name = "tvFolders"
        Me.tvFolders.RightToLeftLayout = True
        Me.tvFolders.Size = New System.Drawing.Size(244, 252)
        Me.tvFolders.TabIndex = 0
        '
        'txtMainFolder
        '
        Me.txtMainFolder.BackColor = System.Drawing.SystemColors.Window
        Me.txtMainFolder.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.txtMainFolder.ForeColor = System.Drawing.Color.Blue
        Me.txtMainFolder.Location = New System.Drawing.Point(535, 32)
        Me.txtMainFolder.Name = "txtMainFolder"
        Me.txtMainFolder.ReadOnly = True
        Me.txtMainFolder.Size = New System.Drawing.Size(276, 21)
        Me.txtMainFolder.TabIndex = 2
        Me.txtMainFolder.TabStop = False
        '
        'lstMoreFolders
        '
        Me.lstMoreFolders.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lstMoreFolders.ForeColor = System.Drawing.Color.Blue
        Me.lstMoreFolders.FormattingEnabled = True
        Me.lstMoreFolders.Location = New System.Drawing.Point(535, 84)
        Me.lstMoreFolders.Name = "lstMoreFolders"
        Me.lstMoreFolders.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstMoreFolders.Size = New System.Drawing.Size(276, 199)
        Me.lstMoreFolders.Sorted = True
        Me.lstMoreFolders.TabIndex = 3
        Me.lstMoreFolders.TabStop = False
        '
        'btClose
        '
        Me.btClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btClose.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btClose.Location = New System.Drawing.Point(728, 298)
        Me.btClose.Name = "btClose"
        Me.btClose.Size = New System.Drawing.Size(83, 26)
        Me.btClose.TabIndex = 4
        Me.btClose.Tag = "83"
        Me.btClose.Text = "Close"
        Me.btClose.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(7, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(85, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Tag = "84"
        Me.Label1.Text = "Select a Cabinet"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(239, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(78, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Tag = "85"
        Me.Label2.Text = "Select a Folder"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(535, 12)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(62, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Tag = "91"
        Me.Label3.Text = "Main Folder"
        '
        'btAddToMain
        '
        Me.btAddToMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btAddToMain.Location = New System.Drawing.Point(492, 31)
        Me.btAddToMain.Name = "btAddToMain"
        Me.btAddToMain.Size = New System.Drawing.Size(37, 22)
        Me.btAddToMain.TabIndex = 9
        Me.btAddToMain.Text = ">"
        Me.btAddToMain.UseVisualStyleBackColor = True
        '
        'btAddMore
        '
        Me.btAddMore.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btAddMore.Location = New System.Drawing.Point(492, 124)
        Me.btAddMore.Name = "btAddMore"
        Me.btAddMore.Size = New System.Drawing.Size(37, 22)
        Me.btAddMore.TabIndex = 10
        Me.btAddMore.Text = ">"
        Me.btAddMore.UseVisualStyleBackColor = True
        '
        'btRemove
        '
        Me.btRemove.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btRemove.Location = New System.Drawing.Point(492, 163)
        Me.btRemove.Name = "btRemove"
        Me.btRemove.Size = New System.Drawing.Size(37, 22)
        Me.btRemove.TabIndex = 11
        Me.btRemove.Text = "<"
        Me.btRemove.UseVisualStyleBackColor = True
        '
        'chkExpand
        '
        Me.chkExpand.AutoSize = True
        Me.chkExpand.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.chkExpand.ForeColor = System.Drawing.Color.Blue
        Me.chkExpand.Location = New System.Drawing.Point(242, 289)
        Me.chkExpand.Name = "chkExpand"
        Me.chkExpand.Size = New System.Drawing.Size(62, 17)
        Me.chkExpand.TabIndex = 12
        Me.chkExpand.Text = "Expand"
        Me.chkExpand.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(548, 295)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(138, 20)
        Me.TextBox1.TabIndex = 13
        Me.TextBox1.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(535, 65)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(89, 13)
        Me.Label4.TabIndex = 14
        Me.Label4.Tag = "132"
        Me.Label4.Text = "additional folders"
        '
        'lblDescription
        '
        Me.lblDescription.AutoSize = True
        Me.lblDescription.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblDescription.ForeColor = System.Drawing.Color.Blue
        Me.lblDescription.Location = New System.Drawing.Point(239, 311)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(38, 13)
        Me.lblDescription.TabIndex = 33
        Me.lblDescription.Text = "Label5"
        '
        'btClearSearchCabinet
        '
        Me.btClearSearchCabinet.BackColor = System.Drawing.SystemColors.Window
        Me.btClearSearchCabinet.FlatAppearance.BorderSize = 0
        Me.btClearSearchCabinet.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btClearSearchCabinet.ImageKey = "delete2.png"
        Me.btClearSearchCabinet.ImageList = Me.ImageList16
        Me.btClearSearchCabinet.Location = New System.Drawing.Point(214, 10)
        Me.btClearSearchCabinet.Name = "btClearSearchCabinet"
        Me.btClearSearchCabinet.Size = New System.Drawing.Size(19, 19)
        Me.btClearSearchCabinet.TabIndex = 159
        Me.btClearSearchCabinet.UseVisualStyleBackColor = False
        Me.btClearSearchCabinet.Visible = False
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
        'txtSearchCabinet
        '
        Me.txtSearchCabinet.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSearchCabinet.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.txtSearchCabinet.Location = New System.Drawing.Point(114, 9)
        Me.txtSearchCabinet.Name = "txtSearchCabinet"
        Me.txtSearchCabinet.Size = New System.Drawing.Size(122, 21)
        Me.txtSearchCabinet.TabIndex = 158
        Me.txtSearchCabinet.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btClearSearch
        '
        Me.btClearSearch.BackColor = System.Drawing.SystemColors.Window
        Me.btClearSearch.FlatAppearance.BorderSize = 0
        Me.btClearSearch.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btClearSearch.ImageKey = "delete2.png"
        Me.btClearSearch.ImageList = Me.ImageList16
        Me.btClearSearch.Location = New System.Drawing.Point(464, 10)
        Me.btClearSearch.Name = "btClearSearch"
        Me.btClearSearch.Size = New System.Drawing.Size(19, 19)
        Me.btClearSearch.TabIndex = 161
        Me.btClearSearch.UseVisualStyleBackColor = False
        Me.btClearSearch.Visible = False
        '
        'txtSearchFolder
        '
        Me.txtSearchFolder.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSearchFolder.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.txtSearchFolder.Location = New System.Drawing.Point(347, 9)
        Me.txtSearchFolder.Name = "txtSearchFolder"
        Me.txtSearchFolder.Size = New System.Drawing.Size(139, 21)
        Me.txtSearchFolder.TabIndex = 160
        Me.txtSearchFolder.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(347, 11)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 162
        Me.PictureBox2.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(117, 11)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 163
        Me.PictureBox1.TabStop = False
        '
        'frFolders
        '
        Me.AcceptButton = Me.btClose
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btClose
        Me.ClientSize = New System.Drawing.Size(818, 332)
        Me.ControlBox = False
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.btClearSearch)
        Me.Controls.Add(Me.txtSearchFolder)
        Me.Controls.Add(Me.btClearSearchCabinet)
        Me.Controls.Add(Me.txtSearchCabinet)
        Me.Controls.Add(Me.lblDescription)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.chkExpand)
        Me.Controls.Add(Me.btRemove)
        Me.Controls.Add(Me.btAddMore)
        Me.Controls.Add(Me.btAddToMain)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btClose)
        Me.Controls.Add(Me.lstMoreFolders)
        Me.Controls.Add(Me.txtMainFolder)
        Me.Controls.Add(Me.tvFolders)
        Me.Controls.Add(Me.lstCabinets)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frFolders"
        Me.RightToLeftLayout = True
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "132"
        Me.Text = "Select a Folder"
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lstCabinets As System.Windows.Forms.ListBox
    Friend WithEvents tvFolders As System.Windows.Forms.TreeView
    Friend WithEvents txtMainFolder As System.Windows.Forms.TextBox
    Friend WithEvents lstMoreFolders As System.Windows.Forms.ListBox
    Friend WithEvents btClose As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btAddToMain As System.Windows.Forms.Button
    Friend WithEvents btAddMore As System.Windows.Forms.Button
    Friend WithEvents btRemove As System.Windows.Forms.Button
    Friend WithEvents chkExpand As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents btClearSearchCabinet As System.Windows.Forms.Button
    Friend WithEvents ImageList16 As System.Windows.Forms.ImageList
    Friend WithEvents txtSearchCabinet As System.Windows.Forms.TextBox
    Friend WithEvents btClearSearch As System.Windows.Forms.Button
    Friend WithEvents txtSearchFolder As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
End Class
