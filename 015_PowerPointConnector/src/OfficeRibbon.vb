' Adds a ribbon button that opens the main filing form for the active PowerPoint presentation. On
' load, the tab is hidden unless a shared library folder stored in the application's registry
' settings exists; otherwise the captions are loaded and the button is labelled. On click, the
' code attaches to the running PowerPoint, sets the form's reading direction, checks the database
' connection, and then initializes and shows the form modally.
Imports System.IO
Imports Microsoft.Office.Tools
Imports Microsoft.Office.Tools.Ribbon
Imports System.Windows.Forms

Public Class OfficeRibbon

    Private Sub PowerPointRibbon_Load(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonUIEventArgs) Handles MyBase.Load
        ' A missing setting returns "NA", which is not an existing folder, so the tab stays
        ' hidden.
        If Not Directory.Exists(GetSetting("cyrania14", "locations", "SharedLibPath", "NA")) Then
            btCyrania.Enabled = False
            tabCyraNia.Visible = False
        Else
            btCyrania.Enabled = True
            tabCyraNia.Visible = True
            Call subLoadCaptions()
            btCyrania.Label = arCaptions(18)
            GroupTab.Label = ""
            MailType = 4
        End If

    End Sub

    Private Sub btCyraNia_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btCyrania.Click
        Try
            ' GetObject with no path attaches to a PowerPoint that is already running; if none is
            ' running it throws, and the Catch below reports it.
            objOfficeApp = GetObject(, "PowerPoint.Application")
            objDoc = objOfficeApp.ActivePresentation
            RTL = fnSetRTL()
            If RTL Then
                frMain.RightToLeft = System.Windows.Forms.RightToLeft.Yes
            Else
                frMain.RightToLeft = System.Windows.Forms.RightToLeft.No
            End If

            If fnCheckConnection(connStr) Then
                frMain.btAddToCyraNia.Tag = 18
                Call subFormInitialize()
            Else
                frMain.Close()
                Exit Sub
            End If


            Call subFormInitialize()
            ' A user without permission to file was told so, and the form is not shown.
            If objUserAccounts.UserID(UserID).SecurityLevel = 1 Then Exit Sub
            Call subSetupForm()
            frMain.ShowDialog()
        Catch ex As System.Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class
