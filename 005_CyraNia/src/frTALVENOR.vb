' Edits one card record chosen by the text of txtCardID, and saves it back to the database when
' the form loses activation. Changing the ID enables or disables the form and refills it. The
' numeric boxes, the expiry mask and the five combo boxes all set the shared bolDirty flag when
' edited. subUpdateCard then writes every field in one UPDATE, but only while that flag is set.
' Numeric boxes are checked and reformatted by fnValidate before the flag is raised.
Imports System.Data.SqlClient

Public Class frTALVENOR

    ''' <summary>
    ''' Raised by passed validation, a valid expiry or a combo change. Cleared on load, on a failed
    ''' number check and after a successful save.
    ''' </summary>
    Dim bolDirty As Boolean = False

    Private Sub frTALVENOR_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        ' Deactivate is the only place a save is started, so edits persist each time focus moves
        ' to another window.
        Call subUpdateCard()
    End Sub

    Private Sub frTALVENOR_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave
    End Sub

    Private Sub frTALVENOR_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        bolDirty = False
        Call subResetCmbo()
        ' A card ID of "0" means no card, so the whole form is disabled.
        If txtCardID.Text = "0" Then
            Me.Enabled = False
        Else
            Me.Enabled = True
        End If
        ' Two month digits and four year digits; an untouched mask reads back as "  /", which the
        ' other handlers treat as no date.
        txtExpirayDate.Mask = "00/0000"
        ' With a DateTime type, TypeValidationCompleted reports whether the typed text parses as a
        ' date.
        txtExpirayDate.ValidatingType = GetType(System.DateTime)

        ' The catalogue button is enabled only for security levels 3 and 0.
        If intSecurityLevel = 3 Or intSecurityLevel = 0 Then
            btCataloge.Enabled = True
        Else
            btCataloge.Enabled = False
        End If
    End Sub

    Private Sub txtCardID_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCardID.TextChanged
        Me.Text = txtCardID.Text
        If txtCardID.Text = "0" Then
            Me.Enabled = False
        Else
            Me.Enabled = True
        End If
        ' Runs on every ID change, including the switch to "0".
        Call subPopulateTALVENORCard()
    End Sub

    ''' <summary>
    ''' Empty text passes unchanged. Numeric text is rewritten by control name: invoice sum "1234.5"
    ''' gives "1,234.50", maintenance gives "1,234.5", and dollar rate "3.7" gives "3.700". Other
    ''' names pass unformatted. Non-numeric text shows an error, selects the text and returns False.
    ''' </summary>
    Private Function fnValidate(ByVal ctrl As TextBox) As Boolean
        Dim MaString As String
        If ctrl.Text <> String.Empty Then
            If IsNumeric(ctrl.Text) Then
                Select Case ctrl.Name
                    Case "txtInvoiceSum"
                        ctrl.Text = Format(CDec(ctrl.Text), "###,##0.00")
                    Case "txtMaintennance"
                        ctrl.Text = Format(CSng(ctrl.Text), "###,##0.##")
                    Case "txtDolarRate"
                        ctrl.Text = Format(CSng(ctrl.Text), "###,##0.000")
                End Select
                Return True
            Else
                bolDirty = False
                MaString = "חייב להיות ערך מספרי"
                MessageBox.Show(MaString, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ctrl.SelectAll()
                Return False
            End If
        Else
            Return True
        End If
    End Function

    Private Sub txtExpirayDate_TypeValidationCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.TypeValidationEventArgs) Handles txtExpirayDate.TypeValidationCompleted
        ' An empty mask is allowed and later saved as NULL.
        If txtExpirayDate.Text <> "  /" Then
            If Not (e.IsValidInput) Then
                Dim MaString As String
                MaString = "Must be a valid date in the format MM/yyyy."
                MessageBox.Show(MaString, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtExpirayDate.Focus()
                txtExpirayDate.SelectAll()
                ' Cancelling keeps focus in the box until a valid month and year is typed or it is
                ' cleared.
                e.Cancel = True
            Else
                bolDirty = True
            End If
        End If
    End Sub

    Private Sub subUpdateCard()
        Try
            Dim intSupplier As Integer
            Dim intBudget As Integer
            Dim intFirst As Integer
            Dim intSecond As Integer
            Dim intInitiator As Integer
            Dim strInvoiceSum As String
            Dim strMaintenance As String
            Dim strDolar As String
            Dim strExpiray As String
            Dim strFinalExpiray As String
            Dim strCombos As String
            Dim strSql As String
            ' The save runs only when bolDirty is set. A failed number check clears the
            ' flag, so the next Deactivate saves nothing, not even fields changed earlier.
            If bolDirty Then
                Using myConnection As New System.Data.SqlClient.SqlConnection(connStr)
                    Dim myCommand As New System.Data.SqlClient.SqlCommand

                    'Take all parameters
                    intSupplier = objTALVENORCollection.Description(cmbSupplier.Text).ID
                    intBudget = objTALVENORCollection.Description(cmbBudget.Text).ID
                    intFirst = objTALVENORCollection.Description(cmbFirstDomain.Text).ID
                    intSecond = objTALVENORCollection.Description(cmbSecondDomain.Text).ID
                    intInitiator = objTALVENORCollection.Description(cmbInitiator.Text).ID
                    ' The trailing comma lets the numeric assignments follow directly in the SET
                    ' list.
                    strCombos = "intSupplier=" & intSupplier & "," & _
                                "intBudget=" & intBudget & "," & _
                                "intMajor=" & intFirst & "," & _
                                "intMinor=" & intSecond & "," & _
                                "intInitiator=" & intInitiator & ","

                    If txtInvoiceSum.Text = "" Then
                        strInvoiceSum = "NULL"
                    Else
                        ' CDec turns the formatted text back into a bare number for the SQL text, so
                        ' "1,234.50" is written as 1234.5. An empty box is written as NULL.
                        strInvoiceSum = CDec(txtInvoiceSum.Text)
                    End If

                    If txtMaintennance.Text = "" Then
                        strMaintenance = "NULL"
                    Else
                        ' Maintenance is stored in intCost and the dollar rate in intUSDRate, each
                        ' converted back from its display format.
                        strMaintenance = CSng(txtMaintennance.Text)
                    End If
                    If txtDolarRate.Text = "" Then
                        strDolar = "NULL"
                    Else
                        strDolar = CSng(txtDolarRate.Text)
                    End If

                    If txtExpirayDate.Text = "  /" Then
                        strExpiray = "NULL"
                    Else
                        ' The month is turned into a full date on its first day: "03/2024" becomes
                        ' "01/03/2024". CDate parses this and it is written as a quoted yyyy-MM-dd
                        ' literal.
                        strFinalExpiray = "01/" & txtExpirayDate.Text
                        strExpiray = "'" & Format(CDate(strFinalExpiray), "yyyy-MM-dd") & "'"
                    End If

                    ' Only the row ID is passed as a parameter; every other value is placed in the
                    ' SQL text.
                    strSql = "UPDATE [out letters nail] SET " & strCombos _
                    & " intInvoiceSum=" & strInvoiceSum _
                    & ",intCost=" & strMaintenance _
                    & ",intUSDRate=" & strDolar _
                    & ",varComissionDate=" & strExpiray & "" _
                    & "  WHERE ID=@ID"

                    myConnection.Open()

                    myCommand = New System.Data.SqlClient.SqlCommand(strSql, myConnection)
                    myCommand.Parameters.AddWithValue("@ID", Me.txtCardID.Text.ToString)
                    ' ExecuteScalar runs the UPDATE and its result is ignored.
                    myCommand.ExecuteScalar()
                    myConnection.Close()

                    ' Reached only after the UPDATE succeeds; on an exception the flag stays set,
                    ' so the next Deactivate tries again.
                    bolDirty = False
                    ' The beep is the only sign that a save happened.
                    Beep()
                End Using
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btCataloge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCataloge.Click
        subStartForm(frHUCAparameters, Me, True)
        ' Under Mono a dialog shown again runs its Load again, which cannot rebuild the columns of a
        ' filled grid; the closed catalogue is disposed, so the next opening starts afresh.
        frHUCAparameters.Dispose()
    End Sub

    Private Sub txtInvoiceSum_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtInvoiceSum.Validating
        ' Validating fires whenever focus leaves the box, so merely visiting a box and leaving it
        ' marks the card dirty.
        If fnValidate(txtInvoiceSum) Then
            bolDirty = True
        Else
            e.Cancel = True
        End If
    End Sub

    Private Sub txtMaintennance_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtMaintennance.Validating
        If fnValidate(txtMaintennance) Then
            bolDirty = True
        Else
            e.Cancel = True
        End If
    End Sub

    Private Sub txtDolarRate_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtDolarRate.Validating
        If fnValidate(txtDolarRate) Then
            bolDirty = True
        Else
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' One handler serves all five combo boxes; any selection change marks the card dirty.
    ''' </summary>
    Private Sub cmbSupplier_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbBudget.SelectedValueChanged, cmbFirstDomain.SelectedValueChanged, cmbInitiator.SelectedValueChanged, cmbSecondDomain.SelectedValueChanged, cmbSupplier.SelectedValueChanged
        bolDirty = True
    End Sub
End Class
