<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frFolderCopy
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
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

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtNewFolderName = New System.Windows.Forms.TextBox()
        Me.btRename = New System.Windows.Forms.Button()
        Me.btCancel = New System.Windows.Forms.Button()
        Me.txtOldFolderName = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'txtNewFolderName
        '
        Me.txtNewFolderName.Location = New System.Drawing.Point(36, 83)
        Me.txtNewFolderName.Name = "txtNewFolderName"
        Me.txtNewFolderName.Size = New System.Drawing.Size(311, 21)
        Me.txtNewFolderName.TabIndex = 0
        '
        'btRename
        '
        Me.btRename.Location = New System.Drawing.Point(26, 122)
        Me.btRename.Name = "btRename"
        Me.btRename.Size = New System.Drawing.Size(64, 32)
        Me.btRename.TabIndex = 1
        Me.btRename.Text = "Rename"
        Me.btRename.UseVisualStyleBackColor = True
        '
        'btCancel
        '
        Me.btCancel.Location = New System.Drawing.Point(285, 127)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(61, 32)
        Me.btCancel.TabIndex = 2
        Me.btCancel.Text = "Cancel"
        Me.btCancel.UseVisualStyleBackColor = True
        '
        'txtOldFolderName
        '
        Me.txtOldFolderName.Location = New System.Drawing.Point(35, 29)
        Me.txtOldFolderName.Name = "txtOldFolderName"
        Me.txtOldFolderName.Size = New System.Drawing.Size(311, 21)
        Me.txtOldFolderName.TabIndex = 3
        '
        'frFolderCopy
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(384, 157)
        Me.Controls.Add(Me.txtOldFolderName)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.btRename)
        Me.Controls.Add(Me.txtNewFolderName)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Name = "frFolderCopy"
        Me.Text = "frFolderCopy"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtNewFolderName As System.Windows.Forms.TextBox
    Friend WithEvents btRename As System.Windows.Forms.Button
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents txtOldFolderName As System.Windows.Forms.TextBox
End Class
