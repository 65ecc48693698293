Imports System.Windows.Forms
Imports Xunit
Imports CyraNia

''' <summary>
''' One database and one started CyraNia for the search tests: a cabinet "Archive" with the folders
''' Tax, Tax / 2024 and Legal, made through the program's folder routines, and cards of the three
''' types made through their card forms from the main window, with a document each in library 1.
''' </summary>
Public Class SearchFixture
    Implements IDisposable

    Public ReadOnly strDb As String
    Public ReadOnly strLib As String
    Public ReadOnly frMain As frCyraNiaMain
    Private ReadOnly t As Thread
    ''' <summary>The cards by their subject: (ID, type).</summary>
    Public ReadOnly dicCards As New Dictionary(Of String, Tuple(Of Integer, Integer))

    Public Sub New()
        strDb = fnLinkNewDatabase()
        strLib = Path.Combine(Path.GetTempPath, "cyrania-search-" & strDb)
        Directory.CreateDirectory(strLib)
        ' Library 1's folder, as the administrator sets it in the libraries screen.
        subExec(strDb, "UPDATE DocLib SET DocumentPath=@p0 WHERE LibCode='Lib1'", strLib)
        SaveSetting("cyrania14", "Office", "OutlookFolder", Path.Combine(strLib, "Outlook"))
        subFakeOpener(Path.Combine(strLib, "opened.txt"))
        ' A writer for the out letters and internal documents, as the users screen adds one.
        subExec(strDb, "INSERT INTO employees (ID, UserName, Fname, Lname, section, position, SecurityLevel) VALUES ('0001', 'dana', 'Dana', 'Levi', 0, -1, 2)")
        frMain = fnStartCyraNia(strDb, t)
        subOnForm(frMain, Sub()
                              modFolders.fnAddNewCabinet("Archive", "Archive cabinet", modPublic.connStr)
                              For Each strFolder As String In {"Archive / Tax", "Archive / Tax / 2024", "Archive / Legal"}
                                  modFolders.fnAddNewFolder("Archive", strFolder, "", 0, -1, modPublic.connStr)
                              Next
                          End Sub)
        subNewCard(1, "Tax return 2024", "Archive / Tax", "Revenue Office")
        subNewCard(2, "Tax appeal", "Archive / Tax")
        subNewCard(4, "Tax memo", "Archive / Tax")
        subNewCard(1, "Income statement", "Archive / Tax / 2024", "Bank")
        subNewCard(2, "Lease contract", "Archive / Legal")
    End Sub

    ''' <summary>
    ''' A new card of this type, made as a user makes it: the card form from the main window, a
    ''' click on the writer box (which creates the card), the fields typed in, the form closed
    ''' (which saves it). Its document goes into library 1 under the card's file name.
    ''' </summary>
    Public Sub subNewCard(ByVal intDocType As Integer, ByVal strSubject As String, ByVal strFolder As String, Optional ByVal strWriter As String = "")
        Dim strForm As String = Choose(intDocType, "frInLetter", "frOutletter", "", "frInternalDoc")
        subClick(frMain, Choose(intDocType, "tsInLetter", "btOutLetter", "", "btInternalDoc"))
        Dim frCard As Form = fnWaitFor(Function(f) f.Name = strForm, strForm)
        Dim intID As Integer
        subOnForm(frCard, Sub()
                              Dim cmbWriter As Control = fnControl(frCard, "cmbWriter")
                              cmbWriter.GetType.GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(cmbWriter, {EventArgs.Empty})
                              If strWriter <> "" Then cmbWriter.Text = strWriter
                              fnControl(frCard, "txtSubject").Text = strSubject
                              fnControl(frCard, "txtFolder").Text = strFolder
                              modPublic.bolDirty = True
                              intID = CInt(fnControl(frCard, "txtID").Text)
                          End Sub)
        subClick(frCard, "btClose")
        subWaitClosed(frCard)
        File.WriteAllText(Path.Combine(strLib, intID & Choose(intDocType, "RR", "R", "", "M") & ".txt"), strSubject)
        dicCards.Add(strSubject, Tuple.Create(intID, intDocType))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        subClose(frMain, t)
    End Sub

End Class

''' <summary>
''' What a test of the search form does often: open the search form from the main window, choose a
''' folder, read the rows, select rows.
''' </summary>
Public Module SearchDriver

    ''' <summary>
    ''' The desktop's file opener (xdg-open) stood in by a script that notes each file it is asked to
    ''' open in strLog, so a test sees which document or report the program opened.
    ''' </summary>
    Public Sub subFakeOpener(ByVal strLog As String)
        Dim strBin As String = Path.Combine(Path.GetDirectoryName(strLog), "bin")
        Directory.CreateDirectory(strBin)
        Dim strScript As String = Path.Combine(strBin, "xdg-open")
        File.WriteAllText(strScript, "#!/bin/sh" & vbLf & "echo ""$1"" >> '" & strLog & "'" & vbLf)
        Process.Start("chmod", "+x """ & strScript & """").WaitForExit()
        Environment.SetEnvironmentVariable("PATH", strBin & ":" & Environment.GetEnvironmentVariable("PATH"))
    End Sub

    Public Function fnOpenSearch(ByVal frMain As Form) As frFoldersSearch
        subClick(frMain, "tsSeachFolders")
        Return fnWaitForForm(Of frFoldersSearch)()
    End Function

    ''' <summary>Chooses the cabinet and clicks the folder (a path below the cabinet, or "" for the cabinet).</summary>
    Public Sub subSelectFolder(ByVal frSearch As frFoldersSearch, ByVal strCabinet As String, ByVal strFolder As String)
        subOnForm(frSearch, Sub()
                                frSearch.cmbCabinets.Text = strCabinet
                                Dim tn As TreeNode = frSearch.tvFolders.Nodes(0)
                                If strFolder <> "" Then tn = tn.Nodes.Find("/ " & strFolder & " /", True).First
                                frSearch.tvFolders.SelectedNode = tn
                            End Sub)
    End Sub

    ''' <summary>The shown rows' subjects, in the grid's order.</summary>
    Public Function fnSubjects(ByVal frSearch As frFoldersSearch) As String()
        Dim strSubjects() As String = Nothing
        subOnForm(frSearch, Sub() strSubjects = frSearch.dgView.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(3).Value)).ToArray)
        Return strSubjects
    End Function

    ''' <summary>Selects the rows of these subjects, as a user does with the control key.</summary>
    Public Sub subSelectRows(ByVal frSearch As frFoldersSearch, ByVal ParamArray strSubjects() As String)
        subOnForm(frSearch, Sub()
                                frSearch.dgView.ClearSelection()
                                For Each r As DataGridViewRow In frSearch.dgView.Rows
                                    If strSubjects.Contains(CStr(r.Cells(3).Value)) Then r.Selected = True
                                Next
                            End Sub)
    End Sub

End Module

Public Class SearchTests
    Implements IClassFixture(Of SearchFixture)

    Private ReadOnly fx As SearchFixture

    Public Sub New(ByVal fixture As SearchFixture)
        fx = fixture
        strOtherMessages.Clear()
    End Sub

    <Fact>
    Public Sub SearchListsAFoldersCardsOfAllTypesAndFiltersThem()
        Dim frSearch As frFoldersSearch = fnOpenSearch(fx.frMain)
        subSelectFolder(frSearch, "Archive", "Tax")
        Assert.Equal({"Tax appeal", "Tax memo", "Tax return 2024"}, fnSubjects(frSearch).OrderBy(Function(s) s))

        subOnForm(frSearch, Sub()
                                frSearch.txtSubject.Text = "appeal"
                                frSearch.rbPart.Checked = True
                            End Sub)
        subClick(frSearch, "btSearch")
        Assert.Equal({"Tax appeal"}, fnSubjects(frSearch))

        subClick(frSearch, "btClose")
        subWaitClosed(frSearch)
        Assert.Empty(strOtherMessages)
    End Sub

End Class
