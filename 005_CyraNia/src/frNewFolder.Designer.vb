<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frNewFolder
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frNewFolder))
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.txtNewNode = New System.Windows.Forms.TextBox()
        Me.txtDescription = New System.Windows.Forms.TextBox()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.lblNewNode = New System.Windows.Forms.Label()
        Me.imgHelp = New System.Windows.Forms.PictureBox()
        Me.chkNewFolder = New System.Windows.Forms.CheckBox()
        CType(Me.imgHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Cancel_Button
        '
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(339, 140)
        Me.Cancel_Button.Margin = New System.Windows.Forms.Padding(4)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(111, 31)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.TabStop = False
        Me.Cancel_Button.Tag = "29"
        Me.Cancel_Button.Text = "Close"
        '
        'OK_Button
        '
        Me.OK_Button.Location = New System.Drawing.Point(25, 139)
        Me.OK_Button.Margin = New System.Windows.Forms.Padding(4)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(111, 31)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.TabStop = False
        Me.OK_Button.Tag = "252"
        Me.OK_Button.Text = "OK"
        '
        'txtNewNode
        '
        Me.txtNewNode.Location = New System.Drawing.Point(25, 41)
        Me.txtNewNode.Margin = New System.Windows.Forms.Padding(4)
        Me.txtNewNode.Name = "txtNewNode"
        Me.txtNewNode.Size = New System.Drawing.Size(424, 22)
        Me.txtNewNode.TabIndex = 0
        '
        'txtDescription
        '
        Me.txtDescription.Location = New System.Drawing.Point(25, 100)
        Me.txtDescription.Margin = New System.Windows.Forms.Padding(4)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(423, 22)
        Me.txtDescription.TabIndex = 1
        '
        'lblDescription
        '
        Me.lblDescription.AutoSize = True
        Me.lblDescription.ForeColor = System.Drawing.Color.Blue
        Me.lblDescription.Location = New System.Drawing.Point(25, 79)
        Me.lblDescription.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(51, 17)
        Me.lblDescription.TabIndex = 2
        Me.lblDescription.Text = "Label1"
        '
        'lblNewNode
        '
        Me.lblNewNode.AutoSize = True
        Me.lblNewNode.ForeColor = System.Drawing.Color.Blue
        Me.lblNewNode.Location = New System.Drawing.Point(25, 22)
        Me.lblNewNode.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblNewNode.Name = "lblNewNode"
        Me.lblNewNode.Size = New System.Drawing.Size(51, 17)
        Me.lblNewNode.TabIndex = 3
        Me.lblNewNode.Text = "Label2"
        '
        'imgHelp
        '
        Me.imgHelp.Image = CType(resources.GetObject("imgHelp.Image"), System.Drawing.Image)
        Me.imgHelp.Location = New System.Drawing.Point(432, 0)
        Me.imgHelp.Margin = New System.Windows.Forms.Padding(4)
        Me.imgHelp.Name = "imgHelp"
        Me.imgHelp.Size = New System.Drawing.Size(36, 33)
        Me.imgHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgHelp.TabIndex = 134
        Me.imgHelp.TabStop = False
        '
        'chkNewFolder
        '
        Me.chkNewFolder.AutoSize = True
        Me.chkNewFolder.ForeColor = System.Drawing.Color.Blue
        Me.chkNewFolder.Location = New System.Drawing.Point(143, 146)
        Me.chkNewFolder.Name = "chkNewFolder"
        Me.chkNewFolder.Size = New System.Drawing.Size(167, 21)
        Me.chkNewFolder.TabIndex = 161
        Me.chkNewFolder.Tag = "373"
        Me.chkNewFolder.Text = "Stay on parent folder "
        Me.chkNewFolder.UseVisualStyleBackColor = True
        '
        'frNewFolder
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(468, 181)
        Me.ControlBox = False
        Me.Controls.Add(Me.chkNewFolder)
        Me.Controls.Add(Me.imgHelp)
        Me.Controls.Add(Me.lblNewNode)
        Me.Controls.Add(Me.lblDescription)
        Me.Controls.Add(Me.Cancel_Button)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.txtNewNode)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frNewFolder"
        Me.RightToLeftLayout = True
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Dialog1"
        CType(Me.imgHelp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents txtNewNode As System.Windows.Forms.TextBox
    Friend WithEvents txtDescription As System.Windows.Forms.TextBox
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents lblNewNode As System.Windows.Forms.Label
    Friend WithEvents imgHelp As System.Windows.Forms.PictureBox
    Friend WithEvents chkNewFolder As System.Windows.Forms.CheckBox

End Class
