<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frFoldersSelect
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frFoldersSelect))
        Me.lstCabinets = New System.Windows.Forms.ListBox()
        Me.tvFolders = New System.Windows.Forms.TreeView()
        Me.ImageList16 = New System.Windows.Forms.ImageList(Me.components)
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
        Me.btUndo = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.imgHelp = New System.Windows.Forms.PictureBox()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.btClearSearch = New System.Windows.Forms.Button()
        Me.txtSearchFolder = New System.Windows.Forms.TextBox()
        Me.btClearSearchCabinet = New System.Windows.Forms.Button()
        Me.txtSearchCabinet = New System.Windows.Forms.TextBox()
        Me.btSearchFolder = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        CType(Me.imgHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btSearchFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lstCabinets
        '
        Me.lstCabinets.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lstCabinets.FormattingEnabled = True
        Me.lstCabinets.HorizontalScrollbar = True
        Me.lstCabinets.ItemHeight = 16
        Me.lstCabinets.Location = New System.Drawing.Point(9, 37)
        Me.lstCabinets.Name = "lstCabinets"
        Me.lstCabinets.Size = New System.Drawing.Size(228, 292)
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
        Me.tvFolders.Location = New System.Drawing.Point(243, 36)
        Me.tvFolders.Name = "tvFolders"
        Me.tvFolders.RightToLeftLayout = True
        Me.tvFolders.Size = New System.Drawing.Size(244, 292)
        Me.tvFolders.StateImageList = Me.ImageList16
        Me.tvFolders.TabIndex = 0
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
        'txtMainFolder
        '
        Me.txtMainFolder.BackColor = System.Drawing.SystemColors.Window
        Me.txtMainFolder.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.txtMainFolder.ForeColor = System.Drawing.Color.Blue
        Me.txtMainFolder.Location = New System.Drawing.Point(535, 36)
        Me.txtMainFolder.Name = "txtMainFolder"
        Me.txtMainFolder.ReadOnly = True
        Me.txtMainFolder.Size = New System.Drawing.Size(276, 24)
        Me.txtMainFolder.TabIndex = 2
        Me.txtMainFolder.TabStop = False
        '
        'lstMoreFolders
        '
        Me.lstMoreFolders.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lstMoreFolders.ForeColor = System.Drawing.Color.Blue
        Me.lstMoreFolders.FormattingEnabled = True
        Me.lstMoreFolders.ItemHeight = 16
        Me.lstMoreFolders.Location = New System.Drawing.Point(535, 89)
        Me.lstMoreFolders.Name = "lstMoreFolders"
        Me.lstMoreFolders.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstMoreFolders.Size = New System.Drawing.Size(276, 228)
        Me.lstMoreFolders.Sorted = True
        Me.lstMoreFolders.TabIndex = 3
        Me.lstMoreFolders.TabStop = False
        '
        'btClose
        '
        Me.btClose.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btClose.Location = New System.Drawing.Point(729, 342)
        Me.btClose.Name = "btClose"
        Me.btClose.Size = New System.Drawing.Size(82, 25)
        Me.btClose.TabIndex = 4
        Me.btClose.Tag = "29"
        Me.btClose.Text = "Close"
        Me.btClose.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(8, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(105, 17)
        Me.Label1.TabIndex = 6
        Me.Label1.Tag = "130"
        Me.Label1.Text = "Select a Cabinet"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(240, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 17)
        Me.Label2.TabIndex = 7
        Me.Label2.Tag = "129"
        Me.Label2.Text = "Select a Folder"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(534, 17)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(76, 17)
        Me.Label3.TabIndex = 8
        Me.Label3.Tag = "131"
        Me.Label3.Text = "Main Folder"
        '
        'btAddToMain
        '
        Me.btAddToMain.Location = New System.Drawing.Point(491, 36)
        Me.btAddToMain.Name = "btAddToMain"
        Me.btAddToMain.Size = New System.Drawing.Size(38, 22)
        Me.btAddToMain.TabIndex = 9
        Me.btAddToMain.Text = ">"
        Me.btAddToMain.UseVisualStyleBackColor = True
        '
        'btAddMore
        '
        Me.btAddMore.Location = New System.Drawing.Point(491, 182)
        Me.btAddMore.Name = "btAddMore"
        Me.btAddMore.Size = New System.Drawing.Size(38, 22)
        Me.btAddMore.TabIndex = 10
        Me.btAddMore.Text = ">"
        Me.btAddMore.UseVisualStyleBackColor = True
        '
        'btRemove
        '
        Me.btRemove.Location = New System.Drawing.Point(491, 221)
        Me.btRemove.Name = "btRemove"
        Me.btRemove.Size = New System.Drawing.Size(38, 22)
        Me.btRemove.TabIndex = 11
        Me.btRemove.Text = "<"
        Me.btRemove.UseVisualStyleBackColor = True
        '
        'chkExpand
        '
        Me.chkExpand.AutoSize = True
        Me.chkExpand.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.chkExpand.ForeColor = System.Drawing.Color.Blue
        Me.chkExpand.Location = New System.Drawing.Point(243, 333)
        Me.chkExpand.Name = "chkExpand"
        Me.chkExpand.Size = New System.Drawing.Size(77, 21)
        Me.chkExpand.TabIndex = 12
        Me.chkExpand.Tag = "133"
        Me.chkExpand.Text = "Expand"
        Me.chkExpand.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(515, 335)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.TextBox1.Size = New System.Drawing.Size(180, 26)
        Me.TextBox1.TabIndex = 13
        Me.TextBox1.Visible = False
        '
        'btUndo
        '
        Me.btUndo.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btUndo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btUndo.Location = New System.Drawing.Point(9, 342)
        Me.btUndo.Name = "btUndo"
        Me.btUndo.Size = New System.Drawing.Size(82, 25)
        Me.btUndo.TabIndex = 14
        Me.btUndo.Tag = "106"
        Me.btUndo.Text = "Cancel"
        Me.btUndo.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(534, 72)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(110, 17)
        Me.Label4.TabIndex = 15
        Me.Label4.Tag = "132"
        Me.Label4.Text = "Additional folders"
        '
        'imgHelp
        '
        Me.imgHelp.Image = CType(resources.GetObject("imgHelp.Image"), System.Drawing.Image)
        Me.imgHelp.Location = New System.Drawing.Point(794, 0)
        Me.imgHelp.Name = "imgHelp"
        Me.imgHelp.Size = New System.Drawing.Size(27, 27)
        Me.imgHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgHelp.TabIndex = 31
        Me.imgHelp.TabStop = False
        '
        'lblDescription
        '
        Me.lblDescription.AutoSize = True
        Me.lblDescription.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblDescription.ForeColor = System.Drawing.Color.Blue
        Me.lblDescription.Location = New System.Drawing.Point(240, 354)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(47, 17)
        Me.lblDescription.TabIndex = 32
        Me.lblDescription.Text = "Label5"
        '
        'btClearSearch
        '
        Me.btClearSearch.BackColor = System.Drawing.SystemColors.Window
        Me.btClearSearch.FlatAppearance.BorderSize = 0
        Me.btClearSearch.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btClearSearch.ImageKey = "delete2.png"
        Me.btClearSearch.ImageList = Me.ImageList16
        Me.btClearSearch.Location = New System.Drawing.Point(463, 13)
        Me.btClearSearch.Name = "btClearSearch"
        Me.btClearSearch.Size = New System.Drawing.Size(19, 19)
        Me.btClearSearch.TabIndex = 155
        Me.btClearSearch.UseVisualStyleBackColor = False
        '
        'txtSearchFolder
        '
        Me.txtSearchFolder.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSearchFolder.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.txtSearchFolder.Location = New System.Drawing.Point(340, 12)
        Me.txtSearchFolder.Name = "txtSearchFolder"
        Me.txtSearchFolder.Size = New System.Drawing.Size(145, 24)
        Me.txtSearchFolder.TabIndex = 153
        Me.txtSearchFolder.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btClearSearchCabinet
        '
        Me.btClearSearchCabinet.BackColor = System.Drawing.SystemColors.Window
        Me.btClearSearchCabinet.FlatAppearance.BorderSize = 0
        Me.btClearSearchCabinet.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btClearSearchCabinet.ImageKey = "delete2.png"
        Me.btClearSearchCabinet.ImageList = Me.ImageList16
        Me.btClearSearchCabinet.Location = New System.Drawing.Point(215, 13)
        Me.btClearSearchCabinet.Name = "btClearSearchCabinet"
        Me.btClearSearchCabinet.Size = New System.Drawing.Size(19, 19)
        Me.btClearSearchCabinet.TabIndex = 157
        Me.btClearSearchCabinet.UseVisualStyleBackColor = False
        '
        'txtSearchCabinet
        '
        Me.txtSearchCabinet.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSearchCabinet.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.txtSearchCabinet.Location = New System.Drawing.Point(115, 12)
        Me.txtSearchCabinet.Name = "txtSearchCabinet"
        Me.txtSearchCabinet.Size = New System.Drawing.Size(122, 24)
        Me.txtSearchCabinet.TabIndex = 156
        Me.txtSearchCabinet.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btSearchFolder
        '
        Me.btSearchFolder.Image = CType(resources.GetObject("btSearchFolder.Image"), System.Drawing.Image)
        Me.btSearchFolder.Location = New System.Drawing.Point(342, 15)
        Me.btSearchFolder.Name = "btSearchFolder"
        Me.btSearchFolder.Size = New System.Drawing.Size(16, 16)
        Me.btSearchFolder.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.btSearchFolder.TabIndex = 158
        Me.btSearchFolder.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(118, 15)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 159
        Me.PictureBox2.TabStop = False
        '
        'frFoldersSelect
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 18.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btClose
        Me.ClientSize = New System.Drawing.Size(822, 375)
        Me.ControlBox = False
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.btSearchFolder)
        Me.Controls.Add(Me.btClearSearchCabinet)
        Me.Controls.Add(Me.txtSearchCabinet)
        Me.Controls.Add(Me.btClearSearch)
        Me.Controls.Add(Me.txtSearchFolder)
        Me.Controls.Add(Me.lblDescription)
        Me.Controls.Add(Me.imgHelp)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.btUndo)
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
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frFoldersSelect"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "129"
        Me.Text = "Select a Folder"
        CType(Me.imgHelp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btSearchFolder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lstCabinets As ListBox
    Friend WithEvents tvFolders As TreeView
    Friend WithEvents txtMainFolder As TextBox
    Friend WithEvents lstMoreFolders As ListBox
    Friend WithEvents btClose As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents btAddToMain As Button
    Friend WithEvents btAddMore As Button
    Friend WithEvents btRemove As Button
    Friend WithEvents chkExpand As CheckBox
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents btUndo As Button
    Friend WithEvents Label4 As Label
    Friend WithEvents imgHelp As PictureBox
    Friend WithEvents ToolTip As ToolTip
    Friend WithEvents lblDescription As Label
    Friend WithEvents btClearSearch As Button
    Friend WithEvents txtSearchFolder As TextBox
    Friend WithEvents ImageList16 As ImageList
    Friend WithEvents btClearSearchCabinet As Button
    Friend WithEvents txtSearchCabinet As TextBox
    Friend WithEvents btSearchFolder As PictureBox
    Friend WithEvents PictureBox2 As PictureBox
End Class
