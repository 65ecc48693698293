<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frDocTemplateUpdate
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frDocTemplateUpdate))
        Me.btOpen = New System.Windows.Forms.Button()
        Me.btClose = New System.Windows.Forms.Button()
        Me.cmbCategory = New System.Windows.Forms.ComboBox()
        Me.cmbDateStyle = New System.Windows.Forms.ComboBox()
        Me.txtTemplateName = New System.Windows.Forms.TextBox()
        Me.cmbTemplateType = New System.Windows.Forms.ComboBox()
        Me.lblCategory = New System.Windows.Forms.Label()
        Me.lblDateStyle = New System.Windows.Forms.Label()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.lblTemplateType = New System.Windows.Forms.Label()
        Me.btCreateBookmarks = New System.Windows.Forms.Button()
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.lblHeader = New System.Windows.Forms.Label()
        Me.btCancel = New System.Windows.Forms.Button()
        Me.imgHelp = New System.Windows.Forms.PictureBox()
        CType(Me.imgHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btOpen
        '
        Me.btOpen.Location = New System.Drawing.Point(12, 152)
        Me.btOpen.Name = "btOpen"
        Me.btOpen.Size = New System.Drawing.Size(111, 25)
        Me.btOpen.TabIndex = 0
        Me.btOpen.Tag = "81"
        Me.btOpen.Text = "Open Template"
        Me.btOpen.UseVisualStyleBackColor = True
        '
        'btClose
        '
        Me.btClose.Location = New System.Drawing.Point(254, 152)
        Me.btClose.Name = "btClose"
        Me.btClose.Size = New System.Drawing.Size(66, 25)
        Me.btClose.TabIndex = 1
        Me.btClose.Tag = "80"
        Me.btClose.Text = "Save"
        Me.btClose.UseVisualStyleBackColor = True
        '
        'cmbCategory
        '
        Me.cmbCategory.FormattingEnabled = True
        Me.cmbCategory.Location = New System.Drawing.Point(12, 108)
        Me.cmbCategory.Name = "cmbCategory"
        Me.cmbCategory.Size = New System.Drawing.Size(166, 21)
        Me.cmbCategory.TabIndex = 2
        '
        'cmbDateStyle
        '
        Me.cmbDateStyle.FormattingEnabled = True
        Me.cmbDateStyle.Items.AddRange(New Object() {"Short", "Long"})
        Me.cmbDateStyle.Location = New System.Drawing.Point(198, 108)
        Me.cmbDateStyle.Name = "cmbDateStyle"
        Me.cmbDateStyle.Size = New System.Drawing.Size(81, 21)
        Me.cmbDateStyle.TabIndex = 3
        '
        'txtTemplateName
        '
        Me.txtTemplateName.Location = New System.Drawing.Point(12, 64)
        Me.txtTemplateName.Name = "txtTemplateName"
        Me.txtTemplateName.Size = New System.Drawing.Size(383, 21)
        Me.txtTemplateName.TabIndex = 4
        '
        'cmbTemplateType
        '
        Me.cmbTemplateType.FormattingEnabled = True
        Me.cmbTemplateType.Items.AddRange(New Object() {"Word", "Excel", "PowerPoint"})
        Me.cmbTemplateType.Location = New System.Drawing.Point(307, 108)
        Me.cmbTemplateType.Name = "cmbTemplateType"
        Me.cmbTemplateType.Size = New System.Drawing.Size(87, 21)
        Me.cmbTemplateType.TabIndex = 5
        '
        'lblCategory
        '
        Me.lblCategory.AutoSize = True
        Me.lblCategory.ForeColor = System.Drawing.Color.Blue
        Me.lblCategory.Location = New System.Drawing.Point(12, 92)
        Me.lblCategory.Name = "lblCategory"
        Me.lblCategory.Size = New System.Drawing.Size(50, 13)
        Me.lblCategory.TabIndex = 6
        Me.lblCategory.Tag = "71"
        Me.lblCategory.Text = "category"
        '
        'lblDateStyle
        '
        Me.lblDateStyle.AutoSize = True
        Me.lblDateStyle.ForeColor = System.Drawing.Color.Blue
        Me.lblDateStyle.Location = New System.Drawing.Point(195, 92)
        Me.lblDateStyle.Name = "lblDateStyle"
        Me.lblDateStyle.Size = New System.Drawing.Size(29, 13)
        Me.lblDateStyle.TabIndex = 7
        Me.lblDateStyle.Tag = "77"
        Me.lblDateStyle.Text = "date"
        '
        'lblDescription
        '
        Me.lblDescription.AutoSize = True
        Me.lblDescription.ForeColor = System.Drawing.Color.Blue
        Me.lblDescription.Location = New System.Drawing.Point(12, 48)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(59, 13)
        Me.lblDescription.TabIndex = 8
        Me.lblDescription.Tag = "38"
        Me.lblDescription.Text = "description"
        '
        'lblTemplateType
        '
        Me.lblTemplateType.AutoSize = True
        Me.lblTemplateType.ForeColor = System.Drawing.Color.Blue
        Me.lblTemplateType.Location = New System.Drawing.Point(308, 92)
        Me.lblTemplateType.Name = "lblTemplateType"
        Me.lblTemplateType.Size = New System.Drawing.Size(29, 13)
        Me.lblTemplateType.TabIndex = 9
        Me.lblTemplateType.Tag = "87"
        Me.lblTemplateType.Text = "type"
        '
        'btCreateBookmarks
        '
        Me.btCreateBookmarks.Location = New System.Drawing.Point(133, 152)
        Me.btCreateBookmarks.Name = "btCreateBookmarks"
        Me.btCreateBookmarks.Size = New System.Drawing.Size(111, 25)
        Me.btCreateBookmarks.TabIndex = 10
        Me.btCreateBookmarks.Tag = "79"
        Me.btCreateBookmarks.Text = "Create Bookmarks"
        Me.btCreateBookmarks.UseVisualStyleBackColor = True
        '
        'OpenFileDialog
        '
        Me.OpenFileDialog.FileName = "OpenFileDialog1"
        '
        'lblHeader
        '
        Me.lblHeader.AutoSize = True
        Me.lblHeader.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblHeader.ForeColor = System.Drawing.Color.Blue
        Me.lblHeader.Location = New System.Drawing.Point(10, 9)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(64, 23)
        Me.lblHeader.TabIndex = 11
        Me.lblHeader.Text = "Label1"
        '
        'btCancel
        '
        Me.btCancel.Location = New System.Drawing.Point(330, 152)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(65, 25)
        Me.btCancel.TabIndex = 12
        Me.btCancel.Tag = "106"
        Me.btCancel.Text = "Cancel"
        Me.btCancel.UseVisualStyleBackColor = True
        '
        'imgHelp
        '
        Me.imgHelp.Image = CType(resources.GetObject("imgHelp.Image"), System.Drawing.Image)
        Me.imgHelp.Location = New System.Drawing.Point(377, -1)
        Me.imgHelp.Name = "imgHelp"
        Me.imgHelp.Size = New System.Drawing.Size(27, 27)
        Me.imgHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgHelp.TabIndex = 134
        Me.imgHelp.TabStop = False
        '
        'frDocTemplateUpdate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(404, 182)
        Me.ControlBox = False
        Me.Controls.Add(Me.imgHelp)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.lblHeader)
        Me.Controls.Add(Me.btCreateBookmarks)
        Me.Controls.Add(Me.lblTemplateType)
        Me.Controls.Add(Me.lblDescription)
        Me.Controls.Add(Me.lblDateStyle)
        Me.Controls.Add(Me.lblCategory)
        Me.Controls.Add(Me.cmbTemplateType)
        Me.Controls.Add(Me.txtTemplateName)
        Me.Controls.Add(Me.cmbDateStyle)
        Me.Controls.Add(Me.cmbCategory)
        Me.Controls.Add(Me.btClose)
        Me.Controls.Add(Me.btOpen)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frDocTemplateUpdate"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "New / Upadte"
        CType(Me.imgHelp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btOpen As System.Windows.Forms.Button
    Friend WithEvents btClose As System.Windows.Forms.Button
    Friend WithEvents cmbCategory As System.Windows.Forms.ComboBox
    Friend WithEvents cmbDateStyle As System.Windows.Forms.ComboBox
    Friend WithEvents txtTemplateName As System.Windows.Forms.TextBox
    Friend WithEvents cmbTemplateType As System.Windows.Forms.ComboBox
    Friend WithEvents lblCategory As System.Windows.Forms.Label
    Friend WithEvents lblDateStyle As System.Windows.Forms.Label
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents lblTemplateType As System.Windows.Forms.Label
    Friend WithEvents btCreateBookmarks As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents imgHelp As System.Windows.Forms.PictureBox
End Class
