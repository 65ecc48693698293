<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frWorkgroupPermissions
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        Try
            If Disposing Then
                If Not components Is Nothing Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(Disposing)
        End Try
    End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
    Friend WithEvents btClose As System.Windows.Forms.Button
    Friend WithEvents lblUsersRed As System.Windows.Forms.Label
    Friend WithEvents lblUsersGreen As System.Windows.Forms.Label
    Friend WithEvents btRemove As System.Windows.Forms.Button
    Friend WithEvents btAdd As System.Windows.Forms.Button
    Friend WithEvents lstWrgrp As System.Windows.Forms.ListBox
    Friend WithEvents lblUserName As System.Windows.Forms.Label
    Friend WithEvents btResetPermissions As System.Windows.Forms.Button
    Friend WithEvents dgWrgrp As System.Windows.Forms.DataGridView
    Friend WithEvents txtUserID As System.Windows.Forms.TextBox
    Friend WithEvents imgHelp As System.Windows.Forms.PictureBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frWorkgroupPermissions))
        Me.btClose = New System.Windows.Forms.Button()
        Me.lblUsersRed = New System.Windows.Forms.Label()
        Me.lblUsersGreen = New System.Windows.Forms.Label()
        Me.btRemove = New System.Windows.Forms.Button()
        Me.btAdd = New System.Windows.Forms.Button()
        Me.lstWrgrp = New System.Windows.Forms.ListBox()
        Me.lblUserName = New System.Windows.Forms.Label()
        Me.btResetPermissions = New System.Windows.Forms.Button()
        Me.dgWrgrp = New System.Windows.Forms.DataGridView()
        Me.txtUserID = New System.Windows.Forms.TextBox()
        Me.imgHelp = New System.Windows.Forms.PictureBox()
        CType(Me.dgWrgrp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btClose
        '
        Me.btClose.Location = New System.Drawing.Point(306, 279)
        Me.btClose.Name = "btClose"
        Me.btClose.Size = New System.Drawing.Size(73, 27)
        Me.btClose.TabIndex = 0
        Me.btClose.Tag = "29"
        Me.btClose.Text = "close"
        Me.btClose.UseVisualStyleBackColor = True
        '
        'lblUsersRed
        '
        Me.lblUsersRed.AutoSize = True
        Me.lblUsersRed.ForeColor = System.Drawing.Color.Red
        Me.lblUsersRed.Location = New System.Drawing.Point(234, 36)
        Me.lblUsersRed.Name = "lblUsersRed"
        Me.lblUsersRed.Size = New System.Drawing.Size(96, 13)
        Me.lblUsersRed.TabIndex = 26
        Me.lblUsersRed.Tag = "109"
        Me.lblUsersRed.Text = "without permission"
        '
        'lblUsersGreen
        '
        Me.lblUsersGreen.AutoSize = True
        Me.lblUsersGreen.ForeColor = System.Drawing.Color.Green
        Me.lblUsersGreen.Location = New System.Drawing.Point(14, 36)
        Me.lblUsersGreen.Name = "lblUsersGreen"
        Me.lblUsersGreen.Size = New System.Drawing.Size(146, 13)
        Me.lblUsersGreen.TabIndex = 25
        Me.lblUsersGreen.Tag = "108"
        Me.lblUsersGreen.Text = "Workgroups with  perrmision "
        '
        'btRemove
        '
        Me.btRemove.Enabled = False
        Me.btRemove.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btRemove.Location = New System.Drawing.Point(200, 147)
        Me.btRemove.Name = "btRemove"
        Me.btRemove.Size = New System.Drawing.Size(31, 25)
        Me.btRemove.TabIndex = 24
        Me.btRemove.Text = ">"
        Me.btRemove.UseVisualStyleBackColor = True
        '
        'btAdd
        '
        Me.btAdd.Enabled = False
        Me.btAdd.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btAdd.Location = New System.Drawing.Point(200, 116)
        Me.btAdd.Name = "btAdd"
        Me.btAdd.Size = New System.Drawing.Size(31, 25)
        Me.btAdd.TabIndex = 23
        Me.btAdd.Text = "<"
        Me.btAdd.UseVisualStyleBackColor = True
        '
        'lstWrgrp
        '
        Me.lstWrgrp.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstWrgrp.FormattingEnabled = True
        Me.lstWrgrp.HorizontalScrollbar = True
        Me.lstWrgrp.Location = New System.Drawing.Point(237, 52)
        Me.lstWrgrp.Name = "lstWrgrp"
        Me.lstWrgrp.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstWrgrp.Size = New System.Drawing.Size(142, 221)
        Me.lstWrgrp.Sorted = True
        Me.lstWrgrp.TabIndex = 22
        Me.lstWrgrp.TabStop = False
        '
        'lblUserName
        '
        Me.lblUserName.AutoSize = True
        Me.lblUserName.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblUserName.ForeColor = System.Drawing.Color.Blue
        Me.lblUserName.Location = New System.Drawing.Point(14, 9)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(55, 19)
        Me.lblUserName.TabIndex = 28
        Me.lblUserName.Text = "Label1"
        Me.lblUserName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btResetPermissions
        '
        Me.btResetPermissions.Location = New System.Drawing.Point(14, 281)
        Me.btResetPermissions.Name = "btResetPermissions"
        Me.btResetPermissions.Size = New System.Drawing.Size(138, 25)
        Me.btResetPermissions.TabIndex = 29
        Me.btResetPermissions.Tag = "104"
        Me.btResetPermissions.Text = "Reset permissions"
        Me.btResetPermissions.UseVisualStyleBackColor = True
        Me.btResetPermissions.Visible = False
        '
        'dgWrgrp
        '
        Me.dgWrgrp.AllowUserToAddRows = False
        Me.dgWrgrp.AllowUserToDeleteRows = False
        Me.dgWrgrp.AllowUserToResizeColumns = False
        Me.dgWrgrp.AllowUserToResizeRows = False
        Me.dgWrgrp.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgWrgrp.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgWrgrp.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgWrgrp.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgWrgrp.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgWrgrp.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgWrgrp.Location = New System.Drawing.Point(14, 52)
        Me.dgWrgrp.Name = "dgWrgrp"
        Me.dgWrgrp.RowHeadersVisible = False
        Me.dgWrgrp.RowHeadersWidth = 20
        Me.dgWrgrp.RowTemplate.Height = 18
        Me.dgWrgrp.Size = New System.Drawing.Size(180, 221)
        Me.dgWrgrp.TabIndex = 30
        '
        'txtUserID
        '
        Me.txtUserID.Location = New System.Drawing.Point(237, 7)
        Me.txtUserID.Name = "txtUserID"
        Me.txtUserID.Size = New System.Drawing.Size(89, 21)
        Me.txtUserID.TabIndex = 31
        Me.txtUserID.Visible = False
        '
        'imgHelp
        '
        Me.imgHelp.Image = CType(resources.GetObject("imgHelp.Image"), System.Drawing.Image)
        Me.imgHelp.Location = New System.Drawing.Point(368, 0)
        Me.imgHelp.Name = "imgHelp"
        Me.imgHelp.Size = New System.Drawing.Size(27, 27)
        Me.imgHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgHelp.TabIndex = 134
        Me.imgHelp.TabStop = False
        '
        'frWorkgroupPermissions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(393, 313)
        Me.ControlBox = False
        Me.Controls.Add(Me.imgHelp)
        Me.Controls.Add(Me.txtUserID)
        Me.Controls.Add(Me.dgWrgrp)
        Me.Controls.Add(Me.btResetPermissions)
        Me.Controls.Add(Me.lblUserName)
        Me.Controls.Add(Me.lblUsersRed)
        Me.Controls.Add(Me.lblUsersGreen)
        Me.Controls.Add(Me.btRemove)
        Me.Controls.Add(Me.btAdd)
        Me.Controls.Add(Me.lstWrgrp)
        Me.Controls.Add(Me.btClose)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frWorkgroupPermissions"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "107"
        Me.Text = "frWorkgroupPermissions"
        CType(Me.dgWrgrp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgHelp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region 
End Class
