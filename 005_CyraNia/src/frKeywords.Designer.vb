<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frKeywords
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frKeywords))
        Me.TabCtrl = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.dgKeywords = New System.Windows.Forms.DataGridView()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.dgCategories = New System.Windows.Forms.DataGridView()
        Me.btDelete = New System.Windows.Forms.Button()
        Me.btClose = New System.Windows.Forms.Button()
        Me.lblKeywords = New System.Windows.Forms.Label()
        Me.cmbSelectCategory = New System.Windows.Forms.ComboBox()
        Me.lblSelectCategory = New System.Windows.Forms.Label()
        Me.txtID = New System.Windows.Forms.TextBox()
        Me.imgHelp = New System.Windows.Forms.PictureBox()
        Me.btSyncKeywords = New System.Windows.Forms.Button()
        Me.TabCtrl.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.dgKeywords, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.dgCategories, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabCtrl
        '
        Me.TabCtrl.Controls.Add(Me.TabPage1)
        Me.TabCtrl.Controls.Add(Me.TabPage2)
        Me.TabCtrl.ItemSize = New System.Drawing.Size(60, 20)
        Me.TabCtrl.Location = New System.Drawing.Point(4, 48)
        Me.TabCtrl.Name = "TabCtrl"
        Me.TabCtrl.Padding = New System.Drawing.Point(16, 3)
        Me.TabCtrl.RightToLeftLayout = True
        Me.TabCtrl.SelectedIndex = 0
        Me.TabCtrl.Size = New System.Drawing.Size(516, 317)
        Me.TabCtrl.TabIndex = 0
        Me.TabCtrl.TabStop = False
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.dgKeywords)
        Me.TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(508, 289)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Tag = "15"
        Me.TabPage1.Text = "Keywords"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'dgKeywords
        '
        Me.dgKeywords.AllowUserToDeleteRows = False
        Me.dgKeywords.BackgroundColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgKeywords.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgKeywords.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgKeywords.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgKeywords.Location = New System.Drawing.Point(3, 3)
        Me.dgKeywords.MultiSelect = False
        Me.dgKeywords.Name = "dgKeywords"
        Me.dgKeywords.RowHeadersWidth = 25
        Me.dgKeywords.Size = New System.Drawing.Size(502, 283)
        Me.dgKeywords.TabIndex = 0
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.dgCategories)
        Me.TabPage2.Location = New System.Drawing.Point(4, 24)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(508, 289)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Tag = "73"
        Me.TabPage2.Text = "Categories"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'dgCategories
        '
        Me.dgCategories.AllowUserToDeleteRows = False
        Me.dgCategories.BackgroundColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgCategories.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgCategories.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgCategories.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgCategories.Location = New System.Drawing.Point(3, 3)
        Me.dgCategories.MultiSelect = False
        Me.dgCategories.Name = "dgCategories"
        Me.dgCategories.RowHeadersWidth = 25
        Me.dgCategories.Size = New System.Drawing.Size(502, 283)
        Me.dgCategories.TabIndex = 0
        '
        'btDelete
        '
        Me.btDelete.Location = New System.Drawing.Point(11, 371)
        Me.btDelete.Name = "btDelete"
        Me.btDelete.Size = New System.Drawing.Size(73, 25)
        Me.btDelete.TabIndex = 3
        Me.btDelete.Tag = "54"
        Me.btDelete.Text = "Delete"
        Me.btDelete.UseVisualStyleBackColor = True
        '
        'btClose
        '
        Me.btClose.Location = New System.Drawing.Point(440, 370)
        Me.btClose.Name = "btClose"
        Me.btClose.Size = New System.Drawing.Size(73, 25)
        Me.btClose.TabIndex = 2
        Me.btClose.Tag = "29"
        Me.btClose.Text = "Close"
        Me.btClose.UseVisualStyleBackColor = True
        '
        'lblKeywords
        '
        Me.lblKeywords.AutoSize = True
        Me.lblKeywords.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKeywords.ForeColor = System.Drawing.Color.Blue
        Me.lblKeywords.Location = New System.Drawing.Point(7, 9)
        Me.lblKeywords.Name = "lblKeywords"
        Me.lblKeywords.Size = New System.Drawing.Size(90, 23)
        Me.lblKeywords.TabIndex = 4
        Me.lblKeywords.Tag = "15"
        Me.lblKeywords.Text = "Keywords"
        '
        'cmbSelectCategory
        '
        Me.cmbSelectCategory.FormattingEnabled = True
        Me.cmbSelectCategory.Location = New System.Drawing.Point(311, 35)
        Me.cmbSelectCategory.Name = "cmbSelectCategory"
        Me.cmbSelectCategory.Size = New System.Drawing.Size(199, 21)
        Me.cmbSelectCategory.TabIndex = 5
        '
        'lblSelectCategory
        '
        Me.lblSelectCategory.AutoSize = True
        Me.lblSelectCategory.ForeColor = System.Drawing.Color.Blue
        Me.lblSelectCategory.Location = New System.Drawing.Point(311, 19)
        Me.lblSelectCategory.Name = "lblSelectCategory"
        Me.lblSelectCategory.Size = New System.Drawing.Size(95, 13)
        Me.lblSelectCategory.TabIndex = 6
        Me.lblSelectCategory.Tag = "76"
        Me.lblSelectCategory.Text = "Keyword category"
        '
        'txtID
        '
        Me.txtID.BackColor = System.Drawing.SystemColors.Control
        Me.txtID.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtID.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.txtID.Location = New System.Drawing.Point(90, 377)
        Me.txtID.Name = "txtID"
        Me.txtID.ReadOnly = True
        Me.txtID.Size = New System.Drawing.Size(46, 14)
        Me.txtID.TabIndex = 7
        Me.txtID.Text = "ID"
        Me.txtID.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'imgHelp
        '
        Me.imgHelp.Image = CType(resources.GetObject("imgHelp.Image"), System.Drawing.Image)
        Me.imgHelp.Location = New System.Drawing.Point(495, 0)
        Me.imgHelp.Name = "imgHelp"
        Me.imgHelp.Size = New System.Drawing.Size(27, 27)
        Me.imgHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgHelp.TabIndex = 134
        Me.imgHelp.TabStop = False
        '
        'btSyncKeywords
        '
        Me.btSyncKeywords.Location = New System.Drawing.Point(327, 371)
        Me.btSyncKeywords.Name = "btSyncKeywords"
        Me.btSyncKeywords.Size = New System.Drawing.Size(97, 25)
        Me.btSyncKeywords.TabIndex = 135
        Me.btSyncKeywords.Tag = ""
        Me.btSyncKeywords.Text = "Sync Keywords"
        Me.btSyncKeywords.UseVisualStyleBackColor = True
        '
        'frKeywords
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(522, 400)
        Me.ControlBox = False
        Me.Controls.Add(Me.btSyncKeywords)
        Me.Controls.Add(Me.imgHelp)
        Me.Controls.Add(Me.txtID)
        Me.Controls.Add(Me.lblSelectCategory)
        Me.Controls.Add(Me.cmbSelectCategory)
        Me.Controls.Add(Me.lblKeywords)
        Me.Controls.Add(Me.btDelete)
        Me.Controls.Add(Me.btClose)
        Me.Controls.Add(Me.TabCtrl)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frKeywords"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "15"
        Me.Text = "frKeywords"
        Me.TabCtrl.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        CType(Me.dgKeywords, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        CType(Me.dgCategories, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgHelp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TabCtrl As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents dgKeywords As System.Windows.Forms.DataGridView
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents btDelete As System.Windows.Forms.Button
    Friend WithEvents btClose As System.Windows.Forms.Button
    Friend WithEvents lblKeywords As System.Windows.Forms.Label
    Friend WithEvents dgCategories As System.Windows.Forms.DataGridView
    Friend WithEvents cmbSelectCategory As System.Windows.Forms.ComboBox
    Friend WithEvents lblSelectCategory As System.Windows.Forms.Label
    Friend WithEvents txtID As System.Windows.Forms.TextBox
    Friend WithEvents imgHelp As System.Windows.Forms.PictureBox
    Friend WithEvents btSyncKeywords As System.Windows.Forms.Button
End Class
