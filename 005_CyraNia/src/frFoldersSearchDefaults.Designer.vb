<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frFoldersSearchDefaults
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frFoldersSearchDefaults))
        Me.btClose = New System.Windows.Forms.Button()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.chkDocType = New System.Windows.Forms.CheckBox()
        Me.chkFolder = New System.Windows.Forms.CheckBox()
        Me.chkCabinet = New System.Windows.Forms.CheckBox()
        Me.chkAutoSizeRow = New System.Windows.Forms.CheckBox()
        Me.cmbCabinet = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtPeriod = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chkShowSubfolders = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'btClose
        '
        Me.btClose.Location = New System.Drawing.Point(139, 293)
        Me.btClose.Name = "btClose"
        Me.btClose.Size = New System.Drawing.Size(72, 23)
        Me.btClose.TabIndex = 4
        Me.btClose.Tag = "29"
        Me.btClose.Text = "Close"
        Me.btClose.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.ForeColor = System.Drawing.Color.Blue
        Me.Label20.Location = New System.Drawing.Point(19, 200)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(78, 13)
        Me.Label20.TabIndex = 45
        Me.Label20.Tag = "337"
        Me.Label20.Text = "Remember last"
        '
        'chkDocType
        '
        Me.chkDocType.AutoSize = True
        Me.chkDocType.ForeColor = System.Drawing.Color.Blue
        Me.chkDocType.Location = New System.Drawing.Point(20, 268)
        Me.chkDocType.Name = "chkDocType"
        Me.chkDocType.Size = New System.Drawing.Size(101, 17)
        Me.chkDocType.TabIndex = 44
        Me.chkDocType.Tag = "189"
        Me.chkDocType.Text = "Document Type"
        Me.chkDocType.UseVisualStyleBackColor = True
        '
        'chkFolder
        '
        Me.chkFolder.AutoSize = True
        Me.chkFolder.ForeColor = System.Drawing.Color.Blue
        Me.chkFolder.Location = New System.Drawing.Point(20, 245)
        Me.chkFolder.Name = "chkFolder"
        Me.chkFolder.Size = New System.Drawing.Size(56, 17)
        Me.chkFolder.TabIndex = 43
        Me.chkFolder.Tag = "140"
        Me.chkFolder.Text = "Folder"
        Me.chkFolder.UseVisualStyleBackColor = True
        '
        'chkCabinet
        '
        Me.chkCabinet.AutoSize = True
        Me.chkCabinet.ForeColor = System.Drawing.Color.Blue
        Me.chkCabinet.Location = New System.Drawing.Point(20, 222)
        Me.chkCabinet.Name = "chkCabinet"
        Me.chkCabinet.Size = New System.Drawing.Size(63, 17)
        Me.chkCabinet.TabIndex = 42
        Me.chkCabinet.Tag = "170"
        Me.chkCabinet.Text = "Cabinet"
        Me.chkCabinet.UseVisualStyleBackColor = True
        '
        'chkAutoSizeRow
        '
        Me.chkAutoSizeRow.AutoSize = True
        Me.chkAutoSizeRow.ForeColor = System.Drawing.Color.Blue
        Me.chkAutoSizeRow.Location = New System.Drawing.Point(17, 135)
        Me.chkAutoSizeRow.Name = "chkAutoSizeRow"
        Me.chkAutoSizeRow.Size = New System.Drawing.Size(124, 17)
        Me.chkAutoSizeRow.TabIndex = 41
        Me.chkAutoSizeRow.Tag = "339"
        Me.chkAutoSizeRow.Text = "Auto size row height"
        Me.chkAutoSizeRow.UseVisualStyleBackColor = True
        '
        'cmbCabinet
        '
        Me.cmbCabinet.FormattingEnabled = True
        Me.cmbCabinet.Location = New System.Drawing.Point(17, 106)
        Me.cmbCabinet.Name = "cmbCabinet"
        Me.cmbCabinet.Size = New System.Drawing.Size(191, 21)
        Me.cmbCabinet.Sorted = True
        Me.cmbCabinet.TabIndex = 39
        Me.cmbCabinet.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(17, 90)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(82, 13)
        Me.Label1.TabIndex = 40
        Me.Label1.Tag = "170"
        Me.Label1.Text = "Default Cabinet"
        '
        'txtPeriod
        '
        Me.txtPeriod.Location = New System.Drawing.Point(161, 59)
        Me.txtPeriod.Name = "txtPeriod"
        Me.txtPeriod.Size = New System.Drawing.Size(47, 21)
        Me.txtPeriod.TabIndex = 37
        Me.txtPeriod.TabStop = False
        Me.txtPeriod.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(17, 62)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(118, 13)
        Me.Label2.TabIndex = 38
        Me.Label2.Tag = "167"
        Me.Label2.Text = "Search period - months"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(8, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(116, 19)
        Me.Label3.TabIndex = 46
        Me.Label3.Tag = "338"
        Me.Label3.Text = "Search defaults"
        '
        'chkShowSubfolders
        '
        Me.chkShowSubfolders.AutoSize = True
        Me.chkShowSubfolders.ForeColor = System.Drawing.Color.Blue
        Me.chkShowSubfolders.Location = New System.Drawing.Point(17, 158)
        Me.chkShowSubfolders.Name = "chkShowSubfolders"
        Me.chkShowSubfolders.Size = New System.Drawing.Size(183, 17)
        Me.chkShowSubfolders.TabIndex = 47
        Me.chkShowSubfolders.Tag = "335"
        Me.chkShowSubfolders.Text = "Always show subfolder's content"
        Me.chkShowSubfolders.UseVisualStyleBackColor = True
        '
        'frFoldersSearchDefaults
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(225, 330)
        Me.ControlBox = False
        Me.Controls.Add(Me.chkShowSubfolders)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.chkDocType)
        Me.Controls.Add(Me.chkFolder)
        Me.Controls.Add(Me.chkCabinet)
        Me.Controls.Add(Me.chkAutoSizeRow)
        Me.Controls.Add(Me.cmbCabinet)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtPeriod)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btClose)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frFoldersSearchDefaults"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Tag = "169"
        Me.Text = "Folder search defaults"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btClose As System.Windows.Forms.Button
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents chkDocType As System.Windows.Forms.CheckBox
    Friend WithEvents chkFolder As System.Windows.Forms.CheckBox
    Friend WithEvents chkCabinet As System.Windows.Forms.CheckBox
    Friend WithEvents chkAutoSizeRow As System.Windows.Forms.CheckBox
    Friend WithEvents cmbCabinet As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtPeriod As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkShowSubfolders As System.Windows.Forms.CheckBox
End Class
