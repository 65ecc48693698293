<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frMore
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtBox1 = New System.Windows.Forms.TextBox()
        Me.txtBox3 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtBox2 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtBox4 = New System.Windows.Forms.TextBox()
        Me.txtBox5 = New System.Windows.Forms.TextBox()
        Me.txtBox10 = New System.Windows.Forms.TextBox()
        Me.txtBox9 = New System.Windows.Forms.TextBox()
        Me.txtBox6 = New System.Windows.Forms.TextBox()
        Me.txtBox7 = New System.Windows.Forms.TextBox()
        Me.txtBox8 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtBox0 = New System.Windows.Forms.TextBox()
        Me.btUpdate = New System.Windows.Forms.Button()
        Me.btClose = New System.Windows.Forms.Button()
        Me.btClear = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(7, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Tag = "1"
        Me.Label1.Text = "Label1"
        '
        'txtBox1
        '
        Me.txtBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBox1.Location = New System.Drawing.Point(7, 24)
        Me.txtBox1.Margin = New System.Windows.Forms.Padding(2)
        Me.txtBox1.Name = "txtBox1"
        Me.txtBox1.Size = New System.Drawing.Size(187, 21)
        Me.txtBox1.TabIndex = 1
        Me.txtBox1.Tag = ""
        '
        'txtBox3
        '
        Me.txtBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBox3.Location = New System.Drawing.Point(7, 104)
        Me.txtBox3.Margin = New System.Windows.Forms.Padding(2)
        Me.txtBox3.Name = "txtBox3"
        Me.txtBox3.Size = New System.Drawing.Size(187, 21)
        Me.txtBox3.TabIndex = 3
        Me.txtBox3.Tag = ""
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(7, 49)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(38, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Tag = "2"
        Me.Label2.Text = "Label2"
        '
        'txtBox2
        '
        Me.txtBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBox2.Location = New System.Drawing.Point(7, 64)
        Me.txtBox2.Margin = New System.Windows.Forms.Padding(2)
        Me.txtBox2.Name = "txtBox2"
        Me.txtBox2.Size = New System.Drawing.Size(187, 21)
        Me.txtBox2.TabIndex = 2
        Me.txtBox2.Tag = ""
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(7, 89)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(38, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Tag = "3"
        Me.Label3.Text = "Label3"
        '
        'txtBox4
        '
        Me.txtBox4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBox4.Location = New System.Drawing.Point(7, 144)
        Me.txtBox4.Margin = New System.Windows.Forms.Padding(2)
        Me.txtBox4.Name = "txtBox4"
        Me.txtBox4.Size = New System.Drawing.Size(187, 21)
        Me.txtBox4.TabIndex = 4
        Me.txtBox4.Tag = ""
        '
        'txtBox5
        '
        Me.txtBox5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBox5.Location = New System.Drawing.Point(7, 184)
        Me.txtBox5.Margin = New System.Windows.Forms.Padding(2)
        Me.txtBox5.Name = "txtBox5"
        Me.txtBox5.Size = New System.Drawing.Size(187, 21)
        Me.txtBox5.TabIndex = 5
        Me.txtBox5.Tag = ""
        '
        'txtBox10
        '
        Me.txtBox10.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBox10.Location = New System.Drawing.Point(7, 384)
        Me.txtBox10.Margin = New System.Windows.Forms.Padding(2)
        Me.txtBox10.Name = "txtBox10"
        Me.txtBox10.Size = New System.Drawing.Size(187, 21)
        Me.txtBox10.TabIndex = 10
        '
        'txtBox9
        '
        Me.txtBox9.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBox9.Location = New System.Drawing.Point(7, 344)
        Me.txtBox9.Margin = New System.Windows.Forms.Padding(2)
        Me.txtBox9.Name = "txtBox9"
        Me.txtBox9.Size = New System.Drawing.Size(187, 21)
        Me.txtBox9.TabIndex = 9
        '
        'txtBox6
        '
        Me.txtBox6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBox6.Location = New System.Drawing.Point(7, 224)
        Me.txtBox6.Margin = New System.Windows.Forms.Padding(2)
        Me.txtBox6.Name = "txtBox6"
        Me.txtBox6.Size = New System.Drawing.Size(187, 21)
        Me.txtBox6.TabIndex = 6
        '
        'txtBox7
        '
        Me.txtBox7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBox7.Location = New System.Drawing.Point(7, 264)
        Me.txtBox7.Margin = New System.Windows.Forms.Padding(2)
        Me.txtBox7.Name = "txtBox7"
        Me.txtBox7.Size = New System.Drawing.Size(187, 21)
        Me.txtBox7.TabIndex = 7
        '
        'txtBox8
        '
        Me.txtBox8.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBox8.Location = New System.Drawing.Point(7, 304)
        Me.txtBox8.Margin = New System.Windows.Forms.Padding(2)
        Me.txtBox8.Name = "txtBox8"
        Me.txtBox8.Size = New System.Drawing.Size(187, 21)
        Me.txtBox8.TabIndex = 8
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(7, 129)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(38, 13)
        Me.Label4.TabIndex = 13
        Me.Label4.Tag = "4"
        Me.Label4.Text = "Label4"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(7, 169)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(38, 13)
        Me.Label5.TabIndex = 14
        Me.Label5.Tag = "5"
        Me.Label5.Text = "Label5"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(7, 209)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(38, 13)
        Me.Label6.TabIndex = 15
        Me.Label6.Tag = "6"
        Me.Label6.Text = "Label6"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Location = New System.Drawing.Point(7, 247)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(38, 13)
        Me.Label7.TabIndex = 16
        Me.Label7.Tag = "7"
        Me.Label7.Text = "Label7"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(7, 287)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(38, 13)
        Me.Label8.TabIndex = 17
        Me.Label8.Tag = "8"
        Me.Label8.Text = "Label8"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(7, 327)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(38, 13)
        Me.Label9.TabIndex = 18
        Me.Label9.Tag = "9"
        Me.Label9.Text = "Label9"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(7, 367)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(44, 13)
        Me.Label10.TabIndex = 19
        Me.Label10.Tag = "10"
        Me.Label10.Text = "Label10"
        '
        'txtBox0
        '
        Me.txtBox0.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBox0.BackColor = System.Drawing.SystemColors.Control
        Me.txtBox0.ForeColor = System.Drawing.Color.Blue
        Me.txtBox0.Location = New System.Drawing.Point(11, 433)
        Me.txtBox0.Margin = New System.Windows.Forms.Padding(2)
        Me.txtBox0.Multiline = True
        Me.txtBox0.Name = "txtBox0"
        Me.txtBox0.ReadOnly = True
        Me.txtBox0.Size = New System.Drawing.Size(87, 23)
        Me.txtBox0.TabIndex = 0
        Me.txtBox0.TabStop = False
        Me.txtBox0.Visible = False
        '
        'btUpdate
        '
        Me.btUpdate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btUpdate.Location = New System.Drawing.Point(134, 479)
        Me.btUpdate.Name = "btUpdate"
        Me.btUpdate.Size = New System.Drawing.Size(59, 21)
        Me.btUpdate.TabIndex = 21
        Me.btUpdate.Text = "Update"
        Me.btUpdate.UseVisualStyleBackColor = True
        '
        'btClose
        '
        Me.btClose.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btClose.Location = New System.Drawing.Point(8, 479)
        Me.btClose.Name = "btClose"
        Me.btClose.Size = New System.Drawing.Size(59, 21)
        Me.btClose.TabIndex = 0
        Me.btClose.Tag = "29"
        Me.btClose.Text = "Close"
        Me.btClose.UseVisualStyleBackColor = True
        '
        'btClear
        '
        Me.btClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btClear.Location = New System.Drawing.Point(71, 479)
        Me.btClear.Name = "btClear"
        Me.btClear.Size = New System.Drawing.Size(59, 21)
        Me.btClear.TabIndex = 22
        Me.btClear.Text = "Clear"
        Me.btClear.UseVisualStyleBackColor = True
        '
        'frMore
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(201, 508)
        Me.ControlBox = False
        Me.Controls.Add(Me.btClear)
        Me.Controls.Add(Me.btClose)
        Me.Controls.Add(Me.btUpdate)
        Me.Controls.Add(Me.txtBox0)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtBox8)
        Me.Controls.Add(Me.txtBox7)
        Me.Controls.Add(Me.txtBox6)
        Me.Controls.Add(Me.txtBox9)
        Me.Controls.Add(Me.txtBox10)
        Me.Controls.Add(Me.txtBox5)
        Me.Controls.Add(Me.txtBox4)
        Me.Controls.Add(Me.txtBox2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtBox3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtBox1)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(217, 420)
        Me.Name = "frMore"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "frMore"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtBox1 As System.Windows.Forms.TextBox
    Friend WithEvents txtBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtBox4 As System.Windows.Forms.TextBox
    Friend WithEvents txtBox5 As System.Windows.Forms.TextBox
    Friend WithEvents txtBox10 As System.Windows.Forms.TextBox
    Friend WithEvents txtBox9 As System.Windows.Forms.TextBox
    Friend WithEvents txtBox6 As System.Windows.Forms.TextBox
    Friend WithEvents txtBox7 As System.Windows.Forms.TextBox
    Friend WithEvents txtBox8 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtBox0 As System.Windows.Forms.TextBox
    Friend WithEvents btUpdate As System.Windows.Forms.Button
    Friend WithEvents btClose As System.Windows.Forms.Button
    Friend WithEvents btClear As System.Windows.Forms.Button

End Class
