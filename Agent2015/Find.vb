''' <summary>
''' Turns a toolbar text box into an incremental search with a drop-down grid of suggestions, then
''' moves a referenced grid to the chosen record. The constructor copies the search columns of the
''' source table into a private table with a computed MergedID column and binds it to a hidden grid
''' placed in the given container. Key-up in the text box calls Display, which escapes the typed
''' text, filters that table with a LIKE test over every search column, shows the grid and can
''' autocomplete the text. Picking a row by click or Enter passes its first cell to SelectRecord,
''' which searches the referenced grid and rewrites the text box, while Tab copies that cell into
''' the box and searches again. The other tool and grid handlers restore the placeholder text and
''' hide or keep the drop-down as focus moves.
''' </summary>
Public Class Find

#Region " Class Members "

	''' <summary>
	''' Drop-down suggestion grid created per instance; the constructor adds it to the caller's
	''' container, and it stays hidden until a search finds rows.
	''' </summary>
	Private WithEvents _ugrdFind As New Infragistics.Win.UltraWinGrid.UltraGrid
	Private WithEvents _txtFind As Infragistics.Win.UltraWinToolbars.TextBoxTool
	Private WithEvents _ToolbarManager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
	Private _Table As System.Data.DataTable
	Private _Toolbar As Infragistics.Win.UltraWinToolbars.UltraToolbar
	Private _SearchColumns() As String
	Private _GridReference As Infragistics.Win.UltraWinGrid.UltraGrid
	Private _MatchExact As Boolean = False
	''' <summary>
	''' Key of the text box tool; the tool handlers compare e.Tool.Key with it and ignore any other
	''' tool.
	''' </summary>
	Private _ToolKey As String = ""
	Private _mblnDropDownFocus As Boolean = False
	Private _mstrSearchColumns As String = ""
	Private _mstrAddColumns As String = ""
	''' <summary>
	''' Text of the last search, written by Display and read by InitializeRow to rank the rows.
	''' </summary>
	Private LookupText As String
	''' <summary>
	''' Key code of the last key-up that started a search; Display skips autocompletion after
	''' Backspace, so a deleted character is not filled straight back in.
	''' </summary>
	Private KeyPress As Windows.Forms.Keys
