' Drives a rule maintenance form: toolbar and menu commands save, close, print and move through
' the records in __bindingSource, and the grid and account controls show the current record. In
' update mode each record shown is copied by MapRecordToUpdateDTO into a separate update object in
' __updateBindingSource, so edits go to the copy and not to the listed record. Key presses, grid
' edits, deletes and binding events set the shared __isDirty flag, and closing the form or picking
' another rule in cboPeers checks it first. The variable filter combo narrows the variables
' offered in the grid, and navigation resets it to the full list first.
Option Strict On
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORNetRestClients
Imports TELTANORNetRestClients.DTO.HRSPay
Imports TELTANORNetRestClients.DTO.HRSPay.Hrrq


Partial Public Class frmRulesData
    Inherits System.Windows.Forms.Form

#Region "Private Methods"

    ''' <summary>
    ''' Each icon is fetched by key and turned into a bitmap; the keys named in the tooltips are
    ''' only text here, and nothing in this method binds them. The delete and move buttons get
    ''' images but no tooltips.
    ''' </summary>
    Private Sub SetupToolbar()

        'Set the ToolTipText and Image Properties for all the toolbar buttons (on the standard toolbar)
        tsbSave.ToolTipText = "Save [F9]"
        tsbSave.Image = TELTANORGlobal.GetTELTANORIcon("icoDISJ24").ToBitmap()
        tsbClose.ToolTipText = "Close [F12]"
        tsbClose.Image = TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap()
        tsbSaveClose.ToolTipText = "Save and Close [Ctrl + F9]"
        tsbSaveClose.Image = TELTANORGlobal.GetTELTANORIcon("icoFOLDERANDDISK24").ToBitmap()
        tsbPrintForm.ToolTipText = "Print this Form [F11]"
        tsbPrintForm.Image = TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap()
        tsbFirst.ToolTipText = "First Route [Shift + F5]"
        tsbFirst.Image = TELTANORGlobal.GetTELTANORIcon("icoSTART24").ToBitmap()
        tsbNext.ToolTipText = "Next Route [F6]"
        tsbNext.Image = TELTANORGlobal.GetTELTANORIcon("icoNEXT24").ToBitmap()
        tsbPrevious.ToolTipText = "Previous Route [F5]"
        tsbPrevious.Image = TELTANORGlobal.GetTELTANORIcon("icoPREVIOUS24").ToBitmap()
        tsbLast.ToolTipText = "Last Route [Shift + F6]"
        tsbLast.Image = TELTANORGlobal.GetTELTANORIcon("icoLAST24").ToBitmap()
        tsbClear.ToolTipText = "Clear Fields [F4]"
        tsbClear.Image = TELTANORGlobal.GetTELTANORIcon("icoERASE24").ToBitmap()
        tsbDelete.Image = TELTANORGlobal.GetTELTANORIcon("icoERASE24").ToBitmap()
        tsbMoveUp.Image = TELTANORGlobal.GetTELTANORIcon("icoMOVEROWUP24").ToBitmap()
        tsbMoveDown.Image = TELTANORGlobal.GetTELTANORIcon("icoMOVEROWDOWN24").ToBitmap()

    End Sub

    ''' <summary>
    ''' Replaces any earlier manager in __ssManager with a new one bound to this form, then sets it
    ''' to the double strip layout.
    ''' </summary>
    Private Sub SetUpStatusStrips()

        __ssManager = New TELTANORStatusStripManager(Me)

        'Set up status strips
        __ssManager.SetUpStatusStrips(True, True, True, False, True, True, True, True, True,
                                      TELTANOREnumerations.TELTANORStatusStripMode.Double, TELTANOREnumerations.DATA_FORM_MODE.UpdateMode)


    End Sub

#End Region

#Region "Toolbar event handlers"

    ''' <summary>
    ''' All four save commands, on the toolbar and in the menu, are switched off while SaveData runs
    ''' so a second click cannot start another save, and they come back on whatever SaveData
    ''' returns.
    ''' </summary>
    Private Sub tsbSave_Click(sender As Object, e As EventArgs) Handles tsbSave.Click, tsmSave.Click

        tsbSave.Enabled = False
        tsmSave.Enabled = False
        tsmSaveClose.Enabled = False
        tsbSaveClose.Enabled = False
        SaveData()
        tsbSave.Enabled = True
        tsmSave.Enabled = True
        tsmSaveClose.Enabled = True
        tsbSaveClose.Enabled = True

    End Sub

    ''' <summary>
    ''' The form closes only when SaveData reports success; on failure it stays open with the edits
    ''' still in place.
    ''' </summary>
    Private Sub tsbSaveClose_Click(sender As Object, e As EventArgs) Handles tsbSaveClose.Click, tsmSaveClose.Click

        If SaveData() Then
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' ShouldNavigate decides whether the move goes ahead. The variable filter is reset to the full
    ''' list first, so the record moved to sees every variable in its grid.
    ''' </summary>
    Private Sub tsbFirst_Click(sender As Object, e As EventArgs) Handles tsbFirst.Click, tsmFirst.Click

        If ShouldNavigate() Then
            ClearVariableListFilterInGrid()
            __bindingSource.MoveFirst()
        End If

    End Sub

    Private Sub tsbPrevious_Click(sender As Object, e As EventArgs) Handles tsbPrevious.Click, tsmPrevious.Click

        If ShouldNavigate() Then
            ClearVariableListFilterInGrid()
            ' Bounds check: at position 0 the click does nothing rather than moving before the
            ' first record.
            If Me.__bindingSource.Position > 0 Then
                __bindingSource.MovePrevious()
            End If
        End If

    End Sub

    Private Sub tsbNext_Click(sender As Object, e As EventArgs) Handles tsbNext.Click, tsmNext.Click

        If ShouldNavigate() Then
            ClearVariableListFilterInGrid()
            ' With Count 5 the positions run 0 to 4, so MoveNext runs only while Position is below
            ' 4.
            If Me.__bindingSource.Position < Me.__bindingSource.Count - 1 Then
                __bindingSource.MoveNext()
            End If

        End If

    End Sub

    Private Sub tsbLast_Click(sender As Object, e As EventArgs) Handles tsbLast.Click, tsmLast.Click

        If ShouldNavigate() Then
            ClearVariableListFilterInGrid()
            __bindingSource.MoveLast()
        End If

    End Sub

    Private Sub tsbPrintForm_Click(sender As Object, e As EventArgs) Handles tsbPrintForm.Click, tsmPrint.Click

        ' Any print error is ignored and the form stays as it was.
        On Error Resume Next

        TELTANORFormPrinter.PrintForm(Me, True, True)

    End Sub

    Private Sub tsbClose_Click(sender As Object, e As EventArgs) Handles tsbClose.Click, tsmClose.Click

        On Error Resume Next

        Me.Close()

    End Sub

