<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frScan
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
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frScan))
        Me.btClose = New System.Windows.Forms.Button()
        Me.btScanner = New System.Windows.Forms.Button()
        Me.btScan = New System.Windows.Forms.Button()
        Me.lblScanner = New System.Windows.Forms.Label()
        Me.chkDuplex = New System.Windows.Forms.CheckBox()
        Me.chkUI = New System.Windows.Forms.CheckBox()
        Me.chkInvert = New System.Windows.Forms.CheckBox()
        Me.chkPDF = New System.Windows.Forms.CheckBox()
        Me.chkStamp = New System.Windows.Forms.CheckBox()
        Me.chkADF = New System.Windows.Forms.CheckBox()
        Me.chkWhitPage = New System.Windows.Forms.CheckBox()
        Me.txtMaxPages = New System.Windows.Forms.TextBox()
        Me.txtWhiteTreshold = New System.Windows.Forms.TextBox()
        Me.chkAddToDoc = New System.Windows.Forms.CheckBox()
        Me.cmbResolution = New System.Windows.Forms.ComboBox()
        Me.lblResolution = New System.Windows.Forms.Label()
        Me.cmbRotation = New System.Windows.Forms.ComboBox()
        Me.lblRotation = New System.Windows.Forms.Label()
        Me.cmbPixelType = New System.Windows.Forms.ComboBox()
        Me.lblPixel = New System.Windows.Forms.Label()
        Me.cmbPageSize = New System.Windows.Forms.ComboBox()
        Me.lblPageSize = New System.Windows.Forms.Label()
        Me.lblScan = New System.Windows.Forms.Label()
        Me.txtWidth = New System.Windows.Forms.TextBox()
        Me.txtHight = New System.Windows.Forms.TextBox()
        Me.lblWidth = New System.Windows.Forms.Label()
        Me.lblHight = New System.Windows.Forms.Label()
        Me.txtVersionName = New System.Windows.Forms.TextBox()
        Me.dgDocVersions = New System.Windows.Forms.DataGridView()
        Me.lblNumberOfPages = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.imgHelp = New System.Windows.Forms.PictureBox()
        Me.ctrlImage8 = New AxImvbLib.AxImageMan()
        Me.chkOcr = New System.Windows.Forms.CheckBox()
        Me.cmbOCR = New System.Windows.Forms.ComboBox()
        CType(Me.dgDocVersions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.imgHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ctrlImage8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btClose
        '
        Me.btClose.Location = New System.Drawing.Point(707, 574)
        Me.btClose.Name = "btClose"
        Me.btClose.Size = New System.Drawing.Size(75, 25)
        Me.btClose.TabIndex = 0
        Me.btClose.Tag = "29"
        Me.btClose.Text = "Close"
        Me.btClose.UseVisualStyleBackColor = True
        '
        'btScanner
        '
        Me.btScanner.Location = New System.Drawing.Point(15, 574)
        Me.btScanner.Name = "btScanner"
        Me.btScanner.Size = New System.Drawing.Size(92, 25)
        Me.btScanner.TabIndex = 1
        Me.btScanner.Tag = "125"
        Me.btScanner.Text = "Select scanner"
        Me.btScanner.UseVisualStyleBackColor = True
        '
        'btScan
        '
        Me.btScan.Location = New System.Drawing.Point(280, 574)
        Me.btScan.Name = "btScan"
        Me.btScan.Size = New System.Drawing.Size(252, 25)
        Me.btScan.TabIndex = 2
        Me.btScan.Tag = "124"
        Me.btScan.Text = "start scanning"
        Me.btScan.UseVisualStyleBackColor = True
        '
        'lblScanner
        '
        Me.lblScanner.AutoSize = True
        Me.lblScanner.ForeColor = System.Drawing.Color.Blue
        Me.lblScanner.Location = New System.Drawing.Point(15, 558)
        Me.lblScanner.Name = "lblScanner"
        Me.lblScanner.Size = New System.Drawing.Size(38, 13)
        Me.lblScanner.TabIndex = 4
        Me.lblScanner.Text = "Label1"
        '
        'chkDuplex
        '
        Me.chkDuplex.AutoSize = True
        Me.chkDuplex.ForeColor = System.Drawing.Color.Blue
        Me.chkDuplex.Location = New System.Drawing.Point(15, 194)
        Me.chkDuplex.Name = "chkDuplex"
        Me.chkDuplex.Size = New System.Drawing.Size(104, 17)
        Me.chkDuplex.TabIndex = 6
        Me.chkDuplex.TabStop = False
        Me.chkDuplex.Tag = "117"
        Me.chkDuplex.Text = "Duplex scanning"
        Me.chkDuplex.UseVisualStyleBackColor = True
        '
        'chkUI
        '
        Me.chkUI.AutoSize = True
        Me.chkUI.ForeColor = System.Drawing.Color.Blue
        Me.chkUI.Location = New System.Drawing.Point(203, 247)
        Me.chkUI.Name = "chkUI"
        Me.chkUI.Size = New System.Drawing.Size(122, 17)
        Me.chkUI.TabIndex = 8
        Me.chkUI.TabStop = False
        Me.chkUI.Tag = "120"
        Me.chkUI.Text = "Open user interface"
        Me.chkUI.UseVisualStyleBackColor = True
        '
        'chkInvert
        '
        Me.chkInvert.AutoSize = True
        Me.chkInvert.ForeColor = System.Drawing.Color.Blue
        Me.chkInvert.Location = New System.Drawing.Point(203, 275)
        Me.chkInvert.Name = "chkInvert"
        Me.chkInvert.Size = New System.Drawing.Size(56, 17)
        Me.chkInvert.TabIndex = 14
        Me.chkInvert.TabStop = False
        Me.chkInvert.Tag = "121"
        Me.chkInvert.Text = "Invert"
        Me.chkInvert.UseVisualStyleBackColor = True
        '
        'chkPDF
        '
        Me.chkPDF.AutoSize = True
        Me.chkPDF.ForeColor = System.Drawing.Color.Blue
        Me.chkPDF.Location = New System.Drawing.Point(15, 225)
        Me.chkPDF.Name = "chkPDF"
        Me.chkPDF.Size = New System.Drawing.Size(45, 17)
        Me.chkPDF.TabIndex = 15
        Me.chkPDF.TabStop = False
        Me.chkPDF.Tag = "118"
        Me.chkPDF.Text = "PDF"
        Me.chkPDF.UseVisualStyleBackColor = True
        '
        'chkStamp
        '
        Me.chkStamp.AutoSize = True
        Me.chkStamp.ForeColor = System.Drawing.Color.Blue
        Me.chkStamp.Location = New System.Drawing.Point(38, 248)
        Me.chkStamp.Name = "chkStamp"
        Me.chkStamp.Size = New System.Drawing.Size(56, 17)
        Me.chkStamp.TabIndex = 16
        Me.chkStamp.TabStop = False
        Me.chkStamp.Tag = "119"
        Me.chkStamp.Text = "Stamp"
        Me.chkStamp.UseVisualStyleBackColor = True
        '
        'chkADF
        '
        Me.chkADF.AutoSize = True
        Me.chkADF.ForeColor = System.Drawing.Color.Blue
        Me.chkADF.Location = New System.Drawing.Point(203, 194)
        Me.chkADF.Name = "chkADF"
        Me.chkADF.Size = New System.Drawing.Size(162, 17)
        Me.chkADF.TabIndex = 17
        Me.chkADF.TabStop = False
        Me.chkADF.Tag = "123"
        Me.chkADF.Text = "Automatic document feeder "
        Me.chkADF.UseVisualStyleBackColor = True
        '
        'chkWhitPage
        '
        Me.chkWhitPage.AutoSize = True
        Me.chkWhitPage.ForeColor = System.Drawing.Color.Blue
        Me.chkWhitPage.Location = New System.Drawing.Point(203, 307)
        Me.chkWhitPage.Name = "chkWhitPage"
        Me.chkWhitPage.Size = New System.Drawing.Size(105, 17)
        Me.chkWhitPage.TabIndex = 18
        Me.chkWhitPage.TabStop = False
        Me.chkWhitPage.Text = "Skip blank pages"
        Me.chkWhitPage.UseVisualStyleBackColor = True
        Me.chkWhitPage.Visible = False
        '
        'txtMaxPages
        '
        Me.txtMaxPages.Location = New System.Drawing.Point(225, 221)
        Me.txtMaxPages.Name = "txtMaxPages"
        Me.txtMaxPages.Size = New System.Drawing.Size(38, 21)
        Me.txtMaxPages.TabIndex = 19
        Me.txtMaxPages.TabStop = False
        Me.txtMaxPages.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtWhiteTreshold
        '
        Me.txtWhiteTreshold.Location = New System.Drawing.Point(314, 307)
        Me.txtWhiteTreshold.Name = "txtWhiteTreshold"
        Me.txtWhiteTreshold.Size = New System.Drawing.Size(38, 21)
        Me.txtWhiteTreshold.TabIndex = 21
        Me.txtWhiteTreshold.TabStop = False
        Me.txtWhiteTreshold.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtWhiteTreshold.Visible = False
        '
        'chkAddToDoc
        '
        Me.chkAddToDoc.AutoSize = True
        Me.chkAddToDoc.ForeColor = System.Drawing.Color.Blue
        Me.chkAddToDoc.Location = New System.Drawing.Point(15, 351)
        Me.chkAddToDoc.Name = "chkAddToDoc"
        Me.chkAddToDoc.Size = New System.Drawing.Size(151, 17)
        Me.chkAddToDoc.TabIndex = 22
        Me.chkAddToDoc.TabStop = False
        Me.chkAddToDoc.Tag = "122"
        Me.chkAddToDoc.Text = "Append to an existing doc"
        Me.chkAddToDoc.UseVisualStyleBackColor = True
        '
        'cmbResolution
        '
        Me.cmbResolution.FormattingEnabled = True
        Me.cmbResolution.Location = New System.Drawing.Point(204, 69)
        Me.cmbResolution.Name = "cmbResolution"
        Me.cmbResolution.Size = New System.Drawing.Size(53, 21)
        Me.cmbResolution.Sorted = True
        Me.cmbResolution.TabIndex = 23
        Me.cmbResolution.TabStop = False
        '
        'lblResolution
        '
        Me.lblResolution.AutoSize = True
        Me.lblResolution.ForeColor = System.Drawing.Color.Blue
        Me.lblResolution.Location = New System.Drawing.Point(204, 53)
        Me.lblResolution.Name = "lblResolution"
        Me.lblResolution.Size = New System.Drawing.Size(54, 13)
        Me.lblResolution.TabIndex = 24
        Me.lblResolution.Tag = "115"
        Me.lblResolution.Text = "resolution"
        Me.lblResolution.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbRotation
        '
        Me.cmbRotation.FormattingEnabled = True
        Me.cmbRotation.Location = New System.Drawing.Point(204, 109)
        Me.cmbRotation.Name = "cmbRotation"
        Me.cmbRotation.Size = New System.Drawing.Size(53, 21)
        Me.cmbRotation.TabIndex = 25
        Me.cmbRotation.TabStop = False
        '
        'lblRotation
        '
        Me.lblRotation.AutoSize = True
        Me.lblRotation.ForeColor = System.Drawing.Color.Blue
        Me.lblRotation.Location = New System.Drawing.Point(204, 93)
        Me.lblRotation.Name = "lblRotation"
        Me.lblRotation.Size = New System.Drawing.Size(45, 13)
        Me.lblRotation.TabIndex = 26
        Me.lblRotation.Tag = "116"
        Me.lblRotation.Text = "rotation"
        Me.lblRotation.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbPixelType
        '
        Me.cmbPixelType.FormattingEnabled = True
        Me.cmbPixelType.Location = New System.Drawing.Point(17, 69)
        Me.cmbPixelType.Name = "cmbPixelType"
        Me.cmbPixelType.Size = New System.Drawing.Size(160, 21)
        Me.cmbPixelType.TabIndex = 27
        Me.cmbPixelType.TabStop = False
        '
        'lblPixel
        '
        Me.lblPixel.AutoSize = True
        Me.lblPixel.ForeColor = System.Drawing.Color.Blue
        Me.lblPixel.Location = New System.Drawing.Point(17, 53)
        Me.lblPixel.Name = "lblPixel"
        Me.lblPixel.Size = New System.Drawing.Size(54, 13)
        Me.lblPixel.TabIndex = 28
        Me.lblPixel.Tag = "111"
        Me.lblPixel.Text = "pixel type"
        Me.lblPixel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbPageSize
        '
        Me.cmbPageSize.FormattingEnabled = True
        Me.cmbPageSize.Location = New System.Drawing.Point(17, 109)
        Me.cmbPageSize.Name = "cmbPageSize"
        Me.cmbPageSize.Size = New System.Drawing.Size(160, 21)
        Me.cmbPageSize.TabIndex = 30
        Me.cmbPageSize.TabStop = False
        '
        'lblPageSize
        '
        Me.lblPageSize.AutoSize = True
        Me.lblPageSize.ForeColor = System.Drawing.Color.Blue
        Me.lblPageSize.Location = New System.Drawing.Point(17, 93)
        Me.lblPageSize.Name = "lblPageSize"
        Me.lblPageSize.Size = New System.Drawing.Size(82, 13)
        Me.lblPageSize.TabIndex = 31
        Me.lblPageSize.Tag = "112"
        Me.lblPageSize.Text = "page size (mm) "
        Me.lblPageSize.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblScan
        '
        Me.lblScan.AutoSize = True
        Me.lblScan.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblScan.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblScan.ForeColor = System.Drawing.Color.Blue
        Me.lblScan.Location = New System.Drawing.Point(20, 9)
        Me.lblScan.Name = "lblScan"
        Me.lblScan.Size = New System.Drawing.Size(88, 23)
        Me.lblScan.TabIndex = 33
        Me.lblScan.Tag = "110"
        Me.lblScan.Text = "Scanning"
        '
        'txtWidth
        '
        Me.txtWidth.Enabled = False
        Me.txtWidth.Location = New System.Drawing.Point(102, 149)
        Me.txtWidth.Name = "txtWidth"
        Me.txtWidth.Size = New System.Drawing.Size(72, 21)
        Me.txtWidth.TabIndex = 34
        Me.txtWidth.TabStop = False
        Me.txtWidth.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtHight
        '
        Me.txtHight.Enabled = False
        Me.txtHight.Location = New System.Drawing.Point(17, 149)
        Me.txtHight.Name = "txtHight"
        Me.txtHight.Size = New System.Drawing.Size(68, 21)
        Me.txtHight.TabIndex = 35
        Me.txtHight.TabStop = False
        Me.txtHight.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblWidth
        '
        Me.lblWidth.AutoSize = True
        Me.lblWidth.ForeColor = System.Drawing.Color.Blue
        Me.lblWidth.Location = New System.Drawing.Point(99, 133)
        Me.lblWidth.Name = "lblWidth"
        Me.lblWidth.Size = New System.Drawing.Size(35, 13)
        Me.lblWidth.TabIndex = 36
        Me.lblWidth.Tag = "114"
        Me.lblWidth.Text = "Width"
        '
        'lblHight
        '
        Me.lblHight.AutoSize = True
        Me.lblHight.ForeColor = System.Drawing.Color.Blue
        Me.lblHight.Location = New System.Drawing.Point(17, 133)
        Me.lblHight.Name = "lblHight"
        Me.lblHight.Size = New System.Drawing.Size(32, 13)
        Me.lblHight.TabIndex = 37
        Me.lblHight.Tag = "113"
        Me.lblHight.Text = "Hight"
        '
        'txtVersionName
        '
        Me.txtVersionName.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtVersionName.Location = New System.Drawing.Point(15, 374)
        Me.txtVersionName.Name = "txtVersionName"
        Me.txtVersionName.Size = New System.Drawing.Size(399, 21)
        Me.txtVersionName.TabIndex = 39
        '
        'dgDocVersions
        '
        Me.dgDocVersions.AllowUserToAddRows = False
        Me.dgDocVersions.AllowUserToDeleteRows = False
        Me.dgDocVersions.AllowUserToResizeColumns = False
        Me.dgDocVersions.AllowUserToResizeRows = False
        DataGridViewCellStyle23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.dgDocVersions.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle23
        Me.dgDocVersions.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgDocVersions.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgDocVersions.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle24.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle24.BackColor = System.Drawing.SystemColors.ActiveCaption
        DataGridViewCellStyle24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle24.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle24.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle24.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle24.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgDocVersions.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle24
        Me.dgDocVersions.ColumnHeadersHeight = 25
        Me.dgDocVersions.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgDocVersions.Location = New System.Drawing.Point(15, 374)
        Me.dgDocVersions.MultiSelect = False
        Me.dgDocVersions.Name = "dgDocVersions"
        Me.dgDocVersions.ReadOnly = True
        DataGridViewCellStyle25.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle25.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle25.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle25.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle25.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle25.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgDocVersions.RowHeadersDefaultCellStyle = DataGridViewCellStyle25
        Me.dgDocVersions.RowHeadersVisible = False
        Me.dgDocVersions.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgDocVersions.Size = New System.Drawing.Size(399, 177)
        Me.dgDocVersions.TabIndex = 40
        Me.dgDocVersions.TabStop = False
        '
        'lblNumberOfPages
        '
        Me.lblNumberOfPages.AutoSize = True
        Me.lblNumberOfPages.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblNumberOfPages.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumberOfPages.Location = New System.Drawing.Point(420, 554)
        Me.lblNumberOfPages.Name = "lblNumberOfPages"
        Me.lblNumberOfPages.Size = New System.Drawing.Size(38, 13)
        Me.lblNumberOfPages.TabIndex = 41
        Me.lblNumberOfPages.Text = "Label9"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel1.Controls.Add(Me.imgHelp)
        Me.Panel1.Location = New System.Drawing.Point(2, 1)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Panel1.Size = New System.Drawing.Size(792, 38)
        Me.Panel1.TabIndex = 43
        '
        'imgHelp
        '
        Me.imgHelp.Image = CType(resources.GetObject("imgHelp.Image"), System.Drawing.Image)
        Me.imgHelp.Location = New System.Drawing.Point(766, 1)
        Me.imgHelp.Name = "imgHelp"
        Me.imgHelp.Size = New System.Drawing.Size(27, 27)
        Me.imgHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgHelp.TabIndex = 46
        Me.imgHelp.TabStop = False
        '
        'ctrlImage8
        '
        Me.ctrlImage8.Location = New System.Drawing.Point(420, 57)
        Me.ctrlImage8.Name = "ctrlImage8"
        Me.ctrlImage8.OcxState = CType(resources.GetObject("ctrlImage8.OcxState"), System.Windows.Forms.AxHost.State)
        Me.ctrlImage8.Size = New System.Drawing.Size(362, 494)
        Me.ctrlImage8.TabIndex = 12
        '
        'chkOcr
        '
        Me.chkOcr.AutoSize = True
        Me.chkOcr.ForeColor = System.Drawing.Color.Blue
        Me.chkOcr.Location = New System.Drawing.Point(38, 275)
        Me.chkOcr.Name = "chkOcr"
        Me.chkOcr.Size = New System.Drawing.Size(48, 17)
        Me.chkOcr.TabIndex = 44
        Me.chkOcr.TabStop = False
        Me.chkOcr.Tag = ""
        Me.chkOcr.Text = "OCR"
        Me.chkOcr.UseVisualStyleBackColor = True
        '
        'cmbOCR
        '
        Me.cmbOCR.FormattingEnabled = True
        Me.cmbOCR.Items.AddRange(New Object() {"Arabic", "English", "French", "German", "Hebrew", "Polish", "Spanish"})
        Me.cmbOCR.Location = New System.Drawing.Point(92, 273)
        Me.cmbOCR.Name = "cmbOCR"
        Me.cmbOCR.Size = New System.Drawing.Size(74, 21)
        Me.cmbOCR.Sorted = True
        Me.cmbOCR.TabIndex = 45
        Me.cmbOCR.TabStop = False
        Me.cmbOCR.Text = "English"
        '
        'frScan
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(794, 603)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmbOCR)
        Me.Controls.Add(Me.chkOcr)
        Me.Controls.Add(Me.lblScan)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lblNumberOfPages)
        Me.Controls.Add(Me.txtVersionName)
        Me.Controls.Add(Me.lblHight)
        Me.Controls.Add(Me.lblWidth)
        Me.Controls.Add(Me.txtHight)
        Me.Controls.Add(Me.txtWidth)
        Me.Controls.Add(Me.lblPageSize)
        Me.Controls.Add(Me.cmbPageSize)
        Me.Controls.Add(Me.lblPixel)
        Me.Controls.Add(Me.cmbPixelType)
        Me.Controls.Add(Me.lblRotation)
        Me.Controls.Add(Me.cmbRotation)
        Me.Controls.Add(Me.lblResolution)
        Me.Controls.Add(Me.cmbResolution)
        Me.Controls.Add(Me.chkAddToDoc)
        Me.Controls.Add(Me.txtWhiteTreshold)
        Me.Controls.Add(Me.txtMaxPages)
        Me.Controls.Add(Me.chkWhitPage)
        Me.Controls.Add(Me.chkADF)
        Me.Controls.Add(Me.chkStamp)
        Me.Controls.Add(Me.chkPDF)
        Me.Controls.Add(Me.chkInvert)
        Me.Controls.Add(Me.chkUI)
        Me.Controls.Add(Me.chkDuplex)
        Me.Controls.Add(Me.lblScanner)
        Me.Controls.Add(Me.btScan)
        Me.Controls.Add(Me.btScanner)
        Me.Controls.Add(Me.btClose)
        Me.Controls.Add(Me.dgDocVersions)
        Me.Controls.Add(Me.ctrlImage8)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frScan"
        Me.RightToLeftLayout = True
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "110"
        Me.Text = "frScan"
        CType(Me.dgDocVersions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.imgHelp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ctrlImage8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btClose As System.Windows.Forms.Button
    Friend WithEvents btScanner As System.Windows.Forms.Button
    Friend WithEvents btScan As System.Windows.Forms.Button
    Friend WithEvents lblScanner As System.Windows.Forms.Label
    Friend WithEvents chkDuplex As System.Windows.Forms.CheckBox
    Friend WithEvents chkUI As System.Windows.Forms.CheckBox
    Friend WithEvents ctrlImage8 As AxImvbLib.AxImageMan
    Friend WithEvents chkInvert As System.Windows.Forms.CheckBox
    Friend WithEvents chkPDF As System.Windows.Forms.CheckBox
    Friend WithEvents chkStamp As System.Windows.Forms.CheckBox
    Friend WithEvents chkADF As System.Windows.Forms.CheckBox
    Friend WithEvents chkWhitPage As System.Windows.Forms.CheckBox
    Friend WithEvents txtMaxPages As System.Windows.Forms.TextBox
    Friend WithEvents txtWhiteTreshold As System.Windows.Forms.TextBox
    Friend WithEvents chkAddToDoc As System.Windows.Forms.CheckBox
    Friend WithEvents cmbResolution As System.Windows.Forms.ComboBox
    Friend WithEvents lblResolution As System.Windows.Forms.Label
    Friend WithEvents cmbRotation As System.Windows.Forms.ComboBox
    Friend WithEvents lblRotation As System.Windows.Forms.Label
    Friend WithEvents cmbPixelType As System.Windows.Forms.ComboBox
    Friend WithEvents lblPixel As System.Windows.Forms.Label
    Friend WithEvents cmbPageSize As System.Windows.Forms.ComboBox
    Friend WithEvents lblPageSize As System.Windows.Forms.Label
    Friend WithEvents lblScan As System.Windows.Forms.Label
    Friend WithEvents txtWidth As System.Windows.Forms.TextBox
    Friend WithEvents txtHight As System.Windows.Forms.TextBox
    Friend WithEvents lblWidth As System.Windows.Forms.Label
    Friend WithEvents lblHight As System.Windows.Forms.Label
    Friend WithEvents txtVersionName As System.Windows.Forms.TextBox
    Friend WithEvents dgDocVersions As System.Windows.Forms.DataGridView
    Friend WithEvents lblNumberOfPages As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents chkOcr As System.Windows.Forms.CheckBox
    Friend WithEvents cmbOCR As System.Windows.Forms.ComboBox
    Friend WithEvents imgHelp As System.Windows.Forms.PictureBox
End Class
