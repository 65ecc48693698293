<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frFavoriteFolders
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frFavoriteFolders))
        Me.btClose = New System.Windows.Forms.Button()
        Me.ImageList16 = New System.Windows.Forms.ImageList(Me.components)
        Me.lblHeader = New System.Windows.Forms.Label()
        Me.dgFoldersHistory = New System.Windows.Forms.DataGridView()
        Me.btOpenFolderHistory = New System.Windows.Forms.Button()
        Me.dgFoldersFavorites = New System.Windows.Forms.DataGridView()
        Me.btAddToFavorites = New System.Windows.Forms.Button()
        Me.btDeleteHistory = New System.Windows.Forms.Button()
        Me.btOpenFolderfavorite = New System.Windows.Forms.Button()
        Me.btDeleteFavorite = New System.Windows.Forms.Button()
        Me.imgHelp = New System.Windows.Forms.PictureBox()
        CType(Me.dgFoldersHistory, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgFoldersFavorites, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btClose
        '
        Me.btClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btClose.ImageList = Me.ImageList16
        Me.btClose.Location = New System.Drawing.Point(709, 301)
        Me.btClose.Name = "btClose"
        Me.btClose.Size = New System.Drawing.Size(74, 24)
        Me.btClose.TabIndex = 0
        Me.btClose.Tag = "29"
        Me.btClose.Text = "Close"
        Me.btClose.UseVisualStyleBackColor = True
        '
        'ImageList16
        '
        Me.ImageList16.ImageStream = CType(resources.GetObject("ImageList16.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList16.TransparentColor = System.Drawing.Color.White
        Me.ImageList16.Images.SetKeyName(0, "folder")
        Me.ImageList16.Images.SetKeyName(1, "data_forbidden.png")
        Me.ImageList16.Images.SetKeyName(2, "folder.png")
        Me.ImageList16.Images.SetKeyName(3, "folder_orange_open.png")
        Me.ImageList16.Images.SetKeyName(4, "folder_yellow.png")
        Me.ImageList16.Images.SetKeyName(5, "folder_green_open.png")
        Me.ImageList16.Images.SetKeyName(6, "arrow_up_green.png")
        Me.ImageList16.Images.SetKeyName(7, "delete2.png")
        '
        'lblHeader
        '
        Me.lblHeader.AutoSize = True
        Me.lblHeader.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeader.ForeColor = System.Drawing.Color.Blue
        Me.lblHeader.Location = New System.Drawing.Point(10, 4)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(142, 23)
        Me.lblHeader.TabIndex = 5
        Me.lblHeader.Tag = "100"
        Me.lblHeader.Text = "Favorite Folders"
        '
        'dgFoldersHistory
        '
        Me.dgFoldersHistory.AllowUserToAddRows = False
        Me.dgFoldersHistory.AllowUserToDeleteRows = False
        Me.dgFoldersHistory.AllowUserToOrderColumns = True
        Me.dgFoldersHistory.AllowUserToResizeColumns = False
        Me.dgFoldersHistory.AllowUserToResizeRows = False
        Me.dgFoldersHistory.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgFoldersHistory.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgFoldersHistory.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgFoldersHistory.Location = New System.Drawing.Point(10, 33)
        Me.dgFoldersHistory.Name = "dgFoldersHistory"
        Me.dgFoldersHistory.RowTemplate.Height = 18
        Me.dgFoldersHistory.RowTemplate.ReadOnly = True
        Me.dgFoldersHistory.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgFoldersHistory.Size = New System.Drawing.Size(360, 241)
        Me.dgFoldersHistory.TabIndex = 6
        Me.dgFoldersHistory.TabStop = False
        '
        'btOpenFolderHistory
        '
        Me.btOpenFolderHistory.ImageKey = "folder_orange_open.png"
        Me.btOpenFolderHistory.ImageList = Me.ImageList16
        Me.btOpenFolderHistory.Location = New System.Drawing.Point(10, 280)
        Me.btOpenFolderHistory.Name = "btOpenFolderHistory"
        Me.btOpenFolderHistory.Size = New System.Drawing.Size(35, 24)
        Me.btOpenFolderHistory.TabIndex = 7
        Me.btOpenFolderHistory.UseVisualStyleBackColor = True
        '
        'dgFoldersFavorites
        '
        Me.dgFoldersFavorites.AllowUserToAddRows = False
        Me.dgFoldersFavorites.AllowUserToDeleteRows = False
        Me.dgFoldersFavorites.AllowUserToResizeColumns = False
        Me.dgFoldersFavorites.AllowUserToResizeRows = False
        Me.dgFoldersFavorites.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgFoldersFavorites.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgFoldersFavorites.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgFoldersFavorites.Location = New System.Drawing.Point(424, 33)
        Me.dgFoldersFavorites.Name = "dgFoldersFavorites"
        Me.dgFoldersFavorites.RowTemplate.Height = 18
        Me.dgFoldersFavorites.RowTemplate.ReadOnly = True
        Me.dgFoldersFavorites.Size = New System.Drawing.Size(360, 241)
        Me.dgFoldersFavorites.TabIndex = 10
        '
        'btAddToFavorites
        '
        Me.btAddToFavorites.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btAddToFavorites.ImageKey = "arrow_up_green.png"
        Me.btAddToFavorites.Location = New System.Drawing.Point(381, 143)
        Me.btAddToFavorites.Name = "btAddToFavorites"
        Me.btAddToFavorites.Size = New System.Drawing.Size(32, 28)
        Me.btAddToFavorites.TabIndex = 11
        Me.btAddToFavorites.Text = ">"
        Me.btAddToFavorites.UseVisualStyleBackColor = True
        '
        'btDeleteHistory
        '
        Me.btDeleteHistory.ImageKey = "delete2.png"
        Me.btDeleteHistory.ImageList = Me.ImageList16
        Me.btDeleteHistory.Location = New System.Drawing.Point(53, 280)
        Me.btDeleteHistory.Name = "btDeleteHistory"
        Me.btDeleteHistory.Size = New System.Drawing.Size(35, 24)
        Me.btDeleteHistory.TabIndex = 12
        Me.btDeleteHistory.UseVisualStyleBackColor = True
        '
        'btOpenFolderfavorite
        '
        Me.btOpenFolderfavorite.ImageKey = "folder_orange_open.png"
        Me.btOpenFolderfavorite.ImageList = Me.ImageList16
        Me.btOpenFolderfavorite.Location = New System.Drawing.Point(424, 280)
        Me.btOpenFolderfavorite.Name = "btOpenFolderfavorite"
        Me.btOpenFolderfavorite.Size = New System.Drawing.Size(35, 24)
        Me.btOpenFolderfavorite.TabIndex = 13
        Me.btOpenFolderfavorite.UseVisualStyleBackColor = True
        '
        'btDeleteFavorite
        '
        Me.btDeleteFavorite.ImageKey = "delete2.png"
        Me.btDeleteFavorite.ImageList = Me.ImageList16
        Me.btDeleteFavorite.Location = New System.Drawing.Point(467, 280)
        Me.btDeleteFavorite.Name = "btDeleteFavorite"
        Me.btDeleteFavorite.Size = New System.Drawing.Size(35, 24)
        Me.btDeleteFavorite.TabIndex = 14
        Me.btDeleteFavorite.UseVisualStyleBackColor = True
        '
        'imgHelp
        '
        Me.imgHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.imgHelp.Image = CType(resources.GetObject("imgHelp.Image"), System.Drawing.Image)
        Me.imgHelp.Location = New System.Drawing.Point(767, 0)
        Me.imgHelp.Name = "imgHelp"
        Me.imgHelp.Size = New System.Drawing.Size(27, 27)
        Me.imgHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgHelp.TabIndex = 134
        Me.imgHelp.TabStop = False
        '
        'frFavoriteFolders
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(795, 332)
        Me.ControlBox = False
        Me.Controls.Add(Me.imgHelp)
        Me.Controls.Add(Me.btDeleteFavorite)
        Me.Controls.Add(Me.btOpenFolderfavorite)
        Me.Controls.Add(Me.btDeleteHistory)
        Me.Controls.Add(Me.btAddToFavorites)
        Me.Controls.Add(Me.dgFoldersFavorites)
        Me.Controls.Add(Me.btOpenFolderHistory)
        Me.Controls.Add(Me.dgFoldersHistory)
        Me.Controls.Add(Me.lblHeader)
        Me.Controls.Add(Me.btClose)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(900, 628)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(400, 200)
        Me.Name = "frFavoriteFolders"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "100"
        Me.Text = "frFavorites"
        CType(Me.dgFoldersHistory, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgFoldersFavorites, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgHelp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btClose As System.Windows.Forms.Button
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents dgFoldersHistory As System.Windows.Forms.DataGridView
    Friend WithEvents btOpenFolderHistory As System.Windows.Forms.Button
    Friend WithEvents dgFoldersFavorites As System.Windows.Forms.DataGridView
    Friend WithEvents btAddToFavorites As System.Windows.Forms.Button
    Friend WithEvents btDeleteHistory As System.Windows.Forms.Button
    Friend WithEvents btOpenFolderfavorite As System.Windows.Forms.Button
    Friend WithEvents btDeleteFavorite As System.Windows.Forms.Button
    Friend WithEvents ImageList16 As System.Windows.Forms.ImageList
    Friend WithEvents imgHelp As System.Windows.Forms.PictureBox
End Class
