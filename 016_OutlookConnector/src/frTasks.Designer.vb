<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frTasks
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frTasks))
        Me.btClose = New System.Windows.Forms.Button()
        Me.lblCareOf = New System.Windows.Forms.Label()
        Me.cmbCareOf = New System.Windows.Forms.ComboBox()
        Me.btApplyTask = New System.Windows.Forms.Button()
        Me.lbUsers = New System.Windows.Forms.ListBox()
        Me.lbAddresse = New System.Windows.Forms.ListBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtSearch = New System.Windows.Forms.TextBox()
        Me.btAdd = New System.Windows.Forms.Button()
        Me.btREmove = New System.Windows.Forms.Button()
        Me.pbSearchKeyword = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtMessage = New System.Windows.Forms.RichTextBox()
        CType(Me.pbSearchKeyword, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btClose
        '
        Me.btClose.AutoSize = True
        Me.btClose.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btClose.Location = New System.Drawing.Point(11, 332)
        Me.btClose.Name = "btClose"
        Me.btClose.Size = New System.Drawing.Size(76, 23)
        Me.btClose.TabIndex = 0
        Me.btClose.Tag = "12"
        Me.btClose.Text = "Cancel"
        Me.btClose.UseVisualStyleBackColor = True
        '
        'lblCareOf
        '
        Me.lblCareOf.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblCareOf.ForeColor = System.Drawing.Color.Blue
        Me.lblCareOf.Location = New System.Drawing.Point(195, 6)
        Me.lblCareOf.Name = "lblCareOf"
        Me.lblCareOf.Size = New System.Drawing.Size(45, 13)
        Me.lblCareOf.TabIndex = 32
        Me.lblCareOf.Tag = "11"
        Me.lblCareOf.Text = "Care Of"
        '
        'cmbCareOf
        '
        Me.cmbCareOf.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.cmbCareOf.FormattingEnabled = True
        Me.cmbCareOf.Location = New System.Drawing.Point(194, 25)
        Me.cmbCareOf.MaxDropDownItems = 16
        Me.cmbCareOf.Name = "cmbCareOf"
        Me.cmbCareOf.Size = New System.Drawing.Size(144, 21)
        Me.cmbCareOf.TabIndex = 31
        Me.cmbCareOf.Tag = ""
        '
        'btApplyTask
        '
        Me.btApplyTask.AutoSize = True
        Me.btApplyTask.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btApplyTask.Location = New System.Drawing.Point(262, 332)
        Me.btApplyTask.Name = "btApplyTask"
        Me.btApplyTask.Size = New System.Drawing.Size(76, 23)
        Me.btApplyTask.TabIndex = 33
        Me.btApplyTask.Tag = "45"
        Me.btApplyTask.Text = "Send"
        Me.btApplyTask.UseVisualStyleBackColor = True
        '
        'lbUsers
        '
        Me.lbUsers.FormattingEnabled = True
        Me.lbUsers.Location = New System.Drawing.Point(11, 52)
        Me.lbUsers.Name = "lbUsers"
        Me.lbUsers.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lbUsers.Size = New System.Drawing.Size(144, 134)
        Me.lbUsers.Sorted = True
        Me.lbUsers.TabIndex = 36
        '
        'lbAddresse
        '
        Me.lbAddresse.FormattingEnabled = True
        Me.lbAddresse.Location = New System.Drawing.Point(194, 53)
        Me.lbAddresse.Name = "lbAddresse"
        Me.lbAddresse.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lbAddresse.Size = New System.Drawing.Size(144, 134)
        Me.lbAddresse.Sorted = True
        Me.lbAddresse.TabIndex = 37
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(11, 197)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(49, 13)
        Me.Label3.TabIndex = 39
        Me.Label3.Tag = "23"
        Me.Label3.Text = "Message"
        '
        'txtSearch
        '
        Me.txtSearch.Location = New System.Drawing.Point(11, 26)
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.Size = New System.Drawing.Size(114, 20)
        Me.txtSearch.TabIndex = 40
        Me.txtSearch.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btAdd
        '
        Me.btAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btAdd.Location = New System.Drawing.Point(162, 91)
        Me.btAdd.Name = "btAdd"
        Me.btAdd.Size = New System.Drawing.Size(25, 24)
        Me.btAdd.TabIndex = 41
        Me.btAdd.Text = ">"
        Me.btAdd.UseVisualStyleBackColor = True
        '
        'btREmove
        '
        Me.btREmove.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btREmove.Location = New System.Drawing.Point(162, 125)
        Me.btREmove.Name = "btREmove"
        Me.btREmove.Size = New System.Drawing.Size(25, 24)
        Me.btREmove.TabIndex = 42
        Me.btREmove.Text = "<"
        Me.btREmove.UseVisualStyleBackColor = True
        '
        'pbSearchKeyword
        '
        Me.pbSearchKeyword.Image = CType(resources.GetObject("pbSearchKeyword.Image"), System.Drawing.Image)
        Me.pbSearchKeyword.Location = New System.Drawing.Point(132, 24)
        Me.pbSearchKeyword.Name = "pbSearchKeyword"
        Me.pbSearchKeyword.Size = New System.Drawing.Size(24, 24)
        Me.pbSearchKeyword.TabIndex = 146
        Me.pbSearchKeyword.TabStop = False
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(11, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(84, 13)
        Me.Label1.TabIndex = 147
        Me.Label1.Tag = "106"
        Me.Label1.Text = "select recipients"
        '
        'txtMessage
        '
        Me.txtMessage.Location = New System.Drawing.Point(11, 213)
        Me.txtMessage.Name = "txtMessage"
        Me.txtMessage.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.txtMessage.Size = New System.Drawing.Size(328, 113)
        Me.txtMessage.TabIndex = 148
        Me.txtMessage.Text = ""
        '
        'frTasks
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.ClientSize = New System.Drawing.Size(346, 360)
        Me.ControlBox = False
        Me.Controls.Add(Me.txtMessage)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.pbSearchKeyword)
        Me.Controls.Add(Me.btREmove)
        Me.Controls.Add(Me.btAdd)
        Me.Controls.Add(Me.txtSearch)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblCareOf)
        Me.Controls.Add(Me.lbUsers)
        Me.Controls.Add(Me.lbAddresse)
        Me.Controls.Add(Me.btApplyTask)
        Me.Controls.Add(Me.cmbCareOf)
        Me.Controls.Add(Me.btClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frTasks"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RightToLeftLayout = True
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Tag = "105"
        Me.Text = "alerts"
        CType(Me.pbSearchKeyword, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btClose As System.Windows.Forms.Button
    Friend WithEvents lblCareOf As System.Windows.Forms.Label
    Friend WithEvents cmbCareOf As System.Windows.Forms.ComboBox
    Friend WithEvents btApplyTask As System.Windows.Forms.Button
    Friend WithEvents lbUsers As System.Windows.Forms.ListBox
    Friend WithEvents lbAddresse As System.Windows.Forms.ListBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtSearch As System.Windows.Forms.TextBox
    Friend WithEvents btAdd As System.Windows.Forms.Button
    Friend WithEvents btREmove As System.Windows.Forms.Button
    Friend WithEvents pbSearchKeyword As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtMessage As System.Windows.Forms.RichTextBox
End Class
