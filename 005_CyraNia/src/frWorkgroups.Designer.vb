<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frWorkgroups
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
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frWorkgroups))
        Me.btClose = New System.Windows.Forms.Button()
        Me.btDelete = New System.Windows.Forms.Button()
        Me.lblWorkgroup = New System.Windows.Forms.Label()
        Me.dgWorkgroups = New System.Windows.Forms.DataGridView()
        Me.lblUsersRed = New System.Windows.Forms.Label()
        Me.lblUsersGreen = New System.Windows.Forms.Label()
        Me.btRemove = New System.Windows.Forms.Button()
        Me.btAdd = New System.Windows.Forms.Button()
        Me.lstUsers = New System.Windows.Forms.ListBox()
        Me.Panel = New System.Windows.Forms.Panel()
        Me.dgUsers = New System.Windows.Forms.DataGridView()
        Me.btResetPermissions = New System.Windows.Forms.Button()
        Me.imgHelp = New System.Windows.Forms.PictureBox()
        CType(Me.dgWorkgroups, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel.SuspendLayout()
        CType(Me.dgUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btClose
        '
        Me.btClose.Location = New System.Drawing.Point(536, 303)
        Me.btClose.Name = "btClose"
        Me.btClose.Size = New System.Drawing.Size(73, 25)
        Me.btClose.TabIndex = 0
        Me.btClose.Tag = "29"
        Me.btClose.Text = "Close"
        Me.btClose.UseVisualStyleBackColor = True
        '
        'btDelete
        '
        Me.btDelete.Location = New System.Drawing.Point(7, 303)
        Me.btDelete.Name = "btDelete"
        Me.btDelete.Size = New System.Drawing.Size(73, 25)
        Me.btDelete.TabIndex = 1
        Me.btDelete.Tag = "54"
        Me.btDelete.Text = "Delete"
        Me.btDelete.UseVisualStyleBackColor = True
        '
        'lblWorkgroup
        '
        Me.lblWorkgroup.AutoSize = True
        Me.lblWorkgroup.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWorkgroup.ForeColor = System.Drawing.Color.Blue
        Me.lblWorkgroup.Location = New System.Drawing.Point(7, 5)
        Me.lblWorkgroup.Name = "lblWorkgroup"
        Me.lblWorkgroup.Size = New System.Drawing.Size(111, 23)
        Me.lblWorkgroup.TabIndex = 2
        Me.lblWorkgroup.Tag = "103"
        Me.lblWorkgroup.Text = "Workgroups"
        '
        'dgWorkgroups
        '
        Me.dgWorkgroups.AllowUserToDeleteRows = False
        Me.dgWorkgroups.AllowUserToResizeColumns = False
        Me.dgWorkgroups.AllowUserToResizeRows = False
        Me.dgWorkgroups.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgWorkgroups.BackgroundColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgWorkgroups.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgWorkgroups.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgWorkgroups.ColumnHeadersVisible = False
        Me.dgWorkgroups.Location = New System.Drawing.Point(7, 35)
        Me.dgWorkgroups.MultiSelect = False
        Me.dgWorkgroups.Name = "dgWorkgroups"
        Me.dgWorkgroups.RowHeadersVisible = False
        Me.dgWorkgroups.RowHeadersWidth = 25
        Me.dgWorkgroups.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgWorkgroups.Size = New System.Drawing.Size(200, 262)
        Me.dgWorkgroups.TabIndex = 3
        Me.dgWorkgroups.TabStop = False
        '
        'lblUsersRed
        '
        Me.lblUsersRed.AutoSize = True
        Me.lblUsersRed.ForeColor = System.Drawing.Color.Red
        Me.lblUsersRed.Location = New System.Drawing.Point(236, 9)
        Me.lblUsersRed.Name = "lblUsersRed"
        Me.lblUsersRed.Size = New System.Drawing.Size(126, 13)
        Me.lblUsersRed.TabIndex = 20
        Me.lblUsersRed.Tag = "69"
        Me.lblUsersRed.Text = "Users without permission"
        '
        'lblUsersGreen
        '
        Me.lblUsersGreen.AutoSize = True
        Me.lblUsersGreen.ForeColor = System.Drawing.Color.Green
        Me.lblUsersGreen.Location = New System.Drawing.Point(13, 9)
        Me.lblUsersGreen.Name = "lblUsersGreen"
        Me.lblUsersGreen.Size = New System.Drawing.Size(104, 13)
        Me.lblUsersGreen.TabIndex = 19
        Me.lblUsersGreen.Tag = "68"
        Me.lblUsersGreen.Text = "Users with permissin"
        '
        'btRemove
        '
        Me.btRemove.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btRemove.Location = New System.Drawing.Point(199, 120)
        Me.btRemove.Name = "btRemove"
        Me.btRemove.Size = New System.Drawing.Size(31, 25)
        Me.btRemove.TabIndex = 18
        Me.btRemove.Text = ">"
        Me.btRemove.UseVisualStyleBackColor = True
        '
        'btAdd
        '
        Me.btAdd.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btAdd.Location = New System.Drawing.Point(199, 89)
        Me.btAdd.Name = "btAdd"
        Me.btAdd.Size = New System.Drawing.Size(31, 25)
        Me.btAdd.TabIndex = 17
        Me.btAdd.Text = "<"
        Me.btAdd.UseVisualStyleBackColor = True
        '
        'lstUsers
        '
        Me.lstUsers.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstUsers.FormattingEnabled = True
        Me.lstUsers.HorizontalScrollbar = True
        Me.lstUsers.Location = New System.Drawing.Point(236, 25)
        Me.lstUsers.Name = "lstUsers"
        Me.lstUsers.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstUsers.Size = New System.Drawing.Size(142, 247)
        Me.lstUsers.Sorted = True
        Me.lstUsers.TabIndex = 16
        Me.lstUsers.TabStop = False
        '
        'Panel
        '
        Me.Panel.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.Panel.Controls.Add(Me.dgUsers)
        Me.Panel.Controls.Add(Me.lblUsersRed)
        Me.Panel.Controls.Add(Me.lblUsersGreen)
        Me.Panel.Controls.Add(Me.btRemove)
        Me.Panel.Controls.Add(Me.btAdd)
        Me.Panel.Controls.Add(Me.lstUsers)
        Me.Panel.Location = New System.Drawing.Point(222, 12)
        Me.Panel.Name = "Panel"
        Me.Panel.Size = New System.Drawing.Size(387, 285)
        Me.Panel.TabIndex = 21
        '
        'dgUsers
        '
        Me.dgUsers.AllowUserToAddRows = False
        Me.dgUsers.AllowUserToDeleteRows = False
        Me.dgUsers.AllowUserToResizeColumns = False
        Me.dgUsers.AllowUserToResizeRows = False
        Me.dgUsers.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgUsers.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgUsers.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgUsers.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgUsers.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgUsers.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgUsers.Location = New System.Drawing.Point(16, 25)
        Me.dgUsers.Name = "dgUsers"
        Me.dgUsers.RowHeadersVisible = False
        Me.dgUsers.RowHeadersWidth = 20
        Me.dgUsers.RowTemplate.Height = 18
        Me.dgUsers.Size = New System.Drawing.Size(180, 247)
        Me.dgUsers.TabIndex = 21
        '
        'btResetPermissions
        '
        Me.btResetPermissions.Location = New System.Drawing.Point(235, 303)
        Me.btResetPermissions.Name = "btResetPermissions"
        Me.btResetPermissions.Size = New System.Drawing.Size(159, 25)
        Me.btResetPermissions.TabIndex = 25
        Me.btResetPermissions.Tag = "104"
        Me.btResetPermissions.Text = "Reset permissions"
        Me.btResetPermissions.UseVisualStyleBackColor = True
        '
        'imgHelp
        '
        Me.imgHelp.Image = CType(resources.GetObject("imgHelp.Image"), System.Drawing.Image)
        Me.imgHelp.Location = New System.Drawing.Point(180, 0)
        Me.imgHelp.Name = "imgHelp"
        Me.imgHelp.Size = New System.Drawing.Size(27, 27)
        Me.imgHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgHelp.TabIndex = 32
        Me.imgHelp.TabStop = False
        '
        'frWorkgroups
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(616, 336)
        Me.ControlBox = False
        Me.Controls.Add(Me.imgHelp)
        Me.Controls.Add(Me.btResetPermissions)
        Me.Controls.Add(Me.Panel)
        Me.Controls.Add(Me.dgWorkgroups)
        Me.Controls.Add(Me.lblWorkgroup)
        Me.Controls.Add(Me.btDelete)
        Me.Controls.Add(Me.btClose)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frWorkgroups"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "103"
        Me.Text = "frWorkgroups"
        CType(Me.dgWorkgroups, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel.ResumeLayout(False)
        Me.Panel.PerformLayout()
        CType(Me.dgUsers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgHelp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btClose As System.Windows.Forms.Button
    Friend WithEvents btDelete As System.Windows.Forms.Button
    Friend WithEvents lblWorkgroup As System.Windows.Forms.Label
    Friend WithEvents dgWorkgroups As System.Windows.Forms.DataGridView
    Friend WithEvents lblUsersRed As System.Windows.Forms.Label
    Friend WithEvents lblUsersGreen As System.Windows.Forms.Label
    Friend WithEvents btRemove As System.Windows.Forms.Button
    Friend WithEvents btAdd As System.Windows.Forms.Button
    Friend WithEvents lstUsers As System.Windows.Forms.ListBox
    Friend WithEvents Panel As System.Windows.Forms.Panel
    Friend WithEvents dgUsers As System.Windows.Forms.DataGridView
    Friend WithEvents btResetPermissions As System.Windows.Forms.Button
    Friend WithEvents imgHelp As System.Windows.Forms.PictureBox
End Class
