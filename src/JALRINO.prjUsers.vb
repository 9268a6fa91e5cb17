' Handles the user maintenance form's events. These include reordering and deleting rows in the
' groups and queues grids, stepping through records of a binding source, routing save, close,
' print and clear commands, and raising dirty flags whenever a control changes. Navigation is
' guarded by _IsBusy and, in updating mode, by ShouldNavigate, which can save or cancel before the
' move. Loading is split into three parts (fields, group grid and queue grid), each setting its
' own done flag. Only when AllLoadsDone sees all three set are the flags and dirty markers reset
' and the grids' saved layouts restored. GridValCheck scans the queue grid and reports the first
' missing required value in the status label.
Option Explicit On
Option Strict On

Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.Databases

Partial Friend Class frmUserData
    Inherits System.Windows.Forms.Form

	#Region " ================== Parameters =================== "
	' Standard parameters

	' Omit this if a suppoting form not connecting to the database.

	#End Region
	#Region " ================= User Related Code ================== "
	''' <summary>
	''' Swaps the current row's cell values with the row above and moves the selection with them, so
	''' the row objects stay in place and only their contents trade places. The top row and the last
	''' row are left alone. For example, with RowIndex 3 and RowCount 6, rows 3 and 2 exchange
	''' values and row 2 becomes current.
	''' </summary>
	Private Sub cmdGridRowUp_Click(sender As Object, e As EventArgs) Handles tsbMoveUp.Click
		' Move a particular row up in the grid.
		Dim intCounter As Integer
		Dim intRowFrom As Integer, intRowTo As Integer
		Dim r1 As New DataGridViewRow
		Dim r2 As New DataGridViewRow

		' Commits any cell still being edited so its typed value is what gets copied; any failure
		' here is ignored and the swap goes ahead.
		Try
			qgGroups.EndEdit()
		Catch ex As Exception
		End Try

		If qgGroups.RowIndex <> 0 AndAlso qgGroups.RowIndex <> qgGroups.RowCount - 1 Then
			intRowFrom = qgGroups.RowIndex
			intRowTo = qgGroups.RowIndex - 1
			' Both rows are copied before either is overwritten, because writing the upper row
			' first would otherwise lose values still needed for the lower one.
			r1 = CloneGridRowWithValues(qgGroups.Rows(intRowFrom))
			r2 = CloneGridRowWithValues(qgGroups.Rows(intRowTo))
			' Both rows belong to the same grid, so r1's cell count matches r2's and each index
			' addresses the same column in both.
			For intCounter = 0 To r1.Cells.Count - 1
				qgGroups.Rows(intRowTo).Cells(intCounter).Value = r1.Cells(intCounter).Value
				qgGroups.Rows(intRowFrom).Cells(intCounter).Value = r2.Cells(intCounter).Value
			Next
			qgGroups.GoToRow(intRowTo)
		End If
	End Sub
	''' <summary>
	''' Same upward swap as cmdGridRowUp_Click, applied to the queues grid.
	''' </summary>
	Private Sub cmdGridRowUp2_Click(sender As Object, e As EventArgs) Handles tsbMoveUp2.Click
		' Move a particular row up in the grid.
		Dim intCounter As Integer
		Dim intRowFrom As Integer, intRowTo As Integer
		Dim r1 As New DataGridViewRow
		Dim r2 As New DataGridViewRow

		Try
			qgQueues.EndEdit()
		Catch ex As Exception
		End Try

		If qgQueues.RowIndex <> 0 AndAlso qgQueues.RowIndex <> qgQueues.RowCount - 1 Then
			intRowFrom = qgQueues.RowIndex
			intRowTo = qgQueues.RowIndex - 1
			r1 = CloneGridRowWithValues(qgQueues.Rows(intRowFrom))
			r2 = CloneGridRowWithValues(qgQueues.Rows(intRowTo))
			For intCounter = 0 To r1.Cells.Count - 1
				qgQueues.Rows(intRowTo).Cells(intCounter).Value = r1.Cells(intCounter).Value
				qgQueues.Rows(intRowFrom).Cells(intCounter).Value = r2.Cells(intCounter).Value
			Next
			qgQueues.GoToRow(intRowTo)
		End If
	End Sub
	''' <summary>
	''' Swaps the current row's values with the row below and follows it with the selection. Two
	''' checks block the move: the current row must not be the last row, and it must not be the row
	''' just above it, so nothing is ever swapped into the last row. With RowCount 5, RowIndex 2
	''' swaps with row 3, while RowIndex 3 or 4 does nothing.
	''' </summary>
	Private Sub cmdGridRowDown_Click(sender As Object, e As EventArgs) Handles tsbMoveDown.Click
		' Move the currently selected row down in the grid.
		Dim intCounter As Integer
		Dim intRowFrom As Integer, intRowTo As Integer
		Dim r1 As New DataGridViewRow
		Dim r2 As New DataGridViewRow

		Try
			qgGroups.EndEdit()
		Catch ex As Exception
		End Try

		If qgGroups.RowIndex <> qgGroups.Rows.Count - 1 Then
			If qgGroups.RowIndex <> qgGroups.RowCount - 2 Then
				intRowFrom = qgGroups.RowIndex
				intRowTo = qgGroups.RowIndex + 1
				r1 = CloneGridRowWithValues(qgGroups.Rows(intRowFrom))
				r2 = CloneGridRowWithValues(qgGroups.Rows(intRowTo))
				For intCounter = 0 To r1.Cells.Count - 1
					qgGroups.Rows(intRowFrom).Cells(intCounter).Value = r2.Cells(intCounter).Value
					qgGroups.Rows(intRowTo).Cells(intCounter).Value = r1.Cells(intCounter).Value
				Next
				qgGroups.GoToRow(intRowTo)
			End If
		End If
	End Sub
	''' <summary>
	''' Same downward swap as cmdGridRowDown_Click, applied to the queues grid.
	''' </summary>
	Private Sub cmdGridRowDown2_Click(sender As Object, e As EventArgs) Handles tsbMoveDown2.Click
		' Move the currently selected row down in the grid.
		Dim intCounter As Integer
		Dim intRowFrom As Integer, intRowTo As Integer
		Dim r1 As New DataGridViewRow
		Dim r2 As New DataGridViewRow

		Try
			qgQueues.EndEdit()
		Catch ex As Exception
		End Try

		If qgQueues.RowIndex <> qgQueues.Rows.Count - 1 Then
			If qgQueues.RowIndex <> qgQueues.RowCount - 2 Then
				intRowFrom = qgQueues.RowIndex
				intRowTo = qgQueues.RowIndex + 1
				r1 = CloneGridRowWithValues(qgQueues.Rows(intRowFrom))
				r2 = CloneGridRowWithValues(qgQueues.Rows(intRowTo))
				For intCounter = 0 To r1.Cells.Count - 1
					qgQueues.Rows(intRowFrom).Cells(intCounter).Value = r2.Cells(intCounter).Value
					qgQueues.Rows(intRowTo).Cells(intCounter).Value = r1.Cells(intCounter).Value
				Next
				qgQueues.GoToRow(intRowTo)
			End If
		End If
	End Sub
	''' <summary>
	''' A row that reports IsNewRow is never removed, and _DirtyFields is set whether or not a row
	''' was removed.
	''' </summary>
	Private Sub cmdGridRowRemove_Click(sender As Object, e As EventArgs) Handles tsbDelete.Click
		' Remove the currently selected row.
		If Not qgGroups.Rows(qgGroups.RowIndex).IsNewRow Then
			qgGroups.RemoveRow(qgGroups.RowIndex)
		End If
		_DirtyFields = True
	End Sub
	Private Sub cmdGridRowRemove2_Click(sender As Object, e As EventArgs) Handles tsbDelete2.Click
		' Remove the currently selected row.
		If Not qgQueues.Rows(qgQueues.RowIndex).IsNewRow Then
			qgQueues.RemoveRow(qgQueues.RowIndex)
		End If
		_DirtyFields = True
	End Sub
	Private Sub tmrStatus_Tick(sender As Object, e As EventArgs) Handles tmrStatus.Tick
		' Update the date/time group of labels at the bottom of the form
		UpdateDateTimeInfo()
	End Sub
	''' <summary>
	''' Repaints the status label on every tick so it is redrawn even when its text has not changed.
	''' </summary>
	Private Sub tmrRotate_Tick(sender As Object, e As EventArgs) Handles tmrRotate.Tick
		tslUser.Invalidate()
	End Sub
	Private Sub tsmClose_Click(sender As Object, e As EventArgs) Handles tsmClose.Click
		' Close this particular data form.
		DoClose(sender)
	End Sub
	#End Region
	#Region " =============== Browsing Navigation Code ================ "
	''' <summary>
	''' _IsBusy stops a second navigation click from starting while one is in progress. It is
	''' cleared here only after a move. Whenever ShouldNavigate returns False it has already cleared
	''' the flag itself, so a refused move does not leave navigation locked.
	''' </summary>
	Private Sub tsbLast_Click(sender As Object, e As EventArgs) Handles tsbLast.Click, tsmLast.Click
		' Last
		If Not _IsBusy Then
			_IsBusy = True
			If ShouldNavigate() Then
				' We can do the last operation
				Me.__bindingSource.MoveLast()
				_IsBusy = False

			End If
		End If
	End Sub
	''' <summary>
	''' Same guarded pattern as tsbLast_Click, moving to the first record.
	''' </summary>
	Private Sub tsbFirst_Click(sender As Object, e As EventArgs) Handles tsbFirst.Click, tsmFirst.Click
		' First
		If Not _IsBusy Then
			_IsBusy = True
			If ShouldNavigate() Then
				' We can do the first operation
				Me.__bindingSource.MoveFirst()
				_IsBusy = False

			End If
		End If
	End Sub
	''' <summary>
	''' Same guarded pattern as tsbLast_Click, moving to the next record.
	''' </summary>
	Private Sub tsbNext_Click(sender As Object, e As EventArgs) Handles tsbNext.Click, tsmNext.Click
		' Next
		If Not _IsBusy Then
			_IsBusy = True
			If ShouldNavigate() Then
				' We can do the next operation
				Me.__bindingSource.MoveNext()
				_IsBusy = False

			End If
		End If
	End Sub
	''' <summary>
	''' Same guarded pattern as tsbLast_Click, moving to the previous record.
	''' </summary>
	Private Sub tsbPrevious_Click(sender As Object, e As EventArgs) Handles tsbPrevious.Click, tsmPrevious.Click
		' Previous
		If Not _IsBusy Then
			_IsBusy = True
			If ShouldNavigate() Then
				' We can do the previous operation
				Me.__bindingSource.MovePrevious()
				_IsBusy = False

			End If
		End If
	End Sub
	''' <summary>
	''' Decides whether the binding source may move off the current record. Outside updating mode
	''' the answer is always True. In updating mode pending edits are committed first, and if
	''' anything is dirty the user chooses. Yes saves and allows the move only when SaveData
	''' succeeds, No allows it without saving, and any other answer refuses it.
	''' </summary>
	Private Function ShouldNavigate() As Boolean
		Dim bolReturn As Boolean = True
		If _MyMode <> TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.FORM_MODE_UPDATING Then
			' We can always navigate outside the updating mode.
			Return bolReturn
		Else
			' Pushes the current edit into the update binding source before IsAnythingDirty is
			' asked, so a change still sitting in a control is counted.
			Me.__updateBindingSource.EndEdit()
			If IsAnythingDirty() Then
				Select Case MsgBox("You have unsaved changes on this screen. Do you want to save them?", _
								   CType(MsgBoxStyle.Question + MsgBoxStyle.ApplicationModal + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel, MsgBoxStyle), _
								   "Save Dialog")
					Case MsgBoxResult.Yes
						' Save data here
						_IsBusy = False
						' The move proceeds only if the save reports success; a failed save keeps
						' the user on this record.
						Return SaveData()
					Case MsgBoxResult.No
						' Exchanging must be handled by other procedures.
						Return True

					' Any other result, including Cancel, keeps the current record and releases
					' the busy flag.
					Case Else	' Cancel here
						_IsBusy = False
						Return False

				End Select

			Else
				Return bolReturn

			End If
		End If
	End Function
	#End Region
	#Region " ================ Close Dialog ================ "
	Private Sub tsbClose_Click(sender As Object, e As EventArgs) Handles tsbClose.Click
		' Close this particular data form.
		DoClose(sender)
	End Sub
	#End Region
	#Region " ================ Save Dialog ================ "
	''' <summary>
	''' _SaveClose is true only during this validate, save and close sequence and is cleared
	''' afterwards whether or not the form closed. The form closes only when validation and the save
	''' both succeed.
	''' </summary>
	Private Sub tsmSaveClose_Click(sender As Object, e As EventArgs) Handles tsmSaveClose.Click, tsbSaveClose.Click
		' Save form data and close the form.
		_SaveClose = True
		If ValidateFields() Then
			If SaveData() Then
				Me.Close()
			End If
		End If
		_SaveClose = False
	End Sub
	Private Sub tsbSave_Click(sender As Object, e As EventArgs) Handles tsmSave.Click, tsbSave.Click
		' Save form data
		SaveData()
	End Sub
	#End Region
	#Region " ============== Print Code ================= "
	Private Sub tsbPrintForm_Click(sender As Object, e As EventArgs) Handles tsbPrintForm.Click
		' Prints the data form.
		PrintForm()
	End Sub
	Private Sub tsmPrint_Click(sender As Object, e As EventArgs) Handles tsmPrint.Click
		' Prints the data form.
		PrintForm()
	End Sub
	#End Region
	#Region " ============ Clear Form Code ============= "
	Private Sub ClearTtsmClear_Click(sender As Object, e As EventArgs) Handles tsmClear.Click
		' Clears the form.
		ClearForm()
	End Sub
	Private Sub tsbClear_Click(sender As Object, e As EventArgs) Handles tsbClear.Click
		' Clears the form.
		ClearForm()
	End Sub
	#End Region
	#Region " =========== Helper Code =========== "
	''' <summary>
	''' Activates this form as soon as the pointer enters any of these toolbar or menu items.
	''' </summary>
	Private Sub tsbPrintForm_MouseEnter(sender As Object, e As EventArgs) _
	Handles tsbSave.MouseEnter, tsbSaveClose.MouseEnter, _
	tsbClose.MouseEnter, tsbFirst.MouseEnter, tsbPrevious.MouseEnter, _
	tsbNext.MouseEnter, tsbLast.MouseEnter, tsbPrintForm.MouseEnter, _
	tsmFile.MouseEnter, tsmNavigation.MouseEnter
		Me.Activate()
	End Sub
	#End Region
	#Region " ================== Grid Group Code ====================== "
	Private Sub qgGroups_ColumnWidthChanged(sender As Object, e As DataGridViewColumnEventArgs)
	End Sub
	#End Region
	#Region " ================== Grid Queue Code ====================== "
	Private Sub qgQueues_ColumnWidthChanged(sender As Object, e As DataGridViewColumnEventArgs)
	End Sub
	#End Region
	#Region " ================ Control Specific Event Handlers =============== "
	Private Sub cboUser_SelectedValueChanged(sender As Object, e As EventArgs) Handles cboUser.SelectedValueChanged
		' While an add is finishing, or while the field is locked and its binding follows the
		' record shown, the value is set by code and must not mark the form dirty.
		If Not _FinishingAdd AndAlso cboUser.Editable Then
			' Just to avoid the user pressing a navigation key while
			' finishing the add operation.
			_DirtyFields = True
		End If
	End Sub
	''' <summary>
	''' These change handlers mark the fields dirty on any change, whether typed by the user or set
	''' by code; AllLoadsDone clears the flag once a full load finishes.
	''' </summary>
	Private Sub cboNotifyMethod_SelectedValueChanged(sender As Object, e As EventArgs) Handles cboNotifyMethod.SelectedValueChanged
		_DirtyFields = True
	End Sub
	Private Sub qdatAbsenceEndDate_ValueChanged(sender As Object, e As EventArgs) Handles qdatAbsenceEndDate.ValueChanged
		_DirtyFields = True
	End Sub
	Private Sub txtNotifyAddress_TextChanged(sender As Object, e As EventArgs) Handles txtNotifyAddress.TextChanged
		_DirtyFields = True
	End Sub
	''' <summary>
	''' Changes made in Browsing mode are ignored; in other modes any cell change marks the group
	''' grid dirty. When a GroupID is chosen, the row's ChangeAuthority and DeleteAuthority cells
	''' take the current state of chkChangeReq and chkDeleteReq.
	''' </summary>
	Private Sub qgGroups_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles qgGroups.CellValueChanged
		' Set the dirty flags so we know the grids have changed.
		If EntryPoint._mainForm.ProgMode <> Program_Modes.Browsing Then
			Select Case qgGroups.Columns(e.ColumnIndex).Name
				Case "GroupID"
					' This is repeated down in the edit section too, in case other People are selected.
					qgGroups.Rows(e.RowIndex).Cells("ChangeAuthority").Value = chkChangeReq.Checked
					qgGroups.Rows(e.RowIndex).Cells("DeleteAuthority").Value = chkDeleteReq.Checked
				Case "QueueID"
			End Select
			_DirtyGridGroup = True
		End If
	End Sub
	''' <summary>
	''' Outside Browsing mode any cell change marks the queue grid dirty.
	''' </summary>
	Private Sub qgQueues_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles qgQueues.CellValueChanged
		' Set the dirty flags so we know the grids have changed.
		If EntryPoint._mainForm.ProgMode <> Program_Modes.Browsing Then
			Select Case qgQueues.Columns(e.ColumnIndex).Name
				Case "QueueID"

			End Select
			_DirtyGridQueue = True
		End If
	End Sub
	Private Sub qgQueues_ValidateCell(Row As Integer, Column As Integer, Value As String, Cancel As Boolean) Handles qgQueues.ValidateCell
		Select Case qgQueues.Columns(Column).Name
			Case "QueueID"

		End Select
	End Sub
	Private Sub qgGroups_ValidateCell(Row As Integer, Column As Integer, Value As String, Cancel As Boolean) Handles qgGroups.ValidateCell
		Select Case qgGroups.Columns(Column).Name
			Case "GroupID"
			Case "QueueID"

		End Select
	End Sub
	Private Sub qgGroups_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles qgGroups.DataError

	End Sub
	Private Sub qgGroups_Dirty(Reason As String) Handles qgGroups.Dirty

	End Sub
	Private Sub qgQueues_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles qgQueues.DataError

	End Sub
	Private Sub qgQueues_Dirty(Reason As String) Handles qgQueues.Dirty

	End Sub
	#End Region
	#Region " ================ Checkboxes ================= "
	Private Sub chkChgLog_CheckedChanged(sender As Object, e As EventArgs) Handles chkChgLog.CheckedChanged
		_DirtyFields = True
	End Sub
	Private Sub chkAbsent_CheckedChanged(sender As Object, e As EventArgs) Handles chkAbsent.CheckedChanged
		_DirtyFields = True
	End Sub
	Private Sub chkAbsentNotify_CheckedChanged(sender As Object, e As EventArgs) Handles chkAbsentNotify.CheckedChanged
		_DirtyFields = True
	End Sub
	Private Sub chkSuperUser_CheckedChanged(sender As Object, e As EventArgs) Handles chkSuperUser.CheckedChanged
		_DirtyFields = True
	End Sub
	Private Sub chkChangeReq_CheckedChanged(sender As Object, e As EventArgs) Handles chkChangeReq.CheckedChanged
		_DirtyFields = True
	End Sub
	Private Sub chkDeleteReq_CheckedChanged(sender As Object, e As EventArgs) Handles chkDeleteReq.CheckedChanged
		_DirtyFields = True
	End Sub
	Private Sub chkMaintUsers_CheckedChanged(sender As Object, e As EventArgs) Handles chkMaintUsers.CheckedChanged
		_DirtyFields = True
	End Sub
	Private Sub chkMaintGroups_CheckedChanged(sender As Object, e As EventArgs) Handles chkMaintGroups.CheckedChanged
		_DirtyFields = True
	End Sub
	Private Sub chkMaintQueues_CheckedChanged(sender As Object, e As EventArgs) Handles chkMaintQueues.CheckedChanged
		_DirtyFields = True
	End Sub
	Private Sub chkMaintNodes_CheckedChanged(sender As Object, e As EventArgs) Handles chkMaintNodes.CheckedChanged
		_DirtyFields = True
	End Sub
	Private Sub chkMaintRules_CheckedChanged(sender As Object, e As EventArgs) Handles chkMaintRules.CheckedChanged
		_DirtyFields = True
	End Sub
	Private Sub chkMaintRoutes_CheckedChanged(sender As Object, e As EventArgs) Handles chkMaintRoutes.CheckedChanged
		_DirtyFields = True
	End Sub
	#End Region
	#Region " ================ Load Helpers =================== "
	''' <summary>
	''' The fields and the two grids finish loading separately, each setting its own done flag. Only
	''' when all three are set does this return True. It then clears them for the next load, along
	''' with the three dirty flags, so change events raised while filling the controls do not count
	''' as unsaved edits. With fields and groups done but queues pending, it returns False and
	''' leaves every flag as it is.
	''' </summary>
	Private Function AllLoadsDone() As Boolean
		If _LoadDoneFields And _
		   _LoadDoneGroup And _
		   _LoadDoneQueue Then
			_LoadDoneGroup = False
			_LoadDoneFields = False
			_LoadDoneQueue = False
			_DirtyFields = False
			_DirtyGridGroup = False
			_DirtyGridQueue = False
			Return True
		Else
			Return False
		End If
	End Function
	#End Region
	#Region " ================ Update Helpers =================== "
	''' <summary>
	''' Same all-three check for the update pass; the update flags are cleared on success, but the
	''' dirty flags are left alone.
	''' </summary>
	Private Function AllUpdatesDone() As Boolean
		If _UpdateDoneFields And _
		   _UpdateDoneGroup And _
		   _UpdateDoneQueue Then
			_UpdateDoneGroup = False
			_UpdateDoneFields = False
			_UpdateDoneQueue = False
			Return True
		Else
			Return False
		End If
	End Function
	#End Region
	#Region " ================ Show Helpers =================== "
	''' <summary>
	''' Shows the given user. In AddFrom mode the label and both selection boxes are cleared;
	''' otherwise the label shows the user and cboPeers selects the matching entry. It then marks
	''' the field part of the load done. When the grids are also done, it restores their saved
	''' layouts and releases FormHolding.
	''' </summary>
	Friend Sub ShowUser(usr As GLDSYS.M_REQ_USER)
		If EntryPoint._mainForm.ProgMode = Program_Modes.AddFrom Then
			Me.tslUser.Text = ""

			' INPUT: We clear the fields.
			cboUser.SelectedItem = Nothing
			' _ChangingPeer is true only while this code sets the cboPeers selection.
			_ChangingPeer = True
			Me.cboPeers.SelectedItem = Nothing
			_ChangingPeer = False
		Else
			Me.tslUser.Text = getDisplayedUser(usr)
			Me.tslUser.Invalidate()

			' INPUT: We can proceed normally
			_ChangingPeer = True
			' FindStringExact returns -1 when the user is not listed, which leaves cboPeers with no
			' selection; a longer id that starts with this one is not taken for it.
			cboPeers.SelectedIndex = cboPeers.FindStringExact(usr.RqusUser.ToString)
			_ChangingPeer = False

		End If
		_LoadDoneFields = True
		If AllLoadsDone() Then
			' Restore the form's grid settings.
			TELTANORSystem.TELTANORNetBase.SaveCustomSettings.LoadGridSettings(qgGroups, True, False, False, "frmUserqgGroups")
			TELTANORSystem.TELTANORNetBase.SaveCustomSettings.LoadGridSettings(qgQueues, True, False, False, "frmUserqgQueues")
			FormHolding(False)
		End If

		' Until _CompletedLoad is set, each call also calls ShowForm.
		If Not _CompletedLoad Then
			ShowForm(Nothing)
		End If
	End Sub
	#End Region
	#Region "=========== Group DataGridView Checks ========"
	''' <summary>
	''' Checks the queue grid row by row and returns False at the first row missing a queue owner,
	''' notification or approval value. On a failure it writes the matching message to the status
	''' label, releases FormHolding and focuses the grid, so only the first problem found is
	''' reported. For example, if row 0 has an owner but an empty notification, the label reads
	''' "Notification is a required Queues field." and later rows are not checked.
	''' </summary>
	Private Function GridValCheck() As Boolean
		Dim row As DataGridViewRow
		Dim IsOK As Boolean = True

		For Each row In Me.qgQueues.Rows
			Try
				' A blank QueueID2 ends the scan. In Visual Basic a string compared with Nothing
				' is compared with the empty string, so an all-space id counts as blank. A missing
				' value throws on ToString and also ends the loop.
				If Trim(row.Cells("QueueID2").Value.ToString) = Nothing Then
					Exit For
				End If
			Catch ex As Exception
				Exit For
			End Try

			Try
				' Each required cell fails on either a missing value or an empty string, and an
				' exception while reading it is treated the same as a missing value.
				If row.Cells("queueownder").Value Is Nothing OrElse row.Cells("queueownder").Value.ToString = "" Then
					Me.tslUser.Text = "Queue Owner is a required Queues field."
					IsOK = False
					FormHolding(False)
					qgQueues.Focus()
					Exit For
				End If
			Catch ex As Exception
				Me.tslUser.Text = "Queue Owner is a required Queues field."
				IsOK = False
				FormHolding(False)
				qgQueues.Focus()
				Exit For
			End Try

			Try
				If row.Cells("QueueNotification").Value Is Nothing OrElse row.Cells("QueueNotification").Value.ToString = "" Then
					Me.tslUser.Text = "Notification is a required Queues field."
					IsOK = False
					FormHolding(False)
					qgQueues.Focus()
					Exit For
				End If
			Catch ex As Exception
				Me.tslUser.Text = "Notification is a required Queues field."
				IsOK = False
				FormHolding(False)
				qgQueues.Focus()
				Exit For
			End Try

			Try
				If row.Cells("Approval").Value Is Nothing OrElse row.Cells("Approval").Value.ToString = "" Then
					Me.tslUser.Text = "Approval is a required Queues field."
					IsOK = False
					FormHolding(False)
					qgQueues.Focus()
					Exit For
				End If
			Catch ex As Exception
				Me.tslUser.Text = "Approval is a required Queues field."
				IsOK = False
				FormHolding(False)
				qgQueues.Focus()
				Exit For
			End Try
		Next

		For Each row In Me.qgGroups.Rows
			Try
				If Trim(row.Cells("GroupID").Value.ToString) = Nothing Then
					Exit For
				End If
			Catch ex As Exception
				Exit For
			End Try
		Next

		Return IsOK

	End Function
#End Region
End Class
