''' <summary>
''' Shows a companion form (frMore) beside one of three document forms, chosen by doc type 1, 2 or
''' 4, and loads and saves ten extra text fields for the current record in the table that matches
''' that type. subLoadForm places frMore, sets whether its controls are enabled, then fills it.
''' subUpdate writes the fields back and appends a summary of the non-empty ones to the document's
''' subject after a "#" marker. subPopulatrMoreForm and subSyncSubjectWithMore split the subject on
''' "#" to get the title back. Label captions tagged 1 to 10 are kept per SectionID in
''' tbMoreFormCaptions and cached in arCap. All methods share frMore's default instance, RTL,
''' SectionID and connStr.
''' </summary>
Module modMoreForm
    Public Sub subLoadForm(intActiveCard As Integer)
        ' The security level is read before error trapping starts, so a failure here reaches the
        ' caller, while failures further down are skipped.
        Dim intSecurityLevel As Integer = objUserAccounts.UserID(EmployeeID).SecurityLevel
        On Error Resume Next
        Select Case intActiveCard
            Case 1
                ' Position first, then enabled state, then data. Each step returns at once if
                ' frMore is not open, so this sequence does nothing until subStartMoreForm has
                ' shown the form.
                Call subManageMoreForm(frInLetter.txtID.Text, 1)
                ' subLockForm's argument becomes each control's Enabled value, so a red permission
                ' panel or security level 1 leaves the form read-only.
                If frInLetter.PanelPermission.BackColor = dpColorRed Or intSecurityLevel = 1 Then
                    Call subLockForm(False)
                Else : Call subLockForm(True)
                End If
                Call subPopulatrMoreForm(frInLetter.txtID.Text, 1)
            Case 2
                Call subManageMoreForm(frOutletter.txtID.Text, 2)
                If frOutletter.PanelPermission.BackColor = dpColorRed Or intSecurityLevel = 1 Then
                    Call subLockForm(False)
                Else : Call subLockForm(True)
                End If
                Call subPopulatrMoreForm(frOutletter.txtID.Text, 2)
            Case 4
                Call subManageMoreForm(frInternalDoc.txtID.Text, 4)
                If frInternalDoc.PanelPermission.BackColor = dpColorRed Or intSecurityLevel = 1 Then
                    Call subLockForm(False)
                Else : Call subLockForm(True)
                End If
                Call subPopulatrMoreForm(frInternalDoc.txtID.Text, 4)
        End Select
    End Sub
    Sub subManageMoreForm(ID As Integer, DocType As Integer)
        On Error Resume Next
        ' Returns without error when frMore is closed, so callers can run this whenever the source
        ' form moves.
        If fnIsFormOpen("frMore") = False Then Exit Sub

        Select Case DocType
            Case 1
                Dim objInLetter As frInLetter = frInLetter

                ' frMore copies the source form's height and top, and its three buttons sit 66
                ' pixels above its bottom edge, so they follow the new height.
                frMore.Height = objInLetter.Height
                frMore.Top = objInLetter.Top
                frMore.btClose.Top = frMore.Height - 66
                frMore.btUpdate.Top = frMore.Height - 66
                frMore.btClear.Top = frMore.Height - 66

                ' In right-to-left mode frMore sits against the source form's right edge;
                ' otherwise its right edge meets the source form's left edge.
                If RTL = True Then
                    frMore.Left = objInLetter.Left + objInLetter.Width
                Else : frMore.Left = objInLetter.Left - frMore.Width
                End If
                objInLetter = Nothing

            Case 2
                Dim objoutLetter As frOutletter = frOutletter

                frMore.Height = objoutLetter.Height
                frMore.Top = objoutLetter.Top
                frMore.btClose.Top = frMore.Height - 66
                frMore.btUpdate.Top = frMore.Height - 66
                frMore.btClear.Top = frMore.Height - 66

                If RTL = True Then
                    frMore.Left = objoutLetter.Left + objoutLetter.Width
                Else : frMore.Left = objoutLetter.Left - frMore.Width
                End If
                objoutLetter = Nothing

            Case 4
                Dim objoutLetter As frInternalDoc = frInternalDoc

                frMore.Height = objoutLetter.Height
                frMore.Top = objoutLetter.Top
                frMore.btClose.Top = frMore.Height - 66
                frMore.btUpdate.Top = frMore.Height - 66
                frMore.btClear.Top = frMore.Height - 66

                If RTL = True Then
                    frMore.Left = objoutLetter.Left + objoutLetter.Width
                Else : frMore.Left = objoutLetter.Left - frMore.Width
                End If
                objoutLetter = Nothing
        End Select

    End Sub
    Public Sub subPopulatrMoreForm(ID As Integer, DocType As Integer)
        If fnIsFormOpen("frMore") = False Then Exit Sub

        Dim objSqlCmd As SqlClient.SqlCommand
        Dim rsReader As SqlClient.SqlDataReader
        Dim objSqlCn As New SqlClient.SqlConnection(connStr)
        Dim strCmd As String, arTitle() As String
        ' The same ten columns are read from each table; only the table name in the FROM clause
        ' changes with the doc type.
        Dim strCommand As String = "SELECT TXT_1,TXT_2,TXT_3,TXT_4,TXT_5,TXT_6,TXT_7,TXT_8,TXT_9,TXT_10 "
        Select Case DocType
            Case 1
                strCmd = strCommand & " FROM [in letters] WHERE ID=" & ID
                ' The subject is stored as the title, then a CRLF and "#"-wrapped extras, so
                ' element 0 is the title. For "Title" & vbCrLf & "# | A | #", element 0 is "Title"
                ' plus CRLF, and the Replace below removes the CRLF. A "#" typed inside the title
                ' also cuts it short here.
                arTitle = Split(frInLetter.txtSubject.Text, "#")
            Case 2
                strCmd = strCommand & " FROM [out letters] WHERE ID=" & ID
                arTitle = Split(frOutletter.txtSubject.Text, "#")
            Case 4
                strCmd = strCommand & " FROM [out letters nail] WHERE ID=" & ID
                arTitle = Split(frInternalDoc.txtSubject.Text, "#")
        End Select

        frMore.txtBox0.Text = Replace(arTitle(0), vbCrLf, "")
        frMore.Text = Replace(arTitle(0), vbCrLf, "")

        Try
            objSqlCmd = New SqlClient.SqlCommand(strCmd, objSqlCn)
            objSqlCn.Open()
            ' CloseConnection closes the connection along with the reader; the explicit Close
            ' below does the same on the normal path.
            rsReader = objSqlCmd.ExecuteReader(CommandBehavior.CloseConnection)

            ' With no matching row the boxes keep whatever text they had; with several rows, the
            ' last one read wins.
            Do While rsReader.Read
                ' NULL columns are shown as empty text boxes.
                frMore.txtBox1.Text = IIf(IsDBNull(rsReader("TXT_1")), "", rsReader("TXT_1"))
                frMore.txtBox2.Text = IIf(IsDBNull(rsReader("TXT_2")), "", rsReader("TXT_2"))
                frMore.txtBox3.Text = IIf(IsDBNull(rsReader("TXT_3")), "", rsReader("TXT_3"))
                frMore.txtBox4.Text = IIf(IsDBNull(rsReader("TXT_4")), "", rsReader("TXT_4"))
                frMore.txtBox5.Text = IIf(IsDBNull(rsReader("TXT_5")), "", rsReader("TXT_5"))
                frMore.txtBox6.Text = IIf(IsDBNull(rsReader("TXT_6")), "", rsReader("TXT_6"))
                frMore.txtBox7.Text = IIf(IsDBNull(rsReader("TXT_7")), "", rsReader("TXT_7"))
                frMore.txtBox8.Text = IIf(IsDBNull(rsReader("TXT_8")), "", rsReader("TXT_8"))
                frMore.txtBox9.Text = IIf(IsDBNull(rsReader("TXT_9")), "", rsReader("TXT_9"))
                frMore.txtBox10.Text = IIf(IsDBNull(rsReader("TXT_10")), "", rsReader("TXT_10"))
            Loop
            objSqlCn.Close()
        Catch ex As Exception : MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error) : objSqlCn.Close()
        End Try

    End Sub
    Public Sub subLockForm(bolLock)
        Dim ctrl As Windows.Forms.Control
        On Error Resume Next
        If fnIsFormOpen("frMore") = False Then Exit Sub

        frMore.SuspendLayout()
        ' Only direct children of frMore are toggled. SuspendLayout and ResumeLayout batch the
        ' layout work into a single pass.
        For Each ctrl In frMore.Controls
            ctrl.Enabled = bolLock
        Next
        frMore.ResumeLayout()
    End Sub
    Sub subStartMoreForm(ByVal Parent As Form)
        On Error Resume Next
        ' The direction is set before the open check, so a call made while frMore is already open
        ' still applies the current RTL setting.
        frMore.RightToLeftLayout = True
        If RTL = True Then
            frMore.RightToLeft = RightToLeft.Yes
        Else : frMore.RightToLeft = RightToLeft.No
        End If
        If fnIsFormOpen(frMore.Name) = True Then Exit Sub
        ' As an owned form, frMore stays in front of Parent and is minimized and closed along with
        ' it.
        Parent.AddOwnedForm(frMore)
        frMore.Show()
        frMore.BringToFront()
    End Sub
    Sub subClear_frMore()
        On Error Resume Next
        ' After disposal, the next reference to frMore creates a new default instance, so the
        ' form's state starts over.
        frMore.Dispose()
    End Sub
    Sub subClear(DocType As Integer)
        On Error Resume Next
        Dim ctrl As Windows.Forms.Control
        ' The title box is saved and then restored, so only the ten extra fields are blanked.
        Dim txtSaveTitle As String = frMore.txtBox0.Text

        For Each ctrl In frMore.Controls
            If TypeOf (ctrl) Is TextBox Then ctrl.Text = ""
        Next
        frMore.txtBox0.Text = txtSaveTitle
        ' Saving right away writes empty values to all ten columns. Since every summary part is
        ' then empty, the subject is cut back to the bare title.
        Call subUpdate(DocType)
    End Sub
    Public Sub subSyncSubjectWithMore(DocType As Integer)
        On Error Resume Next
        ' Does nothing while frMore is hidden, so title edits are mirrored only while the
        ' companion form is visible.
        If frMore.Visible = False Then Exit Sub

        Dim arTitle() As String
        Select Case DocType
            Case 1
                arTitle = Split(frInLetter.txtSubject.Text, "#")
                frMore.Text = Replace(arTitle(0), vbCrLf, "")
                frMore.txtBox0.Text = Replace(arTitle(0), vbCrLf, "")
            Case 2
                arTitle = Split(frOutletter.txtSubject.Text, "#")
                frMore.Text = Replace(arTitle(0), vbCrLf, "")
                frMore.txtBox0.Text = Replace(arTitle(0), vbCrLf, "")
            Case 4
                arTitle = Split(frInternalDoc.txtSubject.Text, "#")
                frMore.Text = Replace(arTitle(0), vbCrLf, "")
                frMore.txtBox0.Text = Replace(arTitle(0), vbCrLf, "")
        End Select
    End Sub
    Public Sub subUpdate(DocType As Integer)
        On Error Resume Next
        Dim objSqlCmd As SqlClient.SqlCommand
        Dim objSqlCn As New SqlClient.SqlConnection(connStr)
        Dim NewCardID As Integer
        Dim strTXT_NEW As String, strCmdTyp As String, strFldValues As String, strCmd As String
        Dim strTitleNEW As String, strMore As String
        Dim arTXT(10) As String

        strMore = " | "
        On Error Resume Next
        With frMore
            arTXT(0) = frMore.txtBox0.Text
            ' These values go only into the subject text; the columns get the raw
            ' box text through the parameters below.
            arTXT(1) = .txtBox1.Text & IIf(.txtBox1.Text = "", "", strMore)
            arTXT(2) = .txtBox2.Text & IIf(.txtBox2.Text = "", "", strMore)
            arTXT(3) = .txtBox3.Text & IIf(.txtBox3.Text = "", "", strMore)
            arTXT(4) = .txtBox4.Text & IIf(.txtBox4.Text = "", "", strMore)
            arTXT(5) = .txtBox5.Text & IIf(.txtBox5.Text = "", "", strMore)
            arTXT(6) = .txtBox6.Text & IIf(.txtBox6.Text = "", "", strMore)
            arTXT(7) = .txtBox7.Text & IIf(.txtBox7.Text = "", "", strMore)
            arTXT(8) = .txtBox8.Text & IIf(.txtBox8.Text = "", "", strMore)
            arTXT(9) = .txtBox9.Text & IIf(.txtBox9.Text = "", "", strMore)
            arTXT(10) = .txtBox10.Text & IIf(.txtBox10.Text = "", "", strMore)

            strFldValues = " SET TXT_1=@TXT_1,TXT_2=@TXT_2,TXT_3=@TXT_3,TXT_4=@TXT_4,TXT_5=@TXT_5," &
                        "TXT_6=@TXT_6,TXT_7=@TXT_7,TXT_8=@TXT_8,TXT_9=@TXT_9,TXT_10=@TXT_10"
        End With

        strTXT_NEW = arTXT(1) & arTXT(2) & arTXT(3) & arTXT(4) & arTXT(5) & arTXT(6) & arTXT(7) & arTXT(8) & arTXT(9) & arTXT(10)
        ' When all ten boxes are empty, no marker is added. Otherwise the example above gives
        ' vbCrLf & "# | A | B | #", which splitting on "#" can later strip off.
        If strTXT_NEW = "" Then
            strTitleNEW = strTXT_NEW
        Else
            strTitleNEW = vbCrLf & "#" & strMore & arTXT(1) & arTXT(2) & arTXT(3) & arTXT(4) & arTXT(5) & arTXT(6) & arTXT(7) & arTXT(8) & arTXT(9) & arTXT(10) & "#"
        End If

        ' From here on any error jumps to L0, which shows the message and closes the connection.
        ' The subject text and fnUpdateCard are therefore updated only after the UPDATE statement
        ' has run.
        On Error GoTo L0
        Select Case DocType
            Case 1
                strCmdTyp = "UPDATE [in letters] "
                ' The ID text box value is converted to an integer for the WHERE clause.
                NewCardID = frInLetter.txtID.Text
            Case 2
                strCmdTyp = "UPDATE [out letters] "
                NewCardID = frOutletter.txtID.Text
            Case 4
                strCmdTyp = "UPDATE [out letters nail] "
                NewCardID = frInternalDoc.txtID.Text
        End Select

        strCmd = strCmdTyp & strFldValues & " WHERE ID=" & NewCardID
        objSqlCn.Open()
        objSqlCmd = New SqlClient.SqlCommand(strCmd, objSqlCn)
        With frMore
            objSqlCmd.Parameters.AddWithValue("@TXT_1", .txtBox1.Text)
            objSqlCmd.Parameters.AddWithValue("@TXT_2", .txtBox2.Text)
            objSqlCmd.Parameters.AddWithValue("@TXT_3", .txtBox3.Text)
            objSqlCmd.Parameters.AddWithValue("@TXT_4", .txtBox4.Text)
            objSqlCmd.Parameters.AddWithValue("@TXT_5", .txtBox5.Text)
            objSqlCmd.Parameters.AddWithValue("@TXT_6", .txtBox6.Text)
            objSqlCmd.Parameters.AddWithValue("@TXT_7", .txtBox7.Text)
            objSqlCmd.Parameters.AddWithValue("@TXT_8", .txtBox8.Text)
            objSqlCmd.Parameters.AddWithValue("@TXT_9", .txtBox9.Text)
            objSqlCmd.Parameters.AddWithValue("@TXT_10", .txtBox10.Text)
        End With
        objSqlCmd.ExecuteNonQuery()
        objSqlCn.Close()

        Select Case DocType
            Case 1
                ' The source form's subject becomes the title followed by the new summary,
                ' matching what subPopulatrMoreForm splits apart.
                frInLetter.txtSubject.Text = arTXT(0) & strTitleNEW
            Case 2
                frOutletter.txtSubject.Text = arTXT(0) & strTitleNEW
            Case 4
                frInternalDoc.txtSubject.Text = arTXT(0) & strTitleNEW
        End Select

        'update
        Call fnUpdateCard(NewCardID, DocType, DocType, arTXT(0) & strTitleNEW, "NA")
        Exit Sub
