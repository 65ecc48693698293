<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frLoginForm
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
    Friend WithEvents pLogo As System.Windows.Forms.PictureBox
    Friend WithEvents lblUserName As System.Windows.Forms.Label
    Friend WithEvents lblPW As System.Windows.Forms.Label
    Friend WithEvents txtPW As System.Windows.Forms.TextBox
    Friend WithEvents OK As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Private components As System.ComponentModel.IContainer
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frLoginForm))
        Me.lblUserName = New System.Windows.Forms.Label()
        Me.lblPW = New System.Windows.Forms.Label()
        Me.txtPW = New System.Windows.Forms.TextBox()
        Me.OK = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.cmbUserName = New System.Windows.Forms.ComboBox()
        Me.pLogo = New System.Windows.Forms.PictureBox()
        Me.lblLang = New System.Windows.Forms.Label()
        CType(Me.pLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblUserName
        '
        Me.lblUserName.Location = New System.Drawing.Point(225, 19)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(183, 23)
        Me.lblUserName.TabIndex = 0
        Me.lblUserName.Tag = "166"
        Me.lblUserName.Text = "&User name"
        Me.lblUserName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPW
        '
        Me.lblPW.Location = New System.Drawing.Point(225, 70)
        Me.lblPW.Name = "lblPW"
        Me.lblPW.Size = New System.Drawing.Size(183, 23)
        Me.lblPW.TabIndex = 2
        Me.lblPW.Tag = "165"
        Me.lblPW.Text = "&Password"
        Me.lblPW.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtPW
        '
        Me.txtPW.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPW.Location = New System.Drawing.Point(225, 96)
        Me.txtPW.Name = "txtPW"
        Me.txtPW.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPW.Size = New System.Drawing.Size(183, 21)
        Me.txtPW.TabIndex = 0
        Me.txtPW.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'OK
        '
        Me.OK.AutoSize = True
        Me.OK.Location = New System.Drawing.Point(226, 142)
        Me.OK.Name = "OK"
        Me.OK.Size = New System.Drawing.Size(82, 23)
        Me.OK.TabIndex = 4
        Me.OK.TabStop = False
        Me.OK.Text = "&OK"
        '
        'Cancel
        '
        Me.Cancel.AutoSize = True
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Location = New System.Drawing.Point(326, 142)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(82, 23)
        Me.Cancel.TabIndex = 5
        Me.Cancel.TabStop = False
        Me.Cancel.Text = "&Cancel"
        '
        'cmbUserName
        '
        Me.cmbUserName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbUserName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbUserName.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmbUserName.ForeColor = System.Drawing.Color.Blue
        Me.cmbUserName.FormattingEnabled = True
        Me.cmbUserName.Location = New System.Drawing.Point(225, 45)
        Me.cmbUserName.MaxDropDownItems = 16
        Me.cmbUserName.Name = "cmbUserName"
        Me.cmbUserName.Size = New System.Drawing.Size(183, 21)
        Me.cmbUserName.Sorted = True
        Me.cmbUserName.TabIndex = 6
        Me.cmbUserName.TabStop = False
        '
        'pLogo
        '
        Me.pLogo.Location = New System.Drawing.Point(12, 27)
        Me.pLogo.Name = "pLogo"
        Me.pLogo.Size = New System.Drawing.Size(188, 89)
        Me.pLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pLogo.TabIndex = 0
        Me.pLogo.TabStop = False
        '
        'lblLang
        '
        Me.lblLang.AutoSize = True
        Me.lblLang.BackColor = System.Drawing.SystemColors.MenuHighlight
        Me.lblLang.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblLang.ForeColor = System.Drawing.SystemColors.Window
        Me.lblLang.Location = New System.Drawing.Point(12, 151)
        Me.lblLang.Name = "lblLang"
        Me.lblLang.Size = New System.Drawing.Size(42, 14)
        Me.lblLang.TabIndex = 7
        Me.lblLang.Text = "Label3"
        '
        'frLoginForm
        '
        Me.AcceptButton = Me.OK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(417, 174)
        Me.Controls.Add(Me.lblLang)
        Me.Controls.Add(Me.cmbUserName)
        Me.Controls.Add(Me.Cancel)
        Me.Controls.Add(Me.OK)
        Me.Controls.Add(Me.txtPW)
        Me.Controls.Add(Me.lblPW)
        Me.Controls.Add(Me.lblUserName)
        Me.Controls.Add(Me.pLogo)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frLoginForm"
        Me.RightToLeftLayout = True
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "176"
        Me.Text = "CyraNia"
        CType(Me.pLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmbUserName As System.Windows.Forms.ComboBox
    Friend WithEvents lblLang As System.Windows.Forms.Label

End Class
