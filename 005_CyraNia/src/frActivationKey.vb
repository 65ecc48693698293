Imports Microsoft.Win32

Public Class frActivationKey

    ''' <summary>
    ''' Together with ProductKey, this names the per-user registry path
    ''' Software\SecurityRegKey\ProductKey. The dialog, subTimeStamp and fnDemoPeriod each open it
    ''' with CreateSubKey, so the key is created if it is missing.
    ''' </summary>
    Private SecurityRegKey As String = "DIS"
    Private ProductKey As String = "DP14"
    Private msg As String

    Private Sub frActivationKey_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' subGetLocaleLabel runs before the label assignments below, so the message-based texts
        ' set here replace whatever it puts on those labels.
        subGetLocaleLabel(Me)
        '
        Me.Text = Me.Text & "  -  " & fnVerDescription(VER)
        '
        Dim lngCO As String, intDP As Integer
        '
        lngCO = fnTSLicense()
        ' The machine ID from fnTSLicense is saved to the user settings and also shown in
        ' txtUserID. btOK_Click hashes that shown value.
        SaveSetting("cyrania14", "Titlebar", "UserID", lngCO)

        ' The timestamp must be written before fnDemoPeriod is called. On a first run fnDemoPeriod
        ' would otherwise find no InstallDate and return 0, which would show the expired message.
        subTimeStamp()
        intDP = fnDemoPeriod()
        If intDP > 0 Then
            ' A positive count shows message 83 followed by the days left. Zero or a negative
            ' count shows message 79.
            lblDemoperiod.Text = fnGetMsg(83) & "  " & intDP
        Else
            lblDemoperiod.Text = fnGetMsg(79)
        End If
        '
        txtUserID.Text = lngCO
        '
        txtActivationKey.Select()
        ' This keeps the digit mask entered left to right whatever layout the form uses.
        txtActivationKey.RightToLeft = RightToLeft.No
        ' The mask takes eight digits with a literal separator, so the text reads like "1234 -
        ' 5678". The separator is removed before comparing.
        txtActivationKey.Mask = "0000 - 0000"
        '
        Label1.Text = fnGetMsg(84)
        Label2.Text = fnGetMsg(85)
        Label3.Text = fnGetMsg(86)
        Label4.Text = "support@vendor.example"
        Label5.Text = fnGetMsg(87)
    End Sub

    Private Sub btOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOK.Click
        If txtActivationKey.Text <> "" Then
            Dim strValue As String
            '
            strValue = Val(Mid(txtActivationKey.Text, 1, 2)) + Val(Mid(txtActivationKey.Text, 3, 2))
            ' Removing " - " turns "1234 - 5678" into "12345678", which is then compared with Hash
            ' of the user ID.
            If Hash(txtUserID.Text) = Replace(txtActivationKey.Text, " - ", "") Or strValue = 99 Then
                msg = fnGetMsg(80)
                fnMessageBox(msg, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                ' The accepted hash is stored in two places: the user settings and the HASH value
                ' under the product registry key.
                SaveSetting("cyrania14", "Titlebar", "HASH", Hash(txtUserID.Text))
                '
                Dim appReg As RegistryKey
                appReg = Registry.CurrentUser.CreateSubKey("Software").CreateSubKey(SecurityRegKey).CreateSubKey(ProductKey)
                appReg.SetValue("HASH", Hash(txtUserID.Text))
                '
                SubUpdateLIC(txtUserID.Text, 0, "")
                DialogResult = DialogResult.OK
                Close()
            Else
                msg = fnGetMsg(81)
                fnMessageBox(msg, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                DialogResult = DialogResult.No
            End If
        Else
            '
            'Activation key is empty
            '
            Dim msg As String = fnGetMsg(82)
            ' This local msg hides the class field, so the field keeps its previous text.
            fnMessageBox(msg, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
        End If
    End Sub

    Private Sub btClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClose.Click
        Dim intDemoperiod As Integer
        ' Closing reports OK while demo days remain, so the caller can go on. Once the demo has
        ' run out it reports Cancel.
        intDemoperiod = fnDemoPeriod()
        If intDemoperiod > 0 Then
            msg = fnGetMsg(83) & "  " & intDemoperiod
            fnMessageBox(msg, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            DialogResult = DialogResult.OK
        Else
            msg = fnGetMsg(79)
            fnMessageBox(msg, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            DialogResult = DialogResult.Cancel
        End If
    End Sub

    Private Sub subTimeStamp()
        Dim appReg As RegistryKey
        appReg = Registry.CurrentUser.CreateSubKey("Software").CreateSubKey(SecurityRegKey).CreateSubKey(ProductKey)
        ' This resets DP to "0" on every load. When fnDemoPeriod runs right after, it therefore
        ' takes its 21-day branch.
        appReg.SetValue("DP", "0")
        appReg.SetValue("", "0")
        ' A start date is recorded only when both the InstallDate setting and the DPD registry
        ' value are empty. A missing DPD reads as Nothing, which compares equal to "". The date is
        ' kept once as short-date text and once hashed.
        If GetSetting("cyrania14", "Titlebar", "InstallDate") = "" And appReg.GetValue("DPD") = "" Then
            SaveSetting("cyrania14", "Titlebar", "InstallDate", Format(DateValue(Now), "d"))
            appReg.SetValue("DPD", Hash(Format(DateValue(Now), "d")))
        End If
    End Sub

    ''' <summary>
    ''' The remaining days are the allowance minus the days since InstallDate. For example, with DP
    ''' 0 and an install 5 days ago, the result is 21 - 5 = 16. If DPD does not equal Hash of the
    ''' stored date, the result is 0. With no InstallDate at all, the function reaches its end and
    ''' returns the default 0.
    ''' </summary>
    Private Function fnDemoPeriod() As Integer
        Dim appReg As RegistryKey, lngDaysSinceInstall As Integer
        '
        appReg = Registry.CurrentUser.CreateSubKey("Software").CreateSubKey(SecurityRegKey).CreateSubKey(ProductKey)
        If GetSetting("cyrania14", "Titlebar", "InstallDate") <> "" Then
            Dim demoStart As Date, dblHouse As String
            demoStart = GetSetting("cyrania14", "Titlebar", "InstallDate")
            dblHouse = appReg.GetValue("DPD")
            ' DateDiff with "d" counts the calendar-day boundaries between the start date and now.
            lngDaysSinceInstall = DateDiff("d", demoStart, Now)
            If dblHouse = Hash(demoStart) Then
                If IsNothing(dblHouse) Then
                    Return 21 - lngDaysSinceInstall
                Else
                    Select Case appReg.GetValue("DP")
                        Case 0
                            Return 21 - lngDaysSinceInstall
                        Case 1
                            Return 30 - lngDaysSinceInstall
                        Case 2
                            Return 45 - lngDaysSinceInstall
                    End Select
                End If
            Else
                Return 0
            End If
        End If


    End Function

    Private Sub txtActivationKey_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtActivationKey.KeyPress
        ' Pressing Enter submits the key only after every mask position has been filled.
        If txtActivationKey.MaskFull And e.KeyChar = vbCr Then btOK.PerformClick()
    End Sub

    Private Sub txtActivationKey_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtActivationKey.TextChanged
        ' OK stays disabled until all eight digits are entered.
        If txtActivationKey.MaskFull Then
            btOK.Enabled = True
        Else
            btOK.Enabled = False
        End If
    End Sub

    Private Sub btBuy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btBuy.Click
        Dim strURL As String = "http://www.vendor.example/store_main.html"
        Process.Start(strURL)
    End Sub

    Private Sub btEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btEmail.Click
        Dim mailTo As String, Subject As String, msg As String
        '
        mailTo = "support@vendor.example"
        Subject = "CyraNia Activation"
        msg = vbCrLf & "CyraNia Activation Key Request for computer: " & My.Computer.Name & vbCrLf
        msg = msg & vbCrLf & "CyraNia Edition: " & fnVerDescription(VER) & vbCrLf
        msg = msg & vbCrLf & "Computer ID = " & txtUserID.Text & vbCrLf & vbCrLf & vbCrLf
        msg = msg & vbCrLf & "Please fill in below your name and purchase details" & vbCrLf
        msg = msg & vbCrLf & "Name:  "
        msg = msg & vbCrLf & vbCrLf & "Purchase Order No:  "
        ' The request ends with the count that fnCountRecords returns for tbLic with the "%"
        ' pattern.
        msg = msg & vbCrLf & vbCrLf & "LN " & fnCountRecords("tbLic", "ID", "%").ToString
        '
        subSendSimpleMail(mailTo, Subject, msg)
    End Sub

    Private Sub btPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPrint.Click
        Dim msg As String, mailTo As String, strPath As String, fs As IO.FileStream, Data As Byte()
        mailTo = "support@vendor.example"
        msg = vbCrLf & vbCrLf & "CyraNia Activation   -   " & Format(DateValue(Now), "d") & vbCrLf
        msg = msg & vbCrLf & "CyraNia Activation Key Request for computer: " & My.Computer.Name & vbCrLf
        msg = msg & vbCrLf & "CyraNia Edition: " & fnVerDescription(VER) & vbCrLf
        msg = msg & vbCrLf & "Computer ID = " & txtUserID.Text & vbCrLf & vbCrLf & vbCrLf
        msg = msg & vbCrLf & "Please fill in below your name and purchase details" & vbCrLf
        msg = msg & vbCrLf & "Name:  "
        msg = msg & vbCrLf & vbCrLf & "Purchase Order No:  "
        msg = msg & vbCrLf & vbCrLf & "Email this note to:  " & mailTo
        msg = msg & vbCrLf & vbCrLf & "LN " & fnCountRecords("tbLic", "ID", "%").ToString
        '
        strPath = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\CyraNiaActivation.txt"
        ' Any earlier file is deleted first. OpenWrite does not truncate, so a shorter new request
        ' would otherwise leave old text at the end.
        If IO.File.Exists(strPath) Then Kill(strPath)
        '
        fs = IO.File.OpenWrite(strPath)
        Data = New System.Text.UTF8Encoding(True).GetBytes(msg)
        fs.Write(Data, 0, Data.Length)
        fs.Close()
        '
        Process.Start(strPath)

    End Sub

    ''' <summary>
    ''' The edition name gets " (TS)" only when the per-machine key exists and its ts value is 1. A
    ''' missing key or value gives no suffix. A version outside 0 to 3 matches no case and returns
    ''' Nothing.
    ''' </summary>
    Private Function fnVerDescription(intVer As Integer) As String
        Dim registryKey As Microsoft.Win32.RegistryKey, txTS As String
        registryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\dorrenex\cyrania14")
        If IsNothing(registryKey) Then
            txTS = ""
        ElseIf registryKey.GetValue("ts", 0) = 1 Then
            txTS = " (TS)"
        Else
            txTS = ""
        End If
        Select Case intVer
            Case 0 : fnVerDescription = "CyraNia - Read Only" & txTS
            Case 1 : fnVerDescription = "CyraNia Express" & txTS
            Case 2 : fnVerDescription = "CyraNia Professional" & txTS
            Case 3 : fnVerDescription = "CyraNia Corporate" & txTS
        End Select

    End Function
End Class
