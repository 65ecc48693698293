<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frDocLibPermissions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frDocLibPermissions))
        Me.lstDocLib = New System.Windows.Forms.ListBox()
        Me.lstPermissions = New System.Windows.Forms.ListBox()
        Me.lstUsers = New System.Windows.Forms.ListBox()
        Me.btAdd = New System.Windows.Forms.Button()
        Me.btRemove = New System.Windows.Forms.Button()
        Me.btClose = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblHeader = New System.Windows.Forms.Label()
        Me.imgHelp = New System.Windows.Forms.PictureBox()
        Me.cmbWG = New System.Windows.Forms.ComboBox()
        CType(Me.imgHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lstDocLib
        '
        Me.lstDocLib.FormattingEnabled = True
        Me.lstDocLib.HorizontalScrollbar = True
        Me.lstDocLib.Location = New System.Drawing.Point(9, 64)
        Me.lstDocLib.Name = "lstDocLib"
        Me.lstDocLib.Size = New System.Drawing.Size(163, 238)
        Me.lstDocLib.Sorted = True
        Me.lstDocLib.TabIndex = 0
        '
        'lstPermissions
        '
        Me.lstPermissions.FormattingEnabled = True
        Me.lstPermissions.HorizontalScrollbar = True
        Me.lstPermissions.Location = New System.Drawing.Point(178, 64)
        Me.lstPermissions.Name = "lstPermissions"
        Me.lstPermissions.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstPermissions.Size = New System.Drawing.Size(161, 238)
        Me.lstPermissions.Sorted = True
        Me.lstPermissions.TabIndex = 1
        '
        'lstUsers
        '
        Me.lstUsers.FormattingEnabled = True
        Me.lstUsers.HorizontalScrollbar = True
        Me.lstUsers.Location = New System.Drawing.Point(387, 64)
        Me.lstUsers.Name = "lstUsers"
        Me.lstUsers.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstUsers.Size = New System.Drawing.Size(161, 238)
        Me.lstUsers.Sorted = True
        Me.lstUsers.TabIndex = 2
        Me.lstUsers.TabStop = False
        '
        'btAdd
        '
        Me.btAdd.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btAdd.Location = New System.Drawing.Point(348, 141)
        Me.btAdd.Name = "btAdd"
        Me.btAdd.Size = New System.Drawing.Size(31, 25)
        Me.btAdd.TabIndex = 3
        Me.btAdd.Text = "<"
        Me.btAdd.UseVisualStyleBackColor = True
        '
        'btRemove
        '
        Me.btRemove.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btRemove.Location = New System.Drawing.Point(348, 172)
        Me.btRemove.Name = "btRemove"
        Me.btRemove.Size = New System.Drawing.Size(31, 25)
        Me.btRemove.TabIndex = 4
        Me.btRemove.Text = ">"
        Me.btRemove.UseVisualStyleBackColor = True
        '
        'btClose
        '
        Me.btClose.Location = New System.Drawing.Point(451, 308)
        Me.btClose.Name = "btClose"
        Me.btClose.Size = New System.Drawing.Size(97, 25)
        Me.btClose.TabIndex = 5
        Me.btClose.Tag = "29"
        Me.btClose.Text = "Close"
        Me.btClose.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(9, 43)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(95, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Tag = "67"
        Me.Label1.Text = "Document libraries"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Green
        Me.Label2.Location = New System.Drawing.Point(178, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(104, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Tag = "68"
        Me.Label2.Text = "Users with permissin"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Red
        Me.Label3.Location = New System.Drawing.Point(387, 43)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(126, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Tag = "69"
        Me.Label3.Text = "Users without permission"
        '
        'lblHeader
        '
        Me.lblHeader.AutoSize = True
        Me.lblHeader.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblHeader.ForeColor = System.Drawing.Color.Blue
        Me.lblHeader.Location = New System.Drawing.Point(9, 8)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(276, 23)
        Me.lblHeader.TabIndex = 9
        Me.lblHeader.Tag = "66"
        Me.lblHeader.Text = "Document  libraries permissions"
        '
        'imgHelp
        '
        Me.imgHelp.Image = CType(resources.GetObject("imgHelp.Image"), System.Drawing.Image)
        Me.imgHelp.Location = New System.Drawing.Point(530, 1)
        Me.imgHelp.Name = "imgHelp"
        Me.imgHelp.Size = New System.Drawing.Size(27, 27)
        Me.imgHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgHelp.TabIndex = 134
        Me.imgHelp.TabStop = False
        '
        'cmbWG
        '
        Me.cmbWG.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbWG.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbWG.FormattingEnabled = True
        Me.cmbWG.Location = New System.Drawing.Point(387, 13)
        Me.cmbWG.Name = "cmbWG"
        Me.cmbWG.Size = New System.Drawing.Size(137, 21)
        Me.cmbWG.Sorted = True
        Me.cmbWG.TabIndex = 135
        '
        'frDocLibPermissions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(557, 338)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmbWG)
        Me.Controls.Add(Me.imgHelp)
        Me.Controls.Add(Me.lblHeader)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btClose)
        Me.Controls.Add(Me.btRemove)
        Me.Controls.Add(Me.btAdd)
        Me.Controls.Add(Me.lstUsers)
        Me.Controls.Add(Me.lstPermissions)
        Me.Controls.Add(Me.lstDocLib)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frDocLibPermissions"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "66"
        Me.Text = "frDocLibPermissions"
        CType(Me.imgHelp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lstDocLib As System.Windows.Forms.ListBox
    Friend WithEvents lstPermissions As System.Windows.Forms.ListBox
    Friend WithEvents lstUsers As System.Windows.Forms.ListBox
    Friend WithEvents btAdd As System.Windows.Forms.Button
    Friend WithEvents btRemove As System.Windows.Forms.Button
    Friend WithEvents btClose As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents imgHelp As System.Windows.Forms.PictureBox
    Friend WithEvents cmbWG As System.Windows.Forms.ComboBox
End Class
