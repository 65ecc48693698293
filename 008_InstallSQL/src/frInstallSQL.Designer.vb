<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frInstallSQL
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
        Me.lblOS = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblOS
        '
        Me.lblOS.AutoSize = True
        Me.lblOS.Location = New System.Drawing.Point(13, 13)
        Me.lblOS.Name = "lblOS"
        Me.lblOS.Size = New System.Drawing.Size(39, 13)
        Me.lblOS.TabIndex = 1
        Me.lblOS.Text = "Label1"
        '
        'frInstallSQL
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(264, 41)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblOS)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frInstallSQL"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "CyraNia"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblOS As System.Windows.Forms.Label

End Class
