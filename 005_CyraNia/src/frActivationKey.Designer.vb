<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frActivationKey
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frActivationKey))
        Me.txtUserID = New System.Windows.Forms.TextBox()
        Me.lblHeader = New System.Windows.Forms.Label()
        Me.lblActivationKey = New System.Windows.Forms.Label()
        Me.lblComputerID = New System.Windows.Forms.Label()
        Me.btOK = New System.Windows.Forms.Button()
        Me.btClose = New System.Windows.Forms.Button()
        Me.txtActivationKey = New System.Windows.Forms.MaskedTextBox()
        Me.btEmail = New System.Windows.Forms.Button()
        Me.btPrint = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.btBuy = New System.Windows.Forms.Button()
        Me.lblDemoperiod = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtUserID
        '
        Me.txtUserID.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.txtUserID.Location = New System.Drawing.Point(31, 238)
        Me.txtUserID.Name = "txtUserID"
        Me.txtUserID.ReadOnly = True
        Me.txtUserID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtUserID.Size = New System.Drawing.Size(209, 22)
        Me.txtUserID.TabIndex = 1
        Me.txtUserID.TabStop = False
        Me.txtUserID.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtUserID.WordWrap = False
        '
        'lblHeader
        '
        Me.lblHeader.AutoSize = True
        Me.lblHeader.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblHeader.ForeColor = System.Drawing.Color.Blue
        Me.lblHeader.Location = New System.Drawing.Point(12, 9)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(126, 23)
        Me.lblHeader.TabIndex = 2
        Me.lblHeader.Tag = "238"
        Me.lblHeader.Text = "Activation Key"
        '
        'lblActivationKey
        '
        Me.lblActivationKey.AutoSize = True
        Me.lblActivationKey.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblActivationKey.ForeColor = System.Drawing.Color.Blue
        Me.lblActivationKey.Location = New System.Drawing.Point(31, 273)
        Me.lblActivationKey.Name = "lblActivationKey"
        Me.lblActivationKey.Size = New System.Drawing.Size(85, 14)
        Me.lblActivationKey.TabIndex = 3
        Me.lblActivationKey.Tag = "238"
        Me.lblActivationKey.Text = "Activation Key"
        '
        'lblComputerID
        '
        Me.lblComputerID.AutoSize = True
        Me.lblComputerID.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblComputerID.ForeColor = System.Drawing.Color.Blue
        Me.lblComputerID.Location = New System.Drawing.Point(31, 221)
        Me.lblComputerID.Name = "lblComputerID"
        Me.lblComputerID.Size = New System.Drawing.Size(77, 14)
        Me.lblComputerID.TabIndex = 4
        Me.lblComputerID.Tag = "239"
        Me.lblComputerID.Text = "Computer ID"
        '
        'btOK
        '
        Me.btOK.Enabled = False
        Me.btOK.Location = New System.Drawing.Point(31, 327)
        Me.btOK.Name = "btOK"
        Me.btOK.Size = New System.Drawing.Size(81, 26)
        Me.btOK.TabIndex = 5
        Me.btOK.TabStop = False
        Me.btOK.Tag = "240"
        Me.btOK.Text = "Activate"
        Me.btOK.UseVisualStyleBackColor = True
        '
        'btClose
        '
        Me.btClose.Location = New System.Drawing.Point(142, 327)
        Me.btClose.Name = "btClose"
        Me.btClose.Size = New System.Drawing.Size(98, 26)
        Me.btClose.TabIndex = 6
        Me.btClose.TabStop = False
        Me.btClose.Tag = "324"
        Me.btClose.Text = "Activate Later"
        Me.btClose.UseVisualStyleBackColor = True
        '
        'txtActivationKey
        '
        Me.txtActivationKey.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.txtActivationKey.Location = New System.Drawing.Point(31, 290)
        Me.txtActivationKey.Name = "txtActivationKey"
        Me.txtActivationKey.Size = New System.Drawing.Size(209, 22)
        Me.txtActivationKey.TabIndex = 0
        Me.txtActivationKey.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtActivationKey.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        '
        'btEmail
        '
        Me.btEmail.Location = New System.Drawing.Point(282, 267)
        Me.btEmail.Name = "btEmail"
        Me.btEmail.Size = New System.Drawing.Size(98, 26)
        Me.btEmail.TabIndex = 7
        Me.btEmail.TabStop = False
        Me.btEmail.Tag = "326"
        Me.btEmail.Text = "Email"
        Me.btEmail.UseVisualStyleBackColor = True
        '
        'btPrint
        '
        Me.btPrint.Location = New System.Drawing.Point(282, 299)
        Me.btPrint.Name = "btPrint"
        Me.btPrint.Size = New System.Drawing.Size(98, 26)
        Me.btPrint.TabIndex = 8
        Me.btPrint.TabStop = False
        Me.btPrint.Tag = "325"
        Me.btPrint.Text = "Print"
        Me.btPrint.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(351, 9)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(48, 48)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 9
        Me.PictureBox1.TabStop = False
        '
        'btBuy
        '
        Me.btBuy.Location = New System.Drawing.Point(282, 235)
        Me.btBuy.Name = "btBuy"
        Me.btBuy.Size = New System.Drawing.Size(98, 26)
        Me.btBuy.TabIndex = 10
        Me.btBuy.TabStop = False
        Me.btBuy.Tag = "327"
        Me.btBuy.Text = "Purchase"
        Me.btBuy.UseVisualStyleBackColor = True
        '
        'lblDemoperiod
        '
        Me.lblDemoperiod.AutoSize = True
        Me.lblDemoperiod.BackColor = System.Drawing.Color.Yellow
        Me.lblDemoperiod.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblDemoperiod.ForeColor = System.Drawing.Color.Red
        Me.lblDemoperiod.Location = New System.Drawing.Point(31, 363)
        Me.lblDemoperiod.Name = "lblDemoperiod"
        Me.lblDemoperiod.Size = New System.Drawing.Size(45, 16)
        Me.lblDemoperiod.TabIndex = 12
        Me.lblDemoperiod.Text = "Label1"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(31, 68)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 13)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Label1"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(31, 96)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(38, 13)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "Label2"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(31, 124)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(38, 13)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "Label3"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(31, 152)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(38, 13)
        Me.Label4.TabIndex = 16
        Me.Label4.Text = "Label4"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(31, 187)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(38, 13)
        Me.Label5.TabIndex = 17
        Me.Label5.Text = "Label5"
        '
        'frActivationKey
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(411, 385)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.lblDemoperiod)
        Me.Controls.Add(Me.btBuy)
        Me.Controls.Add(Me.btPrint)
        Me.Controls.Add(Me.btEmail)
        Me.Controls.Add(Me.txtActivationKey)
        Me.Controls.Add(Me.btClose)
        Me.Controls.Add(Me.btOK)
        Me.Controls.Add(Me.lblComputerID)
        Me.Controls.Add(Me.lblActivationKey)
        Me.Controls.Add(Me.lblHeader)
        Me.Controls.Add(Me.txtUserID)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frActivationKey"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "238"
        Me.Text = "frActivationKey"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtUserID As System.Windows.Forms.TextBox
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents lblActivationKey As System.Windows.Forms.Label
    Friend WithEvents lblComputerID As System.Windows.Forms.Label
    Friend WithEvents btOK As System.Windows.Forms.Button
    Friend WithEvents btClose As System.Windows.Forms.Button
    Friend WithEvents txtActivationKey As System.Windows.Forms.MaskedTextBox
    Friend WithEvents btEmail As System.Windows.Forms.Button
    Friend WithEvents btPrint As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents btBuy As System.Windows.Forms.Button
    Friend WithEvents lblDemoperiod As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
End Class
