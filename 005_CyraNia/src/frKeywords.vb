' Maintains two lookup tables in the database, keywords with their category and the keyword
' categories, through two grids on separate tabs. The grids are refilled from the database, and
' cell edits are written back by methods that each open and dispose their own connection. The
' fields ID and strOldValue are shared by both grids: RowEnter handlers set ID from the in-memory
' collections (0 for an empty row), CellBeginEdit saves the prior value or "NA", and CellEndEdit
' uses both to choose insert or update, or to restore the old value. After each change the
' category combo column, the category selector and the collections are rebuilt so names and IDs
' match the database again.
Imports System.Globalization
Imports System.ComponentModel
Imports System.Data
Imports System.Data.SqlClient


Public Class frKeywords
	''' <summary>
	''' Database key of the row last entered in whichever grid is active, looked up by name in the
	''' RowEnter handlers; 0 marks an empty or new row. fnUpdateKeyword, fnDeleteKeyWord and
	''' fnDeleteCategory read it as their key, so it must still hold the edited row's key when they
	''' run.
	''' </summary>
	Private ID As Integer
	''' <summary>
	''' First-cell value saved when an edit starts, or "NA" when the edit began on an empty row;
	''' CellEndEdit writes it back when the edit is refused.
	''' </summary>
	Private strOldValue As String

	''' <summary>
	''' Rebinds the keyword grid to a fresh table, filtered by the category chosen in
	''' cmbSelectCategory, with rows sorted by keyword; a database error is shown in a message box.
	''' </summary>
	Public Function fnGetKeywordsData() As Boolean
		Try
			Dim sqlCnx As SqlConnection
			Dim strConnectionString As String = connStr
			sqlCnx = New SqlConnection(connStr)
			Dim sqlSelect As String
			' Under "-ALL-" no new row is offered, because a new keyword takes its category from
			' the selector text (see dgKeywords_CellEndEdit), and "-ALL-" is not a category name.
			If cmbSelectCategory.Text = "-ALL-" Then
				sqlSelect = "SELECT tbDocKeywordList.Keyword, tbDocKeywordsCategories.CategoryName FROM tbDocKeywordList INNER JOIN tbDocKeywordsCategories ON tbDocKeywordList.KeywordCategory = tbDocKeywordsCategories.CategoryID ORDER BY keyword"
				dgKeywords.AllowUserToAddRows = False
			Else
				sqlSelect = "SELECT tbDocKeywordList.Keyword, tbDocKeywordsCategories.CategoryName FROM tbDocKeywordList INNER JOIN tbDocKeywordsCategories ON tbDocKeywordList.KeywordCategory = tbDocKeywordsCategories.CategoryID WHERE CategoryName=@CategoryName  ORDER BY keyword"
				dgKeywords.AllowUserToAddRows = True
			End If

			Dim adapter As SqlDataAdapter = New SqlDataAdapter(sqlSelect, strConnectionString)
			' The parameter is added in both branches; the "-ALL-" query has no placeholder for
			' it. A Nothing text is sent as an empty string.
			adapter.SelectCommand.Parameters.AddWithValue("@CategoryName", If(cmbSelectCategory.Text, ""))
			Dim myBindingSource As BindingSource = New BindingSource()
			Dim table As DataTable = New DataTable("table")
			' The table's locale decides how its string values compare and sort once bound.
			table.Locale = CultureInfo.CurrentUICulture
			adapter.Fill(table)
			myBindingSource.DataSource = table

			subLetGoNewRow(dgKeywords)
			dgKeywords.DataSource = myBindingSource
			Return True
		Catch exp As SqlException
			MessageBox.Show(exp.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
			Return True
		End Try

	End Function

	''' <summary>
	''' Refills the category grid with every category name in alphabetical order. Its header uses
	''' the same caption, arCaptions(71), as the keyword grid's category column. Returns False after
	''' showing a database error.
	''' </summary>
	Public Function fnGetKeywordsCategories() As Boolean
		Try
			Dim sqlCnx As SqlConnection
			Dim strConnectionString As String = connStr
			sqlCnx = New SqlConnection(connStr)
			Dim sqlSelect As String
			sqlSelect = "SELECT CategoryName FROM tbDocKeywordsCategories ORDER BY CategoryName"

			Dim adapter As SqlDataAdapter = New SqlDataAdapter(sqlSelect, strConnectionString)
			Dim myBindingSource As BindingSource = New BindingSource()
			Dim table As DataTable = New DataTable("table")
			table.Locale = CultureInfo.CurrentUICulture
			adapter.Fill(table)
			myBindingSource.DataSource = table

			subLetGoNewRow(dgCategories)
			dgCategories.DataSource = myBindingSource
			dgCategories.Columns(0).HeaderText = arCaptions(71)
			Return True
		Catch exp As SqlException
			MessageBox.Show(exp.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
			Return False
		End Try

	End Function

	Private Sub frKeywords_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
		subSavePosition(Me)
	End Sub

	Private Sub frKeywords_Load(sender As Object, e As EventArgs) Handles MyBase.Load
		Try
			subGetLocaleLabel(Me)
			subGetLocaleTabControlLabel(TabCtrl)
			subGetLocaleTabPageLabel(TabPage1)
			subGetLocaleTabPageLabel(TabPage2)

			subGetPosition(Me)


			fnGetKeywordsCategories()
			' The combo column filled just below reads objKeywordCategories, so the collection is
			' rebuilt before that loop.
			fnCreateKeywordCategoriesCollection("")

			' With auto-generation off, the two hand-built columns, a text column for the keyword
			' and a combo column for the category, are mapped to the table's fields by
			' DataPropertyName below, and no extra columns are added.
			dgKeywords.AutoGenerateColumns = False
			Dim txtCol As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn()
			dgKeywords.Columns.Insert(0, txtCol)
			Dim dgCbCol As DataGridViewComboBoxColumn = New DataGridViewComboBoxColumn()
			dgKeywords.Columns.Insert(1, dgCbCol)
			Dim objDocKeywordCategory As KeywordCategories
			For Each objDocKeywordCategory In objKeywordCategories
				dgCbCol.Items.Add(objDocKeywordCategory.Name())
			Next objDocKeywordCategory
			dgCbCol.Sorted = True
			fnGetKeywordsData()

			dgKeywords.Columns(0).DataPropertyName = "Keyword"
			dgKeywords.Columns(1).DataPropertyName = "CategoryName"

			dgKeywords.Columns(0).SortMode = DataGridViewColumnSortMode.Automatic
			dgKeywords.Columns(1).SortMode = DataGridViewColumnSortMode.Automatic

			dgKeywords.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
			dgCategories.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
			dgKeywords.Columns(0).Width = 300

			dgKeywords.Columns(0).HeaderText = arCaptions(175)
			dgKeywords.Columns(1).HeaderText = arCaptions(71)
			dgKeywords.Columns(1).DefaultCellStyle.BackColor = Color.White

			' Run last, after the grid columns exist, because choosing "-ALL-" in the selector
			' reloads the keyword grid.
			fnPopulateSelectCategory()

		Catch Ex As Exception
			MessageBox.Show(Ex.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Sub

	Private Sub btClose_Click(sender As Object, e As EventArgs) Handles btClose.Click
		' Unbound first: under Mono the rows stay, and the next Load's first column enters a cell of them.
		dgKeywords.DataSource = Nothing
		dgKeywords.Columns.Clear()
		Me.Close()
	End Sub

	' ================================================================
	' fnNewCategory 
	' Purpose: Create a new category into the keyword category table
	' Inputs: Keyword category name
	' Global variables: connStr - connection string
	' Modifications: 

	Public Function fnNewCategory(strNewCategory As String) As Boolean
		' Inserts one category name, with Nothing stored as an empty string. It returns True on
		' success and False after a message on any exception; the Finally block disposes the
		' connection on both paths.
		Dim sqlCnx As SqlConnection = Nothing
		Try
			sqlCnx = New SqlConnection(connStr)
			sqlCnx.Open()
			Dim sqlInsert As String
			sqlInsert = "INSERT INTO tbDocKeywordsCategories(CategoryName) VALUES (@CategoryName)"
			Dim sqlCmd As SqlCommand = New SqlCommand(sqlInsert, sqlCnx)
			sqlCmd.Parameters.AddWithValue("@CategoryName", If(strNewCategory, ""))
			sqlCmd.ExecuteNonQuery()
			sqlCnx.Close()
			Return True
		Catch exp As Exception
			MessageBox.Show(exp.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
			Return False
		Finally
			If sqlCnx IsNot Nothing Then sqlCnx.Dispose()
		End Try
	End Function

	' ================================================================
	' fnNewKeyword
	' Purpose: Create a new keyword 
	' Inputs: Keyword name, category ID
	' Global variables: connStr - connection string
	' Modifications: 

	Public Function fnNewKeyword(strNewKeyWord As String,
								strCategory As String) As Boolean
		' The category ID is found by looking up the name in objKeywordCategories, so strCategory
		' must be a name already in that collection before the insert can run.
		Dim sqlCnx As SqlConnection = Nothing
		Try
			Dim sqlCmd As SqlCommand
			sqlCnx = New SqlConnection(connStr)

			Dim CatID As Integer

			sqlCnx.Open()
			Dim objKeywordCategory As KeywordCategories
			objKeywordCategory = objKeywordCategories(strCategory)
			CatID = objKeywordCategory.ID
			Dim sqlInsert As String
			sqlInsert = "INSERT INTO tbDocKeywordList(keyword, KeywordCategory) VALUES (@Keyword," & CatID.ToString & ")"
			sqlCmd = New SqlCommand(sqlInsert, sqlCnx)
			sqlCmd.Parameters.AddWithValue("@Keyword", If(strNewKeyWord, ""))
			sqlCmd.ExecuteNonQuery()
			sqlCnx.Close()
			Return True
		Catch exp As Exception
			MessageBox.Show(exp.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
			Return False
		Finally
			If sqlCnx IsNot Nothing Then sqlCnx.Dispose()
		End Try
	End Function
	'Purpose: Update an existing keyword 
	' Inputs: Keyword name, category ID
	' Global variables: connStr - connection string
	' Modifications: 

	Public Function fnUpdateKeyword(strNewKeyWord As String,
								strCategory As String) As Boolean
		' Rewrites both the keyword text and its category for the row whose key is in the field
		' ID, not in an argument, so it must run before anything resets ID. The category is found
		' by name in objKeywordCategories.
		Dim sqlCnx As SqlConnection = Nothing
		Try
			Dim sqlCmd As SqlCommand
			sqlCnx = New SqlConnection(connStr)

			Dim catID As Integer
			sqlCnx.Open()
			Dim objKeywordCategory As KeywordCategories
			objKeywordCategory = objKeywordCategories(strCategory)
			catID = objKeywordCategory.ID
			Dim sqlUpdate As String
			sqlUpdate = "UPDATE [tbDocKeywordList] SET [keyword] =@Keyword,KeyWordCategory=" & catID.ToString & " WHERE DocKeywordID = " & ID.ToString
			sqlCmd = New SqlCommand(sqlUpdate, sqlCnx)
			sqlCmd.Parameters.AddWithValue("@Keyword", If(strNewKeyWord, ""))
			sqlCmd.ExecuteNonQuery()
			sqlCnx.Close()
			Return True
		Catch exp As Exception
			MessageBox.Show(exp.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
			Return True
		Finally
			If sqlCnx IsNot Nothing Then sqlCnx.Dispose()
		End Try
	End Function

	' ================================================================
	' fnUpdateCategory
	' Purpose: Update a category
	' Inputs: Keyword category name, category ID 
	' Global variables: connStr - connection string
	' Modifications: 

	Public Function fnUpdateCategory(strNewCategory As String, ID As Integer) As Boolean
		' Here the parameter ID hides the class field, so the row to rename is the one the caller
		' passes.
		Dim sqlCnx As SqlConnection = Nothing
		Try
			Dim sqlCmd As SqlCommand
			sqlCnx = New SqlConnection(connStr)

			sqlCnx.Open()
			Dim sqlUpdate As String
			sqlUpdate = "UPDATE [tbDocKeywordsCategories] SET [CategoryName] =@CategoryName WHERE CategoryID = " & ID.ToString
			sqlCmd = New SqlCommand(sqlUpdate, sqlCnx)
			sqlCmd.Parameters.AddWithValue("@CategoryName", If(strNewCategory, ""))
			sqlCmd.ExecuteNonQuery()
			sqlCnx.Close()
			Return True
		Catch exp As Exception
			MessageBox.Show(exp.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
			Return False
		Finally
			If sqlCnx IsNot Nothing Then sqlCnx.Dispose()
		End Try
	End Function
	' ================================================================
	' fnDeleteCategory
	' Purpose: Delete a category
	' Inputs: Category ID
	' Global variables: connStr - connection string
	' Modifications: 

	Public Function fnDeleteCategory(ID As Integer) As Boolean
		' After deleting, it reloads the category grid so the removed row disappears.
		Dim sqlCnx As SqlConnection = Nothing
		Try
			Dim sqlCmd As SqlCommand
			sqlCnx = New SqlConnection(connStr)

			sqlCnx.Open()

			Dim sqlDelete As String
			sqlDelete = "DELETE FROM [tbDocKeywordsCategories] WHERE CategoryID = " & ID.ToString
			sqlCmd = New SqlCommand(sqlDelete, sqlCnx)
			sqlCmd.ExecuteNonQuery()
			sqlCnx.Close()
			fnGetKeywordsCategories()
			Return True
		Catch exp As Exception
			MessageBox.Show(exp.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
			Return False
		Finally
			If sqlCnx IsNot Nothing Then sqlCnx.Dispose()
		End Try
	End Function
	' ================================================================
	' fnDeleteKeyWord
	' Purpose: Delete a keyword 
	' Inputs: Keyword ID
	' Global variables: connStr - connection string
	' Modifications: 

	Public Function fnDeleteKeyWord(ID As Integer) As Boolean
		' After deleting, it reloads the keyword grid under the current selector filter.
		Dim sqlCnx As SqlConnection = Nothing
		Try
			Dim sqlCmd As SqlCommand
			sqlCnx = New SqlConnection(connStr)

			sqlCnx.Open()

			Dim sqlDelete As String
			sqlDelete = "DELETE FROM [tbDocKeywordList] WHERE DocKeywordID = " & ID.ToString
			sqlCmd = New SqlCommand(sqlDelete, sqlCnx)
			sqlCmd.ExecuteNonQuery()
			sqlCnx.Close()
			fnGetKeywordsData()
			Return True
		Catch exp As Exception
			MessageBox.Show(exp.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
			Return False
		Finally
			If sqlCnx IsNot Nothing Then sqlCnx.Dispose()
		End Try
	End Function

	' END Database functions
	' ================================================================

	Private Sub dgCategories_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles dgCategories.CellBeginEdit
		' Check if a value already existed (the new row's cell is DBNull, or Nothing under Mono)
		If Convert.ToString(dgCategories.Rows(e.RowIndex).Cells(0).Value) = "" Then
			' ID 0 and the "NA" marker tell CellEndEdit to insert rather than update. On a
			' cancelled new row, CellEndEdit lets the row go instead of restoring a value.
			ID = 0
			strOldValue = "NA"
		Else
			' The cell holds an Object; assigning it to the String field relies on late-bound
			' conversion.
			strOldValue = dgCategories.Rows(e.RowIndex).Cells(0).Value
		End If
	End Sub

	''' <summary>
	''' Worked case: renaming "Finance" to "Legal" (name not in the database, ID not 0) updates the
	''' row and rebuilds the collection. It then adds "Legal" to the combo column, resets the
	''' selector to "-ALL-", reloads keywords and finally removes "Finance" from the combo column. A
	''' new row (ID 0) is inserted instead, and its pending new row is ended through subEndNewRow.
	''' </summary>
	Private Sub dgCategories_CellEndEdit(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgCategories.CellEndEdit
		' If value empty (meaning the user delete the existing value -> Cancel the delete function as no delete allowed and restore old value
		' An empty cell is DBNull, or Nothing in Mono's new row, whose typed name is in its table row.
		Dim vNewCategory As Object = fnRowValue(dgCategories.Rows(e.RowIndex))
		If Convert.ToString(vNewCategory) = "" Then
			' The edit is cancelled before restoring, so the restored value is not overwritten by
			' the rejected one.
			dgCategories.CancelEdit()
			If strOldValue = "NA" Then
				subEndNewRow(dgCategories, AddressOf fnGetKeywordsCategories)
			Else
				dgCategories.Rows(e.RowIndex).Cells(0).Value = strOldValue
			End If
		Else
			If Not fnCheckIfCategoryExists(vNewCategory) Then
				If ID = 0 Then
					fnNewCategory(vNewCategory)
					subEndNewRow(dgCategories, AddressOf fnGetKeywordsCategories)
				Else
					fnUpdateCategory(vNewCategory, ID)
				End If
				' Column 1 is the combo column inserted in Load; the cast depends on that order.
				Dim dgCombo As DataGridViewComboBoxColumn = dgKeywords.Columns(1)

				fnCreateKeywordCategoriesCollection("")
				dgCombo.Items.Add(vNewCategory)

				fnPopulateSelectCategory()
				' The keyword rows are reloaded so they show the current category names, and only
				' then is a replaced name taken out of the category column.
				fnGetKeywordsData()
				If ID <> 0 Then
					dgCombo.Items.Remove(strOldValue)
				End If
			Else
				fnMessageBox(fnGetMsg(41), "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
				dgCategories.CancelEdit()
				If strOldValue = "NA" Then
					subEndNewRow(dgCategories, AddressOf fnGetKeywordsCategories)
				Else
					dgCategories.Rows(e.RowIndex).Cells(0).Value = strOldValue
				End If
			End If
		End If
	End Sub

	''' <summary>
	''' Counts rows whose CategoryName equals the argument; any count above zero means the name is
	''' taken. A failed query shows the error and returns False, the same answer as for an unused
	''' name.
	''' </summary>
	Public Function fnCheckIfCategoryExists(strCategory As String) As Boolean
		' Check in tbDocKeywordsCategories if there is already a record with this category
		' If yes return true; if not return False
		Dim sqlCnx As SqlConnection = Nothing
		Try
			Dim sqlCmd As SqlCommand
			sqlCnx = New SqlConnection(connStr)
			Dim nRecords As Integer
			sqlCnx.Open()
			Dim sqlInsert As String
			sqlInsert =
			"SELECT COUNT(*) FROM (SELECT CategoryName FROM tbDocKeywordsCategories" &
			" WHERE CategoryName=@CategoryName) AS tb"
			sqlCmd =
			New SqlCommand(sqlInsert, sqlCnx)
			sqlCmd.Parameters.AddWithValue("@CategoryName", If(strCategory, ""))
			' ExecuteScalar returns an Object, which becomes an Integer here through late-bound
			' conversion.
			nRecords =
			sqlCmd.ExecuteScalar
			sqlCnx.Close()
			If nRecords > 0 Then
				Return True
			Else
				Return False
			End If
		Catch exp As Exception
			MessageBox.Show(exp.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
			Return False
		Finally
			If sqlCnx IsNot Nothing Then sqlCnx.Dispose()
		End Try
	End Function
	''' <summary>
	''' Same count-based test as fnCheckIfCategoryExists, applied to keyword text in
	''' tbDocKeywordList.
	''' </summary>
	Public Function fnCheckIfKeywordExists(strKeyword As String) As Boolean
		' Check in tbDocKeywordsList if there is already a record with this keyword
		' If yes return true; if not return False
		Dim sqlCnx As SqlConnection = Nothing
		Try
			Dim sqlCmd As SqlCommand
			sqlCnx = New SqlConnection(connStr)
			Dim nRecords As Integer
			sqlCnx.Open()
			Dim sqlInsert As String
			sqlInsert =
			"SELECT COUNT(*) FROM (SELECT Keyword FROM tbDocKeywordList" &
			" WHERE Keyword=@Keyword) AS tb"
			sqlCmd =
			New SqlCommand(sqlInsert, sqlCnx)
			sqlCmd.Parameters.AddWithValue("@Keyword", If(strKeyword, ""))
			nRecords =
			sqlCmd.ExecuteScalar
			sqlCnx.Close()
			If nRecords > 0 Then
				Return True
			Else
				Return False
			End If
		Catch exp As Exception
			MessageBox.Show(exp.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Error)
			Return False
		Finally
			If sqlCnx IsNot Nothing Then sqlCnx.Dispose()
		End Try
	End Function

	''' <summary>
	''' The selected tab decides whether the row under ID is a keyword or a category. On the
	''' category path, the name is read from objKeywordCategories by ID and removed from the combo
	''' column and selector before the delete and the collection rebuild. After the rebuild that ID
	''' would no longer be in the collection.
	''' </summary>
	Private Sub btDelete_Click(sender As System.Object, e As System.EventArgs) Handles btDelete.Click
		Dim strMsg As String
		If TabCtrl.SelectedTab.Name = "TabPage1" Then
			strMsg = fnGetMsg(77) & vbCrLf & fnGetMsg(17)
			If fnMessageBox(strMsg, "CyraNia", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
				fnDeleteKeyWord(ID)
				' The keyword collection is rebuilt so later name lookups in dgKeywords_RowEnter
				' no longer find the deleted keyword.
				fnCreateKeywordCollection()
			End If
		Else
			strMsg = fnGetMsg(78) & vbCrLf & fnGetMsg(17)
			If fnMessageBox(strMsg, "CyraNia", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
				Dim dgCombo As DataGridViewComboBoxColumn = dgKeywords.Columns(1)
				Dim categ As String = objKeywordCategories.catID(CStr(ID)).Name
				dgCombo.Items.Remove(categ)
				cmbSelectCategory.Items.Remove(categ)
				fnDeleteCategory(ID)
				fnCreateKeywordCategoriesCollection("")
			End If
		End If
	End Sub

	''' <summary>
	''' Maps the row's category name to its ID through objKeywordCategories. An empty row sets ID to
	''' 0 and disables delete, so nothing is deleted for a row not yet saved.
	''' </summary>
	Private Sub dgCategories_RowEnter(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgCategories.RowEnter
		Dim vVAlue As Object = Convert.ToString(dgCategories.Rows(e.RowIndex).Cells(0).Value)
		If vVAlue <> "" Then
			ID = objKeywordCategories(CStr(vVAlue)).ID
			btDelete.Enabled = True
		Else
			ID = 0
			btDelete.Enabled = False
		End If
	End Sub


	Private Sub dgKeywords_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles dgKeywords.CellBeginEdit
		' Check if a value existed first (the new row's cell is DBNull, or Nothing under Mono)
		If Convert.ToString(dgKeywords.Rows(e.RowIndex).Cells(0).Value) = "" Then
			ID = 0
			strOldValue = "NA"
		Else
			strOldValue = dgKeywords.Rows(e.RowIndex).Cells(0).Value
		End If

	End Sub

	''' <summary>
	''' Three outcomes. An empty value is refused and the old value restored, or the new row is
	''' ended. A new row (ID 0) is inserted only if the keyword is unused, and its pending row is
	''' always ended with a reload. An existing row is updated unless its new text belongs to
	''' another keyword.
	''' </summary>
	Private Sub dgKeywords_CellEndEdit(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgKeywords.CellEndEdit
		' If value empty (meaning the user delete the existing value -> Cancel the delete function as no delete allowed and restore old value
		' Under Mono the new row's cell reads Nothing while the typed keyword is in its table row.
		Dim vNewKeyWord As Object = fnRowValue(dgKeywords.Rows(e.RowIndex))
		If Convert.ToString(vNewKeyWord) = "" Then
			dgKeywords.CancelEdit()
			If strOldValue = "NA" Then
				subEndNewRow(dgKeywords, AddressOf fnGetKeywordsData)
			Else
				dgKeywords.Rows(e.RowIndex).Cells(0).Value = strOldValue
			End If
		Else
			' The category is read from the grid cell for existing rows only; a new keyword takes
			' its category from the selector instead.
			Dim vCategory As Object = dgKeywords.Rows(e.RowIndex).Cells(1).Value
			' New keyword add it to database only if it does not already exist
			If ID = 0 Then
				If Not fnCheckIfKeywordExists(vNewKeyWord) Then
					fnNewKeyword(vNewKeyWord, cmbSelectCategory.Text)
					' The category cell is filled with the selector's category, the same one just
					' stored, so the row shows it until the reload.
					dgKeywords.Rows(e.RowIndex).Cells(1).Value = cmbSelectCategory.Text
				Else
					fnMessageBox(fnGetMsg(42), "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
				End If
				subEndNewRow(dgKeywords, AddressOf fnGetKeywordsData)
			Else ' Existing keyword -> check if there is a modification
				' CellBeginEdit always saves the first cell, so an edit that changed only the
				' category arrives with the keyword equal to strOldValue. That case updates
				' without the duplicate check; the check would count the row itself (COUNT 1) and
				' refuse the change.
				If strOldValue = vNewKeyWord Then
					fnUpdateKeyword(vNewKeyWord, vCategory)
				Else
					If Not fnCheckIfKeywordExists(vNewKeyWord) Then
						fnUpdateKeyword(vNewKeyWord, vCategory)
					Else
						fnMessageBox(fnGetMsg(42), "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
						dgKeywords.CancelEdit()
						dgKeywords.Rows(e.RowIndex).Cells(0).Value = strOldValue
					End If
				End If
			End If
			' The keyword collection is rebuilt so dgKeywords_RowEnter can find a new or renamed
			' keyword by its text.
			fnCreateKeywordCollection()
		End If
	End Sub
	''' <summary>
	''' While ID is 0 (a new row) the category cell is read-only, because a new keyword's category
	''' comes from the selector, not from the cell.
	''' </summary>
	Private Sub dgKeywords_CellEnter(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgKeywords.CellEnter
		If ID = 0 Then
			dgKeywords.Rows(e.RowIndex).Cells(1).ReadOnly = True
		Else
			dgKeywords.Rows(e.RowIndex).Cells(1).ReadOnly = False
		End If
	End Sub

	''' <summary>
	''' Looks up the row's keyword in objKeywords to get its ID, shows it in txtID and enables
	''' delete; an empty row clears all three.
	''' </summary>
	Private Sub dgKeywords_RowEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgKeywords.RowEnter
		Dim vVAlue As Object = Convert.ToString(dgKeywords.Rows(e.RowIndex).Cells(0).Value)
		If vVAlue <> "" Then
			ID = objKeywords(CStr(vVAlue)).ID
			txtID.Text = ID
			btDelete.Enabled = True
		Else
			ID = 0
			btDelete.Enabled = False
			txtID.Text = ""
		End If
	End Sub

	''' <summary>
	''' Rebuilds the selector from objKeywordCategories with "-ALL-" added; Sorted orders the whole
	''' list, "-ALL-" included.
	''' </summary>
	Public Function fnPopulateSelectCategory() As Boolean
		cmbSelectCategory.Items.Clear()
		cmbSelectCategory.Items.Add("-ALL-")
		Dim objDocKeywordCategory As KeywordCategories
		For Each objDocKeywordCategory In objKeywordCategories
			cmbSelectCategory.Items.Add(objDocKeywordCategory.Name())
		Next objDocKeywordCategory
		cmbSelectCategory.Sorted = True
		' Selecting "-ALL-" resets the keyword filter, so after every category change the keyword
		' grid lists all categories.
		cmbSelectCategory.Text = "-ALL-"
		Return True
	End Function

	''' <summary>
	''' ID is shared by both grids, so it is cleared on every tab switch. The RowEnter handler of
	''' the now-visible grid is then replayed for its current row, so ID and the delete button match
	''' that grid.
	''' </summary>
	Private Sub TabCtrl_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabCtrl.SelectedIndexChanged
		ID = 0
		btDelete.Enabled = False
		If TabCtrl.SelectedTab.Name = "TabPage1" Then
			cmbSelectCategory.Visible = True
			lblSelectCategory.Visible = True
			If dgKeywords.CurrentRow IsNot Nothing Then dgKeywords_RowEnter(dgKeywords, New DataGridViewCellEventArgs(0, dgKeywords.CurrentRow.Index))
		Else
			cmbSelectCategory.Visible = False
			lblSelectCategory.Visible = False
			If dgCategories.CurrentRow IsNot Nothing Then dgCategories_RowEnter(dgCategories, New DataGridViewCellEventArgs(0, dgCategories.CurrentRow.Index))
		End If

	End Sub

	''' <summary>
	''' Each selection reloads the keyword grid, which also switches new-row adding on or off (see
	''' fnGetKeywordsData).
	''' </summary>
	Private Sub cmbSelectCategory_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbSelectCategory.SelectedIndexChanged
		fnGetKeywordsData()
	End Sub

	Private Sub imgHelp_Click(sender As Object, e As EventArgs) Handles imgHelp.Click
		Dim frmHelp As New frHelp
		frmHelp.Owner = Me
		HelpForm = Me.Name
		frmHelp.Show()
	End Sub

	Private Sub imgHelp_MouseHover(sender As Object, e As EventArgs) Handles imgHelp.MouseHover
		Me.Cursor = Cursors.Hand
	End Sub

	Private Sub imgHelp_MouseLeave(sender As Object, e As EventArgs) Handles imgHelp.MouseLeave
		Me.Cursor = Cursors.Default
	End Sub

	''' <summary>
	''' subAddKeywordsToTable runs right after the warning is dismissed, in this click handler, so
	''' the form waits until it returns.
	''' </summary>
	Private Sub btSyncKeywords_Click(sender As System.Object, e As System.EventArgs) Handles btSyncKeywords.Click
		Dim strMsg As String = "This process may last several minutes"
		MessageBox.Show(strMsg, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Warning)
		subAddKeywordsToTable()
	End Sub

End Class
