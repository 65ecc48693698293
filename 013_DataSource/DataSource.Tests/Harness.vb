Imports System.Data.SqlClient
Imports System.IO
Imports System.Windows.Forms

''' <summary>
''' What the tests share: a database of their own on the SQL Server stand-in, the settings an
''' installed CyraNia leaves, the program's own frInitialize, and a timer that answers the modal
''' dialogs the jobs open (the password box, the file box, message boxes, a question with Yes).
''' </summary>
Public Module Harness
    Public ReadOnly Server As String = If(Environment.GetEnvironmentVariable("CYRANIA_SQLSERVER"), "127.0.0.1,14333")
    Public Const User As String = "sa"
    Public Const Password As String = "cyrania"
    Public ReadOnly Repo As String = fnRepo()
    Public ReadOnly Messages As New List(Of String)
    Public AdminPassword As String = ""
    Public FileAnswer As String = ""
    Public Current As Global.DataSource.frInitialize
    Private WithEvents Answer As Timer

    Private Function fnRepo() As String
        Dim d = New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        While Not Directory.Exists(Path.Combine(d.FullName, "005_CyraNia", "SQL"))
            d = d.Parent
        End While
        Return d.FullName
    End Function

    Public Function Master() As String
        Return "Server=" & Server & ";Database=master;UID=" & User & ";PWD=" & Password & ";"
    End Function

    Public Function Db(ByVal name As String) As String
        Return "Server=" & Server & ";Database=" & name & ";UID=" & User & ";PWD=" & Password & ";"
    End Function

    ''' <summary>Creates the database as an admin would: CREATE DATABASE, then the schema script batch by batch.</summary>
    Public Function NewDatabase(ByVal prefix As String) As String
        Dim name = prefix & Guid.NewGuid.ToString("N").Substring(0, 8)
        Exec(Master, "CREATE DATABASE [" & name & "]")
        Dim script = File.ReadAllText(Path.Combine(Repo, "005_CyraNia", "SQL", "CyraNia14.sql"))
        For Each batch In Text.RegularExpressions.Regex.Split(script, "^\s*GO\s*$", Text.RegularExpressions.RegexOptions.Multiline Or Text.RegularExpressions.RegexOptions.IgnoreCase)
            If batch.Trim <> "" Then Exec(Db(name), batch)
        Next
        Return name
    End Function

    Public Sub Exec(ByVal conn As String, ByVal sql As String, ParamArray values() As Object)
        Using con As New SqlConnection(conn), cmd As New SqlCommand(sql, con)
            For i = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, values(i))
            Next
            con.Open()
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Function Scalar(ByVal conn As String, ByVal sql As String, ParamArray values() As Object) As Object
        Using con As New SqlConnection(conn), cmd As New SqlCommand(sql, con)
            For i = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, values(i))
            Next
            con.Open()
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ''' <summary>
    ''' The settings of an installed Professional edition pointed at the database, then the
    ''' program's frInitialize, shown (its Load runs).
    ''' </summary>
    Public Function Open(ByVal dbName As String) As Global.DataSource.frInitialize
        SaveSetting("cyrania14", "Locations", "AppPath", Path.Combine(Repo, "005_CyraNia"))
        SaveSetting("cyrania14", "Titlebar", "Ver", "2")
        SaveSetting("cyrania14", "Locations", "SQLServer", Server)
        SaveSetting("cyrania14", "Locations", "DbaseName", dbName)
        SaveSetting("cyrania14", "Titlebar", "UID", User)
        SaveSetting("cyrania14", "Titlebar", "PWD", Password)
        SaveSetting("cyrania14", "Titlebar", "SqlAuthentication", "-1")
        Messages.Clear()
        ' a timer answers on the thread that runs the test, whose modal loops it ticks in
        If Answer IsNot Nothing Then Answer.Dispose()
        Answer = New Timer With {.Interval = 50}
        Answer.Start()
        Current = Global.DataSource.My.MyProject.Forms.frInitialize
        Current.Show()
        Application.DoEvents()
        Return Current
    End Function

    ''' <summary>Answers the modal dialog on top: the password box, a file box, or a message box.</summary>
    Private Sub Answer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Answer.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not f.Modal Then Continue For
            If TypeOf f Is Global.DataSource.frPW Then
                Dim pw = CType(f, Global.DataSource.frPW)
                pw.txtPW.Text = AdminPassword
                pw.btOK.PerformClick()
            ElseIf f Is Field(Current.OpenFileDialog, "form") Then
                CType(Field(Current.OpenFileDialog, "fileNameComboBox"), ComboBox).Text = FileAnswer
                CType(Field(Current.OpenFileDialog, "openSaveButton"), Button).PerformClick()
            Else
                Messages.Add(CStr(If(Field(f, "msgbox_text"), f.Text)))
                ' a question (Yes/No), which a message box does not let close, is answered Yes
                Dim yes = If(CType(Field(f, "buttons"), Button()), {}).FirstOrDefault(Function(b) b IsNot Nothing AndAlso b.Text.Replace("&", "") = "Yes")
                If yes IsNot Nothing Then yes.PerformClick() Else f.Close()
            End If
        Next
    End Sub

    ''' <summary>Runs an event handler of the form, as a click on a control without PerformClick does.</summary>
    Public Sub Handler(ByVal f As Form, ByVal name As String)
        f.GetType.GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {f, EventArgs.Empty})
    End Sub

    ''' <summary>A private field of a Windows Forms object (Mono's dialogs), or Nothing.</summary>
    Private Function Field(ByVal o As Object, ByVal name As String) As Object
        Dim t = o.GetType
        While t IsNot Nothing
            Dim fi = t.GetField(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            If fi IsNot Nothing Then Return fi.GetValue(o)
            t = t.BaseType
        End While
        Return Nothing
    End Function
End Module
