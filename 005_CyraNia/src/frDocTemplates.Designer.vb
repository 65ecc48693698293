<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frDocTemplates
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frDocTemplates))
        Me.dgDocTemplates = New System.Windows.Forms.DataGridView()
        Me.btClose = New System.Windows.Forms.Button()
        Me.lblHeader = New System.Windows.Forms.Label()
        Me.btDelete = New System.Windows.Forms.Button()
        Me.btUpdate = New System.Windows.Forms.Button()
        Me.btNew = New System.Windows.Forms.Button()
        Me.cmbCategory = New System.Windows.Forms.ComboBox()
        Me.btDuplicate = New System.Windows.Forms.Button()
        Me.btImport = New System.Windows.Forms.Button()
        Me.btCategories = New System.Windows.Forms.Button()
        Me.btOpen = New System.Windows.Forms.Button()
        Me.lblCategory = New System.Windows.Forms.Label()
        Me.imgHelp = New System.Windows.Forms.PictureBox()
        CType(Me.dgDocTemplates, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgDocTemplates
        '
        Me.dgDocTemplates.AllowUserToDeleteRows = False
        Me.dgDocTemplates.AllowUserToResizeColumns = False
        Me.dgDocTemplates.AllowUserToResizeRows = False
        Me.dgDocTemplates.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top _
            Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgDocTemplates.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgDocTemplates.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgDocTemplates.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgDocTemplates.Location = New System.Drawing.Point(12, 45)
        Me.dgDocTemplates.MultiSelect = False
        Me.dgDocTemplates.Name = "dgDocTemplates"
        Me.dgDocTemplates.RowHeadersWidth = 25
        Me.dgDocTemplates.Size = New System.Drawing.Size(695, 411)
        Me.dgDocTemplates.TabIndex = 0
        Me.dgDocTemplates.TabStop = False
        '
        'btClose
        '
        Me.btClose.Location = New System.Drawing.Point(633, 466)
        Me.btClose.Name = "btClose"
        Me.btClose.Size = New System.Drawing.Size(74, 25)
        Me.btClose.TabIndex = 1
        Me.btClose.TabStop = False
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
        Me.lblHeader.Size = New System.Drawing.Size(188, 23)
        Me.lblHeader.TabIndex = 2
        Me.lblHeader.Tag = "75"
        Me.lblHeader.Text = "Document Templates"
        '
        'btDelete
        '
        Me.btDelete.Enabled = False
        Me.btDelete.Location = New System.Drawing.Point(522, 466)
        Me.btDelete.Name = "btDelete"
        Me.btDelete.Size = New System.Drawing.Size(74, 25)
        Me.btDelete.TabIndex = 3
        Me.btDelete.TabStop = False
        Me.btDelete.Tag = "54"
        Me.btDelete.Text = "Delete"
        Me.btDelete.UseVisualStyleBackColor = True
        '
        'btUpdate
        '
        Me.btUpdate.Enabled = False
        Me.btUpdate.Location = New System.Drawing.Point(202, 466)
        Me.btUpdate.Name = "btUpdate"
        Me.btUpdate.Size = New System.Drawing.Size(74, 25)
        Me.btUpdate.TabIndex = 4
        Me.btUpdate.TabStop = False
        Me.btUpdate.Tag = "72"
        Me.btUpdate.Text = "Update"
        Me.btUpdate.UseVisualStyleBackColor = True
        '
        'btNew
        '
        Me.btNew.Location = New System.Drawing.Point(122, 466)
        Me.btNew.Name = "btNew"
        Me.btNew.Size = New System.Drawing.Size(74, 25)
        Me.btNew.TabIndex = 5
        Me.btNew.TabStop = False
        Me.btNew.Tag = "49"
        Me.btNew.Text = "New"
        Me.btNew.UseVisualStyleBackColor = True
        '
        'cmbCategory
        '
        Me.cmbCategory.FormattingEnabled = True
        Me.cmbCategory.Location = New System.Drawing.Point(249, 18)
        Me.cmbCategory.Name = "cmbCategory"
        Me.cmbCategory.Size = New System.Drawing.Size(138, 21)
        Me.cmbCategory.TabIndex = 6
        '
        'btDuplicate
        '
        Me.btDuplicate.Enabled = False
        Me.btDuplicate.Location = New System.Drawing.Point(282, 466)
        Me.btDuplicate.Name = "btDuplicate"
        Me.btDuplicate.Size = New System.Drawing.Size(74, 25)
        Me.btDuplicate.TabIndex = 7
        Me.btDuplicate.Tag = "53"
        Me.btDuplicate.Text = "Duplicate"
        Me.btDuplicate.UseVisualStyleBackColor = True
        '
        'btImport
        '
        Me.btImport.Location = New System.Drawing.Point(362, 466)
        Me.btImport.Name = "btImport"
        Me.btImport.Size = New System.Drawing.Size(74, 25)
        Me.btImport.TabIndex = 8
        Me.btImport.Tag = "19"
        Me.btImport.Text = "Impot"
        Me.btImport.UseVisualStyleBackColor = True
        '
        'btCategories
        '
        Me.btCategories.Location = New System.Drawing.Point(442, 466)
        Me.btCategories.Name = "btCategories"
        Me.btCategories.Size = New System.Drawing.Size(74, 25)
        Me.btCategories.TabIndex = 9
        Me.btCategories.Tag = "73"
        Me.btCategories.Text = "Categories"
        Me.btCategories.UseVisualStyleBackColor = True
        '
        'btOpen
        '
        Me.btOpen.Location = New System.Drawing.Point(12, 466)
        Me.btOpen.Name = "btOpen"
        Me.btOpen.Size = New System.Drawing.Size(74, 25)
        Me.btOpen.TabIndex = 10
        Me.btOpen.Tag = "74"
        Me.btOpen.Text = "Open"
        Me.btOpen.UseVisualStyleBackColor = True
        '
        'lblCategory
        '
        Me.lblCategory.AutoSize = True
        Me.lblCategory.ForeColor = System.Drawing.Color.Blue
        Me.lblCategory.Location = New System.Drawing.Point(249, 2)
        Me.lblCategory.Name = "lblCategory"
        Me.lblCategory.Size = New System.Drawing.Size(90, 13)
        Me.lblCategory.TabIndex = 11
        Me.lblCategory.Tag = "76"
        Me.lblCategory.Text = "select a category"
        '
        'imgHelp
        '
        Me.imgHelp.Image = CType(resources.GetObject("imgHelp.Image"), System.Drawing.Image)
        Me.imgHelp.Location = New System.Drawing.Point(693, 2)
        Me.imgHelp.Name = "imgHelp"
        Me.imgHelp.Size = New System.Drawing.Size(27, 27)
        Me.imgHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgHelp.TabIndex = 134
        Me.imgHelp.TabStop = False
        '
        'frDocTemplates
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(719, 498)
        Me.ControlBox = False
        Me.Controls.Add(Me.imgHelp)
        Me.Controls.Add(Me.lblCategory)
        Me.Controls.Add(Me.btOpen)
        Me.Controls.Add(Me.btCategories)
        Me.Controls.Add(Me.btImport)
        Me.Controls.Add(Me.btDuplicate)
        Me.Controls.Add(Me.cmbCategory)
        Me.Controls.Add(Me.btNew)
        Me.Controls.Add(Me.btUpdate)
        Me.Controls.Add(Me.btDelete)
        Me.Controls.Add(Me.lblHeader)
        Me.Controls.Add(Me.btClose)
        Me.Controls.Add(Me.dgDocTemplates)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frDocTemplates"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "75"
        Me.Text = "Document Templates"
        CType(Me.dgDocTemplates, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgHelp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgDocTemplates As System.Windows.Forms.DataGridView
    Friend WithEvents btClose As System.Windows.Forms.Button
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents btDelete As System.Windows.Forms.Button
    Friend WithEvents btUpdate As System.Windows.Forms.Button
    Friend WithEvents btNew As System.Windows.Forms.Button
    Friend WithEvents cmbCategory As System.Windows.Forms.ComboBox
    Friend WithEvents btDuplicate As System.Windows.Forms.Button
    Friend WithEvents btImport As System.Windows.Forms.Button
    Friend WithEvents btCategories As System.Windows.Forms.Button
    Friend WithEvents btOpen As System.Windows.Forms.Button
    Friend WithEvents lblCategory As System.Windows.Forms.Label
    Friend WithEvents imgHelp As System.Windows.Forms.PictureBox
End Class
