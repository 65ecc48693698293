<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frSimilarWords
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frSimilarWords))
        Me.dgWord = New System.Windows.Forms.DataGridView()
        Me.dgWordsSimilar = New System.Windows.Forms.DataGridView()
        Me.btClose = New System.Windows.Forms.Button()
        Me.btNewWord = New System.Windows.Forms.Button()
        Me.ImageList16 = New System.Windows.Forms.ImageList(Me.components)
        Me.btNewSimilar = New System.Windows.Forms.Button()
        Me.btDeleteSimilarWords = New System.Windows.Forms.Button()
        Me.btDeleteWord = New System.Windows.Forms.Button()
        Me.lblWords = New System.Windows.Forms.Label()
        Me.lblSimilarWords = New System.Windows.Forms.Label()
        Me.lblHeadr = New System.Windows.Forms.Label()
        Me.imgHelp = New System.Windows.Forms.PictureBox()
        CType(Me.dgWord, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgWordsSimilar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgWord
        '
        Me.dgWord.AllowUserToAddRows = False
        Me.dgWord.AllowUserToDeleteRows = False
        Me.dgWord.AllowUserToResizeColumns = False
        Me.dgWord.AllowUserToResizeRows = False
        Me.dgWord.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgWord.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgWord.ColumnHeadersVisible = False
        Me.dgWord.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgWord.GridColor = System.Drawing.SystemColors.ControlText
        Me.dgWord.Location = New System.Drawing.Point(10, 62)
        Me.dgWord.MultiSelect = False
        Me.dgWord.Name = "dgWord"
        Me.dgWord.RowHeadersVisible = False
        Me.dgWord.RowHeadersWidth = 25
        Me.dgWord.Size = New System.Drawing.Size(204, 334)
        Me.dgWord.TabIndex = 0
        '
        'dgWordsSimilar
        '
        Me.dgWordsSimilar.AllowUserToAddRows = False
        Me.dgWordsSimilar.AllowUserToDeleteRows = False
        Me.dgWordsSimilar.AllowUserToResizeColumns = False
        Me.dgWordsSimilar.AllowUserToResizeRows = False
        Me.dgWordsSimilar.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgWordsSimilar.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgWordsSimilar.ColumnHeadersVisible = False
        Me.dgWordsSimilar.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgWordsSimilar.GridColor = System.Drawing.SystemColors.ControlText
        Me.dgWordsSimilar.Location = New System.Drawing.Point(231, 62)
        Me.dgWordsSimilar.Name = "dgWordsSimilar"
        Me.dgWordsSimilar.RowHeadersVisible = False
        Me.dgWordsSimilar.RowHeadersWidth = 25
        Me.dgWordsSimilar.Size = New System.Drawing.Size(204, 334)
        Me.dgWordsSimilar.TabIndex = 1
        '
        'btClose
        '
        Me.btClose.Location = New System.Drawing.Point(379, 402)
        Me.btClose.Name = "btClose"
        Me.btClose.Size = New System.Drawing.Size(56, 22)
        Me.btClose.TabIndex = 2
        Me.btClose.Tag = "29"
        Me.btClose.Text = "close"
        Me.btClose.UseVisualStyleBackColor = True
        '
        'btNewWord
        '
        Me.btNewWord.ImageKey = "(none)"
        Me.btNewWord.ImageList = Me.ImageList16
        Me.btNewWord.Location = New System.Drawing.Point(10, 402)
        Me.btNewWord.Name = "btNewWord"
        Me.btNewWord.Size = New System.Drawing.Size(56, 22)
        Me.btNewWord.TabIndex = 3
        Me.btNewWord.Tag = "49"
        Me.btNewWord.Text = "New"
        Me.btNewWord.UseVisualStyleBackColor = True
        '
        'ImageList16
        '
        Me.ImageList16.ImageStream = CType(resources.GetObject("ImageList16.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList16.TransparentColor = System.Drawing.Color.White
        Me.ImageList16.Images.SetKeyName(0, "delete2.png")
        Me.ImageList16.Images.SetKeyName(1, "Document New.png")
        '
        'btNewSimilar
        '
        Me.btNewSimilar.ImageKey = "(none)"
        Me.btNewSimilar.ImageList = Me.ImageList16
        Me.btNewSimilar.Location = New System.Drawing.Point(231, 402)
        Me.btNewSimilar.Name = "btNewSimilar"
        Me.btNewSimilar.Size = New System.Drawing.Size(56, 22)
        Me.btNewSimilar.TabIndex = 4
        Me.btNewSimilar.Tag = "28"
        Me.btNewSimilar.Text = "Add"
        Me.btNewSimilar.UseVisualStyleBackColor = True
        '
        'btDeleteSimilarWords
        '
        Me.btDeleteSimilarWords.ImageKey = "(none)"
        Me.btDeleteSimilarWords.ImageList = Me.ImageList16
        Me.btDeleteSimilarWords.Location = New System.Drawing.Point(295, 402)
        Me.btDeleteSimilarWords.Name = "btDeleteSimilarWords"
        Me.btDeleteSimilarWords.Size = New System.Drawing.Size(56, 22)
        Me.btDeleteSimilarWords.TabIndex = 5
        Me.btDeleteSimilarWords.Tag = "54"
        Me.btDeleteSimilarWords.Text = "Delete"
        Me.btDeleteSimilarWords.UseVisualStyleBackColor = True
        '
        'btDeleteWord
        '
        Me.btDeleteWord.ImageKey = "(none)"
        Me.btDeleteWord.ImageList = Me.ImageList16
        Me.btDeleteWord.Location = New System.Drawing.Point(72, 402)
        Me.btDeleteWord.Name = "btDeleteWord"
        Me.btDeleteWord.Size = New System.Drawing.Size(56, 22)
        Me.btDeleteWord.TabIndex = 6
        Me.btDeleteWord.Tag = "54"
        Me.btDeleteWord.Text = "Delete"
        Me.btDeleteWord.UseVisualStyleBackColor = True
        '
        'lblWords
        '
        Me.lblWords.AutoSize = True
        Me.lblWords.ForeColor = System.Drawing.Color.Blue
        Me.lblWords.Location = New System.Drawing.Point(12, 46)
        Me.lblWords.Name = "lblWords"
        Me.lblWords.Size = New System.Drawing.Size(38, 13)
        Me.lblWords.TabIndex = 7
        Me.lblWords.Tag = "178"
        Me.lblWords.Text = "Label1"
        '
        'lblSimilarWords
        '
        Me.lblSimilarWords.AutoSize = True
        Me.lblSimilarWords.ForeColor = System.Drawing.Color.Blue
        Me.lblSimilarWords.Location = New System.Drawing.Point(233, 46)
        Me.lblSimilarWords.Name = "lblSimilarWords"
        Me.lblSimilarWords.Size = New System.Drawing.Size(38, 13)
        Me.lblSimilarWords.TabIndex = 8
        Me.lblSimilarWords.Text = "Label2"
        '
        'lblHeadr
        '
        Me.lblHeadr.AutoSize = True
        Me.lblHeadr.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblHeadr.ForeColor = System.Drawing.Color.Blue
        Me.lblHeadr.Location = New System.Drawing.Point(12, 8)
        Me.lblHeadr.Name = "lblHeadr"
        Me.lblHeadr.Size = New System.Drawing.Size(64, 23)
        Me.lblHeadr.TabIndex = 9
        Me.lblHeadr.Tag = "177"
        Me.lblHeadr.Text = "Label3"
        '
        'imgHelp
        '
        Me.imgHelp.Image = CType(resources.GetObject("imgHelp.Image"), System.Drawing.Image)
        Me.imgHelp.Location = New System.Drawing.Point(418, -1)
        Me.imgHelp.Name = "imgHelp"
        Me.imgHelp.Size = New System.Drawing.Size(27, 27)
        Me.imgHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgHelp.TabIndex = 134
        Me.imgHelp.TabStop = False
        '
        'frSimilarWords
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(445, 429)
        Me.ControlBox = False
        Me.Controls.Add(Me.imgHelp)
        Me.Controls.Add(Me.lblHeadr)
        Me.Controls.Add(Me.lblSimilarWords)
        Me.Controls.Add(Me.lblWords)
        Me.Controls.Add(Me.btDeleteWord)
        Me.Controls.Add(Me.btDeleteSimilarWords)
        Me.Controls.Add(Me.btNewSimilar)
        Me.Controls.Add(Me.btNewWord)
        Me.Controls.Add(Me.btClose)
        Me.Controls.Add(Me.dgWordsSimilar)
        Me.Controls.Add(Me.dgWord)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frSimilarWords"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "177"
        Me.Text = "frSimilarWords"
        CType(Me.dgWord, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgWordsSimilar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgHelp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgWord As System.Windows.Forms.DataGridView
    Friend WithEvents dgWordsSimilar As System.Windows.Forms.DataGridView
    Friend WithEvents btClose As System.Windows.Forms.Button
    Friend WithEvents btNewWord As System.Windows.Forms.Button
    Friend WithEvents btNewSimilar As System.Windows.Forms.Button
    Friend WithEvents btDeleteSimilarWords As System.Windows.Forms.Button
    Friend WithEvents btDeleteWord As System.Windows.Forms.Button
    Friend WithEvents lblWords As System.Windows.Forms.Label
    Friend WithEvents lblSimilarWords As System.Windows.Forms.Label
    Friend WithEvents lblHeadr As System.Windows.Forms.Label
    Friend WithEvents ImageList16 As System.Windows.Forms.ImageList
    Friend WithEvents imgHelp As System.Windows.Forms.PictureBox
End Class
