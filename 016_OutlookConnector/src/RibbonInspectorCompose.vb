' Adds a button to the compose window that files the draft being written as outgoing mail. The
' click saves the draft and requires a subject and an addressee. It then fills the same MailType,
' subject, addressee, sender and date values the explorer ribbon uses and opens the main form
' through the same setup and thread-creation calls.
Imports Outlook = Microsoft.Office.Interop.Outlook
Imports Microsoft.Office.Tools.Ribbon

Public Class RibbonInspectorCompose

    Private Sub RibbonInspectorCompose_Load(ByVal sender As Object, ByVal e As RibbonUIEventArgs) Handles MyBase.Load
        btCyrania.Label = arCaptions(14)
        tabCyraNia.Label = "CyraNia"
        groupCyraNia.Label = arCaptions(60)
    End Sub

    Private Sub btCyraNia_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btCyrania.Click
        ' A post being written is no mail: it has no addressee to file it as sent mail.
        If Not TypeOf objOutlook.ActiveInspector().CurrentItem Is Outlook.MailItem Then Exit Sub
        ' SendStatus True separates this compose path from the explorer click, which sets it
        ' False.
        SendStatus = True
        Dim mailItem As Outlook.MailItem = objOutlook.ActiveInspector().CurrentItem
        ' Saved before any check, so a draft rejected below for a missing subject or addressee is
        ' still saved.
        mailItem.Save()
        objSafeMailItem.Item = mailItem
        strSUBJECT = objSafeMailItem.Subject
        If strSUBJECT = vbNullString Then
            MessageBox.Show("Missing subject", "CyraNia14", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        strADDRESSEE = objSafeMailItem.To
        If strADDRESSEE = vbNullString Then
            MessageBox.Show("Missing addressee", "CyraNia14", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        RTL = fnSetRTL()
        If RTL Then
            frMain.RightToLeft = RightToLeft.Yes
        Else
            frMain.RightToLeft = RightToLeft.No
        End If
        MailType = 2
        frMain.btAddToCyraNia.Tag = 71
        ' The sender comes from the form's text box with each apostrophe doubled, as inside an SQL
        ' string literal: A'B becomes A''B.
        strSENDER = Replace(frMain.txtSender.Text, "'", "''")
        ' Today's date stands as the mail date, with the time dropped.
        dtMailDate = DateValue(Now)
        subFormInitialize()
        ' A user without permission to file was told so, and the form is not shown.
        If objUserAccounts.UserID(UserID).SecurityLevel = 1 Then Exit Sub
        frMain.TopMost = True
        subSetupForm()
        frMain.Show()
        subCreateThread(strSUBJECT)
    End Sub

End Class
