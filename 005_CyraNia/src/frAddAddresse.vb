' Adds an addressee (name, email and full address) to the letter whose ID is shown in
' frOutletter's txtID box, then reloads that form's addressee list. The insert runs on its own
' connection. The shared objAddresseeCollection is then rebuilt through
' fnCreateAddresseeCollection and copied into frOutletter.lbAddressees. The input boxes are
' cleared so another addressee can be entered. Window position is restored on load and saved on
' close.
Imports System.Data.SqlClient

Public Class frAddAddresse

    Private Sub frAddAddresse_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        subSavePosition(Me)
    End Sub

    Private Sub frAddAddresse_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        subGetLocaleLabel(Me)
        subGetPosition(Me)
        txtAddressee.Focus()
    End Sub

    Private Sub btClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClose.Click
        Me.Close()
    End Sub

    Private Sub btAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAdd.Click

        Dim sqlConn As New SqlConnection(connStr)

        ' A blank name stops here before any database work, so nothing is inserted.
        If txtAddressee.Text = "" Then
            txtAddressee.Focus()
            Exit Sub
        End If

        Dim sqlStr As String
        Dim addresseeName As String
        Dim fullAddress As String
        addresseeName = txtAddressee.Text
        fullAddress = txtAddress.Text

        ' The batch's SELECT returns the ID of the row just inserted, found through @@IDENTITY.
        sqlStr = "INSERT INTO addressee(LetterID,addressee,email,FullAddress)" & _
        " VALUES(@LetterID,@addressee,@email,@FullAddress); SELECT ID FROM addressee" & _
        " WHERE ID=@@IDENTITY"

        Try
            sqlConn.Open()
            Dim sqlCmd As New SqlCommand(sqlStr, sqlConn)
            sqlCmd.Parameters.AddWithValue("@LetterID", frOutletter.txtID.Text)
            sqlCmd.Parameters.AddWithValue("@addressee", addresseeName)
            sqlCmd.Parameters.AddWithValue("@email", txtEmail.Text)
            sqlCmd.Parameters.AddWithValue("@FullAddress", fullAddress)
            Dim lgID As Integer
            lgID = sqlCmd.ExecuteScalar

        Finally
            ' Closing in Finally frees the connection even if the insert throws; the exception
            ' still propagates, and the list refresh below is then skipped.
            sqlConn.Close()
        End Try
        ' The collection is rebuilt from the database, so the list also shows addressees added
        ' elsewhere for this letter.
        fnCreateAddresseeCollection(frOutletter.txtID.Text)
        With frOutletter
            ' BeginUpdate/EndUpdate hold off redrawing while the list is cleared and refilled.
            .lbAddressees.BeginUpdate()
            .lbAddressees.Items.Clear()
            Dim o As Addressee
            For Each o In objAddresseeCollection
                .lbAddressees.Items.Add(New MyList(o.Name, o.ID))
            Next
            .lbAddressees.EndUpdate()
        End With
        txtAddressee.Text = ""
        txtAddress.Text = ""
        txtEmail.Text = ""
        txtAddressee.Focus()
    End Sub

    Private Sub imgHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgHelp.Click
        Dim frmHelp As New frHelp
        frmHelp.Owner = Me
        ' Stores this form's name in the shared HelpForm before the help window opens.
        HelpForm = Me.Name
        frmHelp.Show()
    End Sub
    Private Sub imgHelp_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgHelp.MouseHover
        Cursor = Cursors.Hand
    End Sub
    Private Sub imgHelp_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgHelp.MouseLeave
        Cursor = Cursors.Default
    End Sub

    Private Sub txtEmail_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEmail.Enter
        ' Email is typed with the "en" input language; Leave switches the language back.
        SetCurrentLanguage("en")
    End Sub

    Private Sub txtEmail_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEmail.Leave
        SetNewCurrentLanguage()
    End Sub

End Class
