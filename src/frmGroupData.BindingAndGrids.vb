' Binds one group record and its user and route lists to the form's controls, and tracks a dirty
' flag that the navigation and save commands check. BindData reads the current item of
' __bindingSource. In add mode it binds the controls to that creation record; in other modes it
' maps the record to an update copy and binds most controls to that copy instead. In both cases it
' fills _DTGridUser and _DTGridRoutes from the record's child lists. FormatGrids defines the
' columns that show those tables, using lookup combo columns. Change handlers set _DirtyFields,
' the row buttons swap values between neighbouring grid rows, and the record buttons offer save,
' discard or cancel before moving the binding source.
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.BaseClasses
Imports TELTANORNetRestClients.DTO
Imports TELTANORNetRestClients.Client
Imports TELTANORNetRestClients.Controller
Imports TELTANORNetRestClients.DTO.HRSPay

Partial Class frmGroupData
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the controls and both grid tables from __bindingSource.Current. Any exception stops
    ''' the filling part-way and is reported through DisplayStatus rather than thrown to the caller.
    ''' </summary>
    Private Sub BindData()
        Try
            ' Bind the cboPeers data control to the source
            ' Only bind if the form is inspect or edit mode
            If _MyMode <> TELTANOREnumerations.DATA_FORM_MODE.ADD_MODE Then
                With cboPeers
                    .DataSource = __bindingSource
                    .DisplayMember = "GroupId"
                    .ValueMember = "GroupId"
                    ' _oldGroupValue keeps the group ID that was selected when binding happened.
                    ' If the combo has no selection, SelectedValue is Nothing, ToString throws,
                    ' and the Catch takes over.
                    _oldGroupValue = .SelectedValue.ToString
                End With
            End If

            ' Bind directly to the record source only in add mode.
            If _MyMode = TELTANOREnumerations.DATA_FORM_MODE.ADD_MODE Then
                ' Bind the group data controls that require a record source
                txtGroup.DataBindings.Add(New Binding("Text", __bindingSource, "GroupID", True))
                ' A control can hold only one binding per property, and a second Add for the same
                ' property throws ArgumentException. So BindData expects the controls to have no
                ' earlier bindings, or it ends in the Catch.
                txtName.DataBindings.Add(New Binding("Text", __bindingSource, "Name", True))
                txtNameAbbr.DataBindings.Add(New Binding("Text", __bindingSource, "NameAbbr", True))
                cboDeftQueue.DataBindings.Add(New Binding("SelectedValue", __bindingSource, "QueueId", True))
                chkDisableGlobalBeg.DataBindings.Add(New Binding("Checked", __bindingSource, "MiscFlag01", True))
                chkDisableGlobalEnd.DataBindings.Add(New Binding("Checked", __bindingSource, "MiscFlag02", True))

                ' If Current is not a HrwfGroupForCreationDto, TryCast yields Nothing and the
                ' first loop below throws, so neither grid gets filled.
                Dim groupRecord As HrwfGroupForCreationDto = TryCast(__bindingSource.Current, HrwfGroupForCreationDto)

                ' Bind the grids
                ' First, the User Group
                If _DTGridUser.Columns.Count = 0 Then
                    ' The schema is built only while the table has no columns, so whichever branch
                    ' runs first fixes the column types for later calls.
                    _DTGridUser.Columns.Add("UserID")
                    _DTGridUser.Columns.Add("MiscFlag01", GetType(Boolean))
                    _DTGridUser.Columns.Add("QueueId")
                    _DTGridUser.Columns.Add("MiscFlag02", GetType(Boolean))
                    _DTGridUser.Columns.Add("MiscFlag03", GetType(Boolean))
                    _DTGridUser.Columns.Add("MiscFlag04", GetType(Boolean))
                    ' Typed as Integer so the view sort is numeric: 2 comes before 10, whereas a
                    ' string column would put "10" first.
                    _DTGridUser.Columns.Add("Sequence", GetType(Integer))
                End If
                ' Add the row
                Dim _tmpRow As DataRow
                For Each userRecord As HrwfUserGroupGForCreationDto In groupRecord.HrwfUserGroup
                    _tmpRow = _DTGridUser.NewRow
                    ' Trailing spaces are trimmed because a combo cell's value must exactly equal
                    ' a Value in _DTUsers to display.
                    _tmpRow("UserID") = userRecord.UserId.TrimEnd()
                    _tmpRow("MiscFlag01") = userRecord.MiscFlag01
                    _tmpRow("QueueId") = userRecord.QueueId
                    _tmpRow("MiscFlag02") = userRecord.MiscFlag02
                    _tmpRow("MiscFlag03") = userRecord.MiscFlag03
                    _tmpRow("MiscFlag04") = userRecord.MiscFlag04
                    _tmpRow("Sequence") = userRecord.SeqNo
                    _DTGridUser.Rows.Add(_tmpRow)
                Next
                ' The grid has no Sequence column, so this hidden value only sets the row order of
                ' the default view.
                _DTGridUser.DefaultView.Sort = "Sequence asc"
                ' Binding a DataTable shows its DefaultView, so the sort set above applies to the
                ' grid.
                qgUserGroup.DataSource = _DTGridUser
                If _DTGridUser.Rows.Count = 0 Then qgUserGroup.RemoveRow(0)

                ' Group Routes Grid
                If _DTGridRoutes.Columns.Count = 0 Then
                    _DTGridRoutes.Columns.Add("RouteID")
                    _DTGridRoutes.Columns.Add("FunctionId")
                End If
                For Each funcRoute As HrwfFuncRouteForCreationDto In groupRecord.HrwfFuncRoute
                    _tmpRow = _DTGridRoutes.NewRow
                    _tmpRow("RouteID") = funcRoute.RouteId
                    _tmpRow("FunctionId") = funcRoute.FunctionId
                    _DTGridRoutes.Rows.Add(_tmpRow)
                Next
                qgGrpRoutes.DataSource = _DTGridRoutes
                If _DTGridRoutes.Rows.Count = 0 Then qgGrpRoutes.RemoveRow(0)
            Else
                ' Creating a work copy (e.g. clipboard) is not implemented in this primary form.
                '   So use mapper to add record and save it to the update DTO 
                Dim updateRecord As HrwfGroupForUpdateDto = MapRecordToUpdateDTO(DirectCast(__bindingSource.Current, HrwfGroupDto))
                ' The update copy gets its own BindingSource so controls can bind to its
                ' properties by name; its Current is updateRecord.
                __updateBindingSource = New BindingSource With {.DataSource = updateRecord}

                ' Bind the group data controls that require a record source
                txtGroup.DataBindings.Add(New Binding("Text", __bindingSource, "GroupID", True))
                ' From here on only txtGroup reads from __bindingSource; the other five controls
                ' read and write the update copy.
                txtName.DataBindings.Add(New Binding("Text", __updateBindingSource, "Name", True))
                txtNameAbbr.DataBindings.Add(New Binding("Text", __updateBindingSource, "NameAbbr", True))
                cboDeftQueue.DataBindings.Add(New Binding("SelectedValue", __updateBindingSource, "QueueId", True))
                chkDisableGlobalBeg.DataBindings.Add(New Binding("Checked", __updateBindingSource, "MiscFlag01", True))
                chkDisableGlobalEnd.DataBindings.Add(New Binding("Checked", __updateBindingSource, "MiscFlag02", True))

                ' TryCast normally succeeds here because __updateBindingSource was just built
                ' around an HrwfGroupForUpdateDto.
                Dim groupRecord As HrwfGroupForUpdateDto = TryCast(__updateBindingSource.Current, HrwfGroupForUpdateDto)

                ' Bind the grids
                ' First, the User Group
                If _DTGridUser.Columns.Count = 0 Then
                    _DTGridUser.Columns.Add("UserID")
                    _DTGridUser.Columns.Add("MiscFlag01", GetType(Boolean))
                    _DTGridUser.Columns.Add("QueueId")
                    _DTGridUser.Columns.Add("MiscFlag02", GetType(Boolean))
                    _DTGridUser.Columns.Add("MiscFlag03", GetType(Boolean))
                    _DTGridUser.Columns.Add("MiscFlag04", GetType(Boolean))
                    ' Without a type this column is a String. If this branch creates the schema,
                    ' no sort is applied and the rows keep the order of the update list.
                    _DTGridUser.Columns.Add("Sequence")
                End If
                ' Add the row
                Dim _tmpRow As DataRow
                For Each userRecord As HrwfUserGroupGForUpdateDto In groupRecord.HrwfUserGroup
                    _tmpRow = _DTGridUser.NewRow
                    _tmpRow("UserID") = userRecord.UserId.TrimEnd()
                    _tmpRow("MiscFlag01") = userRecord.MiscFlag01
                    _tmpRow("QueueId") = userRecord.QueueId
                    _tmpRow("MiscFlag02") = userRecord.MiscFlag02
                    _tmpRow("MiscFlag03") = userRecord.MiscFlag03
                    _tmpRow("MiscFlag04") = userRecord.MiscFlag04
                    _tmpRow("Sequence") = userRecord.SeqNo
                    _DTGridUser.Rows.Add(_tmpRow)
                Next
                qgUserGroup.DataSource = _DTGridUser

                ' Group Routes Grid
                If _DTGridRoutes.Columns.Count = 0 Then
                    _DTGridRoutes.Columns.Add("RouteID")
                    _DTGridRoutes.Columns.Add("FunctionId")
                End If
                For Each funcRoute As HrwfFuncRouteForUpdateDto In groupRecord.HrwfFuncRoute
                    _tmpRow = _DTGridRoutes.NewRow
                    _tmpRow("RouteID") = funcRoute.RouteId
                    _tmpRow("FunctionId") = funcRoute.FunctionId
                    _DTGridRoutes.Rows.Add(_tmpRow)
                Next
                qgGrpRoutes.DataSource = _DTGridRoutes
            End If

        Catch ex As Exception
            ' The record is only partly shown; the status says why.
            DisplayStatus(ex.Message)
        End Try

        ' Binding the controls above raises CheckedChanged, SelectedValueChanged and
        ' CellValueChanged, and their handlers set this flag. It has to be cleared last. It is
        ' also cleared after a binding error.
        _DirtyFields = False
    End Sub

    ''' <summary>
    ''' Builds the grid columns by hand and maps each one to a column of the DataTables filled in
    ''' BindData. Each call appends another set of columns, so it runs once per grid.
    ''' </summary>
    Private Sub FormatGrids()
        ' UserGroup Grid
        With qgUserGroup
            ' With auto-generation off, only the columns added below appear. Table columns without
            ' a grid column, such as Sequence, stay hidden.
            .AutoGenerateColumns = False

            ' User ID column
            Dim _userIdColumn As New DataGridViewComboBoxColumn()
            With _userIdColumn
                .Name = "UserID"
                .HeaderText = "User ID"
                ' A cell value that does not match any Value in the lookup table makes the grid
                ' raise DataError, and the empty DataError handlers absorb it.
                .DataSource = _DTUsers
                .DisplayMember = "Description"
                .ValueMember = "Value"
            End With
            .Columns.Add(_userIdColumn)
            ' DataPropertyName links this column to the "UserID" column of _DTGridUser. The link
            ' is made after Add, by looking the column up by name.
            .Columns("UserID").DataPropertyName = "UserID"

            ' Primary Flag
            Dim _primaryFlagColumn As New DataGridViewCheckBoxColumn()
            With _primaryFlagColumn
                .Name = "Primary"
                .HeaderText = "Primary Flag"
            End With
            .Columns.Add(_primaryFlagColumn)
            ' The check box columns are bound to the Boolean MiscFlag columns. In the grid they
            ' are labelled Primary, Implied Queue, Change Authority and Delete Authority.
            .Columns("Primary").DataPropertyName = "MiscFlag01"

            ' Queue ID 1
            Dim _queueID1Column As New DataGridViewComboBoxColumn()
            With _queueID1Column
                .Name = "QueueID1"
                .HeaderText = "Queue ID"
                .DataSource = _DTQueueID1
                .DisplayMember = "Description"
                .ValueMember = "Value"
            End With
            .Columns.Add(_queueID1Column)
            .Columns("QueueID1").DataPropertyName = "QueueId"

            ' Implied Queue Flag
            Dim _impliedQueueColumn As New DataGridViewCheckBoxColumn()
            With _impliedQueueColumn
                .Name = "ImpliedQueue"
                .HeaderText = "Implied Queue Flag"
            End With
            .Columns.Add(_impliedQueueColumn)
            .Columns("ImpliedQueue").DataPropertyName = "MiscFlag02"

            ' Change Authority
            Dim _changeAuthColumn As New DataGridViewCheckBoxColumn()
            With _changeAuthColumn
                .Name = "ChangeAuthority"
                .HeaderText = "Change Authority"
            End With
            .Columns.Add(_changeAuthColumn)
            .Columns("ChangeAuthority").DataPropertyName = "MiscFlag03"

            ' Delete Authority
            Dim _deleteAuthColumn As New DataGridViewCheckBoxColumn()
            With _deleteAuthColumn
                .Name = "DeleteAuthority"
                .HeaderText = "Delete Authority"
            End With
            .Columns.Add(_deleteAuthColumn)
            .Columns("DeleteAuthority").DataPropertyName = "MiscFlag04"
        End With

        ' Group Routes Grid
        With qgGrpRoutes
            ' The route grid follows the same pattern: two lookup combo columns over _DTRoute and
            ' _DTFunction, with their values stored in the RouteID and FunctionId table columns.
            .AutoGenerateColumns = False

            ' Route ID
            Dim _routeIdColumn As New DataGridViewComboBoxColumn()
            With _routeIdColumn
                .Name = "RouteID"
                .HeaderText = "Route ID"
                .DataSource = _DTRoute
                .DisplayMember = "Description"
                .ValueMember = "Value"
            End With
            .Columns.Add(_routeIdColumn)
            .Columns("RouteID").DataPropertyName = "RouteID"

            ' Function ID
            Dim _functionIdColumn As New DataGridViewComboBoxColumn()
            With _functionIdColumn
                .Name = "FunctionID"
                .HeaderText = "Function ID"
                .DataSource = _DTFunction
                .DisplayMember = "Description"
                .ValueMember = "Value"
            End With
            .Columns.Add(_functionIdColumn)
            .Columns("FunctionID").DataPropertyName = "FunctionID"

        End With
    End Sub

    ''' <summary>
    ''' A single flag switches the six header controls and both grids between read-only and editable
    ''' together.
    ''' </summary>
    Private Sub ToggleDataControlEdit(booEditable As Boolean)
        ' Toggle the editable property of the data controls
        txtGroup.Editable = booEditable
        txtName.Editable = booEditable
        txtNameAbbr.Editable = booEditable
        cboDeftQueue.Editable = booEditable
        chkDisableGlobalBeg.Editable = booEditable
        chkDisableGlobalEnd.Editable = booEditable
        qgGrpRoutes.Editable = booEditable
        qgUserGroup.Editable = booEditable
    End Sub

    ''' <summary>
    ''' Runs when the form is first displayed. The form is activated before SetFormMode applies the
    ''' mode.
    ''' </summary>
    Private Sub frmGroupData_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Activate()
        SetFormMode()
    End Sub

    Private Sub tsbClear_Click(sender As Object, e As EventArgs) Handles tsbClear.Click
        ClearForm()
    End Sub

    Private Sub tsmClear_Click(sender As Object, e As EventArgs) Handles tsmClear.Click
        ClearForm()
    End Sub

    Private Sub qgRoutes_CellValueChanged(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles qgGrpRoutes.CellValueChanged
        ' Route edits count as changes only while _mainForm.ProgMode is True, whereas any
        ' user-grid edit always counts.
        If _mainForm.ProgMode Then _DirtyFields = True
    End Sub

    ''' <summary>
    ''' Because a handler is attached, the grid does not show its default error dialog for values
    ''' that fail to parse or match a lookup.
    ''' </summary>
    Private Sub qgRoutes_DataError(ByVal sender As Object, ByVal e As DataGridViewDataErrorEventArgs) Handles qgGrpRoutes.DataError
    End Sub

    Private Sub qgUserGroup_CellValueChanged(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles qgUserGroup.CellValueChanged
        ' Setting cell values in code also raises this event, so the row-move swaps mark the form
        ' dirty.
        _DirtyFields = True
    End Sub

    Private Sub UserDataRcvd()
        Dim booStatus As Boolean
        Try
            booStatus = True
        Catch
        End Try

        If booStatus Then
            Select Case _MyMode
                Case TELTANOREnumerations.DATA_FORM_MODE.ADD_MODE
                    ' No add mode
                Case TELTANOREnumerations.DATA_FORM_MODE.EDIT_MODE
            End Select
        End If
    End Sub

    Private Sub qgUserGroup_DataError(ByVal sender As Object, ByVal e As DataGridViewDataErrorEventArgs) Handles qgUserGroup.DataError
    End Sub

    Private Sub qgUserGroup_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles qgUserGroup.KeyPress
        ' _IsInUserGrid is set when a key or mouse click reaches the user grid, and cleared when
        ' focus or the mouse leaves it.
        _IsInUserGrid = True
    End Sub

    Private Sub qgUserGroup_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles qgUserGroup.LostFocus
        ' Commits any cell still being edited to _DTGridUser when focus leaves the grid, so the
        ' value is not left pending in the editor.
        qgUserGroup.EndEdit()
        _IsInUserGrid = False
    End Sub

    Private Sub qgUserGroup_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles qgUserGroup.MouseClick
        _IsInUserGrid = True
    End Sub

    Private Sub qgUserGroup_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles qgUserGroup.MouseLeave
        _IsInUserGrid = False
    End Sub

    Private Sub qgGrpRoutes_LostFocus(sender As Object, e As EventArgs) Handles qgGrpRoutes.LostFocus
        qgGrpRoutes.EndEdit()
    End Sub

    ''' <summary>
    ''' Swaps the current user-grid row's values with the row above it, then moves the selection up
    ''' with them.
    ''' </summary>
    Private Sub cmdGridRowUp_Click(sender As Object, e As EventArgs) Handles tsbMoveUp.Click
        Dim i As Integer
        Dim _tmpRowWorkCopy As New DataGridViewRow

        Dim _tmpRowToCopy As New DataGridViewRow

        Try
            qgUserGroup.EndEdit()
        Catch ex As Exception
        End Try

        ' If not the first row then

        If qgUserGroup.RowIndex <> 0 AndAlso qgUserGroup.RowIndex <> qgUserGroup.RowCount - 1 Then
            ' This runs only when the current row is neither the first nor the last. With RowCount
            ' 5, rows 1 to 3 can move up and rows 0 and 4 cannot.
            Dim _targetRow As Integer = qgUserGroup.RowIndex
            Dim _sourceRow As Integer = qgUserGroup.RowIndex - 1

            ' Both rows are copied before any cell is written. Otherwise the second assignment in
            ' the loop would read a value that had already been overwritten.
            _tmpRowWorkCopy = CloneGridRowWithValues(qgUserGroup.Rows(_targetRow))

            _tmpRowToCopy = CloneGridRowWithValues(qgUserGroup.Rows(_sourceRow))

            ' Now copy stored values back to grid.
            For i = 0 To _tmpRowWorkCopy.Cells.Count - 1
                ' Example: with row 2 current, row 1 receives row 2's values and row 2 receives
                ' row 1's, cell by cell in column order.
                qgUserGroup.Rows(_sourceRow).Cells(i).Value = _tmpRowWorkCopy.Cells(i).Value
                qgUserGroup.Rows(_targetRow).Cells(i).Value = _tmpRowToCopy.Cells(i).Value
            Next

            ' The selection follows the moved values to the row above.
            qgUserGroup.GoToRow(_sourceRow)

        End If
    End Sub

    ''' <summary>
    ''' Same swap for the route grid. Its value changes mark the form dirty only when
    ''' _mainForm.ProgMode is True.
    ''' </summary>
    Private Sub cmdGridRowUp2_Click(sender As Object, e As EventArgs) Handles tsbMoveUp2.Click
        Dim i As Integer
        Dim _tmpRowWorkCopy As New DataGridViewRow

        Dim _tmpRowToCopy As New DataGridViewRow

        Try
            qgGrpRoutes.EndEdit()
        Catch ex As Exception
        End Try

        ' If not the first row then

        If qgGrpRoutes.RowIndex <> 0 AndAlso qgGrpRoutes.RowIndex <> qgGrpRoutes.RowCount - 1 Then
            Dim _targetRow As Integer = qgGrpRoutes.RowIndex
            Dim _sourceRow As Integer = qgGrpRoutes.RowIndex - 1

            _tmpRowWorkCopy = CloneGridRowWithValues(qgGrpRoutes.Rows(_targetRow))

            _tmpRowToCopy = CloneGridRowWithValues(qgGrpRoutes.Rows(_sourceRow))

            ' Now copy stored values back to grid.
            For i = 0 To _tmpRowWorkCopy.Cells.Count - 1
                qgGrpRoutes.Rows(_sourceRow).Cells(i).Value = _tmpRowWorkCopy.Cells(i).Value
                qgGrpRoutes.Rows(_targetRow).Cells(i).Value = _tmpRowToCopy.Cells(i).Value
            Next

            qgGrpRoutes.GoToRow(_sourceRow)
        End If
    End Sub

    ''' <summary>
    ''' Swaps the current user-grid row's values with the row below it, then moves the selection
    ''' down.
    ''' </summary>
    Private Sub cmdGridRowDown_Click(sender As Object, e As EventArgs) Handles tsbMoveDown.Click
        Dim i As Integer
        Dim _tmpRowWorkCopy As New DataGridViewRow

        Dim _tmpRowToCopy As New DataGridViewRow

        Try
            qgUserGroup.EndEdit()
        Catch ex As Exception
        End Try

        ' If not the last row then
        If qgUserGroup.RowIndex <> qgUserGroup.Rows.Count - 1 AndAlso qgUserGroup.RowIndex <> qgUserGroup.RowCount - 2 Then
            ' The last two rows are excluded. When both counts are 5, rows 0 to 2 can move down,
            ' and rows 3 and 4 cannot.
            Dim _targetRow As Integer = qgUserGroup.RowIndex
            Dim _sourceRow As Integer = qgUserGroup.RowIndex + 1

            _tmpRowWorkCopy = CloneGridRowWithValues(qgUserGroup.Rows(_targetRow))

            _tmpRowToCopy = CloneGridRowWithValues(qgUserGroup.Rows(_sourceRow))

            ' Now copy stored values back to row.
            For i = 0 To _tmpRowWorkCopy.Cells.Count - 1
                qgUserGroup.Rows(_targetRow).Cells(i).Value = _tmpRowToCopy.Cells(i).Value
                qgUserGroup.Rows(_sourceRow).Cells(i).Value = _tmpRowWorkCopy.Cells(i).Value
            Next

            ' _sourceRow is the row below, which now holds the values that were moved.
            qgUserGroup.GoToRow(_sourceRow)
        End If
    End Sub

    ''' <summary>
    ''' Same downward swap for the route grid, with the same limit on the last two rows.
    ''' </summary>
    Private Sub cmdGridRowDown2_Click(sender As Object, e As EventArgs) Handles tsbMoveDown2.Click
        Dim i As Integer
        Dim _tmpRowWorkCopy As New DataGridViewRow

        Dim _tmpRowToCopy As New DataGridViewRow

        Try
            qgGrpRoutes.EndEdit()
        Catch ex As Exception
        End Try

        ' If not the last row then
        If qgGrpRoutes.RowIndex <> qgGrpRoutes.Rows.Count - 1 AndAlso qgGrpRoutes.RowIndex <> qgGrpRoutes.RowCount - 2 Then
            Dim _targetRow As Integer = qgGrpRoutes.RowIndex
            Dim _sourceRow As Integer = qgGrpRoutes.RowIndex + 1

            _tmpRowWorkCopy = CloneGridRowWithValues(qgGrpRoutes.Rows(_targetRow))

            _tmpRowToCopy = CloneGridRowWithValues(qgGrpRoutes.Rows(_sourceRow))

            ' Now copy stored values back to row.
            For i = 0 To _tmpRowWorkCopy.Cells.Count - 1
                qgGrpRoutes.Rows(_targetRow).Cells(i).Value = _tmpRowToCopy.Cells(i).Value
                qgGrpRoutes.Rows(_sourceRow).Cells(i).Value = _tmpRowWorkCopy.Cells(i).Value
            Next

            qgGrpRoutes.GoToRow(_sourceRow)
        End If
    End Sub

    Private Sub cmdGridRowRemove_Click(sender As Object, e As EventArgs) Handles tsbDelete.Click
        ' Removes the current row unless it is the grid's new-row placeholder. The form is marked
        ' dirty in either case.
        If Not qgUserGroup.Rows(qgUserGroup.RowIndex).IsNewRow Then qgUserGroup.RemoveRow(qgUserGroup.RowIndex)
        _DirtyFields = True
    End Sub

    Private Sub cmdGridRowRemove2_Click(sender As Object, e As EventArgs) Handles tsbDelete2.Click
        If Not qgGrpRoutes.Rows(qgGrpRoutes.RowIndex).IsNewRow Then qgGrpRoutes.RemoveRow(qgGrpRoutes.RowIndex)
        _DirtyFields = True
    End Sub

    Private Sub cboDeftQueue_SelectedValueChanged(sender As Object, e As EventArgs) Handles cboDeftQueue.SelectedValueChanged
        ' Binding in BindData raises this event too, which is why BindData clears the flag at its
        ' end.
        _DirtyFields = True
    End Sub

    Private Sub chkDisableGlobalBeg_CheckedChanged(sender As Object, e As EventArgs) Handles chkDisableGlobalBeg.CheckedChanged
        _DirtyFields = True
    End Sub

    Private Sub chkDisableGlobalEnd_CheckedChanged(sender As Object, e As EventArgs) Handles chkDisableGlobalEnd.CheckedChanged
        _DirtyFields = True
    End Sub

    Private Sub tmrStatus_Tick(sender As Object, e As EventArgs) Handles tmrStatus.Tick
        ' Each tick refreshes the date and time shown in the status area.
        UpdateDateTimeInfo()
    End Sub

    Private Sub tmrRotate_Tick(sender As Object, e As EventArgs) Handles tmrRotate.Tick
        ' Each tick forces tslGroup to repaint.
        tslGroup.Invalidate()
    End Sub

    Private Sub tsmClose_Click(sender As Object, e As EventArgs) Handles tsmClose.Click
        DoClose(sender)
    End Sub

    ''' <summary>
    ''' Moves to the last record. In edit mode with pending changes it first asks whether to save,
    ''' discard or cancel. _IsBusy blocks a second navigation while this one runs.
    ''' </summary>
    Private Sub tsbLast_Click(sender As Object, e As EventArgs) Handles tsbLast.Click, tsmLast.Click
        If Not _IsBusy Then
            _IsBusy = True
            Try
                ' Validation errors from child controls are ignored here. Field rules are checked
                ' later by ValidateFields, and only on the Yes path.
                Me.ValidateChildren()
            Catch ex As Exception
            End Try

            ' Check to see if the fields are dirty (Do a SaveChanges . . . Msgbox)
            If IsAnythingDirty() And _MyMode = TELTANOREnumerations.DATA_FORM_MODE.EDIT_MODE Then
                ' The prompt appears only in edit mode. VB's And is not short-circuit, so
                ' IsAnythingDirty is evaluated even in add mode.
                Dim _result As DialogResult
                _result = MessageBox.Show("You have unsaved changes in this form. Do you want to save them before moving to another record?", "Save Dialog", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)

                If _result = DialogResult.No Then
                    ' No: the record moves and the dirty flag is cleared.
                    __bindingSource.MoveLast()
                    _DirtyFields = False
                ElseIf _result = DialogResult.Cancel Then
                    _IsBusy = False
                    ' Cancel: the form stays on the current record and keeps its changes.
                    Exit Sub
                ElseIf _result = DialogResult.Yes Then
                    ' Save the information for the current record
                    ' Save the data
                    If ValidateFields() Then
                        ' Yes: the move happens only if validation and SaveData both succeed. If
                        ' validation fails, nothing moves and the flag stays set.
                        _IsBusy = False
                        If Not SaveData() Then
                            _IsBusy = False
                            Exit Sub
                        Else
                            __bindingSource.MoveLast()
                            _DirtyFields = False
                        End If
                    End If
                End If
            Else
                ' With no pending edits, or outside edit mode, the form moves without asking.
                __bindingSource.MoveLast()
                _DirtyFields = False
            End If
            ' Releases the guard on every path that does not exit early. The early exits release
            ' it themselves.
            _IsBusy = False
        End If
    End Sub

    ''' <summary>
    ''' Same prompt and save flow as the Last handler, but moves with MoveFirst.
    ''' </summary>
    Private Sub tsbFirst_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbFirst.Click, tsmFirst.Click
        If Not _IsBusy Then
            _IsBusy = True
            Try
                Me.ValidateChildren()
            Catch ex As Exception
            End Try

            ' Check to see if the fields are dirty (Do a SaveChanges . . . Msgbox)
            If IsAnythingDirty() And _MyMode = TELTANOREnumerations.DATA_FORM_MODE.EDIT_MODE Then
                Dim _result As DialogResult
                _result = MessageBox.Show("You have unsaved changes in this form. Do you want to save them before moving to another record?", "Save Dialog", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)

                If _result = DialogResult.No Then
                    ' On the first record MoveFirst leaves the position unchanged, and the flag is
                    ' still cleared.
                    __bindingSource.MoveFirst()
                    _DirtyFields = False
                ElseIf _result = DialogResult.Cancel Then
                    _IsBusy = False
                    Exit Sub
                ElseIf _result = DialogResult.Yes Then
                    ' Save the information for the current record
                    ' Save the data
                    If ValidateFields() Then
                        _IsBusy = False
                        If Not SaveData() Then
                            _IsBusy = False
                            Exit Sub
                        Else
                            __bindingSource.MoveFirst()
                            _DirtyFields = False
                        End If
                    End If
                End If
            Else
                __bindingSource.MoveFirst()
                _DirtyFields = False
            End If
            _IsBusy = False
        End If
    End Sub

    ''' <summary>
    ''' Same flow as the Last handler, moving with MoveNext.
    ''' </summary>
    Private Sub tsbNext_Click(sender As Object, e As EventArgs) Handles tsbNext.Click, tsmNext.Click
        If Not _IsBusy Then
            _IsBusy = True
            Try
                Me.ValidateChildren()
            Catch ex As Exception
            End Try

            ' Check to see if the fields are dirty (Do a SaveChanges . . . Msgbox)
            If IsAnythingDirty() And _MyMode = TELTANOREnumerations.DATA_FORM_MODE.EDIT_MODE Then
                Dim _result As DialogResult
                _result = MessageBox.Show("You have unsaved changes in this form. Do you want to save them before moving to another record?", "Save Dialog", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)

                If _result = DialogResult.No Then
                    ' On the last record BindingSource keeps its position, so nothing moves, but
                    ' the changes are treated as discarded.
                    __bindingSource.MoveNext()
                    _DirtyFields = False
                ElseIf _result = DialogResult.Cancel Then
                    _IsBusy = False
                    Exit Sub
                ElseIf _result = DialogResult.Yes Then
                    ' Save the information for the current record
                    ' Save the data
                    If ValidateFields() Then
                        _IsBusy = False
                        If Not SaveData() Then
                            _IsBusy = False
                            Exit Sub
                        Else
                            __bindingSource.MoveNext()
                            _DirtyFields = False
                        End If
                    End If
                End If
            Else
                __bindingSource.MoveNext()
                _DirtyFields = False
            End If
            _IsBusy = False
        End If
    End Sub

    ''' <summary>
    ''' Same flow as the Last handler, moving with MovePrevious. On the first record the position
    ''' does not change.
    ''' </summary>
    Private Sub tsbPrevious_Click(sender As Object, e As EventArgs) Handles tsbPrevious.Click, tsmPrevious.Click
        If Not _IsBusy Then
            _IsBusy = True
            Try
                Me.ValidateChildren()
            Catch ex As Exception
            End Try

            ' Check to see if the fields are dirty (Do a SaveChanges . . . Msgbox)
            If IsAnythingDirty() And _MyMode = TELTANOREnumerations.DATA_FORM_MODE.EDIT_MODE Then
                Dim _result As DialogResult
                _result = MessageBox.Show("You have unsaved changes in this form. Do you want to save them before moving to another record?", "Save Dialog", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)

                If _result = DialogResult.No Then
                    __bindingSource.MovePrevious()
                    _DirtyFields = False
                ElseIf _result = DialogResult.Cancel Then
                    _IsBusy = False
                    Exit Sub
                ElseIf _result = DialogResult.Yes Then
                    ' Save the information for the current record
                    ' Save the data
                    If ValidateFields() Then
                        _IsBusy = False
                        If Not SaveData() Then
                            _IsBusy = False
                            Exit Sub
                        Else
                            __bindingSource.MovePrevious()
                            _DirtyFields = False
                        End If
                    End If
                End If
            Else
                __bindingSource.MovePrevious()
                _DirtyFields = False
            End If
            _IsBusy = False
        End If
    End Sub

    ''' <summary>
    ''' Leaves the closing decision to DoClose, which also serves the menu Close item.
    ''' </summary>
    Private Sub tsbClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbClose.Click
        DoClose(sender)
    End Sub

    ''' <summary>
    ''' The flag is set while saving and cleared after, so a failed save leaves the next close asking.
    ''' </summary>
    Private Sub tsbSaveClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbSaveClose.Click, tsmSaveClose.Click
        _SaveClose = True
        If ValidateFields() Then
            ' The form closes only after a successful save. A failed validation or save leaves it
            ' open with its changes.
            If SaveData() Then CloseForm(sender)
        End If
        _SaveClose = False
    End Sub

    Private Sub tsbSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbSave.Click, tsmSave.Click
        ' The result of SaveData is not used here, so a failed save just leaves the form as it
        ' was.
        If ValidateFields() Then SaveData()
    End Sub

End Class
