<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frAlerts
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frAlerts))
        Me.txtTaskID = New System.Windows.Forms.TextBox()
        Me.TabControl = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.btCancel = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblTaskDescription = New System.Windows.Forms.Label()
        Me.txtStartDate = New System.Windows.Forms.DateTimePicker()
        Me.txtDueDate = New System.Windows.Forms.DateTimePicker()
        Me.txtAlertMsg = New System.Windows.Forms.TextBox()
        Me.btCreateTask = New System.Windows.Forms.Button()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.lblUsers = New System.Windows.Forms.Label()
        Me.lstUsers = New System.Windows.Forms.ListBox()
        Me.btSendAlert = New System.Windows.Forms.Button()
        Me.lblMsg = New System.Windows.Forms.Label()
        Me.txtMsg = New System.Windows.Forms.TextBox()
        Me.btClose = New System.Windows.Forms.Button()
        Me.imgHelp = New System.Windows.Forms.PictureBox()
        Me.TabControl.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.imgHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtTaskID
        '
        Me.txtTaskID.Location = New System.Drawing.Point(31, 318)
        Me.txtTaskID.Name = "txtTaskID"
        Me.txtTaskID.Size = New System.Drawing.Size(73, 21)
        Me.txtTaskID.TabIndex = 34
        Me.txtTaskID.Visible = False
        '
        'TabControl
        '
        Me.TabControl.Controls.Add(Me.TabPage1)
        Me.TabControl.Controls.Add(Me.TabPage2)
        Me.TabControl.HotTrack = True
        Me.TabControl.ItemSize = New System.Drawing.Size(60, 20)
        Me.TabControl.Location = New System.Drawing.Point(5, 12)
        Me.TabControl.Name = "TabControl"
        Me.TabControl.Padding = New System.Drawing.Point(10, 3)
        Me.TabControl.RightToLeftLayout = True
        Me.TabControl.SelectedIndex = 0
        Me.TabControl.Size = New System.Drawing.Size(456, 296)
        Me.TabControl.TabIndex = 46
        Me.TabControl.TabStop = False
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.TabPage1.Controls.Add(Me.btCancel)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.lblTaskDescription)
        Me.TabPage1.Controls.Add(Me.txtStartDate)
        Me.TabPage1.Controls.Add(Me.txtDueDate)
        Me.TabPage1.Controls.Add(Me.txtAlertMsg)
        Me.TabPage1.Controls.Add(Me.btCreateTask)
        Me.TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(448, 268)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Tag = "33"
        Me.TabPage1.Text = "create task"
        '
        'btCancel
        '
        Me.btCancel.Location = New System.Drawing.Point(346, 210)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(86, 25)
        Me.btCancel.TabIndex = 49
        Me.btCancel.Tag = "31"
        Me.btCancel.Text = "cancel"
        Me.btCancel.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(148, 14)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(26, 13)
        Me.Label4.TabIndex = 48
        Me.Label4.Tag = "40"
        Me.Label4.Text = "Due"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(19, 14)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(30, 13)
        Me.Label3.TabIndex = 47
        Me.Label3.Tag = "39"
        Me.Label3.Text = "start"
        '
        'lblTaskDescription
        '
        Me.lblTaskDescription.AutoSize = True
        Me.lblTaskDescription.ForeColor = System.Drawing.Color.Blue
        Me.lblTaskDescription.Location = New System.Drawing.Point(19, 65)
        Me.lblTaskDescription.Name = "lblTaskDescription"
        Me.lblTaskDescription.Size = New System.Drawing.Size(59, 13)
        Me.lblTaskDescription.TabIndex = 46
        Me.lblTaskDescription.Tag = "38"
        Me.lblTaskDescription.Text = "description"
        '
        'txtStartDate
        '
        Me.txtStartDate.CustomFormat = ""
        Me.txtStartDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.txtStartDate.Location = New System.Drawing.Point(19, 32)
        Me.txtStartDate.Name = "txtStartDate"
        Me.txtStartDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtStartDate.RightToLeftLayout = True
        Me.txtStartDate.Size = New System.Drawing.Size(101, 21)
        Me.txtStartDate.TabIndex = 45
        Me.txtStartDate.TabStop = False
        '
        'txtDueDate
        '
        Me.txtDueDate.CustomFormat = ""
        Me.txtDueDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.txtDueDate.Location = New System.Drawing.Point(148, 32)
        Me.txtDueDate.Name = "txtDueDate"
        Me.txtDueDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDueDate.RightToLeftLayout = True
        Me.txtDueDate.Size = New System.Drawing.Size(101, 21)
        Me.txtDueDate.TabIndex = 44
        Me.txtDueDate.TabStop = False
        '
        'txtAlertMsg
        '
        Me.txtAlertMsg.Location = New System.Drawing.Point(19, 81)
        Me.txtAlertMsg.Multiline = True
        Me.txtAlertMsg.Name = "txtAlertMsg"
        Me.txtAlertMsg.Size = New System.Drawing.Size(413, 123)
        Me.txtAlertMsg.TabIndex = 43
        '
        'btCreateTask
        '
        Me.btCreateTask.Location = New System.Drawing.Point(19, 210)
        Me.btCreateTask.Name = "btCreateTask"
        Me.btCreateTask.Size = New System.Drawing.Size(112, 25)
        Me.btCreateTask.TabIndex = 42
        Me.btCreateTask.Tag = "33"
        Me.btCreateTask.Text = "create task"
        Me.btCreateTask.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.TabPage2.Controls.Add(Me.lblUsers)
        Me.TabPage2.Controls.Add(Me.lstUsers)
        Me.TabPage2.Controls.Add(Me.btSendAlert)
        Me.TabPage2.Controls.Add(Me.lblMsg)
        Me.TabPage2.Controls.Add(Me.txtMsg)
        Me.TabPage2.Location = New System.Drawing.Point(4, 24)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(448, 268)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Tag = "34"
        Me.TabPage2.Text = "send alert"
        '
        'lblUsers
        '
        Me.lblUsers.AutoSize = True
        Me.lblUsers.ForeColor = System.Drawing.Color.Blue
        Me.lblUsers.Location = New System.Drawing.Point(18, 17)
        Me.lblUsers.Name = "lblUsers"
        Me.lblUsers.Size = New System.Drawing.Size(65, 13)
        Me.lblUsers.TabIndex = 51
        Me.lblUsers.Tag = "35"
        Me.lblUsers.Text = "Select users"
        '
        'lstUsers
        '
        Me.lstUsers.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstUsers.FormattingEnabled = True
        Me.lstUsers.HorizontalScrollbar = True
        Me.lstUsers.Location = New System.Drawing.Point(18, 37)
        Me.lstUsers.Name = "lstUsers"
        Me.lstUsers.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstUsers.Size = New System.Drawing.Size(142, 182)
        Me.lstUsers.Sorted = True
        Me.lstUsers.TabIndex = 49
        Me.lstUsers.TabStop = False
        '
        'btSendAlert
        '
        Me.btSendAlert.Location = New System.Drawing.Point(18, 229)
        Me.btSendAlert.Name = "btSendAlert"
        Me.btSendAlert.Size = New System.Drawing.Size(142, 27)
        Me.btSendAlert.TabIndex = 48
        Me.btSendAlert.Tag = "34"
        Me.btSendAlert.Text = "send alert"
        Me.btSendAlert.UseVisualStyleBackColor = True
        '
        'lblMsg
        '
        Me.lblMsg.AutoSize = True
        Me.lblMsg.ForeColor = System.Drawing.Color.Blue
        Me.lblMsg.Location = New System.Drawing.Point(174, 17)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Size = New System.Drawing.Size(49, 13)
        Me.lblMsg.TabIndex = 47
        Me.lblMsg.Tag = "36"
        Me.lblMsg.Text = "Message"
        '
        'txtMsg
        '
        Me.txtMsg.Location = New System.Drawing.Point(174, 37)
        Me.txtMsg.Multiline = True
        Me.txtMsg.Name = "txtMsg"
        Me.txtMsg.Size = New System.Drawing.Size(257, 182)
        Me.txtMsg.TabIndex = 46
        '
        'btClose
        '
        Me.btClose.Location = New System.Drawing.Point(371, 314)
        Me.btClose.Name = "btClose"
        Me.btClose.Size = New System.Drawing.Size(86, 25)
        Me.btClose.TabIndex = 45
        Me.btClose.Tag = "29"
        Me.btClose.Text = "Close"
        Me.btClose.UseVisualStyleBackColor = True
        '
        'imgHelp
        '
        Me.imgHelp.Image = CType(resources.GetObject("imgHelp.Image"), System.Drawing.Image)
        Me.imgHelp.Location = New System.Drawing.Point(443, 0)
        Me.imgHelp.Name = "imgHelp"
        Me.imgHelp.Size = New System.Drawing.Size(27, 27)
        Me.imgHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgHelp.TabIndex = 131
        Me.imgHelp.TabStop = False
        '
        'frAlerts
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(467, 345)
        Me.ControlBox = False
        Me.Controls.Add(Me.imgHelp)
        Me.Controls.Add(Me.TabControl)
        Me.Controls.Add(Me.txtTaskID)
        Me.Controls.Add(Me.btClose)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frAlerts"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "32"
        Me.Text = "frAlerts"
        Me.TabControl.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.imgHelp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtTaskID As System.Windows.Forms.TextBox
    Friend WithEvents TabControl As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblTaskDescription As System.Windows.Forms.Label
    Friend WithEvents txtStartDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtDueDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtAlertMsg As System.Windows.Forms.TextBox
    Friend WithEvents btCreateTask As System.Windows.Forms.Button
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents lblUsers As System.Windows.Forms.Label
    Friend WithEvents lstUsers As System.Windows.Forms.ListBox
    Friend WithEvents btSendAlert As System.Windows.Forms.Button
    Friend WithEvents lblMsg As System.Windows.Forms.Label
    Friend WithEvents txtMsg As System.Windows.Forms.TextBox
    Friend WithEvents btClose As System.Windows.Forms.Button
    Friend WithEvents imgHelp As System.Windows.Forms.PictureBox
End Class
