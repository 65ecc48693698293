' Attaches the open document to a card that already exists. fnLocateCard looks the entered ID up
' in the in, out and internal letter tables and enables a radio option for each table that has it.
' fnOpStatus colours the chosen option and decides whether the add button is usable.
' fnAddToExistingCard then finds the card's library folder through fnFindDocLib and saves the
' document as the card's base file if none exists, or otherwise as the next numbered "T" version
' recorded through subAddVersion. Card types 1, 2 and 4 map to [in letters], [out letters] and
' [out letters nail], and to file suffixes "RR", "R" and "M".
Imports System
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.IO
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports Microsoft.Office.Interop


Module modAddToExistingDoc


    ''' <summary>
    ''' Each table is checked independently, so an ID present in more than one table enables several
    ''' options. The add button starts disabled and all options end unchecked, so the user must pick
    ''' one before fnOpStatus can enable the button.
    ''' </summary>
    Public Function fnLocateCard(ByVal CardID As String) As Boolean
        Try

            Dim strWord As String

            CardID = Replace(CardID, "'", "''")

            With frMain
                .btAddToExistinCard.Enabled = False

                'In Letters
                strWord = fnLookup("subject", "[in letters]", "ID = '" & CardID & "'")

                If strWord = "NA" Then
                    .opIn.Enabled = False
                    .lblInFolder.Text = ""
                    .lblInSubject.Text = ""
                Else
                    .lblInSubject.Text = strWord
                    .lblInFolder.Text = fnLookup("[file]", "[in letters]", "ID = '" & CardID & "'")
                    .opIn.Enabled = True
                End If

                'Out Letters
                strWord = fnLookup("reference", "[out letters]", "ID = '" & CardID & "'")

                If strWord = "NA" Then
                    .opOut.Enabled = False
                    .lblOutFolder.Text = ""
                    .lblOutSubject.Text = ""
                Else
                    .lblOutSubject.Text = strWord
                    .lblOutFolder.Text = fnLookup("project", "[out letters]", "ID = '" & CardID & "'")
                    .opOut.Enabled = True
                End If

                'Internal

                strWord = fnLookup("reference", "[out letters nail]", "ID = '" & CardID & "'")

                If strWord = "NA" Then
                    .opInternal.Enabled = False
                    .lblInternalFolder.Text = ""
                    .lblInternalSubject.Text = ""
                Else
                    .lblInternalSubject.Text = strWord
                    .lblInternalFolder.Text = fnLookup("project", "[out letters nail]", "ID = '" & CardID & "'")
                    .opInternal.Enabled = True
                End If

                .opOut.Checked = False
                .opIn.Checked = False
                .opInternal.Checked = False

            End With

        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK,
                MessageBoxIcon.Error)
        End Try

    End Function

    ''' <summary>
    ''' A checked option and its two labels turn red and enable the add button; an unchecked one
    ''' goes black and blue but does not disable the button. In either case an empty label disables
    ''' the button, because the chosen card then shows no subject or folder.
    ''' </summary>
    Public Function fnOpStatus(ByVal R As RadioButton, ByVal L1 As Label, ByVal L2 As Label)

        If R.Checked Then
            R.ForeColor = Color.Red
            L1.ForeColor = Color.Red
            L2.ForeColor = Color.Red
            frMain.btAddToExistinCard.Enabled = True
        Else
            R.ForeColor = Color.Black
            L1.ForeColor = Color.Blue
            L2.ForeColor = Color.Blue

        End If

        If L1.Text = "" Or L2.Text = "" Then
            frMain.btAddToExistinCard.Enabled = False
        End If
    End Function


    ''' <summary>
    ''' Returns the full library path for the card's LibCode, or "-" when anything fails, which the
    ''' caller treats as the signal to stop.
    ''' </summary>
    Public Function fnFindDocLib(ByVal ID As String, ByVal CardType As Integer) As String

        Dim [lib], result As String

        Try

            Dim strID As String = Replace(ID, "'", "''")

            Select Case CardType
                Case 4
                    [lib] = fnLookup("LibCode", "[out letters nail]", "id='" & strID & "'")
                Case 2
                    [lib] = fnLookup("LibCode", "[out letters]", "id='" & strID & "'")
                Case 1
                    [lib] = fnLookup("LibCode", "[in letters]", "id='" & strID & "'")
            End Select

            result = objDocLibCollection([lib]).FullPath

        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK,
               MessageBoxIcon.Error)

            result = "-"
        End Try

        Return result

    End Function


    Public Function fnAddToExistingCard(ByVal cardID As String, ByVal CardType As Integer) As String

        Dim FileSpec As String
        Dim VerPos, VerNum, VerTmp As Integer
        Dim TargetFolder, strSubject, verName, strExt As String
        Dim connInst As New SqlConnection(connStr)
        Dim TargetDocName As String
        Dim NameCardType As String
        Dim WordFile As String

        ' Single quotes are removed here, and subAddVersion doubles any that remain.
        Dim VerDescription As String = Replace(frMain.txtSubject.Text, "'", "")

        Try

            TargetFolder = fnFindDocLib(cardID, CardType)
            If TargetFolder = "-" Then Exit Function

            ' Here we store the document in appropriate folder - 
            ' TargetFolder  
            Select Case CardType
                Case 4
                    NameCardType = "M"
                    strSubject = "INT"
                Case 2
                    NameCardType = "R"
                    strSubject = "OUT"
                Case 1
                    NameCardType = "RR"
                    strSubject = "IN"
            End Select

            ' For example, card "10" with type 2 gives the library folder followed by "\10R".
            TargetDocName = TargetFolder & "\" & cardID & NameCardType

            connInst.Open()

            ' Now we save the document under name like 10R, 2019M etc..

            verName = Microsoft.VisualBasic.FileSystem.Dir(TargetDocName & ".*")

            WordFile = TargetFolder & "\" & verName

            If verName = "" Then

                objDoc.SaveAs2(TargetDocName) ' ( New name XXXXYY

                strExt = Microsoft.VisualBasic.FileSystem.Dir(TargetDocName & ".*")
                strExt = Path.GetExtension(strExt)
                WordFile = TargetDocName & strExt

                If frMain.chkAddToTask.Checked = True Then
                    fnAddToOutlookTasks(TargetDocName & strExt)
                End If
            Else

                ' Versions are named like "10RT1" with any extension, so this pattern matches
                ' every existing version of the card.
                FileSpec = TargetFolder & "\" & cardID & NameCardType & "T*.*"

                verName = Microsoft.VisualBasic.FileSystem.Dir(FileSpec)

                If verName = "" Then
                    objDoc.SaveAs2(TargetDocName & "T" & 1)

                    strExt = Microsoft.VisualBasic.FileSystem.Dir(TargetDocName & "T" & 1 & ".*")
                    strExt = Path.GetExtension(strExt)

                    If frMain.chkAddToTask.Checked = True Then
                        fnAddToOutlookTasks(TargetDocName & "T" & 1 & strExt)
                    End If

                    subAddVersion(cardID & NameCardType & "T" & 1 & strExt, VerDescription, connInst)
                Else

                    ' The number is read after the first "T": for "10RT3.x", Mid gives "3.x" and
                    ' Val reads 3.
                    VerPos = InStr(verName, "T")
                    VerNum = Val(Mid(verName, VerPos + 1))
                    VerTmp = VerNum

                    ' Dir() without arguments continues the previous pattern. The final empty name
                    ' gives 0, so with T1, T3 and T2 present VerTmp ends at 3 and the save below
                    ' writes T4.
                    While verName <> ""
                        verName = Microsoft.VisualBasic.FileSystem.Dir()
                        VerPos = InStr(verName, "T")
                        VerNum = Val(Mid(verName, VerPos + 1))
                        If VerNum > VerTmp Then
                            VerTmp = VerNum
                        End If
                    End While

                    ' + binds tighter than &, so "T" & VerTmp + 1 builds "T4" when VerTmp is 3.
                    objDoc.SaveAs2(TargetDocName & "T" & VerTmp + 1)

                    strExt = Microsoft.VisualBasic.FileSystem.Dir(TargetDocName & "T" & VerTmp + 1 & ".*")
                    strExt = Path.GetExtension(strExt)

                    If frMain.chkAddToTask.Checked = True Then
                        fnAddToOutlookTasks(TargetDocName & "T" & VerTmp + 1 & strExt)
                    End If
                    subAddVersion(cardID & NameCardType & "T" & VerTmp + 1 & strExt, VerDescription, connInst)
                End If
            End If
            connInst.Close()


            ' The connection is reopened only for the trace-log call.
            connInst.Open()

            ' WordFile names the card's base file: the one that existed before the save, or the one
            ' just saved when the card had none.
            fnAddToTraceLog(connInst, 2, cardID, CardType, "", WordFile)

            connInst.Close()

            ' Returns "INT", "OUT" or "IN" for the type; after the "-" exit or an exception it
            ' returns Nothing.
            fnAddToExistingCard = strSubject

        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK,
               MessageBoxIcon.Error)
        Finally
            connInst.Dispose()
        End Try

    End Function

End Module