L0:
        MessageBox.Show(Err.Description, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error) : objSqlCn.Close()
    End Sub
    Private Sub subNewCaption(TagID As Integer, Caption As String, Section As Integer)
        Dim objSqlCmd As SqlClient.SqlCommand
        Dim bolStored As Boolean
        Dim objSqlCn As New SqlClient.SqlConnection(connStr)
        ' Each failing statement is skipped through Resume Next. If the connection cannot open,
        ' nothing runs and bolStored stays False.
        On Error GoTo L0
        Cursor.Current = Cursors.WaitCursor
        ' Any rows with TagID above 10 are removed first, which limits the table to tags 1 to 10.
        Dim DelCmd As String = "DELETE FROM tbMoreFormCaptions WHERE TagID>10;"
        Dim strInsert As String = "INSERT INTO tbMoreFormCaptions (TagID,Section) VALUES(" & TagID & "," & Section & ");"
        Dim strUpdate As String = "UPDATE tbMoreFormCaptions SET Caption=@Caption WHERE TagID=" & TagID & " AND Section=" & Section

        objSqlCn.Open()
        objSqlCmd = New SqlClient.SqlCommand(DelCmd, objSqlCn)
        objSqlCmd.ExecuteNonQuery()

        objSqlCmd = New SqlClient.SqlCommand(strInsert, objSqlCn)
        objSqlCmd.ExecuteNonQuery()

        objSqlCmd = New SqlClient.SqlCommand(strUpdate, objSqlCn)
        objSqlCmd.Parameters.AddWithValue("@Caption", Caption)
        ' Storing counts as successful when the UPDATE matched at least one row for this TagID and
        ' Section.
        bolStored = objSqlCmd.ExecuteNonQuery() > 0

        objSqlCn.Close()
        Cursor.Current = Cursors.Default
        On Error GoTo 0
        ' Error trapping is turned off first, so this exception reaches the caller. There
        ' subSetCaption sees a non-zero Err.Number and leaves the label unchanged.
        If Not bolStored Then Throw New InvalidOperationException("Caption was not saved.")
        Exit Sub
