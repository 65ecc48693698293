' Keeps an address book and its distribution groups in SQL Server tables: it lists the contacts
' and groups of the current section, shows one contact's fields for editing, writes edits back,
' and adds or removes group members. Load fills the list boxes from shared collections that
' fnCreateContactCollection, fnCreateContactGroupCollection and fnCreateGroupMembersCollection
' rebuild. Selecting a contact loads its fields and stores its ID in ContactID. Edits are written
' back by subUpdateContact when focus re-enters the contact list and when the form closes. Group
' actions read the selected group's ID from lbGroups and then refresh the member list.
Imports System.Data.SqlClient
Public Class frContacts
    ''' <summary>
    ''' The contact list's item most recently read (the group subs read their items into their own).
    ''' </summary>
    Dim mList As MyList
    ''' <summary>
    ''' ID of the contact whose fields are on screen. It is set by the contact list's Enter and
    ''' SelectedIndexChanged handlers and by the delete loop, and FormClosing reads it to save the
    ''' last edits; it is 0 if no contact was ever selected.
    ''' </summary>
    Dim ContactID As Integer

    Private Sub frContacts_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Position is saved here and restored by subGetPosition at the end of Load. The field
        ' values of the contact still on screen are written back before the form goes away.
        subSavePosition(Me)
        subUpdateContact(ContactID)
    End Sub

    Private Sub frContacts_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        subGetLocaleLabel(Me)
        subGetLocaleTabControlLabel(TabControl)
        subGetLocaleTabPageLabel(TabPage1)
        subGetLocaleTabPageLabel(TabPage2)
        subGetLocaleTabPageLabel(TabPage3)

        ' The employee ID is quoted inside the filter text, so the lookup compares it as a string,
        ' for example "ID='5'".
        txtOutlookContacts.Text = fnLookup("OutlookContacts", "employees", "ID='" & EmployeeID & "'")

        subPopulateGroups()
        subPopulateContacts()
        lbContacts.Select()
        ' Counted after subPopulateContacts, so the figure matches the rows for the current
        ' section.
        txtNumberOfContacts.Text = lbContacts.Items.Count.ToString


        ' Selecting the first group raises lbGroups_SelectedIndexChanged, which loads that group's
        ' members. An empty group list leaves the member list empty.
        lbGroups.Select()
        If lbGroups.Items.Count > 0 Then
            lbGroups.SelectedItem = lbGroups.Items(0)
        End If

        ' Each control on the three tabs is passed to fnMirrorCtrl with the shared RTL setting, so
        ' layout follows the user's reading direction.
        For Each ctrl As Control In TabPage1.Controls
            fnMirrorCtrl(TabPage1, ctrl, RTL)
        Next

        For Each ctrl As Control In TabPage3.Controls
            fnMirrorCtrl(TabPage3, ctrl, RTL)
        Next

        For Each ctrl As Control In TabPage2.Controls
            fnMirrorCtrl(TabPage2, ctrl, RTL)
        Next

        ToolTip.SetToolTip(btClearSearch, arCaptions(340))
        ToolTip.SetToolTip(PictureBox1, arCaptions(341))
        ToolTip.SetToolTip(btClearSearchGroups, arCaptions(340))
        ToolTip.SetToolTip(PictureBox2, arCaptions(341))

        ' This runs after mirroring, so phone, fax, mobile and email fields stay left-to-right
        ' whatever RTL the mirroring applied.
        txtPhone.RightToLeft = RightToLeft.No
        txtFax.RightToLeft = RightToLeft.No
        txtMobile.RightToLeft = RightToLeft.No
        txtEmail1.RightToLeft = RightToLeft.No
        txtEmail2.RightToLeft = RightToLeft.No
        txtEmail3.RightToLeft = RightToLeft.No

        subGetPosition(Me)
    End Sub

    Private Sub subPopulateGroups()
        ' Refills objContactGroupCollection, which the loop below reads. Each item keeps the group
        ' name as text and GroupID in ItemData.
        fnCreateContactGroupCollection("")

        lbGroups.Items.Clear()
        Dim contactgroupInfo As ContactGroup
        For Each contactgroupInfo In objContactGroupCollection
            lbGroups.Items.Add(New MyList(contactgroupInfo.Name, contactgroupInfo.GroupID))
        Next
    End Sub

    Private Sub subPopulateContacts()
        ' Both contact lists are filled from the same rebuilt collection, so they hold the same
        ' items in the same order. The search handlers depend on this when they search
        ' objContactCollection for either list.
        fnCreateContactCollection(-1, SectionID)

        lbContacts.BeginUpdate()
        lbContacts.Items.Clear()
        lbContactsGroups.Items.Clear()
        Dim contactInfo As Contact
        For Each contactInfo In objContactCollection

            lbContacts.Items.Add(New MyList(contactInfo.Name, contactInfo.ID))
            lbContactsGroups.Items.Add(New MyList(contactInfo.Name, contactInfo.ID))

        Next
        lbContacts.EndUpdate()
    End Sub

    Private Sub subPopulateGroupMembers()
        ' Needs a selected group: callers check for SelectedIndex -1 first. For GroupID 7 the
        ' filter reads "WHERE GroupList.GroupID =7", joining AddressBook rows to their GroupList
        ' links.
        Dim mList As MyList = CType(lbGroups.Items(lbGroups.SelectedIndex), MyList)
        Dim GroupID As Integer = mList.ItemData
        Dim sSQL As String = "SELECT * FROM AddressBook INNER JOIN  GroupList ON AddressBook.id = GroupList.AddressBookID " &
            " WHERE GroupList.GroupID =" & GroupID

        fnCreateGroupMembersCollection(sSQL)

        lbGroupMembers.Items.Clear()
        Dim contactInfo As Contact
        For Each contactInfo In objContactGroupMembersCollection

            lbGroupMembers.Items.Add(New MyList(contactInfo.Name, contactInfo.ID))

        Next
    End Sub

    Private Sub txtSearchContact_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSearchContact.TextChanged
        ' The shared intSearchIndex is reset whenever the search text changes, so each new text
        ' starts a fresh search.
        intSearchIndex = 0
        subFindContact(txtSearchContact.Text, lbContacts, 1)
    End Sub

    Private Sub subFindContact(ByVal searchString As String, ByVal lb As ListBox, type As Integer)
        ' Empty text is handled by the clear button's handler, which clears the selection and
        ' hides the button. Its own reset of the text raises no second TextChanged, because the
        ' text is already empty.
        If searchString = String.Empty Then
            btClearSearch.PerformClick()
            Exit Sub
        End If

        subSearchListbox(searchString, lb, type, True, objContactCollection)
        btClearSearch.Visible = True
    End Sub

    Private Sub subFindContactGroup(ByVal searchString As String, ByVal lb As ListBox, type As Integer)
        If searchString = String.Empty Then
            btClearSearchGroups.PerformClick()
            Exit Sub
        End If

        ' Searches objContactCollection even for the group tab, because lbContactsGroups is filled
        ' from that same collection.
        subSearchListbox(searchString, lb, type, True, objContactCollection)
        btClearSearchGroups.Visible = True
    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        ' Clears the selection, then runs the search again with the current text, passing type 3
        ' where typing passes 1.
        lbContactsGroups.SelectedItems.Clear()
        subSearchListbox(txtSearchContactGroup.Text, lbContactsGroups, 3, True, objContactCollection)
    End Sub

    Private Sub btClearSearchGroups_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClearSearchGroups.Click
        lbContactsGroups.SelectedItems.Clear()
        txtSearchContactGroup.Text = ""
        btClearSearchGroups.Visible = False
    End Sub


    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        ' Same as PictureBox1 but for the contact list, passing type 2.
        lbContacts.SelectedItems.Clear()
        subSearchListbox(txtSearchContact.Text, lbContacts, 2, True, objContactCollection)
    End Sub

    Private Sub btClearSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClearSearch.Click
        lbContacts.SelectedItems.Clear()
        txtSearchContact.Text = ""
        btClearSearch.Visible = False
    End Sub

    Private Sub txtSearchContactGroup_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSearchContactGroup.TextChanged
        intSearchIndex = 0
        subFindContactGroup(txtSearchContactGroup.Text, lbContactsGroups, 1)
    End Sub


    Private Sub btOutlookContacts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOutlookContacts.Click
        Dim cms As SqlCommand
        Dim connection As New SqlConnection(connStr)

        ' If fnFolderPath returns an empty path, the previous folder text stays. The update below
        ' then writes that text back unchanged.
        Dim path As String = fnFolderPath()
        If path <> "" Then
            txtOutlookContacts.Text = path
        End If

        ' The folder is stored per employee; Load reads it back through fnLookup.
        Dim sSQL As String = "UPDATE [employees] " &
                "SET [OutlookContacts]=@OutlookContacts" &
                " WHERE ID=@EmployeeID"

        connection.Open()
        cms = New SqlCommand(sSQL, connection)
        cms.Parameters.AddWithValue("@OutlookContacts", txtOutlookContacts.Text)
        cms.Parameters.AddWithValue("@EmployeeID", EmployeeID)
        cms.ExecuteNonQuery()
        connection.Close()
    End Sub

    Private Sub btUpdateContacts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btUpdateContacts.Click
        ' Imports from the stored folder, then rebuilds both contact lists and resets the count.
        subImportContacts(txtOutlookContacts.Text)

        subPopulateContacts()
        txtNumberOfContacts.Text = lbContacts.Items.Count.ToString
        lblNumberOfContacts.Text = ""
        lbContacts.Select()
    End Sub

    Private Sub btClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClose.Click
        Me.Close()
    End Sub


    Private Sub lbContacts_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbContacts.Enter
        ' With Resume Next, a failing step such as indexing with SelectedIndex -1 is skipped, and
        ' the next lines use the previous mList.
        On Error Resume Next

        ' Enter fires when focus moves into the list, before a click there changes the selection.
        ' So the edits saved here belong to the contact still selected, not to the one being
        ' clicked.
        mList = CType(lbContacts.Items(lbContacts.SelectedIndex), MyList)
        ContactID = mList.ItemData

        subUpdateContact(ContactID)

        ' Refreshes the lists so an edited name shows. ContactID is then read again from the item
        ' taken before the refresh, so it still names the contact just saved.
        subPopulateContacts()
        ContactID = mList.ItemData
    End Sub

    Private Sub lbContacts_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbContacts.SelectedIndexChanged
        On Error Resume Next

        mList = CType(lbContacts.Items(lbContacts.SelectedIndex), MyList)
        ContactID = mList.ItemData

        ' Each field is a separate lookup by ContactID. The mobile number comes from the phones
        ' table row whose description is 'mobile'.
        txtFullName.Text = fnLookup("[name]", "AddressBook", "ID=" & ContactID)
        txtOrganization.Text = fnLookup("[organization]", "AddressBook", "ID=" & ContactID)
        txtFullAddress.Text = fnLookup("[FullAddress]", "AddressBook", "ID=" & ContactID)
        txtPhone.Text = fnLookup("[telephone]", "AddressBook", "ID=" & ContactID)
        txtFax.Text = fnLookup("[fax]", "AddressBook", "ID=" & ContactID)
        txtEmail1.Text = fnLookup("[email]", "AddressBook", "ID=" & ContactID)
        txtEmail2.Text = fnLookup("[email2]", "AddressBook", "ID=" & ContactID)
        txtEmail3.Text = fnLookup("[email3]", "AddressBook", "ID=" & ContactID)
        txtMobile.Text = fnLookup("PhoneNumber", "phones", "ID=" & ContactID & " AND description='mobile'")
        txtNote.Text = fnLookup("note", "AddressBook", "ID=" & ContactID)


        ' A lookup result of "NA" is shown as an empty field. For example, a contact with no fax
        ' row gets a blank fax box rather than "NA".
        If txtFullName.Text = "NA" Then
            txtFullName.Text = ""
        End If

        If txtOrganization.Text = "NA" Then
            txtOrganization.Text = ""
        End If

        If txtFullAddress.Text = "NA" Then
            txtFullAddress.Text = ""
        End If

        If txtPhone.Text = "NA" Then
            txtPhone.Text = ""
        End If

        If txtFax.Text = "NA" Then
            txtFax.Text = ""
        End If
        If txtEmail1.Text = "NA" Then
            txtEmail1.Text = ""
        End If
        If txtEmail2.Text = "NA" Then
            txtEmail2.Text = ""
        End If
        If txtEmail3.Text = "NA" Then
            txtEmail3.Text = ""
        End If
        If txtMobile.Text = "NA" Then
            txtMobile.Text = ""
        End If
        If txtNote.Text = "NA" Then
            txtNote.Text = ""
        End If

        ' A contact whose OutlookContact value is anything but "0" is treated as imported: only
        ' its note can be edited and it cannot be deleted. This matches what subUpdateContact
        ' writes for such contacts.
        If fnLookup("[OutlookContact]", "AddressBook", "ID=" & ContactID) <> "0" Then
            txtFullName.ReadOnly = True
            txtOrganization.ReadOnly = True
            txtFullAddress.ReadOnly = True
            txtPhone.ReadOnly = True
            txtFax.ReadOnly = True
            txtEmail1.ReadOnly = True
            txtEmail2.ReadOnly = True
            txtEmail3.ReadOnly = True
            txtMobile.ReadOnly = True
            txtNote.ReadOnly = False
            btDeleteContact.Enabled = False
        Else
            txtFullName.ReadOnly = False
            txtOrganization.ReadOnly = False
            txtFullAddress.ReadOnly = False
            txtPhone.ReadOnly = False
            txtFax.ReadOnly = False
            txtEmail1.ReadOnly = False
            txtEmail2.ReadOnly = False
            txtEmail3.ReadOnly = False
            txtMobile.ReadOnly = False
            txtNote.ReadOnly = False
            btDeleteContact.Enabled = True
        End If

        lblNameHeader.Text = txtFullName.Text

    End Sub

    Private Sub btNewContact_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btNewContact.Click
        ' Cancelling the input box returns an empty string, so nothing is created.
        Dim str = InputBox(fnGetMsg(21), fnGetMsg(22))
        If str <> String.Empty Then
            subNewContact(str)
            subPopulateContacts()
            ' After the refresh, the new name is searched for in lbContacts the same way typing in
            ' the search box would search. Focus then moves to the organization field so editing
            ' can continue.
            subFindContact(str, lbContacts, 1)
            txtOrganization.Select()
        End If
    End Sub

    Private Sub subNewContact(ByVal strFullName As String)
        Dim cms As SqlCommand
        Dim connection As New SqlConnection(connStr)
        Try
            ' The name is passed as a parameter; SectionID is joined into the text, so the new
            ' contact is placed in the current section.
            Dim sSQL As String = "INSERT INTO AddressBook([name],[section]) VALUES(@FullName," & SectionID & ")"
            connection.Open()
            cms = New SqlCommand(sSQL, connection)
            cms.Parameters.AddWithValue("@FullName", strFullName)
            cms.ExecuteNonQuery()
            connection.Close()
        Catch sqlex As Exception
            MessageBox.Show(sqlex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            connection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The note is written for every contact. The other fields are written only for contacts with
    ''' OutlookContact = "0". Imported ones keep their other values. The
    ''' ContactID parameter hides the form field of the same name.
    ''' </summary>
    Private Sub subUpdateContact(ByVal ContactID As Integer)
        Dim cms As SqlCommand
        Dim connection As New SqlConnection(connStr)
        Dim sSQL As String

        ' Every step after this continues past errors. For example, if the note update fails, the
        ' field update below is still tried.
        On Error Resume Next

        sSQL = "UPDATE AddressBook SET note=@note WHERE ID=@ID"
        connection.Open()
        cms = New SqlCommand(sSQL, connection)
        cms.Parameters.AddWithValue("@note", txtNote.Text)
        cms.Parameters.AddWithValue("@ID", ContactID)
        cms.ExecuteNonQuery()
        connection.Close()

        ' Uses the same OutlookContact test as the selection handler. Imported contacts stop after
        ' the note update.
        If fnLookup("[OutlookContact]", "AddressBook", "ID=" & ContactID) = "0" Then
            sSQL = "UPDATE AddressBook SET [name]=@name,organization=@organization,telephone=@telephone" &
                                            ",fax=@fax,FullAddress=@FullAddress" &
                                            ",email=@email,email2=@email2,email3=@email3 WHERE ID=" & ContactID
            connection.Open()
            cms = New SqlCommand(sSQL, connection)
            cms.Parameters.AddWithValue("@name", txtFullName.Text)
            cms.Parameters.AddWithValue("@organization", txtOrganization.Text)
            cms.Parameters.AddWithValue("@FullAddress", txtFullAddress.Text)
            cms.Parameters.AddWithValue("@telephone", txtPhone.Text)
            cms.Parameters.AddWithValue("@fax", txtFax.Text)
            cms.Parameters.AddWithValue("@email", txtEmail1.Text)
            cms.Parameters.AddWithValue("@email2", txtEmail2.Text)
            cms.Parameters.AddWithValue("@email3", txtEmail3.Text)
            cms.ExecuteNonQuery()

            ' The lookup returns the contact's own ID only when a mobile row exists. For ContactID
            ' 42 it returns "42", and the row is updated; any other result inserts a new mobile
            ' row. Both commands reuse the connection opened above, which closes after the branch.
            If fnLookup("ID", "phones", "ID=" & ContactID & " AND description='mobile'") = ContactID.ToString Then
                sSQL = "UPDATE Phones SET PhoneNumber=@PhoneNumber WHERE ID=" & ContactID & " AND description='mobile'"
                cms = New SqlCommand(sSQL, connection)
                cms.Parameters.AddWithValue("@PhoneNumber", txtMobile.Text)
                cms.ExecuteNonQuery()
            Else
                sSQL = "INSERT INTO Phones (ID,PhoneNumber,description) VALUES(" & ContactID & ",@PhoneNumber,'mobile')"
                cms = New SqlCommand(sSQL, connection)
                cms.Parameters.AddWithValue("@PhoneNumber", txtMobile.Text)
                cms.ExecuteNonQuery()
            End If
            connection.Close()
        End If
    End Sub

    Private Sub subDeleteContact(ByVal ContactID As Integer)
        Dim cms As SqlCommand
        Dim sSQL As String
        Dim connection As New SqlConnection(connStr)
        Try
            ' Only the AddressBook row is deleted here.
            sSQL = "DELETE FROM AddressBook WHERE ID=" & ContactID
            connection.Open()
            cms = New SqlCommand(sSQL, connection)
            cms.ExecuteNonQuery()
            connection.Close()
        Catch sqlex As Exception
            MessageBox.Show(sqlex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            connection.Close()
        End Try
    End Sub

    Private Sub btDeleteContact_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btDeleteContact.Click
        On Error Resume Next
        Cursor.Current = Cursors.WaitCursor

        ' The first selected position is kept so that a nearby item can be selected after the list
        ' is rebuilt. With nothing selected this line fails, is skipped, and the value stays 0.
        Dim SelectedIndex As Integer = lbContacts.SelectedIndices(0)
        Dim tmpItem As Object

        ' Every selected contact is deleted before the list is rebuilt, so the loop never walks a
        ' list that is changing.
        For Each tmpItem In lbContacts.SelectedItems

            mList = CType(tmpItem, MyList)
            ContactID = mList.ItemData

            subDeleteContact(ContactID)
        Next
        subPopulateContacts()
        txtNumberOfContacts.Text = lbContacts.Items.Count.ToString

        ' Steps back one place when the kept position is now past the end. For example, with 10
        ' items and item 9 deleted, 9 items remain, so 9 > 8 gives 8 and the new last item is
        ' selected.
        If SelectedIndex > lbContacts.Items.Count - 1 Then
            SelectedIndex = SelectedIndex - 1
        End If
        lbContacts.SelectedItem = lbContacts.Items(SelectedIndex)

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub btEmail1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btEmail1.Click
        ' A mail is only started when that address field has text; the same holds for the other
        ' two buttons.
        If txtEmail1.Text <> "" Then
            subSendSimpleMail(txtEmail1.Text, "", "")
        End If

    End Sub

    Private Sub btEmail3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btEmail3.Click
        If txtEmail3.Text <> "" Then
            subSendSimpleMail(txtEmail3.Text, "", "")
        End If

    End Sub

    Private Sub btEmail2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btEmail2.Click
        If txtEmail2.Text <> "" Then
            subSendSimpleMail(txtEmail2.Text, "", "")
        End If

    End Sub

    Private Sub lbGroups_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lbGroups.SelectedIndexChanged
        ' SelectedIndex is -1 while the group list is being cleared and refilled; the member query
        ' needs a real group.
        If lbGroups.SelectedIndex = -1 Then Exit Sub
        subPopulateGroupMembers()
    End Sub


    Private Sub subNewGroup(ByVal strGroupName As String)
        Dim cms As SqlCommand
        Dim connection As New SqlConnection(connStr)
        Try
            Dim sSQL As String = "INSERT INTO DistributionGroup ([Distribution Group],[section]) VALUES(@GroupName," & SectionID & ")"
            connection.Open()
            cms = New SqlCommand(sSQL, connection)
            cms.Parameters.AddWithValue("@GroupName", strGroupName)
            cms.ExecuteNonQuery()
            connection.Close()
        Catch sqlex As Exception
            MessageBox.Show(sqlex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
            connection.Close()
        End Try
    End Sub

    Private Sub btNewGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btNewGroup.Click
        ' Works like creating a contact: cancel or empty input does nothing, otherwise the group
        ' is inserted, the list is rebuilt, and the new name is selected.
        Dim str = InputBox(fnGetMsg(23), fnGetMsg(24))
        If str <> String.Empty Then
            subNewGroup(str)
            subPopulateGroups()
            subFindGroup(str)
        End If
    End Sub

    Private Sub subFindGroup(ByVal searchString As String)

        If searchString <> String.Empty Then
            ' FindString matches the first item whose text begins with the search string and
            ' returns -1 when none does, in which case the selection is left unchanged.
            Dim index As Integer = lbGroups.FindString(searchString)
            If index <> -1 Then
                lbGroups.SelectedItems.Clear()
                lbGroups.SetSelected(index, True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Also runs on a double-click in the contact list of the group tab. Each selected contact gets
    ''' one GroupList row for the selected group, with a connection opened and closed per row. A
    ''' failing insert is skipped and the loop goes on.
    ''' </summary>
    Private Sub btAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAdd.Click, lbContactsGroups.DoubleClick
        On Error Resume Next

        Dim cms As SqlCommand
        Dim sSQL As String
        Dim connection As New SqlConnection(connStr)

        Dim ContactID As Integer
        If lbGroups.SelectedIndex = -1 Then Exit Sub
        Dim mList As MyList = CType(lbGroups.Items(lbGroups.SelectedIndex), MyList)
        Dim GroupID As Integer = mList.ItemData

        Dim myListMember As MyList
        For Each myListMember In lbContactsGroups.SelectedItems

            ContactID = myListMember.ItemData

            sSQL = "INSERT INTO GroupList (GroupID,AddressBookID) VALUES(" & GroupID & "," & ContactID & ")"
            connection.Open()
            cms = New SqlCommand(sSQL, connection)
            cms.ExecuteNonQuery()
            connection.Close()
        Next
        ' Clears the picked contacts, then reloads the member list from the database so it shows
        ' the new rows.
        lbContactsGroups.SelectedItems.Clear()
        subPopulateGroupMembers()

    End Sub

    Private Sub btRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btRemove.Click
        Dim cms As SqlCommand
        Dim sSQL As String
        Dim connection As New SqlConnection(connStr)

        Dim ContactID As Integer
        ' Removal needs a selected group. Each selected member's GroupList row for that group is
        ' deleted, and the contact itself stays in the address book.
        If lbGroups.SelectedIndex = -1 Then Exit Sub
        Dim mList As MyList = CType(lbGroups.Items(lbGroups.SelectedIndex), MyList)
        Dim GroupID As Integer = mList.ItemData
        On Error Resume Next
        Dim myListMember As MyList
        For Each myListMember In lbGroupMembers.SelectedItems

            ContactID = myListMember.ItemData
            sSQL = "DELETE FROM GroupList WHERE GroupID=" & GroupID & " AND AddressBookID=" & ContactID

            connection.Open()
            cms = New SqlCommand(sSQL, connection)
            cms.ExecuteNonQuery()
            connection.Close()
        Next
        lbContactsGroups.SelectedItems.Clear()
        subPopulateGroupMembers()
    End Sub


    Private Sub btDeleteGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDeleteGroup.Click
        On Error Resume Next

        Dim connection As New SqlConnection(connStr)

        ' The group's position is kept so that the group now at that position can be selected
        ' after the list is rebuilt.
        Dim i As Integer = lbGroups.SelectedIndex

        Dim mList As MyList = CType(lbGroups.Items(lbGroups.SelectedIndex), MyList)
        Dim GroupID As Integer = mList.ItemData

        Dim sSQL As String = "DELETE FROM DistributionGroup WHERE GroupID=" & GroupID

        connection.Open()
        Dim cms As New SqlCommand(sSQL, connection)
        cms.ExecuteNonQuery()
        connection.Close()
        fnCreateContactGroupCollection("")
        subPopulateGroups()
        ' The members of the deleted group are cleared at once; selecting a group in the next line
        ' loads that group's members.
        lbGroupMembers.Items.Clear()
        lbGroups.SelectedItem = lbGroups.Items(i)
    End Sub

    Private Sub subButtonsStatus()
        ' Enables only the first email button, based on whether its field has text.
        If txtEmail1.Text = String.Empty Then
            btEmail1.Enabled = False
        Else
            btEmail1.Enabled = True
        End If
    End Sub

    Private Sub txtEmail1_Enter(sender As Object, e As EventArgs) Handles txtEmail3.Enter, txtEmail2.Enter, txtEmail1.Enter
        ' The three email fields switch the input language to "en" on entry. SetNewCurrentLanguage
        ' runs when focus leaves them.
        SetCurrentLanguage("en")
    End Sub

    Private Sub txtEmail1_Leave(sender As Object, e As EventArgs) Handles txtEmail3.Leave, txtEmail2.Leave, txtEmail1.Leave
        SetNewCurrentLanguage()
    End Sub

    Private Sub btSearchContact_Click(sender As Object, e As EventArgs)
        Dim intPos As Integer
        Dim s As String
        For Each s In lbContacts.Items
            If s.ToLower = txtSearchContact.Text.ToLower Then
                intPos = s.IndexOf(txtSearchContact.Text.ToLower)
                If intPos <> -1 Then
                    MsgBox(CStr(intPos))
                    lbGroups.SelectedItems.Clear()
                    lbGroups.SetSelected(intPos, True)
                End If
            End If
        Next
    End Sub

    Private Sub imgHelp_Click(sender As Object, e As EventArgs) Handles imgHelp.Click
        Dim frHelp As New frHelp
        ' The help form is owned by this form, and the shared HelpForm holds this form's name
        ' before the help form is shown.
        frHelp.Owner = Me
        HelpForm = Me.Name
        frHelp.Show()
    End Sub

    Private Sub imgHelp_MouseHover(sender As Object, e As EventArgs) Handles imgHelp.MouseHover
        ' Hovering the help image shows a hand cursor; leaving it restores the default cursor.
        Me.Cursor = Cursors.Hand
    End Sub

    Private Sub imgHelp_MouseLeave(sender As Object, e As EventArgs) Handles imgHelp.MouseLeave
        Me.Cursor = Cursors.Default
    End Sub
End Class
