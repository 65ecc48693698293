Imports System.IO
Imports System.IO.Compression

Module modZip

    Private TempFolder As String = "NA"

    Public Function fnZipFile(ByVal newFile As String, ByVal zipPath As String, ByVal entryFileName As String) As Boolean


        '2.9.0.0
        ' adds a file to the zip archive or creates a zip archive containing the given file.
        ' if zip alrdy exits uses it else creates it

        Try

            ' Update mode opens the archive or creates it; CreateEntryFromFile adds a new entry
            ' even when one of that name exists, so the archive then holds both.
            Using archive As ZipArchive = ZipFile.Open(zipPath, ZipArchiveMode.Update)

                ' add the file to the archive
                archive.CreateEntryFromFile(newFile, entryFileName)

            End Using

            fnZipFile = True

        Catch ex As Exception
            MessageBox.Show(ex.Message, "fnZipFile", MessageBoxButtons.OK, MessageBoxIcon.Error)
            fnZipFile = False
        End Try

    End Function

    Public Function fnZipDirectory(ByVal startPath As String, ByVal zipPath As String, ByVal CompLevel As Integer) As Boolean

        ' creates a zip archive that contains the files and directories from the specified directory.

        Try
            ' CompLevel is cast straight to CompressionLevel: 0 Optimal, 1 Fastest, 2
            ' NoCompression, matching fnCompLevel. Entries sit under the folder's own name, and an
            ' existing zipPath makes the call fail.
            ZipFile.CreateFromDirectory(startPath, zipPath, CType(CompLevel, CompressionLevel), True)
            fnZipDirectory = True

        Catch ex As Exception
            MessageBox.Show(ex.Message, "fnZipDirectory", MessageBoxButtons.OK, MessageBoxIcon.Error)
            fnZipDirectory = False
        End Try

    End Function

    ''' <summary>
    ''' Returns 0, the same as Optimal, when no button is checked.
    ''' </summary>
    Public Function fnCompLevel() As Integer
        ' returns teh selected radiobutton from teh group box:  compression level

        If frExplorerConnector.rbFast.Checked = True Then
            Return 1
        ElseIf frExplorerConnector.rbOptimal.Checked = True Then
            Return 0
        ElseIf frExplorerConnector.rbNoZip.Checked = True Then
            Return 2
        End If

    End Function

    Public Function fnSetCompLevel(ByVal intCompLevel As Integer) As Boolean


        ' Values other than 0, 1 and 2 leave the selection unchanged.
        If intCompLevel = 0 Then frExplorerConnector.rbOptimal.Checked = True
        If intCompLevel = 1 Then frExplorerConnector.rbFast.Checked = True
        If intCompLevel = 2 Then frExplorerConnector.rbNoZip.Checked = True

    End Function

End Module