L0:
        Resume Next
    End Sub
    Sub subSetCaption(lbl As Windows.Forms.Label)
        Dim strNewCakption As String
        On Error Resume Next
        ' Only the shared security levels 0 and 3 may rename captions.
        If intSecurityLevel = 0 Or intSecurityLevel = 3 Then
            strNewCakption = InputBox(fnGetMsg(7), fnGetMsg(8))
            ' An empty answer ends the rename; InputBox also returns empty text when the dialog is
            ' cancelled.
            If strNewCakption = "" Then Exit Sub
            ' Err is cleared so that the check after the call reflects only subNewCaption.
            Err.Clear()
            Call subNewCaption(lbl.Tag, strNewCakption, SectionID)
            ' The label shows the new text only when storing it succeeded.
            If Err.Number = 0 Then lbl.Text = strNewCakption
        End If
    End Sub
    Public Sub subGetCaptions()
        On Error Resume Next
        Dim objSqlCmd As SqlClient.SqlCommand
        Dim rsReader As SqlClient.SqlDataReader
        Dim objSqlCn As New SqlClient.SqlConnection(connStr)
        ' Only captions for the current SectionID are loaded; arCap entries with no row keep their
        ' previous values.
        Dim strCmd As String = "SELECT TagID,Caption FROM tbMoreFormCaptions WHERE Section=" & SectionID
        Dim intTag As Integer
        objSqlCmd = New SqlClient.SqlCommand(strCmd, objSqlCn)
        objSqlCn.Open()
        rsReader = objSqlCmd.ExecuteReader(CommandBehavior.CloseConnection)
        Do While rsReader.Read
            intTag = rsReader("TagID")
            ' An empty stored caption is cached as "Label"; a TagID outside arCap's bounds is
            ' skipped by Resume Next.
            arCap(intTag) = IIf(rsReader("Caption") = "", "Label", rsReader("Caption"))
        Loop
        objSqlCn.Close()


        ' Each direct child of frMore whose Tag is "1" to "10" gets the cached caption for that
        ' tag, or "LABEL" when the entry is still empty.
        For intTag = 1 To 10
            For Each ctrl As Windows.Forms.Control In frMore.Controls
                If ctrl.Tag = CStr(intTag) Then ctrl.Text = IIf(arCap(intTag) = "", "LABEL", arCap(intTag))
            Next
        Next

    End Sub
End Module
