<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frFavoriteDocs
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frFavoriteDocs))
        Me.btDeleteFavorite = New System.Windows.Forms.Button()
        Me.ImageList16 = New System.Windows.Forms.ImageList(Me.components)
        Me.btOpenDocfavorite = New System.Windows.Forms.Button()
        Me.btDeleteHistory = New System.Windows.Forms.Button()
        Me.btAddToFavorites = New System.Windows.Forms.Button()
        Me.dgDocsFavorites = New System.Windows.Forms.DataGridView()
        Me.btOpenDocHistory = New System.Windows.Forms.Button()
        Me.dgDocsHistory = New System.Windows.Forms.DataGridView()
        Me.lblHeader = New System.Windows.Forms.Label()
        Me.btClose = New System.Windows.Forms.Button()
        Me.btOpenCardFavorite = New System.Windows.Forms.Button()
        Me.btOpencardHistory = New System.Windows.Forms.Button()
        Me.imgHelp = New System.Windows.Forms.PictureBox()
        CType(Me.dgDocsFavorites, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgDocsHistory, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btDeleteFavorite
        '
        Me.btDeleteFavorite.ImageKey = "delete2.png"
        Me.btDeleteFavorite.ImageList = Me.ImageList16
        Me.btDeleteFavorite.Location = New System.Drawing.Point(510, 296)
        Me.btDeleteFavorite.Name = "btDeleteFavorite"
        Me.btDeleteFavorite.Size = New System.Drawing.Size(35, 24)
        Me.btDeleteFavorite.TabIndex = 23
        Me.btDeleteFavorite.UseVisualStyleBackColor = True
        '
        'ImageList16
        '
        Me.ImageList16.ImageStream = CType(resources.GetObject("ImageList16.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList16.TransparentColor = System.Drawing.Color.White
        Me.ImageList16.Images.SetKeyName(0, "folder")
        Me.ImageList16.Images.SetKeyName(1, "folder.png")
        Me.ImageList16.Images.SetKeyName(2, "folder_orange_open.png")
        Me.ImageList16.Images.SetKeyName(3, "folder_yellow.png")
        Me.ImageList16.Images.SetKeyName(4, "arrow_up_green.png")
        Me.ImageList16.Images.SetKeyName(5, "delete2.png")
        Me.ImageList16.Images.SetKeyName(6, "document_view.png")
        Me.ImageList16.Images.SetKeyName(7, "folder_document.png")
        '
        'btOpenDocfavorite
        '
        Me.btOpenDocfavorite.ImageKey = "document_view.png"
        Me.btOpenDocfavorite.ImageList = Me.ImageList16
        Me.btOpenDocfavorite.Location = New System.Drawing.Point(428, 296)
        Me.btOpenDocfavorite.Name = "btOpenDocfavorite"
        Me.btOpenDocfavorite.Size = New System.Drawing.Size(35, 24)
        Me.btOpenDocfavorite.TabIndex = 22
        Me.btOpenDocfavorite.UseVisualStyleBackColor = True
        '
        'btDeleteHistory
        '
        Me.btDeleteHistory.ImageKey = "delete2.png"
        Me.btDeleteHistory.ImageList = Me.ImageList16
        Me.btDeleteHistory.Location = New System.Drawing.Point(93, 296)
        Me.btDeleteHistory.Name = "btDeleteHistory"
        Me.btDeleteHistory.Size = New System.Drawing.Size(35, 24)
        Me.btDeleteHistory.TabIndex = 21
        Me.btDeleteHistory.UseVisualStyleBackColor = True
        '
        'btAddToFavorites
        '
        Me.btAddToFavorites.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btAddToFavorites.ImageKey = "(none)"
        Me.btAddToFavorites.ImageList = Me.ImageList16
        Me.btAddToFavorites.Location = New System.Drawing.Point(383, 138)
        Me.btAddToFavorites.Name = "btAddToFavorites"
        Me.btAddToFavorites.Size = New System.Drawing.Size(32, 28)
        Me.btAddToFavorites.TabIndex = 20
        Me.btAddToFavorites.Text = ">"
        Me.btAddToFavorites.UseVisualStyleBackColor = True
        '
        'dgDocsFavorites
        '
        Me.dgDocsFavorites.AllowUserToAddRows = False
        Me.dgDocsFavorites.AllowUserToDeleteRows = False
        Me.dgDocsFavorites.AllowUserToResizeColumns = False
        Me.dgDocsFavorites.AllowUserToResizeRows = False
        Me.dgDocsFavorites.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgDocsFavorites.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgDocsFavorites.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgDocsFavorites.Location = New System.Drawing.Point(428, 33)
        Me.dgDocsFavorites.Name = "dgDocsFavorites"
        Me.dgDocsFavorites.RowTemplate.Height = 18
        Me.dgDocsFavorites.RowTemplate.ReadOnly = True
        Me.dgDocsFavorites.Size = New System.Drawing.Size(360, 257)
        Me.dgDocsFavorites.TabIndex = 19
        '
        'btOpenDocHistory
        '
        Me.btOpenDocHistory.ImageKey = "document_view.png"
        Me.btOpenDocHistory.ImageList = Me.ImageList16
        Me.btOpenDocHistory.Location = New System.Drawing.Point(9, 296)
        Me.btOpenDocHistory.Name = "btOpenDocHistory"
        Me.btOpenDocHistory.Size = New System.Drawing.Size(35, 24)
        Me.btOpenDocHistory.TabIndex = 18
        Me.btOpenDocHistory.UseVisualStyleBackColor = True
        '
        'dgDocsHistory
        '
        Me.dgDocsHistory.AllowUserToAddRows = False
        Me.dgDocsHistory.AllowUserToDeleteRows = False
        Me.dgDocsHistory.AllowUserToOrderColumns = True
        Me.dgDocsHistory.AllowUserToResizeColumns = False
        Me.dgDocsHistory.AllowUserToResizeRows = False
        Me.dgDocsHistory.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgDocsHistory.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgDocsHistory.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgDocsHistory.Location = New System.Drawing.Point(10, 33)
        Me.dgDocsHistory.Name = "dgDocsHistory"
        Me.dgDocsHistory.RowTemplate.Height = 18
        Me.dgDocsHistory.RowTemplate.ReadOnly = True
        Me.dgDocsHistory.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgDocsHistory.Size = New System.Drawing.Size(360, 257)
        Me.dgDocsHistory.TabIndex = 17
        Me.dgDocsHistory.TabStop = False
        '
        'lblHeader
        '
        Me.lblHeader.AutoSize = True
        Me.lblHeader.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeader.ForeColor = System.Drawing.Color.Blue
        Me.lblHeader.Location = New System.Drawing.Point(9, 3)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(176, 23)
        Me.lblHeader.TabIndex = 16
        Me.lblHeader.Tag = "99"
        Me.lblHeader.Text = "Favorite Documents"
        '
        'btClose
        '
        Me.btClose.Location = New System.Drawing.Point(713, 317)
        Me.btClose.Name = "btClose"
        Me.btClose.Size = New System.Drawing.Size(74, 24)
        Me.btClose.TabIndex = 15
        Me.btClose.Tag = "29"
        Me.btClose.Text = "Close"
        Me.btClose.UseVisualStyleBackColor = True
        '
        'btOpenCardFavorite
        '
        Me.btOpenCardFavorite.ImageKey = "folder_document.png"
        Me.btOpenCardFavorite.ImageList = Me.ImageList16
        Me.btOpenCardFavorite.Location = New System.Drawing.Point(469, 296)
        Me.btOpenCardFavorite.Name = "btOpenCardFavorite"
        Me.btOpenCardFavorite.Size = New System.Drawing.Size(35, 24)
        Me.btOpenCardFavorite.TabIndex = 24
        Me.btOpenCardFavorite.UseVisualStyleBackColor = True
        '
        'btOpencardHistory
        '
        Me.btOpencardHistory.ImageKey = "folder_document.png"
        Me.btOpencardHistory.ImageList = Me.ImageList16
        Me.btOpencardHistory.Location = New System.Drawing.Point(51, 296)
        Me.btOpencardHistory.Name = "btOpencardHistory"
        Me.btOpencardHistory.Size = New System.Drawing.Size(35, 24)
        Me.btOpencardHistory.TabIndex = 25
        Me.btOpencardHistory.UseVisualStyleBackColor = True
        '
        'imgHelp
        '
        Me.imgHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.imgHelp.Image = CType(resources.GetObject("imgHelp.Image"), System.Drawing.Image)
        Me.imgHelp.Location = New System.Drawing.Point(775, -1)
        Me.imgHelp.Name = "imgHelp"
        Me.imgHelp.Size = New System.Drawing.Size(27, 27)
        Me.imgHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgHelp.TabIndex = 134
        Me.imgHelp.TabStop = False
        '
        'frFavoriteDocs
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(799, 353)
        Me.ControlBox = False
        Me.Controls.Add(Me.imgHelp)
        Me.Controls.Add(Me.btOpencardHistory)
        Me.Controls.Add(Me.btOpenCardFavorite)
        Me.Controls.Add(Me.btDeleteFavorite)
        Me.Controls.Add(Me.btOpenDocfavorite)
        Me.Controls.Add(Me.btDeleteHistory)
        Me.Controls.Add(Me.btAddToFavorites)
        Me.Controls.Add(Me.dgDocsFavorites)
        Me.Controls.Add(Me.btOpenDocHistory)
        Me.Controls.Add(Me.dgDocsHistory)
        Me.Controls.Add(Me.lblHeader)
        Me.Controls.Add(Me.btClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(900, 628)
        Me.MinimizeBox = False
        Me.Name = "frFavoriteDocs"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "99"
        Me.Text = "frFavoriteDocs"
        CType(Me.dgDocsFavorites, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgDocsHistory, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgHelp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btDeleteFavorite As System.Windows.Forms.Button
    Friend WithEvents btOpenDocfavorite As System.Windows.Forms.Button
    Friend WithEvents btDeleteHistory As System.Windows.Forms.Button
    Friend WithEvents btAddToFavorites As System.Windows.Forms.Button
    Friend WithEvents dgDocsFavorites As System.Windows.Forms.DataGridView
    Friend WithEvents btOpenDocHistory As System.Windows.Forms.Button
    Friend WithEvents dgDocsHistory As System.Windows.Forms.DataGridView
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents btClose As System.Windows.Forms.Button
    Friend WithEvents ImageList16 As System.Windows.Forms.ImageList
    Friend WithEvents btOpenCardFavorite As System.Windows.Forms.Button
    Friend WithEvents btOpencardHistory As System.Windows.Forms.Button
    Friend WithEvents imgHelp As System.Windows.Forms.PictureBox
End Class
