<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frLinkedDocs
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frLinkedDocs))
        Me.dgDocVersions = New System.Windows.Forms.DataGridView()
        Me.btOpenDoc = New System.Windows.Forms.Button()
        Me.btClose = New System.Windows.Forms.Button()
        Me.lblHeader = New System.Windows.Forms.Label()
        Me.btDelete = New System.Windows.Forms.Button()
        Me.btRename = New System.Windows.Forms.Button()
        Me.btSend = New System.Windows.Forms.Button()
        Me.imgHelp = New System.Windows.Forms.PictureBox()
        Me.btSign = New System.Windows.Forms.Button()
        Me.lblLastModified = New System.Windows.Forms.Label()
        CType(Me.dgDocVersions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgDocVersions
        '
        Me.dgDocVersions.AllowUserToAddRows = False
        Me.dgDocVersions.AllowUserToDeleteRows = False
        Me.dgDocVersions.AllowUserToResizeColumns = False
        Me.dgDocVersions.AllowUserToResizeRows = False
        Me.dgDocVersions.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgDocVersions.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgDocVersions.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.ActiveCaption
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgDocVersions.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgDocVersions.ColumnHeadersHeight = 25
        Me.dgDocVersions.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgDocVersions.Location = New System.Drawing.Point(9, 33)
        Me.dgDocVersions.Name = "dgDocVersions"
        Me.dgDocVersions.ReadOnly = True
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgDocVersions.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgDocVersions.RowHeadersVisible = False
        Me.dgDocVersions.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgDocVersions.Size = New System.Drawing.Size(582, 247)
        Me.dgDocVersions.TabIndex = 0
        Me.dgDocVersions.TabStop = False
        '
        'btOpenDoc
        '
        Me.btOpenDoc.Location = New System.Drawing.Point(8, 309)
        Me.btOpenDoc.Name = "btOpenDoc"
        Me.btOpenDoc.Size = New System.Drawing.Size(86, 25)
        Me.btOpenDoc.TabIndex = 1
        Me.btOpenDoc.Tag = "171"
        Me.btOpenDoc.Text = "Open Doc"
        Me.btOpenDoc.UseVisualStyleBackColor = True
        '
        'btClose
        '
        Me.btClose.Location = New System.Drawing.Point(504, 309)
        Me.btClose.Name = "btClose"
        Me.btClose.Size = New System.Drawing.Size(86, 25)
        Me.btClose.TabIndex = 2
        Me.btClose.Tag = "29"
        Me.btClose.Text = "Close"
        Me.btClose.UseVisualStyleBackColor = True
        '
        'lblHeader
        '
        Me.lblHeader.AutoSize = True
        Me.lblHeader.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblHeader.ForeColor = System.Drawing.Color.Blue
        Me.lblHeader.Location = New System.Drawing.Point(9, 4)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(164, 23)
        Me.lblHeader.TabIndex = 3
        Me.lblHeader.Tag = "173"
        Me.lblHeader.Text = "Linked Documents"
        '
        'btDelete
        '
        Me.btDelete.Location = New System.Drawing.Point(97, 309)
        Me.btDelete.Name = "btDelete"
        Me.btDelete.Size = New System.Drawing.Size(86, 25)
        Me.btDelete.TabIndex = 4
        Me.btDelete.Tag = "54"
        Me.btDelete.Text = "Delete"
        Me.btDelete.UseVisualStyleBackColor = True
        '
        'btRename
        '
        Me.btRename.Location = New System.Drawing.Point(187, 309)
        Me.btRename.Name = "btRename"
        Me.btRename.Size = New System.Drawing.Size(86, 25)
        Me.btRename.TabIndex = 5
        Me.btRename.Tag = "52"
        Me.btRename.Text = "Rename"
        Me.btRename.UseVisualStyleBackColor = True
        '
        'btSend
        '
        Me.btSend.Location = New System.Drawing.Point(277, 309)
        Me.btSend.Name = "btSend"
        Me.btSend.Size = New System.Drawing.Size(86, 25)
        Me.btSend.TabIndex = 6
        Me.btSend.Tag = "172"
        Me.btSend.Text = "Send..."
        Me.btSend.UseVisualStyleBackColor = True
        '
        'imgHelp
        '
        Me.imgHelp.Image = CType(resources.GetObject("imgHelp.Image"), System.Drawing.Image)
        Me.imgHelp.Location = New System.Drawing.Point(574, 0)
        Me.imgHelp.Name = "imgHelp"
        Me.imgHelp.Size = New System.Drawing.Size(27, 27)
        Me.imgHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgHelp.TabIndex = 134
        Me.imgHelp.TabStop = False
        '
        'btSign
        '
        Me.btSign.Location = New System.Drawing.Point(369, 309)
        Me.btSign.Name = "btSign"
        Me.btSign.Size = New System.Drawing.Size(109, 25)
        Me.btSign.TabIndex = 135
        Me.btSign.Tag = "333"
        Me.btSign.Text = "Sign Digitally"
        Me.btSign.UseVisualStyleBackColor = True
        Me.btSign.Visible = False
        '
        'lblLastModified
        '
        Me.lblLastModified.AutoSize = True
        Me.lblLastModified.ForeColor = System.Drawing.Color.Blue
        Me.lblLastModified.Location = New System.Drawing.Point(12, 283)
        Me.lblLastModified.Name = "lblLastModified"
        Me.lblLastModified.Size = New System.Drawing.Size(38, 13)
        Me.lblLastModified.TabIndex = 136
        Me.lblLastModified.Text = "Label1"
        '
        'frLinkedDocs
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(600, 337)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblLastModified)
        Me.Controls.Add(Me.btSign)
        Me.Controls.Add(Me.imgHelp)
        Me.Controls.Add(Me.btSend)
        Me.Controls.Add(Me.btRename)
        Me.Controls.Add(Me.btDelete)
        Me.Controls.Add(Me.lblHeader)
        Me.Controls.Add(Me.btClose)
        Me.Controls.Add(Me.btOpenDoc)
        Me.Controls.Add(Me.dgDocVersions)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frLinkedDocs"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Tag = "173"
        Me.Text = "frLinkedDocs"
        CType(Me.dgDocVersions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgHelp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents dgDocVersions As System.Windows.Forms.DataGridView
    Friend WithEvents btOpenDoc As System.Windows.Forms.Button
    Friend WithEvents btClose As System.Windows.Forms.Button
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents btDelete As System.Windows.Forms.Button
    Friend WithEvents btRename As System.Windows.Forms.Button
    Friend WithEvents btSend As System.Windows.Forms.Button
    Friend WithEvents imgHelp As System.Windows.Forms.PictureBox
    Friend WithEvents btSign As System.Windows.Forms.Button
    Friend WithEvents lblLastModified As System.Windows.Forms.Label
End Class
