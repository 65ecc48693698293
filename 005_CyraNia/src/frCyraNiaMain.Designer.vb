<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frCyraNiaMain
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frCyraNiaMain))
        Me.TS1 = New System.Windows.Forms.ToolStrip()
        Me.tsNewDoc = New System.Windows.Forms.ToolStripDropDownButton()
        Me.tsInLetter = New System.Windows.Forms.ToolStripMenuItem()
        Me.btOutLetter = New System.Windows.Forms.ToolStripMenuItem()
        Me.btInternalDoc = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsIN = New System.Windows.Forms.ToolStripButton()
        Me.tsOut = New System.Windows.Forms.ToolStripButton()
        Me.tsInternal = New System.Windows.Forms.ToolStripButton()
        Me.tsSeachFolders = New System.Windows.Forms.ToolStripButton()
        Me.tsFavorites = New System.Windows.Forms.ToolStripDropDownButton()
        Me.tsDocs = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsFolders = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsTools = New System.Windows.Forms.ToolStripDropDownButton()
        Me.tsWorkgroups = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsUserAccounts = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsCabinetsAndFolders = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsContacts = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsKeywords = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsSimilarWords = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsCalassifications = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsDocLibraries = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsDoctemplates = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsImport = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsDefaults = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsAbout = New System.Windows.Forms.ToolStripButton()
        Me.tsExit = New System.Windows.Forms.ToolStripButton()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.imgHelp = New System.Windows.Forms.PictureBox()
        Me.BackgroundWorker = New System.ComponentModel.BackgroundWorker()
        Me.TS1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TS1
        '
        Me.TS1.AllowMerge = False
        Me.TS1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.TS1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsNewDoc, Me.tsIN, Me.tsOut, Me.tsInternal, Me.tsSeachFolders, Me.tsFavorites, Me.tsTools, Me.tsAbout, Me.tsExit})
        Me.TS1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.TS1.Location = New System.Drawing.Point(0, 0)
        Me.TS1.Name = "TS1"
        Me.TS1.Padding = New System.Windows.Forms.Padding(2)
        Me.TS1.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.TS1.Size = New System.Drawing.Size(1100, 27)
        Me.TS1.TabIndex = 0
        Me.TS1.Text = "ToolStrip1"
        '
        'tsNewDoc
        '
        Me.tsNewDoc.AutoToolTip = False
        Me.tsNewDoc.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsInLetter, Me.btOutLetter, Me.btInternalDoc})
        Me.tsNewDoc.Image = CType(resources.GetObject("tsNewDoc.Image"), System.Drawing.Image)
        Me.tsNewDoc.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsNewDoc.Name = "tsNewDoc"
        Me.tsNewDoc.Size = New System.Drawing.Size(119, 20)
        Me.tsNewDoc.Tag = "4"
        Me.tsNewDoc.Text = "New Document"
        '
        'tsInLetter
        '
        Me.tsInLetter.Name = "tsInLetter"
        Me.tsInLetter.Size = New System.Drawing.Size(173, 22)
        Me.tsInLetter.Tag = "1"
        Me.tsInLetter.Text = "in Letter"
        '
        'btOutLetter
        '
        Me.btOutLetter.Name = "btOutLetter"
        Me.btOutLetter.Size = New System.Drawing.Size(173, 22)
        Me.btOutLetter.Tag = "2"
        Me.btOutLetter.Text = "Out Letter"
        '
        'btInternalDoc
        '
        Me.btInternalDoc.Name = "btInternalDoc"
        Me.btInternalDoc.Size = New System.Drawing.Size(173, 22)
        Me.btInternalDoc.Tag = "3"
        Me.btInternalDoc.Text = "Internal Document"
        '
        'tsIN
        '
        Me.tsIN.AutoToolTip = False
        Me.tsIN.Image = CType(resources.GetObject("tsIN.Image"), System.Drawing.Image)
        Me.tsIN.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsIN.Name = "tsIN"
        Me.tsIN.Padding = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.tsIN.Size = New System.Drawing.Size(47, 20)
        Me.tsIN.Tag = "1"
        Me.tsIN.Text = "In"
        Me.tsIN.Visible = False
        '
        'tsOut
        '
        Me.tsOut.AutoToolTip = False
        Me.tsOut.Image = CType(resources.GetObject("tsOut.Image"), System.Drawing.Image)
        Me.tsOut.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsOut.Name = "tsOut"
        Me.tsOut.Padding = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.tsOut.Size = New System.Drawing.Size(57, 20)
        Me.tsOut.Tag = "2"
        Me.tsOut.Text = "Out"
        Me.tsOut.Visible = False
        '
        'tsInternal
        '
        Me.tsInternal.AutoToolTip = False
        Me.tsInternal.Image = CType(resources.GetObject("tsInternal.Image"), System.Drawing.Image)
        Me.tsInternal.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsInternal.Name = "tsInternal"
        Me.tsInternal.Padding = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.tsInternal.Size = New System.Drawing.Size(77, 20)
        Me.tsInternal.Tag = "3"
        Me.tsInternal.Text = "Internal"
        Me.tsInternal.Visible = False
        '
        'tsSeachFolders
        '
        Me.tsSeachFolders.AutoToolTip = False
        Me.tsSeachFolders.Image = CType(resources.GetObject("tsSeachFolders.Image"), System.Drawing.Image)
        Me.tsSeachFolders.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsSeachFolders.Name = "tsSeachFolders"
        Me.tsSeachFolders.Padding = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.tsSeachFolders.Size = New System.Drawing.Size(111, 20)
        Me.tsSeachFolders.Tag = "5"
        Me.tsSeachFolders.Text = "Search folders"
        '
        'tsFavorites
        '
        Me.tsFavorites.AutoToolTip = False
        Me.tsFavorites.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsDocs, Me.tsFolders})
        Me.tsFavorites.Image = CType(resources.GetObject("tsFavorites.Image"), System.Drawing.Image)
        Me.tsFavorites.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsFavorites.Name = "tsFavorites"
        Me.tsFavorites.Padding = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.tsFavorites.Size = New System.Drawing.Size(93, 20)
        Me.tsFavorites.Tag = "6"
        Me.tsFavorites.Text = "Favorites"
        '
        'tsDocs
        '
        Me.tsDocs.Name = "tsDocs"
        Me.tsDocs.Size = New System.Drawing.Size(134, 22)
        Me.tsDocs.Tag = "23"
        Me.tsDocs.Text = "documents"
        '
        'tsFolders
        '
        Me.tsFolders.Name = "tsFolders"
        Me.tsFolders.Size = New System.Drawing.Size(134, 22)
        Me.tsFolders.Tag = "24"
        Me.tsFolders.Text = "folders"
        '
        'tsTools
        '
        Me.tsTools.AutoToolTip = False
        Me.tsTools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsWorkgroups, Me.tsUserAccounts, Me.tsCabinetsAndFolders, Me.tsContacts, Me.ToolStripSeparator1, Me.tsKeywords, Me.tsSimilarWords, Me.tsCalassifications, Me.ToolStripSeparator2, Me.tsDocLibraries, Me.tsDoctemplates, Me.ToolStripSeparator3, Me.tsImport, Me.ToolStripSeparator4, Me.tsDefaults})
        Me.tsTools.Image = CType(resources.GetObject("tsTools.Image"), System.Drawing.Image)
        Me.tsTools.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsTools.Name = "tsTools"
        Me.tsTools.Padding = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.tsTools.Size = New System.Drawing.Size(72, 20)
        Me.tsTools.Tag = "7"
        Me.tsTools.Text = "tools"
        '
        'tsWorkgroups
        '
        Me.tsWorkgroups.Name = "tsWorkgroups"
        Me.tsWorkgroups.Size = New System.Drawing.Size(184, 22)
        Me.tsWorkgroups.Tag = "10"
        Me.tsWorkgroups.Text = "Workgroups"
        Me.tsWorkgroups.Visible = False
        '
        'tsUserAccounts
        '
        Me.tsUserAccounts.Name = "tsUserAccounts"
        Me.tsUserAccounts.Size = New System.Drawing.Size(184, 22)
        Me.tsUserAccounts.Tag = "11"
        Me.tsUserAccounts.Text = "user accounts"
        Me.tsUserAccounts.Visible = False
        '
        'tsCabinetsAndFolders
        '
        Me.tsCabinetsAndFolders.Name = "tsCabinetsAndFolders"
        Me.tsCabinetsAndFolders.Size = New System.Drawing.Size(184, 22)
        Me.tsCabinetsAndFolders.Tag = "12"
        Me.tsCabinetsAndFolders.Text = "cabinets and folders"
        Me.tsCabinetsAndFolders.Visible = False
        '
        'tsContacts
        '
        Me.tsContacts.Name = "tsContacts"
        Me.tsContacts.Size = New System.Drawing.Size(184, 22)
        Me.tsContacts.Tag = "13"
        Me.tsContacts.Text = "Contacts"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(181, 6)
        '
        'tsKeywords
        '
        Me.tsKeywords.Name = "tsKeywords"
        Me.tsKeywords.Size = New System.Drawing.Size(184, 22)
        Me.tsKeywords.Tag = "15"
        Me.tsKeywords.Text = "Keywords"
        Me.tsKeywords.Visible = False
        '
        'tsSimilarWords
        '
        Me.tsSimilarWords.Name = "tsSimilarWords"
        Me.tsSimilarWords.Size = New System.Drawing.Size(184, 22)
        Me.tsSimilarWords.Tag = "14"
        Me.tsSimilarWords.Text = "Similar words"
        Me.tsSimilarWords.Visible = False
        '
        'tsCalassifications
        '
        Me.tsCalassifications.Name = "tsCalassifications"
        Me.tsCalassifications.Size = New System.Drawing.Size(184, 22)
        Me.tsCalassifications.Tag = "16"
        Me.tsCalassifications.Text = "classifications"
        Me.tsCalassifications.Visible = False
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(181, 6)
        '
        'tsDocLibraries
        '
        Me.tsDocLibraries.Name = "tsDocLibraries"
        Me.tsDocLibraries.Size = New System.Drawing.Size(184, 22)
        Me.tsDocLibraries.Tag = "17"
        Me.tsDocLibraries.Text = "Document libraries"
        Me.tsDocLibraries.Visible = False
        '
        'tsDoctemplates
        '
        Me.tsDoctemplates.Name = "tsDoctemplates"
        Me.tsDoctemplates.Size = New System.Drawing.Size(184, 22)
        Me.tsDoctemplates.Tag = "18"
        Me.tsDoctemplates.Text = "document templates"
        Me.tsDoctemplates.Visible = False
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(181, 6)
        '
        'tsImport
        '
        Me.tsImport.Name = "tsImport"
        Me.tsImport.Size = New System.Drawing.Size(184, 22)
        Me.tsImport.Tag = "19"
        Me.tsImport.Text = "import"
        Me.tsImport.Visible = False
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(181, 6)
        '
        'tsDefaults
        '
        Me.tsDefaults.Name = "tsDefaults"
        Me.tsDefaults.Size = New System.Drawing.Size(184, 22)
        Me.tsDefaults.Tag = "21"
        Me.tsDefaults.Text = "Preferences"
        '
        'tsAbout
        '
        Me.tsAbout.AutoToolTip = False
        Me.tsAbout.Image = CType(resources.GetObject("tsAbout.Image"), System.Drawing.Image)
        Me.tsAbout.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsAbout.Name = "tsAbout"
        Me.tsAbout.Padding = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.tsAbout.Size = New System.Drawing.Size(70, 20)
        Me.tsAbout.Tag = "8"
        Me.tsAbout.Text = "About"
        '
        'tsExit
        '
        Me.tsExit.AutoToolTip = False
        Me.tsExit.Image = CType(resources.GetObject("tsExit.Image"), System.Drawing.Image)
        Me.tsExit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsExit.Name = "tsExit"
        Me.tsExit.Padding = New System.Windows.Forms.Padding(12, 0, 12, 0)
        Me.tsExit.Size = New System.Drawing.Size(69, 20)
        Me.tsExit.Tag = "9"
        Me.tsExit.Text = "Exit"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Azure
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox1.Image = Global.CyraNia.My.Resources.Resources.cyrania_logo_eng
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(1100, 620)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox1.TabIndex = 6
        Me.PictureBox1.TabStop = False
        '
        'imgHelp
        '
        Me.imgHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.imgHelp.Image = CType(resources.GetObject("imgHelp.Image"), System.Drawing.Image)
        Me.imgHelp.Location = New System.Drawing.Point(1073, 0)
        Me.imgHelp.Name = "imgHelp"
        Me.imgHelp.Size = New System.Drawing.Size(27, 27)
        Me.imgHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgHelp.TabIndex = 134
        Me.imgHelp.TabStop = False
        '
        'frCyraNiaMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1100, 620)
        Me.Controls.Add(Me.imgHelp)
        Me.Controls.Add(Me.TS1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frCyraNiaMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "DocPoinMain"
        Me.TS1.ResumeLayout(False)
        Me.TS1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgHelp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TS1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsSeachFolders As System.Windows.Forms.ToolStripButton
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents tsIN As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsOut As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsInternal As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsExit As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsTools As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents tsWorkgroups As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsUserAccounts As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsCabinetsAndFolders As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsKeywords As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsSimilarWords As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsCalassifications As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsDocLibraries As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsDoctemplates As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsDefaults As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsImport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsFavorites As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents tsFolders As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsDocs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsContacts As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsNewDoc As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents tsInLetter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btOutLetter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btInternalDoc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsAbout As System.Windows.Forms.ToolStripButton
    Friend WithEvents imgHelp As System.Windows.Forms.PictureBox
    Friend WithEvents BackgroundWorker As System.ComponentModel.BackgroundWorker
End Class
