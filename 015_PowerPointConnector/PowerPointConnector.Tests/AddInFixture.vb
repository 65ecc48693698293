Imports System.Windows.Forms
Imports Microsoft.Office.Tools
Imports Xunit

''' <summary>
''' An Office application as its add-in's host example plays it, shared by the add-in's tests (the add-in
''' keeps its forms and settings in module fields, so it is started once, as the application starts
''' it). A database linked through DataSource, whose library folder the administrator has set in the
''' main program (which records it as the shared library path), with a cabinet of two folders shared
''' with the admin's workgroup, a keyword category with two words, and the admin's preference that
''' writes a card's keywords into it (the captions come with the link). The
''' application runs on a thread of its own, where it has started the add-in and loaded its ribbon,
''' and where the user's clicks on the ribbon run.
''' </summary>
Public MustInherit Class AddInFixture

    Public ReadOnly strDb As String
    Public ReadOnly strLibrary As String
    ''' <summary>The extension of the files the add-in saves, and its name in the trace log.</summary>
    Public ReadOnly strExtension, strAddIn As String
    Private frApplication As Control
    Private addIn As AddInBase

    Protected Sub New(ByVal strExtension As String, ByVal strAddIn As String)
        Me.strExtension = strExtension
        Me.strAddIn = strAddIn
        strDb = fnLinkNewDatabase()
        strLibrary = Path.Combine(Path.GetTempPath, strDb)
        Directory.CreateDirectory(strLibrary)
        subExec(strDb, "UPDATE DocLib SET DocumentPath=@p0", strLibrary)
        SaveSetting("cyrania14", "Locations", "SharedLibPath", strLibrary)
        subExec(strDb, "UPDATE employees SET AddKeywordsToSubject=-1")
        subExec(strDb, "INSERT INTO FilesCategory (FileCategoryID, FileCategory) VALUES ('Projects', '')")
        For Each strFolder As String In {"Projects / Alpha", "Projects / Beta"}
            subExec(strDb, "INSERT INTO files (FileName, FileDescription, FileCategoryID, SectionID, Active) VALUES (@p0, '', 'Projects', 1, -1)", strFolder)
            subExec(strDb, "INSERT INTO tbSharedFolders (SectionID, FileID) SELECT 1, FileID FROM files WHERE FileName=@p0", strFolder)
        Next
        subExec(strDb, "INSERT INTO tbDocKeywordsCategories (CategoryName) VALUES ('Finance')")
        For Each strKeyword As String In {"Tax", "Audit"}
            subExec(strDb, "INSERT INTO tbDocKeywordList (Keyword, KeywordCategory) SELECT @p0, CategoryID FROM tbDocKeywordsCategories", strKeyword)
        Next
        Dim started As New ManualResetEvent(False)
        Dim t As New Thread(Sub()
                                frApplication = New Control
                                Dim hwnd As IntPtr = frApplication.Handle
                                addIn = fnNewAddIn()
                                RibbonHost.subStartAddIn(addIn)
                                started.Set()
                                Application.Run()
                            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.IsBackground = True
        t.Start()
        Assert.True(started.WaitOne(60000), "The application did not start the add-in")
    End Sub

    ''' <summary>The application, running, and its add-in as the application creates it.</summary>
    Protected MustOverride Function fnNewAddIn() As AddInBase

    ''' <summary>The user makes a new document, saves it as that file and opens it.</summary>
    Protected MustOverride Sub subOpen(ByVal strFile As String)

    ''' <summary>
    ''' The user opens a document of that name and clicks the ribbon's CyraNia button: the add-in's
    ''' filing form.
    ''' </summary>
    Public Function fnOpenForm(Of T As Form)(ByVal strName As String) As T
        frApplication.BeginInvoke(New MethodInvoker(Sub()
                                                        subOpen(Path.Combine(Path.GetTempPath, strName & strExtension))
                                                        RibbonHost.subClick(addIn, "btCyrania")
                                                    End Sub))
        Return fnWaitForForm(Of T)()
    End Function

End Class
