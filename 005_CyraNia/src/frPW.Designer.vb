<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frPW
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
        Me.btOK = New System.Windows.Forms.Button
        Me.txtPW2 = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.btCancel = New System.Windows.Forms.Button
        Me.txtPW1 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblLang = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'btOK
        '
        Me.btOK.Location = New System.Drawing.Point(204, 25)
        Me.btOK.Name = "btOK"
        Me.btOK.Size = New System.Drawing.Size(72, 25)
        Me.btOK.TabIndex = 2
        Me.btOK.TabStop = False
        Me.btOK.Text = "OK"
        Me.btOK.UseVisualStyleBackColor = True
        '
        'txtPW2
        '
        Me.txtPW2.Location = New System.Drawing.Point(15, 77)
        Me.txtPW2.Name = "txtPW2"
        Me.txtPW2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPW2.Size = New System.Drawing.Size(163, 21)
        Me.txtPW2.TabIndex = 1
        Me.txtPW2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(15, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(147, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Type Administrator password"
        '
        'btCancel
        '
        Me.btCancel.Location = New System.Drawing.Point(204, 75)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(72, 25)
        Me.btCancel.TabIndex = 3
        Me.btCancel.TabStop = False
        Me.btCancel.Text = "Cancel"
        Me.btCancel.UseVisualStyleBackColor = True
        '
        'txtPW1
        '
        Me.txtPW1.Location = New System.Drawing.Point(15, 28)
        Me.txtPW1.Name = "txtPW1"
        Me.txtPW1.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPW1.Size = New System.Drawing.Size(163, 21)
        Me.txtPW1.TabIndex = 0
        Me.txtPW1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(15, 61)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(35, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Verify"
        '
        'lblLang
        '
        Me.lblLang.AutoSize = True
        Me.lblLang.BackColor = System.Drawing.SystemColors.MenuHighlight
        Me.lblLang.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblLang.ForeColor = System.Drawing.SystemColors.Window
        Me.lblLang.Location = New System.Drawing.Point(15, 101)
        Me.lblLang.Name = "lblLang"
        Me.lblLang.Size = New System.Drawing.Size(42, 14)
        Me.lblLang.TabIndex = 6
        Me.lblLang.Text = "Label3"
        '
        'frPW
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(291, 119)
        Me.Controls.Add(Me.lblLang)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtPW1)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtPW2)
        Me.Controls.Add(Me.btOK)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frPW"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frPW"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btOK As System.Windows.Forms.Button
    Friend WithEvents txtPW2 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents txtPW1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblLang As System.Windows.Forms.Label
End Class
