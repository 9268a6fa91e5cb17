Imports TELTANORSystem.TELTANORNetBase.TELTANORGlobal
Imports TELTANORSystem.TELTANORNetShared
Imports TELTANORSystem.TELTANORNetDatabases

Partial Friend Class frmQueueData
	Inherits System.Windows.Forms.Form

#Region "Declarations"

	Private WithEvents tslMode As ToolStripStatusLabel

	Private WithEvents __bindingSource As BindingSource
	Private WithEvents __updateBindingSource As BindingSource

#End Region

#Region "Form Functions handlers"

	''' <summary>
	''' The first change after _HandleSelection is cleared only re-arms the flag and is otherwise
	''' ignored. Clearing the flag just before setting SelectedValue in code keeps that change from
	''' being treated as a user choice.
	''' </summary>
	Private Sub cboPeers_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPeers.SelectedValueChanged
		'This can be hit during a data load, and you don't want to fire off this event at different times
		'during the form activation process, so we have to check whether this is at an appropriate time
		If Not _HandleSelection Then
			_HandleSelection = True
			Exit Sub
		Else
			If _CompletedLoad Then
				Dim picked As Object = cboPeers.SelectedValue
				'If changing to a different record by using the Peer combobox (not for navigation),
				'check whether changes have been made. If so, ask whether to save them
				If IsAnythingDirty() And _MyMode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.ModeChange Then
					Select Case MessageBox.Show("You have unsaved changes in this form. Do you want to save them before moving to another record?", "Save Dialog", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
						Case DialogResult.No
							'Clear only the flag that form data has been changed, so we won't check for changed
							' fields.
							_DirtyFields = False
						Case DialogResult.Cancel
							' The flag is cleared before the value is restored, so the restore is
							' swallowed and the next user choice is handled again.
							_IsBusy = False
							_HandleSelection = False
							cboPeers.SelectedValue = _oldUserValue
							Exit Sub
						Case DialogResult.Yes
							If Not SaveData() Then
								'Save failed, so restore to previous value
								_HandleSelection = False
								cboPeers.SelectedValue = _oldUserValue
								Exit Sub
							End If
							' The save reloaded the list under the combo; the queue picked is shown again.
							cboPeers.SelectedValue = picked
						Case Else
					End Select
				End If
				'Catch Index = 0 (item at label to combobox) but code did not stop there. Error
				'   was thrown when class tried to load NULL Queue record.
				Try
					' Remembers the value to roll back to on Cancel or a failed save. If
					' SelectedValue is Nothing, ToString throws and the previous value is kept.
					_oldUserValue = cboPeers.SelectedValue.ToString
				Catch ex As Exception
				End Try
			End If
		End If
	End Sub

	''' <summary>
	''' The timers are stopped first so their ticks do not touch controls while the form is being
	''' torn down.
	''' </summary>
	Private Sub frmQueueData_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		'Must run SaveSettings code before anything else because if user has changed windows size or position,
		'   it won't save if the form is already gone
		tmrStatus.Enabled = False
		tmrRotate.Enabled = False
		SaveSettings()
		Application.DoEvents()
		' Must come before the data source is cleared, so the selection change that causes is
		' swallowed by cboPeers_SelectedValueChanged.
		_HandleSelection = False
		cboPeers.DataSource = Nothing
		__bindingSource = Nothing
		__updateBindingSource = Nothing
		_mainForm.DataFormClosed("Queue")
	End Sub

	''' <summary>
	''' _CompletedLoad is set last, so peer selection changes made while settings and toolbars are
	''' applied never trigger the save prompt.
	''' </summary>
	Private Sub frmQueueData_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		ApplySettings()
		UpdateDateTimeInfo()
		SetupMenuIcons()
		SetupToolbar()
		_DirtyFields = False
		_DirtyGrid = False
		_CompletedLoad = True
	End Sub

	''' <summary>
	''' Runs from Shown, after Load. Save items are only ever enabled here, never disabled, so
	''' without write access they keep the state they already had.
	''' </summary>
	Private Sub SetFormMode()
		Select Case _mainForm.ProgMode
			Case modMain.Program_Modes.Inspect
				_MyMode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.ModeInspect
				tsbSave.Enabled = False
				tsbSaveClose.Enabled = False
				tsmSave.Enabled = False
				tsmSaveClose.Enabled = False
				tslMode.Text = "Inspect"
				'get rid of Clear toolbar item
				ToolStripSeparatorClearBar.Visible = False
				ToolStripSeparatorClearMenu.Visible = False
				tsmClear.Visible = False
				tsmClear.Enabled = False
				tsbClear.Visible = False
				tsbClear.Enabled = False

				ToggleDataControlEdit(False)
				cboPeers.Editable = True

				SetGridButtons(0)

			Case modMain.Program_Modes.Change
				_MyMode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.ModeChange
				'Don't turn on a save button or menu choice if the user doesn't have write access
				If GlobalWriteAccess Then
					tsbSave.Enabled = True
					tsbSaveClose.Enabled = True
					tsmSave.Enabled = True
					tsmSaveClose.Enabled = True
				End If

				tslMode.Text = "Change"
				'get rid of Clear toolbar item
				ToolStripSeparatorClearBar.Visible = False
				ToolStripSeparatorClearMenu.Visible = False
				tsmClear.Visible = False
				tsmClear.Enabled = False
				tsbClear.Visible = False
				tsbClear.Enabled = False

				' This must come before the line below, because ToggleDataControlEdit(True) makes
				' the queue code editable again.
				ToggleDataControlEdit(True)
				txtQueue.Editable = False
				qgUsers.AllowAddNew = True
				SetGridButtons(1)
				cboPeers.Editable = True

				txtName.Focus()
			Case modMain.Program_Modes.AddNew, modMain.Program_Modes.AddFrom
				_MyMode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.ModeAdd
				tslMode.Text = "Add"
				'Add toolbar gets disabled by a call to SetFormMode from Approval Queues form.
				'   The controls for this call to SetFormMode occur before the first two lines of
				'  SetforToolBar which enables the toolbar and the second sets their tooltip text.
				'   We will go there and not mess with the toolbar here.
				'Don't turn on a save button or menu choice if the user doesn't have write access
				If GlobalWriteAccess Then
					tsbSave.Enabled = True
					tsmSave.Enabled = True
					tsbSaveClose.Enabled = True
					tsmSaveClose.Enabled = True
				End If

				'bring up Clear toolbar item and boxes to the left
				ToolStripSeparatorClearBar.Visible = True
				ToolStripSeparatorClearMenu.Visible = True
				tsmClear.Visible = True
				' Clear is shown in Add mode but starts disabled.
				tsmClear.Enabled = False
				tsbClear.Visible = True
				tsbClear.Enabled = False

				ToggleDataControlEdit(True)
				SetGridButtons(1)
				cboPeers.Editable = False

				txtQueue.Focus()
		End Select
	End Sub

	''' <summary>
	''' Any ButtMode other than 0, 1 or 2 leaves all three buttons unchanged.
	''' </summary>
	Private Sub SetGridButtons(ByVal ButtMode As Integer)
		'Mode reflects the status of each row in the grid which make different buttons available.
		'ButtMode= 0: Inspect mode, all buttons hidden
		'ButtMode= 1: Change mode, no rows yet selected
		'ButtMode= 2: Add or Change mode, current or new row is NEW or CHANGE or flagged show all buttons

		Select Case ButtMode
			Case 0  'inspect mode
				tsbMoveUp.Enabled = False
				tsbMoveUp.Visible = False
				tsbMoveDown.Enabled = False
				tsbMoveDown.Visible = False
				tsbDelete.Enabled = False
				tsbDelete.Visible = False
			Case 1  'Change or Add mode with started with NEW row or nothing. No rows but NEW row can be deleted.
				tsbMoveUp.Enabled = False
				tsbMoveUp.Visible = True
				tsbMoveDown.Enabled = False
				tsbMoveDown.Visible = True
				tsbDelete.Enabled = False
				tsbDelete.Visible = True
			Case 2  'Add or Change mode
				tsbMoveUp.Enabled = True
				tsbMoveUp.Visible = True
				tsbMoveDown.Enabled = True
				tsbMoveDown.Visible = True
				tsbDelete.Enabled = True
				tsbDelete.Visible = True
			Case Else
		End Select
	End Sub

	Private Sub ToggleDataControlEdit(ByVal booEditable As Boolean)
		txtQueue.Editable = booEditable
		txtName.Editable = booEditable
		txtNameAbbr.Editable = booEditable
		txtQueue.Editable = booEditable
		txtTimeOutDays.Editable = booEditable
		cboAndOrUser.Editable = booEditable
		chkAutoApproval.Editable = booEditable
		cboDefApproval.Editable = booEditable
		cboDefNotify.Editable = booEditable
		chkQueueType.Editable = booEditable
		chkTimeOutOrig.Editable = booEditable
		'Below is the only editable grid on the form
		qgUsers.Editable = booEditable
	End Sub

	Private Sub frmQueueData_Shown(sender As Object, e As EventArgs) Handles Me.Shown
		Activate()
		SetFormMode()
	End Sub

	Private Sub tsbClear_Click(sender As Object, e As EventArgs) Handles tsbClear.Click
		ClearForm()
	End Sub

	Private Sub tsmClear_Click(sender As Object, e As EventArgs) Handles tsmClear.Click
		ClearForm()
	End Sub

	Private Sub qgUsers_CellMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles qgUsers.CellMouseUp
		If _mainForm.ProgMode = modMain.Program_Modes.Inspect Then Exit Sub
		Try
			Dim intRowNum As Integer = CType(e.RowIndex, Integer)
			Dim intColumn As Integer = CType(e.ColumnIndex, Integer)
			Select Case qgUsers.Columns.Item(intColumn).Name
				Case "UserID"
				Case "QueueOwner"
				Case "Notification"
				Case "Approval"
				Case "UseApprovalMax"
				Case "ReplaceRoute"
				Case Else
			End Select
		Catch ex As Exception
		End Try
	End Sub

	Private Sub tmrStatus_Tick(ByVal sender As Object, ByVal e As System.EventArgs) _
			Handles tmrStatus.Tick
		UpdateDateTimeInfo()
	End Sub

	Private Sub tmrRotate_Tick(ByVal sender As Object, ByVal e As System.EventArgs) _
			Handles tmrRotate.Tick
		tslQueue.Invalidate()
	End Sub

	Private Sub tsmClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
			Handles tsmClose.Click
		DoClose(sender)
	End Sub

	Private Sub tsbClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
			Handles tsbClose.Click
		DoClose(sender)
	End Sub

	Private Sub tsbLast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
			Handles tsbLast.Click, tsmLast.Click
		' _IsBusy makes navigation clicks that arrive while a prompt or save is still running do
		' nothing. It is reset whatever ShouldNavigate returns.
		If Not _IsBusy Then
			_IsBusy = True
			If ShouldNavigate() Then
				__bindingSource.MoveLast()
			End If
			_IsBusy = False
		End If
	End Sub

	Private Sub tsbFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
			Handles tsbFirst.Click, tsmFirst.Click
		If Not _IsBusy Then
			_IsBusy = True
			If ShouldNavigate() Then
				__bindingSource.MoveFirst()
			End If
			_IsBusy = False
		End If
	End Sub

	Private Sub tsbNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
			Handles tsbNext.Click, tsmNext.Click
		If Not _IsBusy Then
			_IsBusy = True
			If ShouldNavigate() Then
				__bindingSource.MoveNext()
			End If
			_IsBusy = False
		End If
	End Sub

	Private Sub tsbPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
			Handles tsbPrevious.Click, tsmPrevious.Click
		If Not _IsBusy Then
			_IsBusy = True
			If ShouldNavigate() Then
				__bindingSource.MovePrevious()
			End If
			_IsBusy = False
		End If
	End Sub

	''' <summary>
	''' Returns False when the user cancels or the save fails, and the record then stays where it
	''' is. It returns True when there is nothing to save or the user declines to save.
	''' </summary>
	Private Function ShouldNavigate() As Boolean
		Dim bol As Boolean = True
		'If form is in Inspect mode, always allow navigation
		If _MyMode <> TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.ModeChange Then
			Return bol
		End If

		' Commits any pending edit first, so the dirty check below sees it.
		__updateBindingSource.EndEdit()
		If IsAnythingDirty() Then
			Select Case MsgBox("You have unsaved changes on this screen. Do you want to save them?", _
							   vbQuestion + vbYesNoCancel, "Save Dialog")

				Case MsgBoxResult.No

					Return True

				Case MsgBoxResult.Yes
					' The navigation's busy flag is released, or SaveData would refuse to run.
					_IsBusy = False
					If SaveData() Then
						Return True
					Else
						Return False
					End If

				Case Else
					Return False

			End Select
		Else
			Return bol
		End If
	End Function

	Private Sub tsbSaveClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
			Handles tsbSaveClose.Click, tsmSaveClose.Click
		' Set before SaveData runs and cleared again if the save fails. The form closes only when
		' SaveData returns True.
		_SaveClose = True

		If Not SaveData() Then
			_SaveClose = False

			Exit Sub
		End If

		'If not SaveData() after being called from Add or Update
		'   and SaveData comes back true because either no data was saved or
		'   data is saved, then close form.
		Me.Close()
	End Sub

	Private Sub tsbSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
			Handles tsbSave.Click, tsmSave.Click
		SaveData()
	End Sub

	Private Sub tsbPrintForm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
			Handles tsbPrintForm.Click
		PrintForm()
	End Sub

	Private Sub tsmPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
			Handles tsmPrint.Click
		PrintForm()
	End Sub

	''' <summary>
	''' Activates the form on hover, so the first click on these items acts on this form.
	''' </summary>
	Private Sub tsbPrintForm_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) _
			Handles tsbSave.MouseEnter, tsbPrintForm.MouseEnter, tsbNext.MouseEnter, _
					tsbSaveClose.MouseEnter, tsbPrevious.MouseEnter, tsbLast.MouseEnter, _
					tsbFirst.MouseEnter, tsbClose.MouseEnter, tsmFile.MouseEnter, tsmNavigation.MouseEnter
		'NOTE: didn't add relative Menu's here because couldn't get them to drop
		'down unless form Activated by clicking on their title bar
		Activate()
	End Sub

	Private Sub txtQueue_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
			Handles txtQueue.TextChanged
		' _isloading keeps changes made while a record is being loaded from marking the form
		' dirty.
		If _isloading Then Exit Sub
		_DirtyFields = True
	End Sub

	Private Sub txtName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
			Handles txtName.TextChanged
		If _isloading Then Exit Sub
		_DirtyFields = True
	End Sub

	Private Sub txtNameAbbr_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
			Handles txtNameAbbr.TextChanged
		If _isloading Then Exit Sub
		_DirtyFields = True
	End Sub

	Private Sub chkQueueType_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
			Handles chkQueueType.CheckedChanged
		If _isloading Then Exit Sub
		_DirtyFields = True
	End Sub

	Private Sub chkTimeOutOrig_CheckedChanged(ByVal sender As Object, _
			ByVal e As System.EventArgs) Handles chkTimeOutOrig.CheckedChanged
		If _isloading Then Exit Sub
		_DirtyFields = True
	End Sub

	Private Sub chkAutoApproval_CheckedChanged(ByVal sender As Object, _
			ByVal e As System.EventArgs) Handles chkAutoApproval.CheckedChanged
		If _isloading Then Exit Sub
		_DirtyFields = True
	End Sub

	Private Sub cboDefNotify_SelectedValueChanged(ByVal sender As Object, _
			ByVal e As System.EventArgs) Handles cboDefNotify.SelectedValueChanged
		If _isloading Then Exit Sub
		_DirtyFields = True
	End Sub

	Private Sub cboDefApproval_SelectedValueChanged(ByVal sender As Object, _
			ByVal e As System.EventArgs) Handles cboDefApproval.SelectedValueChanged
		If _isloading Then Exit Sub
		_DirtyFields = True
	End Sub

	Private Sub txtTimeOutDays_KeyPress(ByVal sender As Object, _
			ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTimeOutDays.KeyPress
		' Only digits and Backspace (Asc 8) get through. Any other key is replaced by Chr(0),
		' which drops it. Pasted text does not raise KeyPress, so it is not filtered here.
		If InStr(1, "0123456789", CType(e.KeyChar, String), CompareMethod.Binary) <= 0 Then
			If Asc(e.KeyChar) <> 8 Then e.KeyChar = Chr(0)
		Else
			e.KeyChar = UCase(e.KeyChar)
		End If
	End Sub

	Private Sub txtTimeOutDays_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
			Handles txtTimeOutDays.TextChanged
		If _isloading Then Exit Sub
		_DirtyFields = True
	End Sub

	Private Sub cboAndOrUser_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
			Handles cboAndOrUser.SelectedValueChanged
		If _isloading Then Exit Sub
		_DirtyFields = True
	End Sub

	Private Sub qgUsers_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles qgUsers.LostFocus
		' Commits the cell being edited when focus leaves the grid, so CellValueChanged and the
		' dirty flag fire before a save or navigation.
		qgUsers.EndEdit()
	End Sub

	Private Sub qgUsers_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles qgUsers.CellValueChanged
		If _mainForm.ProgMode = modMain.Program_Modes.Inspect Then Exit Sub
		' _IsProgChange is True while the default cells below are written, so those writes return
		' here instead of being processed again.
		If _IsProgChange Then Exit Sub  'Special fix when Default value used to populate additional cells
		Dim strColumn As String = CType(qgUsers.Columns.Item(e.ColumnIndex).Name, String)
		Select Case strColumn
			Case "UserID"
				' Set the value of the other columns
				' to the default value specified in the combo boxes above...
				_IsProgChange = True
				If Trim(cboDefNotify.Text) <> "" Then
					' Stores only the first character of the combo text, so "Always" gives "A". A
					' blank combo gives an empty cell. Each change to UserID overwrites the row's
					' Notification and Approval.
					qgUsers.Rows(e.RowIndex).Cells("Notification").Value = Strings.Left(cboDefNotify.Text, 1)
				Else
					qgUsers.Rows(e.RowIndex).Cells("Notification").Value = ""
				End If
				If Trim(cboDefApproval.Text) <> "" Then
					qgUsers.Rows(e.RowIndex).Cells("Approval").Value = Strings.Left(cboDefApproval.Text, 1)
				Else
					qgUsers.Rows(e.RowIndex).Cells("Approval").Value = ""
				End If
				_IsProgChange = False
		End Select
		' Programmatic default writes return early above, so only user edits reach this line.
		If Not _isloading Then _DirtyGrid = True
	End Sub

	Private Sub qgUsers_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles qgUsers.ColumnWidthChanged
	End Sub

	Private Sub qgUsers_Dirty(ByVal Reason As String) Handles qgUsers.Dirty
	End Sub

	Private Sub qgUsers_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles qgUsers.RowEnter
		' Any row entered, including the new-row line, enables all three grid buttons.
		If _MyMode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.ModeInspect Then Exit Sub
		_LastGridRow = e.RowIndex
		SetGridButtons(2)
	End Sub

	Private Sub tsbMoveUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbMoveUp.Click
		Dim Index As Integer
		Dim RowNum1 As Integer
		Dim RowNum2 As Integer
		Dim NewRow1 As New DataGridViewRow
		Dim NewRow2 As New DataGridViewRow

		Try
			' Commits any pending cell edit so it is included in the swap. A failure to commit is
			' ignored and the swap goes on.
			qgUsers.EndEdit()
		Catch ex As Exception
		End Try
		'Verify MoveUp is valid
		If qgUsers.RowIndex = 0 OrElse qgUsers.RowIndex = qgUsers.RowCount - 1 Then Exit Sub
		RowNum1 = qgUsers.RowIndex
		RowNum2 = qgUsers.RowIndex - 1
		' Both rows are copied before any cell is written, so the first assignment in the loop
		' does not overwrite values still needed for the second.
		NewRow1 = CloneGridRowWithValues(qgUsers.Rows(RowNum1))
		NewRow2 = CloneGridRowWithValues(qgUsers.Rows(RowNum2))
		'Swap rows
		For Index = 0 To NewRow1.Cells.Count - 1
			qgUsers.Rows(RowNum2).Cells(Index).Value = NewRow1.Cells(Index).Value
			qgUsers.Rows(RowNum1).Cells(Index).Value = NewRow2.Cells(Index).Value
		Next
		' Keeps the moved row selected. For example, after rows 3 and 2 are swapped the cursor is
		' on row 2, so repeated clicks keep moving the same user up.
		qgUsers.GoToRow(RowNum2)
	End Sub

#End Region

End Class
