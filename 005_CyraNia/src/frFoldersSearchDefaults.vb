Imports System.Data.SqlClient

Public Class frFoldersSearchDefaults

    ''' <summary>
    ''' Saves the window position and then the employee's search defaults. Any exception from either
    ''' call is discarded, so closing the form is never blocked.
    ''' </summary>
    Private Sub frDefaults_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            subSavePosition(Me)
            subUpdateDefaults(EmployeeID)

        Catch ex As Exception

        End Try
    End Sub


    Private Sub frDefaults_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' If a lookup fails, that control keeps its current value and loading carries on with the
        ' next line.
        On Error Resume Next
        subGetLocaleLabel(Me)
        subGetPosition(Me)
        subPopulateCabinet()

        ' This runs before the checkboxes are loaded. The assignments below then raise
        ' CheckedChanged whenever a value changes, which recomputes whether cmbCabinet is enabled.
        If chkCabinet.Checked = True Or chkFolder.Checked = True Then
            cmbCabinet.Enabled = False
        Else
            cmbCabinet.Enabled = True
        End If

        ' The stored column value is implicitly converted to Boolean, so a saved -1 or 1 checks
        ' the box and 0 clears it.
        chkAutoSizeRow.Checked = fnLookup("RowAutoSize", "employees", "ID='" & EmployeeID & "'")
        chkCabinet.Checked = fnLookup("LastCabinet", "employees", "ID='" & EmployeeID & "'")
        chkFolder.Checked = fnLookup("LastFolder", "employees", "ID='" & EmployeeID & "'")
        chkDocType.Checked = fnLookup("LastDocType", "employees", "ID='" & EmployeeID & "'")
        txtPeriod.Text = fnLookup("Period", "employees", "ID='" & EmployeeID & "'")
        chkShowSubfolders.Checked = fnLookup("ShowSubFolders", "employees", "ID='" & EmployeeID & "'")

    End Sub

    Private Sub btClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Employee "0000" gets every category in FilesCategory. Any other employee gets only the
    ''' distinct categories used by files in their SectionID.
    ''' </summary>
    Private Sub subPopulateCabinet()
        Dim sqlStr As String  'sql statement 
        Dim LastCabinet As String

        If EmployeeID = "0000" Then
            sqlStr = "SELECT FileCategoryID FROM FilesCategory"
        Else
            sqlStr = "SELECT  distinct  FileCategoryID FROM files WHERE SectionID=" & SectionID
        End If

        subPopulateCombo(cmbCabinet, sqlStr, connStr, "FileCategoryID")

        LastCabinet = fnLookup("Cabinet", "employees", "ID='" & EmployeeID & "'")

        ' The saved cabinet is restored only if it is still in the list. Otherwise a non-empty
        ' FileCategoryID from FilesCategory is shown.
        If cmbCabinet.Items.Contains(LastCabinet) Then
            cmbCabinet.Text = LastCabinet
        Else
            cmbCabinet.Text = fnLookup("FileCategoryID", "FilesCategory", "FileCategoryID<>''")
        End If


    End Sub

    ''' <summary>
    ''' The cabinet and folder boxes exclude each other, and cmbCabinet is enabled only while
    ''' neither is checked. Checking this box clears chkFolder, whose handler re-enables the combo;
    ''' its own final check then disables it again.
    ''' </summary>
    Private Sub chkCabinet_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCabinet.CheckedChanged
        If chkCabinet.Checked = True Then
            cmbCabinet.Enabled = False
            chkFolder.Checked = False
        Else
            cmbCabinet.Enabled = True
        End If

        ' Covers the case where this box was unchecked at 71 while chkFolder is still checked.
        If chkFolder.Checked = True Then
            cmbCabinet.Enabled = False
        End If
    End Sub

    Private Sub chkFolder_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFolder.CheckedChanged
        If chkFolder.Checked = True Then
            cmbCabinet.Enabled = False
            chkCabinet.Checked = False
        Else
            cmbCabinet.Enabled = True
        End If

        If chkCabinet.Checked = True Then
            cmbCabinet.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Writes the seven settings one UPDATE at a time on a single connection. There is no
    ''' transaction, so updates that succeed before a failure stay saved.
    ''' </summary>
    Private Sub subUpdateDefaults(ByVal EmpID As String)
        Dim sqlCommand As SqlClient.SqlCommand
        Dim sqlConnection As New SqlClient.SqlConnection(connStr)
        Dim I As Integer   'counter 
        Dim sqlStr(10) As String 'sql query 

        On Error GoTo SaveFailed

        Cursor = System.Windows.Forms.Cursors.WaitCursor

        sqlStr(1) = "UPDATE [employees] SET [Cabinet]= @Cabinet WHERE ID=@EmpID"
        sqlStr(2) = "UPDATE [employees] SET [Period]= @Period WHERE ID=@EmpID"
        ' In VB, CInt(True) is -1, so a checked box stores -1 and an unchecked one stores 0.
        sqlStr(3) = "UPDATE [employees] SET [RowAutoSize]= " & CInt(chkAutoSizeRow.Checked).ToString() & " WHERE ID=@EmpID"

        sqlStr(4) = "UPDATE [employees] SET [LastCabinet]= " & CInt(chkCabinet.Checked).ToString() & " WHERE ID=@EmpID"

        sqlStr(5) = "UPDATE [employees] SET [LastFolder]= " & CInt(chkFolder.Checked).ToString() & " WHERE ID=@EmpID"

        sqlStr(6) = "UPDATE [employees] SET [LastDocType]= " & CInt(chkDocType.Checked).ToString() & " WHERE ID=@EmpID"

        sqlStr(7) = "UPDATE [employees] SET [ShowSubFolders]= " & CInt(chkShowSubfolders.Checked).ToString() & " WHERE ID=@EmpID"

        sqlConnection.Open()

        For I = 1 To 7
            ' Every command receives all three parameters, even when its statement uses only
            ' @EmpID.
            sqlCommand = New SqlClient.SqlCommand(sqlStr(I), sqlConnection)
            sqlCommand.Parameters.AddWithValue("@Cabinet", cmbCabinet.Text)
            sqlCommand.Parameters.AddWithValue("@Period", txtPeriod.Text)
            ' Nothing is replaced with an empty string, so the parameter always carries a value.
            sqlCommand.Parameters.AddWithValue("@EmpID", If(EmpID, String.Empty))
            sqlCommand.ExecuteNonQuery()
        Next

        sqlConnection.Close()

        ' These flags are set only after every UPDATE succeeds, and before subUpdateRegistry runs.
        LastCabinetFlag = CInt(chkCabinet.Checked)
        LastFolderFlag = CInt(chkFolder.Checked)
        LastDocTypeFlag = CInt(chkDocType.Checked)
        ShowSubFoldersFlag = CInt(chkShowSubfolders.Checked)

        subUpdateRegistry()

        Cursor = System.Windows.Forms.Cursors.Default
        Exit Sub

' A failure anywhere, including at Open, skips the flags and the registry update, restores the
' cursor and shows the error text.
SaveFailed:
        sqlConnection.Close()
        Cursor = System.Windows.Forms.Cursors.Default
        MessageBox.Show(Err.Description, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

End Class
