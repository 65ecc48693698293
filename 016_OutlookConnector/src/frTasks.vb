''' <summary>
''' Lets the user write a task message and choose recipients and a care-of person, drawn from the
''' user accounts of the current section. The load handler fills the lists and captions, and the add
''' and remove handlers move names between lbUsers and lbAddresse. Apply writes the results into the
''' shared strMessage, strCareOf and strEmail variables, while Close resets them. Both handlers
''' clear lbUsers first, because Load adds users without clearing it and would otherwise list them
''' twice.
''' </summary>
Public Class frTasks

    Private Sub btClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClose.Click
        ' Closing discards the message and address string, and resets strCareOf from frMain's
        ' combo so a choice made here does not persist.
        strMessage = String.Empty
        strCareOf = frMain.cmbCareOf.Text
        strEmail = String.Empty
        frMainTasks.lbUsers.Items.Clear()
        frMainTasks.lbAddresse.Items.Clear()
        Me.Close()
    End Sub

    Private Sub btApplyTask_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btApplyTask.Click
        Dim arLines() As String = txtMessage.Lines
        Dim numLines As Integer
        strMessage = String.Empty
        For numLines = 0 To arLines.GetUpperBound(0)
            ' Rebuilds strMessage from the lines, so lines "Hi" and "Bye" give
            ' "Hi<p>Bye<p>".
            strMessage = strMessage & arLines(numLines) & "<p>"
        Next

        ' The care-of name is copied back to frMain so both combos agree after applying.
        strCareOf = frMainTasks.cmbCareOf.Text
        frMain.cmbCareOf.Text = strCareOf
        frMainTasks.lbUsers.Items.Clear()
        ' lbAddresse is left filled, so the next Load removes those recipients from lbUsers again.
        strEmail = fnEmailList()
        Me.Close()


    End Sub

    Private Sub frTasks_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        For Each ctl As Control In frMainTasks.Controls
            If CStr(ctl.Tag) <> "" Then
                ctl.Text = arCaptions(CInt(ctl.Tag))
            End If
        Next
        Me.Text = arCaptions(105)

        txtMessage.Multiline = True
        ' UserID "0000" gets section 1 instead of an account lookup.
        If UserID = "0000" Then
            SectionID = 1
        Else
            SectionID = objUserAccounts.UserID(UserID).Section
        End If

        'fill UserList
        For Each objUserFullName As UserAccount In objUserAccounts
            If objUserFullName.Section = SectionID Then
                frMainTasks.lbUsers.Items.Add(objUserFullName.FullName)
            End If
        Next
        'remove di lb2 users di lb1
        For Each item2 As Object In frMainTasks.lbAddresse.Items
            frMainTasks.lbUsers.Items.Remove(item2)
        Next
        ' An empty strCareOf falls back to caption 70, which is also the first entry added to the
        ' combo below.
        If strCareOf = String.Empty Then
            frMainTasks.cmbCareOf.Text = arCaptions(70)
            frMain.cmbCareOf.Text = arCaptions(70)
        Else
            frMainTasks.cmbCareOf.Text = strCareOf
            frMain.cmbCareOf.Text = strCareOf
        End If

        'Fill List
        frMainTasks.cmbCareOf.Items.Clear()
        frMainTasks.cmbCareOf.Items.Add(arCaptions(70))
        For Each objUser As UserAccount In objUserAccounts
            If objUser.Section = SectionID Then
                frMainTasks.cmbCareOf.Items.Add(objUser.FullName)
            End If
        Next
        txtMessage.Text = strMessage
    End Sub

    Private Sub btAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAdd.Click, lbUsers.DoubleClick
        For Each itemN As Object In frMainTasks.lbUsers.SelectedItems
            frMainTasks.lbAddresse.Items.Add(itemN)
        Next
        ' Removing every address-list item from lbUsers keeps each name in only one of the two
        ' lists.
        For Each itemO As Object In frMainTasks.lbAddresse.Items
            frMainTasks.lbUsers.Items.Remove(itemO)
        Next
    End Sub

    Private Sub btREmove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btREmove.Click, lbAddresse.DoubleClick
        For Each itemN As Object In frMainTasks.lbAddresse.SelectedItems
            frMainTasks.lbUsers.Items.Add(itemN)
        Next
        ' Mirrors the add handler: any name now in lbUsers is taken out of lbAddresse.
        For Each itemO As Object In frMainTasks.lbUsers.Items
            frMainTasks.lbAddresse.Items.Remove(itemO)
        Next
    End Sub

    Private Function fnEmailList() As String
        Dim strAddresses As String = String.Empty
        Dim strTo As String
        For Each item As Object In frMainTasks.lbAddresse.Items
            strTo = objUserAccounts.UserFullName(item).Email
            ' Only non-empty addresses that contain "@" are kept, each prefixed with "; ".
            If String.IsNullOrEmpty(strTo) = False And InStr(strTo, "@") > 0 Then
                strAddresses = strAddresses & "; " & strTo
            End If
        Next
        ' A count of 1 strips only the leading separator, so "; a@x; b@y" becomes "a@x; b@y". An
        ' empty address list gives an empty string.
        Return Replace(strAddresses, "; ", "", , 1)
    End Function
    Private Sub cmbCareOf_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCareOf.SelectedIndexChanged
        strCareOf = frMainTasks.cmbCareOf.Text
    End Sub

    Private Sub txtSearch_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSearch.TextChanged
        subSearchList(txtSearch.Text, lbUsers)
    End Sub

    Private Sub subSearchList(ByVal searchString As String, ByVal lb As System.Windows.Forms.ListBox)
        If searchString <> String.Empty Then
            ' FindString returns the first item that starts with the text, or -1 when none does.
            ' In that case, or for an empty search, the selection is left unchanged.
            Dim i As Integer = lb.FindString(searchString)
            If i <> -1 Then
                lb.SelectedItems.Clear()
                lb.SetSelected(i, True)
            End If
        End If
    End Sub

End Class
