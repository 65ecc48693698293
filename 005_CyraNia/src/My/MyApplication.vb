Namespace My

Partial Friend Class MyApplication

    ''' <summary>
    ''' Handles the Shutdown event of the MyApplication control.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="Global.System.EventArgs" /> instance containing the event data.</param>
    Private Sub MyApplication_Shutdown(sender As Object, e As System.EventArgs) Handles Me.Shutdown

        ' Each step below runs even if an earlier one fails, so a missing "Lib1" entry does not
        ' skip the trace call.
        On Error Resume Next

        'reset language
        InputLanguage.CurrentInputLanguage = modPublic.myDefaultLanguage
        'Save Registry Shared lib path for the others cyrania applications to use
        SaveSetting("cyrania14", "Locations", "SharedLibPath", objDocLibCollection("Lib1").FullPath)
        'don't write to the log file on shutdown
        subAddTrace(0, LOG_OFF, "", 0, "", "", "", "")
    End Sub

    ''' <summary>
    ''' Handles the Startup event of the MyApplication control.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="Global.Microsoft.VisualBasic.ApplicationServices.StartupEventArgs" /> instance containing the event data.</param>
    Private Sub MyApplication_Startup(sender As Object, e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup

        Dim argument As String

        'check if a command line argument is given 
        For Each argument In e.CommandLine
            ' The prefix check ignores case, but the value is cut by length from the unchanged
            ' argument, so its case is kept: "#Folder=C:\Docs" gives "C:\Docs". If a prefix is
            ' repeated, the last value wins.
            If argument.ToLower.StartsWith("#folder=") = True Then
                StartFolder = argument.Remove(0, "#folder=".Length)
            End If

            If argument.ToLower.StartsWith("#subject=") = True Then
                StartSubject = argument.Remove(0, "#subject=".Length)
            End If

            If argument.ToLower.StartsWith("#writer=") = True Then
                StartWriter = argument.Remove(0, "#writer=".Length)
            End If
        Next

        'set language to default (system) language
        myDefaultLanguage = InputLanguage.DefaultInputLanguage

    End Sub

    ''' <summary>
    ''' Handles the StartupNextInstance event of the MyApplication control.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="Global.Microsoft.VisualBasic.ApplicationServices.StartupNextInstanceEventArgs" /> instance containing the event data.</param>
    Private Sub MyApplication_StartupNextInstance(sender As Object, e As Microsoft.VisualBasic.ApplicationServices.StartupNextInstanceEventArgs) Handles Me.StartupNextInstance

        Dim argument As String
        Dim frForm As Form

        'bring this app to front
        e.BringToForeground = True
        'check if a command line argument is given
        For Each argument In e.CommandLine
            ' Same parsing as at startup; a value is only overwritten when its argument is given
            ' in this launch.
            If argument.ToLower.StartsWith("#folder=") = True Then
                StartFolder = argument.Remove(0, "#folder=".Length)
            End If

            If argument.ToLower.StartsWith("#subject=") = True Then
                StartSubject = argument.Remove(0, "#subject=".Length)
            End If

            If argument.ToLower.StartsWith("#writer=") = True Then
                StartWriter = argument.Remove(0, "#writer=".Length)
            End If
        Next

        ' When StartFolder is empty, the second launch only brings the window to the front.
        If StartFolder <> "" Then
            'close all open forms but the main window, whose closing would end the program
            For Each frForm In My.Application.OpenForms.Cast(Of Form).ToList()
                If frForm IsNot MainForm Then frForm.Close()
            Next
            'open the folder search form first
            subStartForm(frFoldersSearch, frCyraNiaMain, False)
            frFoldersSearch.txtSubject.Text = StartSubject
            frFoldersSearch.txtWriter.Text = StartWriter
            'and open the startup folder
            subOpenFolder(StartFolder)
        End If
    End Sub

    ''' <summary>
    ''' Parses the specified input argument.
    ''' </summary>
    ''' <param name="inputArgument">The input argument.</param>
    Private Function fnParse(inputArgument As String) As String
        Dim startupArgument As String
        Dim result As String = ""

        For Each startupArgument In My.Application.CommandLineArgs
            ' inputArgument is compared against the lowercased argument, so it only matches when
            ' passed in lowercase, e.g. "#folder=". The result is "" when nothing matches, and the
            ' last match wins.
            If startupArgument.ToLower.StartsWith(inputArgument) Then
                result = startupArgument.Remove(0, inputArgument.Length)
            End If
        Next

        Return result
    End Function

End Class

End Namespace