#End Region

#Region "Form level Event Handlers"

    ''' <summary>
    ''' Outcomes: No closes without saving, Cancel keeps the form, and Yes closes only when SaveData
    ''' returns True.
    ''' </summary>
    Private Sub frmHrwfRulesData_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        'handle dirty data
        If __isDirty Then
            Dim response As MsgBoxResult = MsgBox("You have unsaved changes on this screen. Do you want to save them before closing?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, "Save Dialog")
            ' Cancel keeps the form; Yes lets this close go ahead only when SaveData returns True.
            e.Cancel = response = MsgBoxResult.Cancel OrElse (response = MsgBoxResult.Yes AndAlso Not SaveData())
        End If

        ' A cancelled close leaves the binding sources and settings untouched, so the form keeps
        ' working.
        If e.Cancel Then Exit Sub

        ' From here each step runs even if an earlier one fails, so the layout is still saved and
        ' the main form is still told of the close. The grid key matches the one used when the
        ' layout is loaded.
        On Error Resume Next
        __bindingSource = Nothing
        __updateBindingSource = Nothing
        cboPeers.DataSource = Nothing
        SaveCustomSettings.SaveFormSettings(Me, "")
        SaveCustomSettings.SaveGridSettings(qgRules, True, True, False, "frmHrwfRulesData.qgRules")
        Me.Hide()
        EntryPoint._mainForm.DataFormClosed("Rules", __refreshMainGridOnClose)
    End Sub

    ''' <summary>
    ''' CurrentItemChanged fires when a property of the current item changes. Only create mode edits
    ''' the listed item directly; update mode edits the copy in __updateBindingSource, whose own
    ''' handler sets the flag.
    ''' </summary>
    Private Sub __bindingSource_CurrentItemChanged(sender As Object, e As EventArgs) Handles __bindingSource.CurrentItemChanged
        If __mode = DATA_FORM_MODE.CreateMode Then
            __isDirty = True
        End If

        UpdateFunctionTypesOnGrid()
    End Sub

    Private Sub __bindingSource_CurrentChanged(sender As Object, e As EventArgs) Handles __bindingSource.CurrentChanged
        ' A list left empty, as by a refresh that failed, has no record to show.
        If __bindingSource.Current Is Nothing Then Exit Sub
        ' Each account at index idx fills the control named cboAccount{idx+1}, so the first
        ' account goes to cboAccount1. Find with False looks only at direct children of
        ' tpAccounts.
        If __mode = DATA_FORM_MODE.CreateMode Then
            'set account boxes mask
            Dim accounts = CType(__bindingSource.Current, HrwfRuleForCreationDto).HrwfRuleAcct
            For idx = 0 To accounts.Count - 1
                CType(tpAccounts.Controls.Find(String.Format("cboAccount{0}", idx + 1), False)(0), TELTANORAccountClass).ClipText = accounts(idx).Acctclass
            Next idx

        ElseIf __mode = DATA_FORM_MODE.UpdateMode Then
            ' The status text is cleared for each record shown.
            DisplayStatus(String.Empty)
            ' GetType Is compares exact types, so any item whose type is not exactly HrwfRuleDto
            ' leaves the form unchanged.
            If __bindingSource.Current.GetType Is GetType(HrwfRuleDto) = False Then Exit Sub
            Dim holdRec As HrwfRuleDto = CType(__bindingSource.Current, HrwfRuleDto)
            ' Edits bind to this copy, so the record in the list keeps its values until a save.
            Dim newHoldRec = MapRecordToUpdateDTO(holdRec)

            ' The first record creates the update source; later records only swap its DataSource
            ' and keep the same instance.
            If __updateBindingSource Is Nothing Then
                __updateBindingSource = New BindingSource With {.DataSource = newHoldRec}
            Else
                __updateBindingSource.DataSource = newHoldRec
            End If
            ' Load the grid - this will make the current cell change.
            _dtGridDisplay.Rows.Clear()

            ' Grid rows are built from the copy's detail rows, each with a function type looked up
            ' from its variable.
            Dim _ruleForUpdate As HrwfRuleForUpdateDto = TryCast(__updateBindingSource.Current, HrwfRuleForUpdateDto)
            For Each item In _ruleForUpdate.HrwfRuleDet
                Dim row As DataRow = _dtGridDisplay.NewRow()
                row("Sequence") = item.SeqNo
                row("FunctionType") = GetFunctionTypeForVariable(item.Variable)
                row("Variable") = item.Variable
                row("Operator") = item.Operator
                row("LoValue") = item.LoValue
                row("HiValue") = item.HiValue
                _dtGridDisplay.Rows.Add(row)
            Next
            ' AcceptChanges marks the loaded rows as unchanged, so the table does not count them
            ' as edits.
            _dtGridDisplay.AcceptChanges()
            _dvVariables = New DataView(_dtGridDisplay)

            ' Puts the cursor on row 0 of column 2, the variable column; an error here, such as on
            ' an empty grid, is ignored.
            Try
                qgRules.CurrentCell = qgRules(2, 0)
                qgRules.GotoCell(2, 0, True)

            Catch ex As Exception
            End Try

            'set account boxes mask
            Dim accounts = CType(__updateBindingSource.DataSource, HrwfRuleForUpdateDto).HrwfRuleAcct
            For idx = 0 To accounts.Count - 1
                CType(tpAccounts.Controls.Find(String.Format("cboAccount{0}", idx + 1), False)(0), TELTANORAccountClass).ClipText = accounts(idx).Acctclass
            Next idx
            ' The flag is cleared last because loading the grid and the account controls above can
            ' raise change events that set it.
            __isDirty = False
        Else
            ' In any other mode the grid reads straight from the listed HrwfRuleDto, with values
            ' given in column order: sequence, function type, variable, operator, low and high
            ' value.
            _dtGridDisplay.Rows.Clear()
            For Each item In CType(__bindingSource.Current, HrwfRuleDto).HrwfRuleDet
                _dtGridDisplay.Rows.Add(item.SeqNo, GetFunctionTypeForVariable(item.Variable), item.Variable, item.Operator, item.LoValue, item.HiValue)
            Next
            ' Clearing first stops controls beyond this record's account count from keeping the
            ' previous record's values.
            ClearAccountMasks()
            'set account boxes mask - this applies for ViewMode
            Dim accounts = CType(__bindingSource.Current, HrwfRuleDto).HrwfRuleAcct
            For idx = 0 To accounts.Count - 1
                CType(tpAccounts.Controls.Find(String.Format("cboAccount{0}", idx + 1), False)(0), TELTANORAccountClass).ClipText = accounts(idx).Acctclass
            Next idx
        End If
        UpdateFunctionTypesOnGrid()
    End Sub

    Private Sub __updateBindingSource_CurrentItemChanged(sender As Object, e As EventArgs) Handles __updateBindingSource.CurrentItemChanged
        ' Only update mode marks edits to the copy as unsaved.
        If __mode = DATA_FORM_MODE.UpdateMode Then
            __isDirty = True
        End If

        UpdateFunctionTypesOnGrid()
    End Sub


    Private Sub cboPeers_Enter(sender As Object, e As EventArgs) Handles cboPeers.Enter
        ' The index recorded on entry is the one restored when the user cancels a change of rule.
        If __mode = DATA_FORM_MODE.UpdateMode Then __lastSelectedIdx = cboPeers.SelectedIndex
    End Sub


    ''' <summary>
    ''' Runs on SelectedValueChanged. No keeps the new pick and records it; Yes with a successful
    ''' save shows the picked rule again; Cancel or a failed save restores the old index.
    ''' </summary>
    Private Sub cboPeers_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cboPeers.SelectedValueChanged
        ' The value changes before the pick moves __bindingSource, so the rule being left and its
        ' edits are still on the form here. handleSelectionChange is cleared while the old index
        ' is restored, so that restore is not handled as a user choice.
        If handleSelectionChange AndAlso __mode = DATA_FORM_MODE.UpdateMode AndAlso __isDirty Then
            ' Any error while asking or restoring is ignored and the combo keeps whatever it
            ' shows.
            Try
                ' The text is taken before saving because the reload may change the indexes, and
                ' the rule is found again by name.
                Dim picked As String = cboPeers.Text
                Dim msgResult As MsgBoxResult = MsgBox("You have unsaved changes on this screen. Do you want to save them?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, "Save Dialog")
                If msgResult = MsgBoxResult.No Then
                    __lastSelectedIdx = cboPeers.SelectedIndex
                    Return
                ElseIf msgResult = MsgBoxResult.Yes AndAlso SaveData() Then
                    ' The save reloaded the list under the combo; the rule picked is shown again.
                    cboPeers.SelectedIndex = cboPeers.FindStringExact(picked)
                    __lastSelectedIdx = cboPeers.SelectedIndex
                    Return

                End If
                handleSelectionChange = False
                cboPeers.SelectedIndex = __lastSelectedIdx
                handleSelectionChange = True
            Catch ex As Exception
            End Try
        End If

    End Sub

    Private Sub txtId_Enter(sender As Object, e As EventArgs) Handles txtId.Enter, _
            txtName.Enter, txtNameAbbr.Enter, txtFlag1.Enter, txtFlag2.Enter, txtFlag3.Enter, txtFlag4.Enter, txtFlag5.Enter, txtFlag6.Enter, txtFlag7.Enter, txtFlag8.Enter, txtFlag9.Enter, txtFlag10.Enter
        'select all the text inside the text box when user tabs, clicks into textbox 
        On Error Resume Next
        ' All the text boxes listed share this handler; a sender that is not a TextBox is ignored.
        CType(sender, TextBox).SelectAll()

    End Sub

    Private Sub tsbClear_Click(sender As Object, e As EventArgs) Handles tsbClear.Click
        On Error Resume Next
        ' Only create mode clears: a new blank creation object replaces the data, and
        ' ResetBindings(False) refreshes the bound controls from it. Other modes do nothing here.
        If __mode = DATA_FORM_MODE.CreateMode Then
            With __bindingSource
                .DataSource = New HrwfRuleForCreationDto
                .ResetBindings(False)
            End With
            txtId.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Editable is switched on just for the assignment and then restored, so the value is written
    ''' whatever the control's current state.
    ''' </summary>
    Private Sub __updateBindingSource_CurrentChanged(sender As Object, e As EventArgs) Handles __updateBindingSource.CurrentChanged
        'clear account masks
        ClearAccountMasks()
        'set account boxes mask
        Dim accounts = CType(__updateBindingSource.DataSource, HrwfRuleForUpdateDto).HrwfRuleAcct
        For idx = 0 To accounts.Count - 1
            Dim acctCntl = CType(tpAccounts.Controls.Find(String.Format("cboAccount{0}", idx + 1), False)(0), TELTANORAccountClass)
            Dim wasEditable = acctCntl.Editable
            acctCntl.Editable = True
            acctCntl.ClipText = accounts(idx).Acctclass
            acctCntl.Editable = wasEditable
        Next idx
        UpdateFunctionTypesOnGrid()
    End Sub


    ''' <summary>
    ''' Any key, including arrows and Tab, marks the record as changed outside view mode.
    ''' </summary>
    Private Sub cboAccount10_KeyDown(sender As Object, e As KeyEventArgs) Handles cboAccount1.KeyDown,
                                                                                cboAccount2.KeyDown,
                                                                                cboAccount3.KeyDown,
                                                                                cboAccount4.KeyDown,
                                                                                cboAccount5.KeyDown,
                                                                                cboAccount6.KeyDown,
                                                                                cboAccount7.KeyDown,
                                                                                cboAccount8.KeyDown,
                                                                                cboAccount9.KeyDown,
                                                                                cboAccount10.KeyDown
        'set dirty flag
        If __mode <> DATA_FORM_MODE.ViewMode Then
            __isDirty = True
        End If

    End Sub


    ''' <summary>
    ''' The grid can reuse its editing controls, so each handler is removed before it is added;
    ''' otherwise it would be attached once more on every edit.
    ''' </summary>
    Private Sub qgRules_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles qgRules.EditingControlShowing
        On Error Resume Next
        If __mode = DATA_FORM_MODE.ViewMode Then Exit Sub
        ' The exact type decides the wiring: combo cells react to committed selections, text cells
        ' to key presses.
        If e.Control.GetType = GetType(DataGridViewComboBoxEditingControl) Then

            Dim cbo As DataGridViewComboBoxEditingControl = TryCast(e.Control, DataGridViewComboBoxEditingControl)
            ' Set the auto complete feature for combos
            cbo.AutoCompleteMode = AutoCompleteMode.SuggestAppend
            cbo.AutoCompleteSource = AutoCompleteSource.ListItems
            RemoveHandler cbo.SelectionChangeCommitted, AddressOf HandleVariableOrOperatorChanged
            AddHandler cbo.SelectionChangeCommitted, AddressOf HandleVariableOrOperatorChanged
        ElseIf e.Control.GetType = GetType(DataGridViewTextBoxEditingControl) Then
            Dim txt As DataGridViewTextBoxEditingControl = TryCast(e.Control, DataGridViewTextBoxEditingControl)
            RemoveHandler txt.KeyPress, AddressOf GridDataChanged
            AddHandler txt.KeyPress, AddressOf GridDataChanged
        End If

    End Sub

    ''' <summary>
    ''' Wired to key presses in grid text cells; outside view mode any key counts as a change.
    ''' </summary>
    Private Sub GridDataChanged(sender As Object, e As KeyPressEventArgs)
        If __mode <> DATA_FORM_MODE.ViewMode Then
            __isDirty = True
        End If
    End Sub

    Private Sub HandleVariableOrOperatorChanged(sender As Object, e As EventArgs)
        On Error Resume Next
        Dim currCombo As DataGridViewComboBoxEditingControl = CType(sender, DataGridViewComboBoxEditingControl)
        ' A selection in column 2 sets the function type in column 1 and, when the operator in
        ' column 3 is empty, defaults it to "EQ".
        If currCombo.SelectedIndex >= 0 Then
            If Me.qgRules.CurrentCell.ColumnIndex = 2 Then
                Dim selectedVariable As String = String.Empty
                ' When the selected item is not a HrrqVariableDto, the variable stays empty and
                ' the function type is looked up for an empty name.
                Dim varData As HrrqVariableDto = TryCast(currCombo.SelectedItem, HrrqVariableDto)
                If varData IsNot Nothing Then
                    selectedVariable = varData.VarName
                End If
                Me.qgRules.SetCellValue(1, Me.qgRules.CurrentRow.Index, GetFunctionTypeForVariable(selectedVariable))
                If Me.qgRules(3, qgRules.CurrentRow.Index).Value Is Nothing OrElse Me.qgRules(3, qgRules.CurrentRow.Index).Value.ToString = "" Then Me.qgRules.SetCellValue(3, Me.qgRules.CurrentRow.Index, "EQ")
            End If
        End If
        ' Any committed selection, in any column, sets the flag outside view mode and clears it in
        ' view mode.
        __isDirty = (__mode <> DATA_FORM_MODE.ViewMode)
    End Sub

    Private Sub frmHrwfRulesData_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        'if form load is finished or caught by another control, do control execution (so that Enter events can take effect)
        Static initializing As Boolean = True
        If initializing Then
            UpdateFunctionTypesOnGrid()
            ' Focus goes to the id box when it can be edited, otherwise to the name box.
            If txtId.Editable Then
                txtId.Focus()
            Else
                txtName.Focus()
            End If
            initializing = False
        End If

    End Sub

    Private Sub cmbFunctionTypeFilter_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cmbFunctionTypeFilter.SelectionChangeCommitted
        ' ShouldApplyVariableFilter gates the change; when it allows it, the variable list is
        ' replaced with the variables of the chosen function type and the grid reloads it.
        On Error Resume Next
        If Me.__mode = DATA_FORM_MODE.ViewMode Then Exit Sub
        If Not ShouldApplyVariableFilter() Then Return
        _filteredVariableList = GetVariablesForFunctionType(cmbFunctionTypeFilter.SelectedValue.ToString)
        LoadVariableListInGrid()

    End Sub

    Private Sub ClearVariableListFilterInGrid()
        On Error Resume Next
        If Me.__mode = DATA_FORM_MODE.ViewMode Then Exit Sub
        ' Index 0 is the unfiltered state, so when it is already selected nothing is reloaded.
        ' Setting the index in code does not raise SelectionChangeCommitted, so the list is
        ' reloaded here with an empty function type.
        If cmbFunctionTypeFilter.SelectedIndex = 0 Then Return
        cmbFunctionTypeFilter.SelectedIndex = 0
        _filteredVariableList = GetVariablesForFunctionType(String.Empty)
        LoadVariableListInGrid()

    End Sub

    Private Sub cmdGridRowUp_Click(sender As Object, e As EventArgs) Handles tsbMoveUp.Click
        ' Local Declarations
        Dim intCtr As Integer
        Dim intRowFrom As Integer
        Dim intRowTo As Integer
        Dim uRow As New DataGridViewRow
        Dim lRow As New DataGridViewRow

        ' Ensure we are at the end of the current cell in the grid (just in case)
        Try
            qgRules.EndEdit()
        Catch ex As Exception

        End Try

        ' Don't move first row up or last (blank) row down.

        ' Row up
        ' Can't move row up if row index = 0 (can't go up from first row) or if it is the last (blank) row.
        If qgRules.RowIndex <> 0 AndAlso qgRules.RowIndex <> qgRules.RowCount - 1 Then
            intRowFrom = qgRules.RowIndex
            intRowTo = qgRules.RowIndex - 1

            ' Copy The Rows
            uRow = modMain.CloneGridRowWithValues(qgRules.Rows(intRowFrom))
            lRow = modMain.CloneGridRowWithValues(qgRules.Rows(intRowTo))

            ' Move The Cell Data Up one slot
            For intCtr = 0 To uRow.Cells.Count - 1
                qgRules.Rows(intRowTo).Cells(intCtr).Value = uRow.Cells(intCtr).Value
                qgRules.Rows(intRowFrom).Cells(intCtr).Value = lRow.Cells(intCtr).Value
            Next
            qgRules.GoToRow(intRowTo)
        End If

    End Sub

    Private Sub cmdGridRowDown_Click(sender As Object, e As EventArgs) Handles tsbMoveDown.Click
        ' Local Declarations
        Dim intCtr As Integer
        Dim intRowFrom As Integer
        Dim intRowTo As Integer
        Dim uRow As New DataGridViewRow
        Dim lRow As New DataGridViewRow

        ' Ensure we are at the end of the current cell in the grid (just in case)
        Try
            qgRules.EndEdit()
        Catch ex As Exception

        End Try

        ' Don't move first row up or last (blank) row down.

        ' Row down
        ' Can't move row down if it is the last (blank) row or the last row with data (2nd last index).
        If qgRules.RowIndex <> qgRules.Rows.Count - 1 AndAlso qgRules.RowIndex <> qgRules.RowCount - 2 Then
            intRowFrom = qgRules.RowIndex
            intRowTo = qgRules.RowIndex + 1

            ' Copy The Rows
            uRow = modMain.CloneGridRowWithValues(qgRules.Rows(intRowFrom))
            lRow = modMain.CloneGridRowWithValues(qgRules.Rows(intRowTo))

            ' Move The Cell Data Down one slot
            For intCtr = 0 To uRow.Cells.Count - 1
                qgRules.Rows(intRowFrom).Cells(intCtr).Value = lRow.Cells(intCtr).Value
                qgRules.Rows(intRowTo).Cells(intCtr).Value = uRow.Cells(intCtr).Value
            Next
            qgRules.GoToRow(intRowTo)
        End If

    End Sub

    Private Sub cmdGridRowRemove_Click(sender As Object, e As EventArgs) Handles tsbDelete.Click
        ' The blank new row cannot be removed, so only data rows are deleted.
        If Not qgRules.Rows(qgRules.RowIndex).IsNewRow Then qgRules.RemoveRow(qgRules.RowIndex)
        __isDirty = True

    End Sub

    Private Sub frmHrwfRulesData_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Form and grid layout are loaded under the same keys that the closing handler saves them
        ' under; errors are ignored.
        On Error Resume Next
        SaveCustomSettings.LoadFormSettings(Me, 789, 772, "")
        SaveCustomSettings.LoadGridSettings(qgRules, True, True, False, "frmHrwfRulesData.qgRules")

    End Sub

    ''' <summary>
    ''' Builds a new update object with new lists and new row objects, copying fields one by one, so
    ''' adding, removing or editing rows through the result leaves holdRec's lists untouched.
    ''' </summary>
    Private Function MapRecordToUpdateDTO(holdRec As HrwfRuleDto) As HrwfRuleForUpdateDto
        Dim retDto As New HrwfRuleForUpdateDto
        retDto.Name = holdRec.Name
        retDto.NameAbbr = holdRec.NameAbbr
        retDto.MiscFlag01 = holdRec.MiscFlag01
        retDto.MiscFlag02 = holdRec.MiscFlag02
        retDto.MiscFlag03 = holdRec.MiscFlag03
        retDto.MiscFlag04 = holdRec.MiscFlag04
        retDto.MiscFlag05 = holdRec.MiscFlag05
        retDto.MiscFlag06 = holdRec.MiscFlag06
        retDto.MiscFlag07 = holdRec.MiscFlag07
        retDto.MiscFlag08 = holdRec.MiscFlag08
        retDto.MiscFlag09 = holdRec.MiscFlag09
        retDto.MiscFlag10 = holdRec.MiscFlag10
        retDto.Rfu = holdRec.Rfu

        retDto.HrwfRuleDet = New List(Of HrwfRuleDetForUpdateDto)
        retDto.HrwfRuleAcct = New List(Of HrwfRuleAcctForUpdateDto)

        For Each dtl In holdRec.HrwfRuleDet
            Dim ruleDet = New HrwfRuleDetForUpdateDto
            ruleDet.SeqNo = dtl.SeqNo
            ruleDet.Variable = dtl.Variable
            ruleDet.Operator = dtl.Operator
            ruleDet.LoValue = dtl.LoValue
            ruleDet.HiValue = dtl.HiValue
            retDto.HrwfRuleDet.Add(ruleDet)
        Next

        For Each acct In holdRec.HrwfRuleAcct
            Dim acctDet = New HrwfRuleAcctForUpdateDto
            acctDet.SeqNo = acct.SeqNo
            acctDet.Acctclass = acct.Acctclass
            retDto.HrwfRuleAcct.Add(acctDet)
        Next

        Return retDto
    End Function

#End Region

End Class
