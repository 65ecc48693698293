<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frKeywordsSelect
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frKeywordsSelect))
        Me.btClose = New System.Windows.Forms.Button()
        Me.btAdd = New System.Windows.Forms.Button()
        Me.btRemove = New System.Windows.Forms.Button()
        Me.lblHeader = New System.Windows.Forms.Label()
        Me.cmbCategories = New System.Windows.Forms.ComboBox()
        Me.lblcategories = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lstKeywords = New System.Windows.Forms.ListBox()
        Me.lstDocKeywords = New System.Windows.Forms.ListBox()
        Me.btRemoveFromMykeywords = New System.Windows.Forms.Button()
        Me.btAddAll = New System.Windows.Forms.Button()
        Me.btRemoveAll = New System.Windows.Forms.Button()
        Me.txtSearchKeyword = New System.Windows.Forms.TextBox()
        Me.imgHelp = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.btClearSearch = New System.Windows.Forms.Button()
        Me.ImageList16 = New System.Windows.Forms.ImageList(Me.components)
        CType(Me.imgHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btClose
        '
        Me.btClose.Location = New System.Drawing.Point(334, 406)
        Me.btClose.Name = "btClose"
        Me.btClose.Size = New System.Drawing.Size(63, 25)
        Me.btClose.TabIndex = 0
        Me.btClose.Tag = "29"
        Me.btClose.Text = "Close"
        Me.btClose.UseVisualStyleBackColor = True
        '
        'btAdd
        '
        Me.btAdd.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btAdd.Location = New System.Drawing.Point(192, 198)
        Me.btAdd.Name = "btAdd"
        Me.btAdd.Size = New System.Drawing.Size(25, 25)
        Me.btAdd.TabIndex = 3
        Me.btAdd.Text = ">"
        Me.btAdd.UseVisualStyleBackColor = True
        '
        'btRemove
        '
        Me.btRemove.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btRemove.Location = New System.Drawing.Point(191, 241)
        Me.btRemove.Name = "btRemove"
        Me.btRemove.Size = New System.Drawing.Size(25, 25)
        Me.btRemove.TabIndex = 4
        Me.btRemove.Text = "<"
        Me.btRemove.UseVisualStyleBackColor = True
        '
        'lblHeader
        '
        Me.lblHeader.AutoSize = True
        Me.lblHeader.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblHeader.ForeColor = System.Drawing.Color.Blue
        Me.lblHeader.Location = New System.Drawing.Point(1, 0)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(178, 23)
        Me.lblHeader.TabIndex = 5
        Me.lblHeader.Tag = "272"
        Me.lblHeader.Text = "document keywords"
        '
        'cmbCategories
        '
        Me.cmbCategories.FormattingEnabled = True
        Me.cmbCategories.Location = New System.Drawing.Point(11, 84)
        Me.cmbCategories.Name = "cmbCategories"
        Me.cmbCategories.Size = New System.Drawing.Size(190, 21)
        Me.cmbCategories.TabIndex = 6
        '
        'lblcategories
        '
        Me.lblcategories.AutoSize = True
        Me.lblcategories.ForeColor = System.Drawing.Color.Blue
        Me.lblcategories.Location = New System.Drawing.Point(11, 68)
        Me.lblcategories.Name = "lblcategories"
        Me.lblcategories.Size = New System.Drawing.Size(91, 13)
        Me.lblcategories.TabIndex = 7
        Me.lblcategories.Tag = "76"
        Me.lblcategories.Text = "Select a category"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(227, 68)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(110, 13)
        Me.Label1.TabIndex = 8
        Me.Label1.Tag = "272"
        Me.Label1.Text = "document's keywords"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(11, 130)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 13)
        Me.Label2.TabIndex = 9
        Me.Label2.Tag = "15"
        Me.Label2.Text = "keywords"
        '
        'lstKeywords
        '
        Me.lstKeywords.FormattingEnabled = True
        Me.lstKeywords.Location = New System.Drawing.Point(11, 148)
        Me.lstKeywords.Name = "lstKeywords"
        Me.lstKeywords.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstKeywords.Size = New System.Drawing.Size(170, 251)
        Me.lstKeywords.Sorted = True
        Me.lstKeywords.TabIndex = 10
        '
        'lstDocKeywords
        '
        Me.lstDocKeywords.FormattingEnabled = True
        Me.lstDocKeywords.Location = New System.Drawing.Point(227, 84)
        Me.lstDocKeywords.Name = "lstDocKeywords"
        Me.lstDocKeywords.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstDocKeywords.Size = New System.Drawing.Size(170, 316)
        Me.lstDocKeywords.Sorted = True
        Me.lstDocKeywords.TabIndex = 11
        '
        'btRemoveFromMykeywords
        '
        Me.btRemoveFromMykeywords.Location = New System.Drawing.Point(11, 406)
        Me.btRemoveFromMykeywords.Name = "btRemoveFromMykeywords"
        Me.btRemoveFromMykeywords.Size = New System.Drawing.Size(71, 25)
        Me.btRemoveFromMykeywords.TabIndex = 12
        Me.btRemoveFromMykeywords.Tag = "158"
        Me.btRemoveFromMykeywords.Text = "Remove"
        Me.btRemoveFromMykeywords.UseVisualStyleBackColor = True
        Me.btRemoveFromMykeywords.Visible = False
        '
        'btAddAll
        '
        Me.btAddAll.Location = New System.Drawing.Point(227, 40)
        Me.btAddAll.Name = "btAddAll"
        Me.btAddAll.Size = New System.Drawing.Size(80, 25)
        Me.btAddAll.TabIndex = 13
        Me.btAddAll.Tag = "28"
        Me.btAddAll.Text = "Add"
        Me.btAddAll.UseVisualStyleBackColor = True
        '
        'btRemoveAll
        '
        Me.btRemoveAll.Location = New System.Drawing.Point(317, 40)
        Me.btRemoveAll.Name = "btRemoveAll"
        Me.btRemoveAll.Size = New System.Drawing.Size(80, 25)
        Me.btRemoveAll.TabIndex = 14
        Me.btRemoveAll.Tag = "158"
        Me.btRemoveAll.Text = "Remove"
        Me.btRemoveAll.UseVisualStyleBackColor = True
        '
        'txtSearchKeyword
        '
        Me.txtSearchKeyword.Location = New System.Drawing.Point(11, 106)
        Me.txtSearchKeyword.Name = "txtSearchKeyword"
        Me.txtSearchKeyword.Size = New System.Drawing.Size(188, 21)
        Me.txtSearchKeyword.TabIndex = 142
        Me.txtSearchKeyword.TabStop = False
        Me.txtSearchKeyword.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'imgHelp
        '
        Me.imgHelp.Image = CType(resources.GetObject("imgHelp.Image"), System.Drawing.Image)
        Me.imgHelp.Location = New System.Drawing.Point(380, -1)
        Me.imgHelp.Name = "imgHelp"
        Me.imgHelp.Size = New System.Drawing.Size(27, 27)
        Me.imgHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgHelp.TabIndex = 144
        Me.imgHelp.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(183, 108)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 164
        Me.PictureBox2.TabStop = False
        '
        'btClearSearch
        '
        Me.btClearSearch.BackColor = System.Drawing.SystemColors.Window
        Me.btClearSearch.FlatAppearance.BorderSize = 0
        Me.btClearSearch.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btClearSearch.ImageKey = "delete2.png"
        Me.btClearSearch.ImageList = Me.ImageList16
        Me.btClearSearch.Location = New System.Drawing.Point(14, 108)
        Me.btClearSearch.Name = "btClearSearch"
        Me.btClearSearch.Size = New System.Drawing.Size(16, 16)
        Me.btClearSearch.TabIndex = 165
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
        'frKeywordsSelect
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(407, 437)
        Me.ControlBox = False
        Me.Controls.Add(Me.btClearSearch)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.imgHelp)
        Me.Controls.Add(Me.txtSearchKeyword)
        Me.Controls.Add(Me.btRemoveAll)
        Me.Controls.Add(Me.btAddAll)
        Me.Controls.Add(Me.btRemoveFromMykeywords)
        Me.Controls.Add(Me.lstDocKeywords)
        Me.Controls.Add(Me.lstKeywords)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblcategories)
        Me.Controls.Add(Me.cmbCategories)
        Me.Controls.Add(Me.lblHeader)
        Me.Controls.Add(Me.btRemove)
        Me.Controls.Add(Me.btAdd)
        Me.Controls.Add(Me.btClose)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frKeywordsSelect"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "272"
        Me.Text = "frKeywordsSelect"
        CType(Me.imgHelp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btClose As Button
    Friend WithEvents btAdd As Button
    Friend WithEvents btRemove As Button
    Friend WithEvents lblHeader As Label
    Friend WithEvents cmbCategories As ComboBox
    Friend WithEvents lblcategories As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents lstKeywords As ListBox
    Friend WithEvents lstDocKeywords As ListBox
    Friend WithEvents btRemoveFromMykeywords As Button
    Friend WithEvents btAddAll As Button
    Friend WithEvents btRemoveAll As Button
    Friend WithEvents txtSearchKeyword As System.Windows.Forms.TextBox
    Friend WithEvents imgHelp As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents btClearSearch As System.Windows.Forms.Button
    Friend WithEvents ImageList16 As System.Windows.Forms.ImageList
End Class
