<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frTALVENOR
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
        Me.cmbSupplier = New System.Windows.Forms.ComboBox()
        Me.cmbInitiator = New System.Windows.Forms.ComboBox()
        Me.cmbSecondDomain = New System.Windows.Forms.ComboBox()
        Me.cmbFirstDomain = New System.Windows.Forms.ComboBox()
        Me.cmbBudget = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtMaintennance = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtDolarRate = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.btCataloge = New System.Windows.Forms.Button()
        Me.txtCardID = New System.Windows.Forms.TextBox()
        Me.txtExpirayDate = New System.Windows.Forms.MaskedTextBox()
        Me.txtInvoiceSum = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'cmbSupplier
        '
        Me.cmbSupplier.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbSupplier.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbSupplier.DropDownWidth = 200
        Me.cmbSupplier.FormattingEnabled = True
        Me.cmbSupplier.Location = New System.Drawing.Point(95, 53)
        Me.cmbSupplier.Name = "cmbSupplier"
        Me.cmbSupplier.Size = New System.Drawing.Size(154, 21)
        Me.cmbSupplier.Sorted = True
        Me.cmbSupplier.TabIndex = 0
        '
        'cmbInitiator
        '
        Me.cmbInitiator.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbInitiator.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbInitiator.DropDownWidth = 200
        Me.cmbInitiator.FormattingEnabled = True
        Me.cmbInitiator.Location = New System.Drawing.Point(95, 177)
        Me.cmbInitiator.Name = "cmbInitiator"
        Me.cmbInitiator.Size = New System.Drawing.Size(154, 21)
        Me.cmbInitiator.Sorted = True
        Me.cmbInitiator.TabIndex = 4
        '
        'cmbSecondDomain
        '
        Me.cmbSecondDomain.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbSecondDomain.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbSecondDomain.DropDownWidth = 200
        Me.cmbSecondDomain.FormattingEnabled = True
        Me.cmbSecondDomain.Location = New System.Drawing.Point(94, 146)
        Me.cmbSecondDomain.Name = "cmbSecondDomain"
        Me.cmbSecondDomain.Size = New System.Drawing.Size(154, 21)
        Me.cmbSecondDomain.Sorted = True
        Me.cmbSecondDomain.TabIndex = 3
        '
        'cmbFirstDomain
        '
        Me.cmbFirstDomain.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbFirstDomain.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbFirstDomain.DropDownWidth = 200
        Me.cmbFirstDomain.FormattingEnabled = True
        Me.cmbFirstDomain.Location = New System.Drawing.Point(95, 115)
        Me.cmbFirstDomain.Name = "cmbFirstDomain"
        Me.cmbFirstDomain.Size = New System.Drawing.Size(154, 21)
        Me.cmbFirstDomain.Sorted = True
        Me.cmbFirstDomain.TabIndex = 2
        '
        'cmbBudget
        '
        Me.cmbBudget.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbBudget.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbBudget.DropDownWidth = 200
        Me.cmbBudget.FormattingEnabled = True
        Me.cmbBudget.Location = New System.Drawing.Point(95, 84)
        Me.cmbBudget.Name = "cmbBudget"
        Me.cmbBudget.Size = New System.Drawing.Size(154, 21)
        Me.cmbBudget.Sorted = True
        Me.cmbBudget.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(123, 23)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "פרטי ההזמנה"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(29, 57)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(58, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "שם הספק"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(62, 181)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(25, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "יוזם"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(22, 150)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(65, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "תחום מישני"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(22, 119)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(65, 13)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "תחום ראשי"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(24, 88)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(63, 13)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "מס' תקציב"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(41, 231)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(81, 13)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "סכום חשבונית"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(210, 231)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(28, 13)
        Me.Label8.TabIndex = 13
        Me.Label8.Text = "ש""ח"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(210, 271)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(28, 13)
        Me.Label9.TabIndex = 16
        Me.Label9.Text = "ש""ח"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(51, 271)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(71, 13)
        Me.Label10.TabIndex = 15
        Me.Label10.Text = "עלות אחזקה"
        '
        'txtMaintennance
        '
        Me.txtMaintennance.Location = New System.Drawing.Point(128, 267)
        Me.txtMaintennance.Name = "txtMaintennance"
        Me.txtMaintennance.Size = New System.Drawing.Size(78, 21)
        Me.txtMaintennance.TabIndex = 6
        Me.txtMaintennance.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(56, 310)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(66, 13)
        Me.Label12.TabIndex = 18
        Me.Label12.Text = "שער הדולר"
        '
        'txtDolarRate
        '
        Me.txtDolarRate.Location = New System.Drawing.Point(128, 304)
        Me.txtDolarRate.Name = "txtDolarRate"
        Me.txtDolarRate.Size = New System.Drawing.Size(78, 21)
        Me.txtDolarRate.TabIndex = 7
        Me.txtDolarRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Location = New System.Drawing.Point(210, 345)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(51, 13)
        Me.Label13.TabIndex = 22
        Me.Label13.Text = "MM/yyyy"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.ForeColor = System.Drawing.Color.Blue
        Me.Label14.Location = New System.Drawing.Point(10, 345)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(112, 13)
        Me.Label14.TabIndex = 21
        Me.Label14.Text = "תאריך יציאה משרות"
        '
        'btCataloge
        '
        Me.btCataloge.Location = New System.Drawing.Point(171, 471)
        Me.btCataloge.Name = "btCataloge"
        Me.btCataloge.Size = New System.Drawing.Size(90, 25)
        Me.btCataloge.TabIndex = 23
        Me.btCataloge.TabStop = False
        Me.btCataloge.Text = "נתונים קבועים"
        Me.btCataloge.UseVisualStyleBackColor = True
        '
        'txtCardID
        '
        Me.txtCardID.Location = New System.Drawing.Point(193, 9)
        Me.txtCardID.Name = "txtCardID"
        Me.txtCardID.ReadOnly = True
        Me.txtCardID.Size = New System.Drawing.Size(68, 21)
        Me.txtCardID.TabIndex = 24
        Me.txtCardID.Visible = False
        '
        'txtExpirayDate
        '
        Me.txtExpirayDate.Location = New System.Drawing.Point(128, 342)
        Me.txtExpirayDate.Name = "txtExpirayDate"
        Me.txtExpirayDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtExpirayDate.Size = New System.Drawing.Size(78, 21)
        Me.txtExpirayDate.TabIndex = 8
        Me.txtExpirayDate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtInvoiceSum
        '
        Me.txtInvoiceSum.Location = New System.Drawing.Point(128, 228)
        Me.txtInvoiceSum.Name = "txtInvoiceSum"
        Me.txtInvoiceSum.Size = New System.Drawing.Size(78, 21)
        Me.txtInvoiceSum.TabIndex = 5
        Me.txtInvoiceSum.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'frTALVENOR
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ClientSize = New System.Drawing.Size(271, 508)
        Me.ControlBox = False
        Me.Controls.Add(Me.txtInvoiceSum)
        Me.Controls.Add(Me.txtExpirayDate)
        Me.Controls.Add(Me.txtCardID)
        Me.Controls.Add(Me.btCataloge)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.txtDolarRate)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtMaintennance)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmbBudget)
        Me.Controls.Add(Me.cmbFirstDomain)
        Me.Controls.Add(Me.cmbSecondDomain)
        Me.Controls.Add(Me.cmbInitiator)
        Me.Controls.Add(Me.cmbSupplier)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frTALVENOR"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.RightToLeftLayout = True
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "TALVENOR"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmbSupplier As System.Windows.Forms.ComboBox
    Friend WithEvents cmbInitiator As System.Windows.Forms.ComboBox
    Friend WithEvents cmbSecondDomain As System.Windows.Forms.ComboBox
    Friend WithEvents cmbFirstDomain As System.Windows.Forms.ComboBox
    Friend WithEvents cmbBudget As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtMaintennance As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtDolarRate As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents btCataloge As System.Windows.Forms.Button
    Friend WithEvents txtCardID As System.Windows.Forms.TextBox
    Friend WithEvents txtExpirayDate As System.Windows.Forms.MaskedTextBox
    Friend WithEvents txtInvoiceSum As System.Windows.Forms.TextBox
End Class
