<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frClassifications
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frClassifications))
        Me.dgClassifications = New System.Windows.Forms.DataGridView()
        Me.lblClassifications = New System.Windows.Forms.Label()
        Me.btDelete = New System.Windows.Forms.Button()
        Me.btClose = New System.Windows.Forms.Button()
        Me.imgHelp = New System.Windows.Forms.PictureBox()
        Me.cmbWorkgroups = New System.Windows.Forms.ComboBox()
        Me.lblWG = New System.Windows.Forms.Label()
        Me.cmbSection = New System.Windows.Forms.ComboBox()
        CType(Me.dgClassifications, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgClassifications
        '
        Me.dgClassifications.AllowUserToDeleteRows = False
        Me.dgClassifications.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgClassifications.BackgroundColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgClassifications.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgClassifications.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgClassifications.Location = New System.Drawing.Point(8, 56)
        Me.dgClassifications.MultiSelect = False
        Me.dgClassifications.Name = "dgClassifications"
        Me.dgClassifications.RowHeadersVisible = False
        Me.dgClassifications.RowHeadersWidth = 25
        Me.dgClassifications.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgClassifications.Size = New System.Drawing.Size(333, 294)
        Me.dgClassifications.TabIndex = 7
        Me.dgClassifications.TabStop = False
        '
        'lblClassifications
        '
        Me.lblClassifications.AutoSize = True
        Me.lblClassifications.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblClassifications.ForeColor = System.Drawing.Color.Blue
        Me.lblClassifications.Location = New System.Drawing.Point(4, 7)
        Me.lblClassifications.Name = "lblClassifications"
        Me.lblClassifications.Size = New System.Drawing.Size(123, 23)
        Me.lblClassifications.TabIndex = 6
        Me.lblClassifications.Tag = "58"
        Me.lblClassifications.Text = "Classifications"
        '
        'btDelete
        '
        Me.btDelete.Location = New System.Drawing.Point(8, 356)
        Me.btDelete.Name = "btDelete"
        Me.btDelete.Size = New System.Drawing.Size(73, 25)
        Me.btDelete.TabIndex = 5
        Me.btDelete.Tag = "54"
        Me.btDelete.Text = "Delete"
        Me.btDelete.UseVisualStyleBackColor = True
        '
        'btClose
        '
        Me.btClose.Location = New System.Drawing.Point(268, 356)
        Me.btClose.Name = "btClose"
        Me.btClose.Size = New System.Drawing.Size(73, 25)
        Me.btClose.TabIndex = 4
        Me.btClose.Tag = "29"
        Me.btClose.Text = "Close"
        Me.btClose.UseVisualStyleBackColor = True
        '
        'imgHelp
        '
        Me.imgHelp.Image = CType(resources.GetObject("imgHelp.Image"), System.Drawing.Image)
        Me.imgHelp.Location = New System.Drawing.Point(319, 0)
        Me.imgHelp.Name = "imgHelp"
        Me.imgHelp.Size = New System.Drawing.Size(27, 27)
        Me.imgHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgHelp.TabIndex = 131
        Me.imgHelp.TabStop = False
        '
        'cmbWorkgroups
        '
        Me.cmbWorkgroups.FormattingEnabled = True
        Me.cmbWorkgroups.Location = New System.Drawing.Point(151, 29)
        Me.cmbWorkgroups.Name = "cmbWorkgroups"
        Me.cmbWorkgroups.Size = New System.Drawing.Size(190, 21)
        Me.cmbWorkgroups.TabIndex = 132
        '
        'lblWG
        '
        Me.lblWG.AutoSize = True
        Me.lblWG.ForeColor = System.Drawing.Color.Blue
        Me.lblWG.Location = New System.Drawing.Point(151, 14)
        Me.lblWG.Name = "lblWG"
        Me.lblWG.Size = New System.Drawing.Size(58, 13)
        Me.lblWG.TabIndex = 133
        Me.lblWG.Tag = "103"
        Me.lblWG.Text = "workgroup"
        '
        'cmbSection
        '
        Me.cmbSection.FormattingEnabled = True
        Me.cmbSection.Location = New System.Drawing.Point(87, 359)
        Me.cmbSection.Name = "cmbSection"
        Me.cmbSection.Size = New System.Drawing.Size(175, 21)
        Me.cmbSection.TabIndex = 134
        '
        'frClassifications
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(350, 388)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmbSection)
        Me.Controls.Add(Me.lblWG)
        Me.Controls.Add(Me.cmbWorkgroups)
        Me.Controls.Add(Me.imgHelp)
        Me.Controls.Add(Me.dgClassifications)
        Me.Controls.Add(Me.lblClassifications)
        Me.Controls.Add(Me.btDelete)
        Me.Controls.Add(Me.btClose)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frClassifications"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "58"
        Me.Text = "frClassifications"
        CType(Me.dgClassifications, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgHelp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgClassifications As System.Windows.Forms.DataGridView
    Friend WithEvents lblClassifications As System.Windows.Forms.Label
    Friend WithEvents btDelete As System.Windows.Forms.Button
    Friend WithEvents btClose As System.Windows.Forms.Button
    Friend WithEvents imgHelp As System.Windows.Forms.PictureBox
    Friend WithEvents cmbWorkgroups As System.Windows.Forms.ComboBox
    Friend WithEvents lblWG As System.Windows.Forms.Label
    Friend WithEvents cmbSection As System.Windows.Forms.ComboBox
End Class
