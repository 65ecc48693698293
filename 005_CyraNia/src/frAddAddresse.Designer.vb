<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frAddAddresse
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frAddAddresse))
        Me.lblEmail = New System.Windows.Forms.Label()
        Me.lblAddress = New System.Windows.Forms.Label()
        Me.txtEmail = New System.Windows.Forms.TextBox()
        Me.txtAddress = New System.Windows.Forms.TextBox()
        Me.lblAddresse = New System.Windows.Forms.Label()
        Me.txtAddressee = New System.Windows.Forms.TextBox()
        Me.btAdd = New System.Windows.Forms.Button()
        Me.btClose = New System.Windows.Forms.Button()
        Me.imgHelp = New System.Windows.Forms.PictureBox()
        CType(Me.imgHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblEmail
        '
        Me.lblEmail.AutoSize = True
        Me.lblEmail.ForeColor = System.Drawing.Color.Blue
        Me.lblEmail.Location = New System.Drawing.Point(11, 163)
        Me.lblEmail.Name = "lblEmail"
        Me.lblEmail.Size = New System.Drawing.Size(31, 13)
        Me.lblEmail.TabIndex = 11
        Me.lblEmail.Tag = "27"
        Me.lblEmail.Text = "email"
        '
        'lblAddress
        '
        Me.lblAddress.AutoSize = True
        Me.lblAddress.ForeColor = System.Drawing.Color.Blue
        Me.lblAddress.Location = New System.Drawing.Point(12, 63)
        Me.lblAddress.Name = "lblAddress"
        Me.lblAddress.Size = New System.Drawing.Size(44, 13)
        Me.lblAddress.TabIndex = 10
        Me.lblAddress.Tag = "26"
        Me.lblAddress.Text = "address"
        '
        'txtEmail
        '
        Me.txtEmail.Location = New System.Drawing.Point(11, 179)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(246, 20)
        Me.txtEmail.TabIndex = 8
        Me.txtEmail.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtAddress
        '
        Me.txtAddress.Location = New System.Drawing.Point(12, 79)
        Me.txtAddress.Multiline = True
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.Size = New System.Drawing.Size(246, 75)
        Me.txtAddress.TabIndex = 7
        '
        'lblAddresse
        '
        Me.lblAddresse.AutoSize = True
        Me.lblAddresse.ForeColor = System.Drawing.Color.Blue
        Me.lblAddresse.Location = New System.Drawing.Point(12, 18)
        Me.lblAddresse.Name = "lblAddresse"
        Me.lblAddresse.Size = New System.Drawing.Size(49, 13)
        Me.lblAddresse.TabIndex = 9
        Me.lblAddresse.Tag = "25"
        Me.lblAddresse.Text = "full name"
        '
        'txtAddressee
        '
        Me.txtAddressee.Location = New System.Drawing.Point(12, 34)
        Me.txtAddressee.Name = "txtAddressee"
        Me.txtAddressee.Size = New System.Drawing.Size(246, 20)
        Me.txtAddressee.TabIndex = 6
        '
        'btAdd
        '
        Me.btAdd.Location = New System.Drawing.Point(11, 214)
        Me.btAdd.Name = "btAdd"
        Me.btAdd.Size = New System.Drawing.Size(58, 25)
        Me.btAdd.TabIndex = 12
        Me.btAdd.Tag = "28"
        Me.btAdd.Text = "add"
        Me.btAdd.UseVisualStyleBackColor = True
        '
        'btClose
        '
        Me.btClose.Location = New System.Drawing.Point(199, 214)
        Me.btClose.Name = "btClose"
        Me.btClose.Size = New System.Drawing.Size(58, 25)
        Me.btClose.TabIndex = 14
        Me.btClose.Tag = "29"
        Me.btClose.Text = "close"
        Me.btClose.UseVisualStyleBackColor = True
        '
        'imgHelp
        '
        Me.imgHelp.Image = CType(resources.GetObject("imgHelp.Image"), System.Drawing.Image)
        Me.imgHelp.Location = New System.Drawing.Point(243, 0)
        Me.imgHelp.Name = "imgHelp"
        Me.imgHelp.Size = New System.Drawing.Size(27, 27)
        Me.imgHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgHelp.TabIndex = 132
        Me.imgHelp.TabStop = False
        '
        'frAddAddresse
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(269, 244)
        Me.ControlBox = False
        Me.Controls.Add(Me.imgHelp)
        Me.Controls.Add(Me.btClose)
        Me.Controls.Add(Me.btAdd)
        Me.Controls.Add(Me.lblEmail)
        Me.Controls.Add(Me.lblAddress)
        Me.Controls.Add(Me.txtEmail)
        Me.Controls.Add(Me.txtAddress)
        Me.Controls.Add(Me.lblAddresse)
        Me.Controls.Add(Me.txtAddressee)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frAddAddresse"
        Me.RightToLeftLayout = True
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "30"
        Me.Text = "frAddAddresse"
        CType(Me.imgHelp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblEmail As System.Windows.Forms.Label
    Friend WithEvents lblAddress As System.Windows.Forms.Label
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents txtAddress As System.Windows.Forms.TextBox
    Friend WithEvents lblAddresse As System.Windows.Forms.Label
    Friend WithEvents txtAddressee As System.Windows.Forms.TextBox
    Friend WithEvents btAdd As System.Windows.Forms.Button
    Friend WithEvents btClose As System.Windows.Forms.Button
    Friend WithEvents imgHelp As System.Windows.Forms.PictureBox
End Class
