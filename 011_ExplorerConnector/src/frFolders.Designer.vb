<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frFolders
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lstCabinets = New System.Windows.Forms.ListBox()
        Me.tvFolders = New System.Windows.Forms.TreeView()
        Me.txtSearchFolder = New System.Windows.Forms.TextBox()
        Me.txtMainFolder = New System.Windows.Forms.TextBox()
        Me.lstMoreFolders = New System.Windows.Forms.ListBox()
        Me.btAddToMain = New System.Windows.Forms.Button()
        Me.btAddMore = New System.Windows.Forms.Button()
        Me.btRemove = New System.Windows.Forms.Button()
        Me.btClose = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lstCabinets
        '
        Me.lstCabinets.Location = New System.Drawing.Point(8, 32)
        Me.lstCabinets.Name = "lstCabinets"
        Me.lstCabinets.Size = New System.Drawing.Size(228, 251)
        Me.lstCabinets.Sorted = True
        Me.lstCabinets.TabIndex = 1
        '
        'tvFolders
        '
        Me.tvFolders.HideSelection = False
        Me.tvFolders.Location = New System.Drawing.Point(242, 32)
        Me.tvFolders.Name = "tvFolders"
        Me.tvFolders.PathSeparator = " / "
        Me.tvFolders.Size = New System.Drawing.Size(244, 251)
        Me.tvFolders.TabIndex = 0
        '
        'txtSearchFolder
        '
        Me.txtSearchFolder.Location = New System.Drawing.Point(347, 9)
        Me.txtSearchFolder.Name = "txtSearchFolder"
        Me.txtSearchFolder.Size = New System.Drawing.Size(139, 21)
        Me.txtSearchFolder.TabIndex = 2
        '
        'txtMainFolder
        '
        Me.txtMainFolder.Location = New System.Drawing.Point(535, 32)
        Me.txtMainFolder.Name = "txtMainFolder"
        Me.txtMainFolder.ReadOnly = True
        Me.txtMainFolder.Size = New System.Drawing.Size(276, 21)
        Me.txtMainFolder.TabIndex = 3
        '
        'lstMoreFolders
        '
        Me.lstMoreFolders.Location = New System.Drawing.Point(535, 84)
        Me.lstMoreFolders.Name = "lstMoreFolders"
        Me.lstMoreFolders.Size = New System.Drawing.Size(276, 199)
        Me.lstMoreFolders.TabIndex = 4
        '
        'btAddToMain
        '
        Me.btAddToMain.Location = New System.Drawing.Point(492, 31)
        Me.btAddToMain.Name = "btAddToMain"
        Me.btAddToMain.Size = New System.Drawing.Size(37, 22)
        Me.btAddToMain.TabIndex = 5
        Me.btAddToMain.Text = ">"
        '
        'btAddMore
        '
        Me.btAddMore.Location = New System.Drawing.Point(492, 124)
        Me.btAddMore.Name = "btAddMore"
        Me.btAddMore.Size = New System.Drawing.Size(37, 22)
        Me.btAddMore.TabIndex = 6
        Me.btAddMore.Text = ">"
        '
        'btRemove
        '
        Me.btRemove.Location = New System.Drawing.Point(492, 163)
        Me.btRemove.Name = "btRemove"
        Me.btRemove.Size = New System.Drawing.Size(37, 22)
        Me.btRemove.TabIndex = 7
        Me.btRemove.Text = "<"
        '
        'btClose
        '
        Me.btClose.Location = New System.Drawing.Point(728, 298)
        Me.btClose.Name = "btClose"
        Me.btClose.Size = New System.Drawing.Size(83, 26)
        Me.btClose.TabIndex = 8
        Me.btClose.Tag = "83"
        Me.btClose.Text = "Close"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Tag = "84"
        Me.Label1.Text = "Select a Cabinet"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(239, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Tag = "85"
        Me.Label2.Text = "Select a Folder"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(535, 12)
        Me.Label3.Name = "Label3"
        Me.Label3.Tag = "91"
        Me.Label3.Text = "Main Folder"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(535, 65)
        Me.Label4.Name = "Label4"
        Me.Label4.Tag = "132"
        Me.Label4.Text = "additional folders"
        '
        'frFolders
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(823, 336)
        Me.Controls.Add(Me.lstCabinets)
        Me.Controls.Add(Me.tvFolders)
        Me.Controls.Add(Me.txtSearchFolder)
        Me.Controls.Add(Me.txtMainFolder)
        Me.Controls.Add(Me.lstMoreFolders)
        Me.Controls.Add(Me.btAddToMain)
        Me.Controls.Add(Me.btAddMore)
        Me.Controls.Add(Me.btRemove)
        Me.Controls.Add(Me.btClose)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frFolders"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lstCabinets As System.Windows.Forms.ListBox
    Friend WithEvents tvFolders As System.Windows.Forms.TreeView
    Friend WithEvents txtSearchFolder As System.Windows.Forms.TextBox
    Friend WithEvents txtMainFolder As System.Windows.Forms.TextBox
    Friend WithEvents lstMoreFolders As System.Windows.Forms.ListBox
    Friend WithEvents btAddToMain As System.Windows.Forms.Button
    Friend WithEvents btAddMore As System.Windows.Forms.Button
    Friend WithEvents btRemove As System.Windows.Forms.Button
    Friend WithEvents btClose As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
End Class