#End Region

	''' <summary>
	''' Table rows are copied once here through ToTable and Merge, so later changes to Table do not
	''' reach the drop-down. GridReference must sit on a form, since SelectRecord reads
	''' FindForm.Name.
	''' </summary>
	Public Sub New(ByVal Container As System.Windows.Forms.Control.ControlCollection, ByVal Toolbar As Infragistics.Win.UltraWinToolbars.UltraToolbar, ByVal FindTool As Infragistics.Win.UltraWinToolbars.TextBoxTool, ByVal Table As System.Data.DataTable, ByVal GridReference As Infragistics.Win.UltraWinGrid.UltraGrid, ByVal MatchExact As Boolean, ByVal ParamArray SearchColumns() As String)

		_Toolbar = Toolbar
		_ToolbarManager = Toolbar.ToolbarsManager
		_txtFind = FindTool
		_Table = Table
		_SearchColumns = SearchColumns

		Container.Add(_ugrdFind)
		_ugrdFind.Visible = False
		_GridReference = GridReference
		_MatchExact = MatchExact
		_ToolKey = FindTool.Key

		'================================================
		'Set Initial Value
		'================================================

		_txtFind.EditAppearance.ForeColor = System.Drawing.Color.Black

		'================================================
		'Build the merged display column
		'================================================

		Dim tblSearch As System.Data.DataTable 'Same Table for Contains Match

		' For columns A and B these loops build "IIF(A IS NULL,' ',A) + ' ' +IIF(B IS NULL,' ',B)
		' + ' ' +"; the MergedID expression drops the trailing join and uses the ' |. ' separator
		' between columns, with a null cell shown as a blank.
		For Each SearchColumn As String In _SearchColumns

			_mstrAddColumns &= "IIF(" & SearchColumn & " IS NULL,' ',"
			_mstrAddColumns &= SearchColumn & ") + ' ' +"
			_mstrSearchColumns &= SearchColumn & " Like '`%' OR "

		Next

		' Needs at least one search column: with none, LastIndexOf returns -1 and Remove throws
		' outside the Try.
		_mstrSearchColumns = _mstrSearchColumns.Remove(_mstrSearchColumns.LastIndexOf(" OR "))

		'======================================================
		'Set a reference to the Grid which should be searched
		'======================================================

		tblSearch = New System.Data.DataTable

		Try

			' Copies only the search columns, in the given order, from the rows the default view
			' shows; Display and InitializeRow read cell i as search column i. A failure here
			' leaves the drop-down unbound, and later Display calls end in their own Catch.
			tblSearch.Merge(_Table.DefaultView.ToTable(False, _SearchColumns))

			'Add COMPUTED COLUMN
			tblSearch.Columns.Add("MergedID", GetType(System.String), _mstrAddColumns.Remove(_mstrAddColumns.LastIndexOf("+ ' ' +")).Replace("+ ' ' +", "+ ' |. ' +"))

			'Bind Datasources
			_ugrdFind.DisplayLayout.MaxRowScrollRegions = 1
			_ugrdFind.DataSource = tblSearch.DefaultView

		Catch ex As Exception
			'Table may be locked in the past
		End Try

	End Sub

	Private Sub _txtFind_AfterToolEnterEditMode(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.AfterToolEnterEditModeEventArgs) Handles _txtFind.AfterToolEnterEditMode

		Try
			' Entering edit mode clears the placeholder; real text is fully selected so the next
			' keystroke replaces it.
			If e.Tool.Key = _ToolKey AndAlso CType(e.Tool, Infragistics.Win.UltraWinToolbars.TextBoxTool).Text = "Search Item..." Then
				CType(e.Tool, Infragistics.Win.UltraWinToolbars.TextBoxTool).Text = ""
			Else
				CType(e.Tool, Infragistics.Win.UltraWinToolbars.TextBoxTool).SelectionStart = 0
				CType(e.Tool, Infragistics.Win.UltraWinToolbars.TextBoxTool).SelectionLength = CType(e.Tool, Infragistics.Win.UltraWinToolbars.TextBoxTool).Text.Length
			End If
		Catch ex As Exception
		End Try

	End Sub

	Private Sub _txtFind_AfterToolExitEditMode(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.AfterToolExitEditModeEventArgs) Handles _txtFind.AfterToolExitEditMode

		' Blank text on leaving edit mode becomes the placeholder, which the key-up and
		' value-changed handlers treat as no search.
		If e.Tool.Key = _ToolKey Then
			If CType(e.Tool, Infragistics.Win.UltraWinToolbars.TextBoxTool).Text.Trim = "" Then
				CType(e.Tool, Infragistics.Win.UltraWinToolbars.TextBoxTool).Text = "Search Item..."
			End If
		End If

	End Sub

	Private Sub Display(ByVal SearchText As String)
		Dim strPredicate As String
		LookupText = SearchText
		Try

			'================================================
			'Reduce results in the grid list
			'================================================

			If _SearchColumns.Length > 0 Then

				Dim dtStartTime As DateTime = Now
				'Set up position and bind datasources and show
				_ugrdFind.BringToFront()

				' Toolbar height cancels out, so the grid sits 10 pixels right of and 29 pixels
				' below the toolbar's floating location.
				_ugrdFind.Location = New Drawing.Point(_Toolbar.FloatingLocation.X + 10, _Toolbar.FloatingLocation.Y + _Toolbar.Height - _Toolbar.Height + 29)

				Dim tblClone As New System.Data.DataView
				' This is the DataView bound in the constructor; its RowFilter is replaced on each
				' call, not stacked.
				tblClone = _ugrdFind.DataSource

				Dim strFilterText As String = ""
				' Escapes the text for a DataView LIKE filter: brackets, * and % become bracketed
				' literals and a quote is doubled, so "50%" becomes "50[%]" and "O'Neil" becomes
				' "O''Neil". A Nothing argument counts as empty.
				For Each chrSearch As Char In If(SearchText, "")
					If chrSearch = "["c Or chrSearch = "]"c Or chrSearch = "*"c Or chrSearch = "%"c Then
						strFilterText &= "[" & chrSearch & "]"
					ElseIf chrSearch = "'"c Then
						strFilterText &= "''"
					Else
						strFilterText &= chrSearch
					End If
				Next

				For Each SearchColumn As String In _SearchColumns

					' Each column gets a contains test joined by OR; for columns A and B and the
					' text ab this ends as "A LIKE '%ab%' OR B LIKE '%ab%'" once the last OR is
					' removed.
					strPredicate &= SearchColumn & " LIKE '%" & strFilterText & "%' OR "

				Next

				strPredicate = strPredicate.Remove(strPredicate.LastIndexOf(" OR "))

				'Find the actual position
				tblClone.RowFilter = strPredicate

				_ugrdFind.DataSource = tblClone

				_ugrdFind.DisplayLayout.Bands(0).Columns("MergedID").PerformAutoResize()
				_ugrdFind.Width = 350


				If _ugrdFind.Rows.FilteredInRowCount > 0 Then
					_ugrdFind.Visible = True

					_ugrdFind.ActiveRow = Nothing
					' Clearing first and then activating the first visible row leaves the top
					' suggestion active for Tab, Enter and the autocompletion below.
					_ugrdFind.ActiveRow = _ugrdFind.Rows.GetRowAtVisibleIndex(0)

					If KeyPress <> Keys.Back Then
						If _MatchExact = True Then
							Dim strSearchText As String = _txtFind.Text
							If _ugrdFind.ActiveRow Is Nothing = False Then


								' Autocompletes only on a case-insensitive prefix match with the
								' first cell: typing "ab" over "ABC123" sets the text and selects
								' 4 characters from position 2, so further typing overwrites the
								' suggested tail. On the listed forms the text comes from the
								' second cell while the selection is still measured from the typed
								' text.
								If _ugrdFind.ActiveRow.Cells(0).Text.ToUpper.StartsWith(strSearchText.ToUpper) Then

									If _GridReference.FindForm.Name = "frmExpLog" OrElse _GridReference.FindForm.Name = "frmTimeCard" Then
										_txtFind.Text = _ugrdFind.ActiveRow.Cells(1).Text
									ElseIf _GridReference.FindForm.Name = "frmReviewer" Then
										_txtFind.Text = _ugrdFind.ActiveRow.Cells(1).Text
									Else
										_txtFind.Text = _ugrdFind.ActiveRow.Cells(0).Text

									End If
									_txtFind.SelectionStart = strSearchText.Length
									_txtFind.SelectionLength = _txtFind.Text.Length - strSearchText.Length
								End If

							End If

						End If

					End If
					' More than five suggestions get the taller grid.
					If _ugrdFind.Rows.FilteredInRowCount > 5 Then

						_ugrdFind.Height = 180
					Else
						_ugrdFind.Height = 120
					End If


					' Removes the last column, where the previous call added SearchProximity, with
					' grid events off during the removal, so each search adds a fresh ranking
					' column.
					If _ugrdFind.DisplayLayout.Bands(0).Columns.Exists("SearchProximity") Then
						_ugrdFind.EventManager.AllEventsEnabled = False
						_ugrdFind.DisplayLayout.Bands(0).Columns.Remove(_ugrdFind.DisplayLayout.Bands(0).Columns.Count - 1)
						_ugrdFind.EventManager.AllEventsEnabled = True
					End If

					_ugrdFind.Visible = True
					' Values written by the InitializeRow handler are sorted ascending through
					' intSortComparer, putting rows where the text appears earlier first.
					_ugrdFind.DisplayLayout.Bands(0).Columns.Add("SearchProximity")
					_ugrdFind.DisplayLayout.Bands(0).Columns("SearchProximity").SortComparer = New intSortComparer()
					_ugrdFind.DisplayLayout.Bands(0).Columns("SearchProximity").SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Ascending
					_ugrdFind.DisplayLayout.Bands(0).Columns("SearchProximity").Hidden = True

				Else
					_ugrdFind.Visible = False
					_mblnDropDownFocus = True

				End If
			End If
		Catch ex As Exception
			'Table may be locked in the past
		End Try

	End Sub
	Private Sub _txtFind_BeforeToolActivate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.CancelableToolEventArgs) Handles _txtFind.BeforeToolActivate
		' Activating any tool keyed other than "kSearch" hides the drop-down.
		If e.Tool.Key <> "kSearch" Then _ugrdFind.Visible = False
	End Sub

	Private Sub _txtFind_AfterToolDeactivate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolEventArgs) Handles _txtFind.AfterToolDeactivate
		If _mblnDropDownFocus = False Then
			_mblnDropDownFocus = True
		End If
		' Hides the drop-down unless the last grid element the mouse entered has a type name
		' containing "Scroll", so moving from the text box to the scroll bar keeps the list open.
		' If that lookup throws, the grid is only sent back. LostFocus calls this with Nothing
		' arguments, which the body never reads.
		If Not _ugrdFind.Focused = True Or Not _txtFind.IsActiveTool = True Then
			Try
				If Not _ugrdFind.DisplayLayout.UIElement.LastElementEntered Is Nothing Then
					If Not _ugrdFind.DisplayLayout.UIElement.LastElementEntered.GetType.Name.Contains("Scroll") Then
						_ugrdFind.SendToBack()
						_ugrdFind.Visible = False
					Else
						_ugrdFind.Visible = True
					End If
				End If
			Catch ex As Exception
				_ugrdFind.SendToBack()
			End Try
		End If
	End Sub

	Private Sub _txtFind_ToolKeyDown(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolKeyEventArgs) Handles _txtFind.ToolKeyDown
		If e.Tool.Key = _ToolKey Then
			If _ugrdFind.Visible = True Then
				' Escape and Return close the list, and Up and Down move focus into the grid for
				' arrow-key browsing. Tab copies the active row's first cell into the box and
				' searches again with it, and Handled keeps Tab from moving focus away.
				If e.KeyCode = Keys.Escape Or e.KeyCode = Keys.Return Then
					_ugrdFind.Visible = False
					_mblnDropDownFocus = True
				ElseIf e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Then
					_mblnDropDownFocus = True
					_ugrdFind.Focus()
				ElseIf e.KeyCode = Keys.Tab AndAlso _ugrdFind.ActiveRow Is Nothing = False Then
					CType(e.Tool, Infragistics.Win.UltraWinToolbars.TextBoxTool).Text = _ugrdFind.ActiveRow.Cells(0).Text
					Display(CType(e.Tool, Infragistics.Win.UltraWinToolbars.TextBoxTool).Text)
					_ugrdFind.Visible = False
					e.Handled = True
				End If
			End If
		End If
	End Sub

	Private Sub _txtFind_ToolKeyPress(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolKeyPressEventArgs) Handles _txtFind.ToolKeyPress
		' Asc codes 39, 34, 37, 91 and 93 are the apostrophe, double quote, percent sign and
		' square brackets; marking them handled stops them being typed. Display still escapes them
		' for text set in code.
		Select Case Asc(e.KeyChar)
			Case 39, 34, 37, 91, 93
			e.Handled = True
		End Select
	End Sub

	Private Sub _txtFind_ToolKeyUp(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolKeyEventArgs) Handles _txtFind.ToolKeyUp
		If e.Tool.Key = _ToolKey Then
			' 17, 16 and 18 are the Control key, the Shift key and the Alt key. Modifier
			' keys, Ctrl combinations, Enter, empty text and the placeholder never start a search.
			If e.KeyValue <> 17 And e.KeyValue <> 16 And e.KeyValue <> 18 AndAlso Not e.Control _
			  And Not CType(e.Tool, Infragistics.Win.UltraWinToolbars.TextBoxTool).Text = "" And Not CType(e.Tool, Infragistics.Win.UltraWinToolbars.TextBoxTool).Text = "Search Item..." And Not e.KeyCode = Keys.Enter Then
				' Stored before Display runs, so Display can tell a Backspace from other keys.
				KeyPress = e.KeyCode
				Display(CType(e.Tool, Infragistics.Win.UltraWinToolbars.TextBoxTool).Text)
			End If
		End If
	End Sub

	Private Sub _txtFind_ToolValueChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolEventArgs) Handles _txtFind.ToolValueChanged
		If e.Tool.Key = _ToolKey Then
			' Emptying the box or restoring the placeholder hides the list.
			If CType(e.Tool, Infragistics.Win.UltraWinToolbars.TextBoxTool).Text = "" Or CType(e.Tool, Infragistics.Win.UltraWinToolbars.TextBoxTool).Text = "Search Item..." Then _ugrdFind.Visible = False
		End If
	End Sub

	Private Sub _ugrdFind_ClickCell(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) Handles _ugrdFind.ClickCell

		Try
			' The first cell of the active row selects the record, then edit mode goes back to the
			' text box with the caret at the end. KeyUp calls this with Nothing arguments, which
			' are not read.
			If Not _ugrdFind.ActiveRow Is Nothing Then
				SelectRecord(_ugrdFind.ActiveRow.Cells(0).Text)
			End If
			_txtFind.IsInEditMode = True
			_txtFind.IsActiveTool = True
			_txtFind.SelectionStart = _txtFind.Text.Length
			_ugrdFind.Visible = False
			_mblnDropDownFocus = True
		Catch ex As Exception
		End Try

	End Sub

	Private Sub _ugrdFind_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _ugrdFind.KeyUp
		If e.KeyCode = Keys.Enter Then
			_ugrdFind.Visible = False
			_mblnDropDownFocus = True
			' Enter inside the grid reuses the click path on the active row.
			_ugrdFind_ClickCell(Nothing, Nothing)
		End If
	End Sub
	Private Sub SelectRecord(ByVal SearchText As String)

		Dim blnFlag As Boolean
		Dim txtControl As TextBox
		Dim blnFlag_VendorID As Boolean
		Dim txtControl_VendorID As TextBox
		' ProjectID and ClientID searches on any form but frmArchiveRestore go through gp_FindRow
		' with a temporary TextBox holding the text and the first three search columns, so those
		' setups need at least three search columns.
		If _SearchColumns(0) = "ProjectID" AndAlso _GridReference.FindForm.Name <> "frmArchiveRestore" Then
			txtControl = New TextBox
			txtControl.Text = SearchText
			blnFlag = gp_FindRow(_GridReference, txtControl, _SearchColumns(0), _SearchColumns(1), _SearchColumns(2), "", "")

		ElseIf _SearchColumns(0) = "ClientID" AndAlso _GridReference.FindForm.Name <> "frmArchiveRestore" Then
			txtControl_VendorID = New TextBox
			txtControl_VendorID.Text = SearchText
			blnFlag_VendorID = gp_FindRow(_GridReference, txtControl_VendorID, _SearchColumns(0), _SearchColumns(1), _SearchColumns(2), "", "")
		ElseIf _GridReference.FindForm.Name = "frmActivity" Or _GridReference.FindForm.Name = "frmExpense" Then
			Dim x As clsCustomizeGridControl
			x = New clsCustomizeGridControl
			x.SearchInGrid(_GridReference, SearchText, _MatchExact, _SearchColumns)

			Dim ActiveRow As Infragistics.Win.UltraWinGrid.UltraGridRow
			ActiveRow = _GridReference.ActiveRow

			If Not ActiveRow Is Nothing Then
				_GridReference.Selected.Rows.Clear()
				_GridReference.ActiveRow = ActiveRow
			End If
		Else
			' Elsewhere the selection is cleared before searching, so earlier selected rows do not
			' stay selected.
			Dim x As clsCustomizeGridControl
			x = New clsCustomizeGridControl
			If _GridReference Is Nothing = False Then
				If _GridReference.Selected Is Nothing = False Then
					_GridReference.Selected.Rows.Clear()
				End If
			End If

			x.SearchInGrid(_GridReference, SearchText, _MatchExact, _SearchColumns)
		End If

		If _GridReference.FindForm.Name = "frmExpLog" OrElse _GridReference.FindForm.Name = "frmTimeCard" Then
			' This needs an active row in the drop-down with at least two cells. Cells(1) is the
			' second search column.
			_txtFind.Text = _ugrdFind.ActiveRow.Cells(1).Text
		ElseIf _GridReference.FindForm.Name = "frmReviewer" Then
			_txtFind.Text = _ugrdFind.ActiveRow.Cells(1).Text
		Else
			' Other forms keep the searched text itself in the box.
			_txtFind.Text = SearchText

		End If

	End Sub

	Public Sub Refresh()
		' Hides the drop-down without touching its filter or the text.
		_ugrdFind.Visible = False
		_mblnDropDownFocus = True
	End Sub

	Private Sub _ugrdFind_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles _ugrdFind.LostFocus
		' Losing focus hides the list and then runs the deactivate logic, which shows it again
		' when the mouse was last over a scroll element.
		_mblnDropDownFocus = False
		_ugrdFind.Visible = False
		_txtFind_AfterToolDeactivate(Nothing, Nothing)
	End Sub

	Private Sub _ugrdFind_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles _ugrdFind.GotFocus
		_mblnDropDownFocus = True
	End Sub

	Private Sub _ugrdFind_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles _ugrdFind.InitializeLayout
		' Every column is hidden except MergedID, the combined text of all search columns, so the
		' list shows one line per row without headers.
		Call gp_SetColorScheme(sender, False, False, False, False, 10, 0)
		For x As Integer = 0 To e.Layout.Bands(0).Columns.Count - 1
			e.Layout.Bands(0).Columns(x).Hidden = True
		Next

		e.Layout.Bands(0).Columns("MergedID").Hidden = False
		e.Layout.Bands(0).Columns("MergedID").Width = _ugrdFind.Width
		e.Layout.Bands(0).ColHeadersVisible = False

		e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
	End Sub

	Public Sub fp_Dispose()
		Try
			' Assigning Nothing to the WithEvents fields also detaches their handlers; the Boolean
			' fields become False, their default.
			_ugrdFind = Nothing
			_txtFind = Nothing
			_ToolbarManager = Nothing
			_Table = Nothing
			_Toolbar = Nothing
			_SearchColumns = Nothing
			_GridReference = Nothing
			_MatchExact = Nothing
			_ToolKey = Nothing
			_mblnDropDownFocus = Nothing
			_mstrSearchColumns = Nothing
			_mstrAddColumns = Nothing
		Catch ex As Exception
		End Try

	End Sub

	Private Sub _txtFind_ToolLostFocus(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.BeforeToolExitEditModeEventArgs) Handles _txtFind.BeforeToolExitEditMode
		Try
			' Decides whether leaving edit mode was a move into the drop-down. RectangleToClient
			' of the grid's own client area gives negated screen offsets: a 350 by 120 grid at
			' screen (200, 300) yields X -200 and Y -300, so Abs gives 200 and 300 and the bounds
			' are 550 and 420. A cursor at (400, 350) falls inside and focuses the grid; anywhere
			' else hides it.
			Dim sRect As Rectangle = _ugrdFind.ClientRectangle
			Dim rightBounds As Integer = Math.Abs(_ugrdFind.RectangleToClient(sRect).X) +
			_ugrdFind.RectangleToClient(sRect).Width
			Dim bottomBounds As Integer = Math.Abs(_ugrdFind.RectangleToClient(sRect).Y) +
			_ugrdFind.RectangleToClient(sRect).Height

			Dim cursorX As Integer = Cursor.Position.X
			Dim cursorY As Integer = Cursor.Position.Y

			If (cursorX >= Math.Abs(_ugrdFind.RectangleToClient(sRect).X)) AndAlso (cursorX <= rightBounds) AndAlso
			(cursorY >= Math.Abs(_ugrdFind.RectangleToClient(sRect).Y)) AndAlso (cursorY <= bottomBounds) Then
				_ugrdFind.Focus()
			Else
				_ugrdFind.Visible = False
			End If

		Catch ex As Exception
		End Try
	End Sub

	Private Sub _ugrdFind_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles _ugrdFind.InitializeRow
		Dim i As Integer
		Try
			' A row's rank is the case-insensitive position of the text in the first search column
			' that contains it, plus that column's index. For "ab", "xxAB" in column 0 gives 2,
			' while no match there and "ABc" in column 1 gives 1. A row with no match keeps no
			' value.
			If e.Row.Cells.Exists("SearchProximity") = True Then
				For i = 0 To _SearchColumns.Length - 1
					If e.Row.Cells(i).Value.ToString.ToUpper.IndexOf(LookupText.ToUpper) <> -1 Then
						e.Row.Cells("SearchProximity").Value = e.Row.Cells(i).Value.ToString.ToUpper.IndexOf(LookupText.ToUpper) + i
						Exit For
					End If
				Next
			End If

		Catch ex As Exception
		End Try
	End Sub

	''' <summary>
	''' Orders SearchProximity cells numerically. A DBNull value sorts first; two DBNull values are equal.
	''' </summary>
	Public Class intSortComparer
		Implements System.Collections.IComparer
		''' <summary>
		''' Non-null values are converted with CInt, so a value that cannot convert throws
		''' InvalidCastException.
		''' </summary>
		Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
			' Compare the Integer values of both cells.
			Dim i1 As Object = CType(x, Infragistics.Win.UltraWinGrid.UltraGridCell).Value
			Dim i2 As Object = CType(y, Infragistics.Win.UltraWinGrid.UltraGridCell).Value
			If (IsDBNull(i1) AndAlso IsDBNull(i2)) Then
				Return 0
			ElseIf (IsDBNull(i1)) Then
				Return -1
			ElseIf (IsDBNull(i2)) Then
				Return 1
			Else
				Return CInt(i1).CompareTo(CInt(i2))
			End If
		End Function
	End Class
End Class
