<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frDocLib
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frDocLib))
        Me.dgDocLibs = New System.Windows.Forms.DataGridView()
        Me.FolderBrowserDialog = New System.Windows.Forms.FolderBrowserDialog()
        Me.btClose = New System.Windows.Forms.Button()
        Me.lblHeader = New System.Windows.Forms.Label()
        Me.btDelete = New System.Windows.Forms.Button()
        Me.btPermissions = New System.Windows.Forms.Button()
        Me.btNew = New System.Windows.Forms.Button()
        Me.imgHelp = New System.Windows.Forms.PictureBox()
        Me.lblDocCount = New System.Windows.Forms.Label()
        CType(Me.dgDocLibs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgDocLibs
        '
        Me.dgDocLibs.AllowUserToAddRows = False
        Me.dgDocLibs.AllowUserToDeleteRows = False
        Me.dgDocLibs.AllowUserToResizeRows = False
        Me.dgDocLibs.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgDocLibs.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgDocLibs.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgDocLibs.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgDocLibs.Location = New System.Drawing.Point(12, 45)
        Me.dgDocLibs.MultiSelect = False
        Me.dgDocLibs.Name = "dgDocLibs"
        Me.dgDocLibs.RowHeadersWidth = 25
        Me.dgDocLibs.Size = New System.Drawing.Size(695, 365)
        Me.dgDocLibs.TabIndex = 0
        Me.dgDocLibs.TabStop = False
        '
        'FolderBrowserDialog
        '
        Me.FolderBrowserDialog.SelectedPath = "C:\temp\4"
        '
        'btClose
        '
        Me.btClose.Location = New System.Drawing.Point(610, 416)
        Me.btClose.Name = "btClose"
        Me.btClose.Size = New System.Drawing.Size(97, 25)
        Me.btClose.TabIndex = 1
        Me.btClose.Tag = "29"
        Me.btClose.Text = "Close"
        Me.btClose.UseVisualStyleBackColor = True
        '
        'lblHeader
        '
        Me.lblHeader.AutoSize = True
        Me.lblHeader.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblHeader.ForeColor = System.Drawing.Color.Blue
        Me.lblHeader.Location = New System.Drawing.Point(12, 9)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(172, 23)
        Me.lblHeader.TabIndex = 2
        Me.lblHeader.Tag = "59"
        Me.lblHeader.Text = "Document Libraries"
        '
        'btDelete
        '
        Me.btDelete.Location = New System.Drawing.Point(119, 416)
        Me.btDelete.Name = "btDelete"
        Me.btDelete.Size = New System.Drawing.Size(97, 25)
        Me.btDelete.TabIndex = 3
        Me.btDelete.TabStop = False
        Me.btDelete.Tag = "54"
        Me.btDelete.Text = "Delete"
        Me.btDelete.UseVisualStyleBackColor = True
        '
        'btPermissions
        '
        Me.btPermissions.Location = New System.Drawing.Point(226, 416)
        Me.btPermissions.Name = "btPermissions"
        Me.btPermissions.Size = New System.Drawing.Size(97, 25)
        Me.btPermissions.TabIndex = 4
        Me.btPermissions.TabStop = False
        Me.btPermissions.Tag = "60"
        Me.btPermissions.Text = "Permissins"
        Me.btPermissions.UseVisualStyleBackColor = True
        '
        'btNew
        '
        Me.btNew.Location = New System.Drawing.Point(12, 416)
        Me.btNew.Name = "btNew"
        Me.btNew.Size = New System.Drawing.Size(97, 25)
        Me.btNew.TabIndex = 5
        Me.btNew.TabStop = False
        Me.btNew.Tag = "49"
        Me.btNew.Text = "New"
        Me.btNew.UseVisualStyleBackColor = True
        '
        'imgHelp
        '
        Me.imgHelp.Image = CType(resources.GetObject("imgHelp.Image"), System.Drawing.Image)
        Me.imgHelp.Location = New System.Drawing.Point(691, 0)
        Me.imgHelp.Name = "imgHelp"
        Me.imgHelp.Size = New System.Drawing.Size(27, 27)
        Me.imgHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgHelp.TabIndex = 133
        Me.imgHelp.TabStop = False
        '
        'lblDocCount
        '
        Me.lblDocCount.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblDocCount.ForeColor = System.Drawing.Color.Blue
        Me.lblDocCount.Location = New System.Drawing.Point(348, 30)
        Me.lblDocCount.Name = "lblDocCount"
        Me.lblDocCount.Size = New System.Drawing.Size(359, 13)
        Me.lblDocCount.TabIndex = 134
        Me.lblDocCount.Tag = ""
        Me.lblDocCount.Text = "0"
        Me.lblDocCount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frDocLib
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(719, 447)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblDocCount)
        Me.Controls.Add(Me.imgHelp)
        Me.Controls.Add(Me.btNew)
        Me.Controls.Add(Me.btPermissions)
        Me.Controls.Add(Me.btDelete)
        Me.Controls.Add(Me.lblHeader)
        Me.Controls.Add(Me.btClose)
        Me.Controls.Add(Me.dgDocLibs)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frDocLib"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "59"
        Me.Text = "frDocLib"
        CType(Me.dgDocLibs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgHelp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgDocLibs As System.Windows.Forms.DataGridView
    Friend WithEvents FolderBrowserDialog As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents btClose As System.Windows.Forms.Button
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents btDelete As System.Windows.Forms.Button
    Friend WithEvents btPermissions As System.Windows.Forms.Button
    Friend WithEvents btNew As System.Windows.Forms.Button
    Friend WithEvents imgHelp As System.Windows.Forms.PictureBox
    Friend WithEvents lblDocCount As System.Windows.Forms.Label
End Class
