''' <summary>
''' Form for the active card's extra fields: on load it sets the button captions from arCaptions,
''' fills the form from ActiveCard, then loads the label captions. Update saves through subUpdate
''' and Clear calls subClear, both on ActiveCard. bolDirty links the handlers: entering any of the
''' ten text boxes sets it, Update resets it, and Close checks it to decide whether to offer a save
''' before disposing the form.
''' </summary>
Public Class frMore
    ''' <summary>
    ''' Set when a text box gains focus, not when its text changes, so entering a box without typing
    ''' still makes Close ask to save.
    ''' </summary>
    Dim bolDirty As Boolean = False

    Private Sub frMore_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        btUpdate.Text = arCaptions(72)
        btClose.Text = arCaptions(29)
        btClear.Text = arCaptions(31)
        subLoadForm(ActiveCard)
        subGetCaptions()
    End Sub

    Private Sub btUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btUpdate.Click
        subUpdate(ActiveCard)
        ' Reset so that a Close right after saving does not prompt again.
        bolDirty = False
    End Sub

    Private Sub btClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClose.Click
        ' The Yes/No prompt appears only when dirty; Yes saves first, No discards, and the form is
        ' disposed in both cases.
        If bolDirty Then
            Dim MsgNum As String = fnGetMsg(47)
            If fnMessageBox(MsgNum, "CyraNia", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                subUpdate(ActiveCard)
            End If
        End If
        ' Runs on every path, including when the user answers No.
        Me.Dispose()
    End Sub

    Private Sub Label1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.DoubleClick
        ' Each label's double-click handler passes its own label to subSetCaption.
        subSetCaption(Label1)
    End Sub

    Private Sub Label2_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.DoubleClick
        subSetCaption(Label2)
    End Sub

    Private Sub Label3_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.DoubleClick
        subSetCaption(Label3)
    End Sub

    Private Sub Label4_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label4.DoubleClick
        subSetCaption(Label4)
    End Sub

    Private Sub Label5_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label5.DoubleClick
        subSetCaption(Label5)
    End Sub

    Private Sub Label6_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label6.DoubleClick
        subSetCaption(Label6)
    End Sub

    Private Sub Label7_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label7.DoubleClick
        subSetCaption(Label7)
    End Sub

    Private Sub Label8_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label8.DoubleClick
        subSetCaption(Label8)
    End Sub

    Private Sub Label9_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label9.DoubleClick
        subSetCaption(Label9)
    End Sub

    Private Sub Label10_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label10.DoubleClick
        subSetCaption(Label10)
    End Sub

    Private Sub txtBox_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBox1.Enter, txtBox2.Enter, txtBox3.Enter, txtBox4.Enter, txtBox5.Enter, txtBox6.Enter, txtBox7.Enter, txtBox8.Enter, txtBox9.Enter, txtBox10.Enter
        bolDirty = True
    End Sub

    Private Sub Label_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.MouseHover, Label1.MouseHover, Label2.MouseHover, Label3.MouseHover, Label4.MouseHover, Label5.MouseHover, Label6.MouseHover, Label7.MouseHover, Label8.MouseHover, Label9.MouseHover, Label10.MouseHover
        ' The hand cursor appears only at security levels 0 and 3; any other level leaves the
        ' cursor unchanged.
        If intSecurityLevel = 0 Or intSecurityLevel = 3 Then Me.Cursor = Cursors.Hand
    End Sub

    Private Sub btClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClear.Click
        ' Does not reset bolDirty, so a later Close can still prompt.
        subClear(ActiveCard)
    End Sub

    Private Sub txtBox1_Leave(sender As Object, e As EventArgs) Handles txtBox1.Leave
        ' Single quotes in box 1 are doubled so the text stays inside the SQL string literal, e.g.
        ' O'Neil becomes O''Neil.
        Dim BookName As String = fnLookup("id0", "tbPropertiesRishon", "id0='" + txtBox1.Text.Replace("'", "''") + "'")
    End Sub

End Class
