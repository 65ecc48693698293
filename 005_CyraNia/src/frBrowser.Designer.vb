<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frBrowser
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frBrowser))
        Me.wbUpgrade = New System.Windows.Forms.WebBrowser()
        Me.SuspendLayout()
        '
        'wbUpgrade
        '
        Me.wbUpgrade.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wbUpgrade.Location = New System.Drawing.Point(0, 0)
        Me.wbUpgrade.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbUpgrade.Name = "wbUpgrade"
        Me.wbUpgrade.Size = New System.Drawing.Size(848, 773)
        Me.wbUpgrade.TabIndex = 0
        '
        'frBrowser
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(848, 773)
        Me.Controls.Add(Me.wbUpgrade)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "frBrowser"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Download Center"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents wbUpgrade As System.Windows.Forms.WebBrowser
End Class
