' Fills the rule form's lookup lists and switches its controls between inspect, change and add
' modes. LoadDropDowns must run before LoadVariableList, because it creates the Value, Description
' and FunctionType columns that LoadVariableList fills from the cached variable list. That cache,
' __variablesList, is shared by the lookup helpers, the grid's variable column and the
' function-type filter. The paired update and creation methods read the rules grid and the ten
' account boxes into request DTOs with gap-free sequence numbers. SetFormMode reads the main
' form's program mode, sets __mode, and uses ToggleDataControlEdit and EnableDisableNavigation to
' turn editing, save, clear and navigation on or off before passing the mode to the state manager.
Imports TELTANORNetRestClients
Imports TELTANORNetRestClients.DTO.HRSPay
Imports TELTANORNetRestClients.DTO.HRSPay.Hrrq
Imports TELTANORSystem
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.GUI.Controls

Partial Public Class frmRulesData
    Inherits System.Windows.Forms.Form

    ' Variable DataTables for autocomplete

    Private Sub LoadVariableList()
        ' The variable list is fetched only once per form instance; later calls reuse
        ' __variablesList and only rebuild the table rows and the filtered list below.
        If __variablesList Is Nothing Then
            ' Get the variables.
            Dim whereClause As String = ""
            Dim tempList As List(Of HrrqVariableDto) = Nothing
            Dim variableClient = New WebApiSyncCalls(Of HrrqVariableDto)()
            variableClient.GetListOfRecords("/hrrqvariables/000000", tempList, whereClause)
            __variablesList = tempList

            ' If 26685 is ever implemented, this call will be needed to get account level variables.
            Dim accountVariableList As List(Of HrrqVariableDto) = modMain.GetVariablesForAccount(GetLogonDistrict, TELTANORNetBase.TELTANORClass.UserYear)

            ' Account-level variables are appended after the base ones, so if a name occurs in
            ' both, the lookups below, which take the first match, return the base entry.
            If accountVariableList.Count > 0 Then
                __variablesList.AddRange(accountVariableList)
            End If
        End If

        ' With no function type given, this returns __variablesList itself rather than a new list,
        ' so the filtered list and the cache are the same object until a filter is applied.
        _filteredVariableList = GetVariablesForFunctionType()

        ' Each row's Description joins name and description, e.g. VarName "PAY1" and VarDesc "Base
        ' pay" give "PAY1 - Base pay", while Value keeps the bare name. The columns used here must
        ' already exist from LoadDropDowns.
        For Each variable As HrrqVariableDto In __variablesList
            With _dtVariables
                Dim row = .NewRow()
                row("Value") = variable.VarName
                row("Description") = variable.VarName + " - " + variable.VarDesc
                row("FunctionType") = variable.VarFuncType1
                .Rows.Add(row)
            End With
        Next

        ' AcceptChanges marks the new rows as unchanged so they are not reported as pending
        ' additions.
        _dtVariables.AcceptChanges()

        _dvVariables = New DataView(_dtVariables)
    End Sub

    ''' <summary>
    ''' Binds the grid's variable column to the current filtered list, using VarName for both shown
    ''' text and stored value, unlike FormatGrid, which binds the same column to _dtVariables with
    ''' descriptions; whichever runs last decides the column's list. With On Error Resume Next, a
    ''' failing assignment is skipped and the rest still run.
    ''' </summary>
    Private Sub LoadVariableListInGrid()
        ' Load the list of variables here
        ' This is complicated because the grid is in active edit mode always, 
        '   so the drop down list on the combobox column needs to always have 
        '   the full set of elements.
        On Error Resume Next

        With colVariable
            .DataSource = New BindingSource With {.DataSource = _filteredVariableList}
            .DisplayMember = "VarName"
            .ValueMember = "VarName"
        End With
    End Sub

    ''' <summary>
    ''' Returns VarFuncType1 of the first cached variable whose VarName equals the argument, or an
    ''' empty string for a blank name or no match; LoadVariableList must have filled __variablesList
    ''' first.
    ''' </summary>
    Private Function GetFunctionTypeForVariable(variable As String) As String
        If String.IsNullOrWhiteSpace(variable) Then Return String.Empty

        Dim matchingVariable = __variablesList.FirstOrDefault(Function(v) v.VarName = variable)

        If matchingVariable IsNot Nothing Then
            Return matchingVariable.VarFuncType1
        Else
            Return String.Empty
        End If
    End Function

    ''' <summary>
    ''' Same lookup as GetFunctionTypeForVariable but returns VarType; an unknown name gives an
    ''' empty string rather than an error.
    ''' </summary>
    Private Function GetDataTypeForVariable(variable As String) As String
        If String.IsNullOrWhiteSpace(variable) Then Return String.Empty

        Dim matchingVariable = __variablesList.FirstOrDefault(Function(v) v.VarName = variable)

        If matchingVariable IsNot Nothing Then
            Return matchingVariable.VarType
        Else
            Return String.Empty
        End If
    End Function

    Private Function ShouldApplyVariableFilter() As Boolean
        ' Determine whether we need to filter the variables based on whether any rows
        '   have a function type set on it.
        ' If any row has a specified function type, there's no need to filter the variables at all.

        Dim applyFilter As Boolean = False

        ' Any exception while reading the grid is swallowed and leaves applyFilter False, so on
        ' failure the variables are not filtered.
        Try
            ' The cell in column 0 is treated as the row's function type; a row counts as filled
            ' when that cell is neither Nothing nor "0". Example: rows holding Nothing and "0"
            ' give an empty list, so the method returns True; one row holding any other value
            ' makes it False.
            Dim filledRowList = (From r As DataGridViewRow In CType(qgRules, TELTANORGridNET).Rows.Cast(Of DataGridViewRow)() Where qgRules.GetCellValue(0, r.Index) IsNot Nothing AndAlso qgRules.GetCellValue(0, r.Index).ToString() <> "0").ToList

            applyFilter = filledRowList.Any() = False
        Catch ex As Exception

        End Try

        Return applyFilter
    End Function

    ''' <summary>
    ''' A blank or omitted type returns the shared cache itself; any other value returns a new list
    ''' holding only variables whose VarFuncType1 equals it, which may be empty.
    ''' </summary>
    Private Function GetVariablesForFunctionType(Optional functionType As String = "") As List(Of HrrqVariableDto)
        If String.IsNullOrWhiteSpace(functionType) Then
            Return __variablesList
        Else
            Return (From v As HrrqVariableDto In __variablesList Where v.VarFuncType1 = functionType).ToList()
        End If
    End Function

    ''' <summary>
    ''' Builds update detail rows from the grid: the loop counter named column actually walks the
    ''' rows, while the first index picks the cell column (2 variable, 3 operator, 4 low value, 5
    ''' high value).
    ''' </summary>
    Private Function GetVariablesForUpdate() As List(Of HrwfRuleDetForUpdateDto)
        Dim variables As New List(Of HrwfRuleDetForUpdateDto)
        Dim column As Integer
        Dim seqNum As Integer = 1

        For column = 0 To qgRules.RowCount - 1
            ' Rows without a variable are skipped and seqNum only advances on kept rows, so
            ' numbering has no gaps: grid rows 0, 1 and 2 with row 1 empty give SeqNo 1 and 2.
            If qgRules(2, column).Value IsNot Nothing AndAlso qgRules(2, column).Value.ToString() <> "" Then
                Dim var As New HrwfRuleDetForUpdateDto
                With var
                    .SeqNo = seqNum
                    .Variable = qgRules(2, column).Value.ToString()
                    ' A Nothing cell leaves the property at the DTO's default instead of setting
                    ' an empty string.
                    If qgRules(3, column).Value IsNot Nothing Then .Operator = qgRules(3, column).Value.ToString()
                    If qgRules(4, column).Value IsNot Nothing Then .LoValue = qgRules(4, column).Value.ToString()
                    If qgRules(5, column).Value IsNot Nothing Then .HiValue = qgRules(5, column).Value.ToString()
                End With

                variables.Add(var)

                seqNum += 1
            End If
        Next

        Return variables
    End Function

    ''' <summary>
    ''' Same extraction as GetVariablesForUpdate, producing creation DTOs; the two must stay in step
    ''' so add and change save the same details.
    ''' </summary>
    Private Function GetVariablesForCreation() As List(Of HrwfRuleDetForCreationDto)
        Dim variables As New List(Of HrwfRuleDetForCreationDto)
        Dim column As Integer
        Dim seqNum As Integer = 1

        For column = 0 To qgRules.RowCount - 1
            If qgRules(2, column).Value IsNot Nothing AndAlso qgRules(2, column).Value.ToString() <> "" Then
                Dim var As New HrwfRuleDetForCreationDto
                With var
                    .SeqNo = seqNum
                    .Variable = qgRules(2, column).Value.ToString()
                    If qgRules(3, column).Value IsNot Nothing Then .Operator = qgRules(3, column).Value.ToString()
                    If qgRules(4, column).Value IsNot Nothing Then .LoValue = qgRules(4, column).Value.ToString()
                    If qgRules(5, column).Value IsNot Nothing Then .HiValue = qgRules(5, column).Value.ToString()
                End With

                variables.Add(var)

                seqNum += 1
            End If
        Next

        Return variables
    End Function

    ''' <summary>
    ''' Reads the ten account boxes cboAccount1 to cboAccount10, searched only among the direct
    ''' children of tpAccounts.
    ''' </summary>
    Private Function GetAccountMasksForUpdate() As List(Of HrwfRuleAcctForUpdateDto)
        Dim numberOfAccountBoxes As Integer = 10
        Dim accountMasks As New List(Of HrwfRuleAcctForUpdateDto)
        Dim seqNum As Integer = 1

        For i = 1 To numberOfAccountBoxes
            ' Find returns an array, and taking element 0 throws if a box with that name is
            ' missing; the cast then requires the control to be a TELTANORAccountClass.
            Dim accountClass = tpAccounts.Controls.Find($"cboAccount{i}", False)(0)
            Dim accountMaskText As String = CType(accountClass, TELTANORAccountClass).ClipText

            ' Blank masks are skipped and SeqNo stays contiguous, e.g. with only boxes 2 and 7
            ' filled, they are sent as SeqNo 1 and 2.
            If Not String.IsNullOrWhiteSpace(accountMaskText) Then
                Dim accountMask = New HrwfRuleAcctForUpdateDto With {
                    .SeqNo = seqNum,
                    .Acctclass = accountMaskText
                }
                accountMasks.Add(accountMask)

                seqNum += 1
            End If
        Next

        Return accountMasks
    End Function

    ''' <summary>
    ''' Creation counterpart of GetAccountMasksForUpdate, with the same box names, skipping and
    ''' numbering.
    ''' </summary>
    Private Function GetAccountMasksForCreation() As List(Of HrwfRuleAcctForCreationDto)
        Dim numberOfAccountBoxes As Integer = 10
        Dim accountMasks As New List(Of HrwfRuleAcctForCreationDto)
        Dim seqNum As Integer = 1

        For i = 1 To numberOfAccountBoxes
            Dim accountClass = tpAccounts.Controls.Find($"cboAccount{i}", False)(0)
            Dim accountMaskText As String = CType(accountClass, TELTANORAccountClass).ClipText

            If Not String.IsNullOrWhiteSpace(accountMaskText) Then
                Dim accountMask = New HrwfRuleAcctForCreationDto With {
                    .SeqNo = seqNum,
                    .Acctclass = accountMaskText
                }
                accountMasks.Add(accountMask)

                seqNum += 1
            End If
        Next

        Return accountMasks
    End Function

    ''' <summary>
    ''' Translates the main form's program mode into __mode and the matching control states; a
    ''' program mode matching no case leaves __mode as it was.
    ''' </summary>
    Private Sub SetFormMode()
        ' Set form mode based on selection from the primary form
        Select Case EntryPoint._mainForm.ProgMode
            Case modMain.Program_Modes.Inspect
                __mode = TELTANOREnumerations.DATA_FORM_MODE.DATA_INSPECT

                ' Turn off the ability to save
                tsbSave.Enabled = False
                tsbSaveClose.Enabled = False
                tsmSave.Enabled = False
                tsmSaveClose.Enabled = False

                ' Turn off clear button
                ToolStripSeparatorClearBar.Visible = False
                ToolStripSeparatorClearMenu.Visible = False
                tsmClear.Visible = False
                tsmClear.Enabled = False
                tsbClear.Visible = False
                tsbClear.Enabled = False

                ToggleDataControlEdit(False)
            ' In change mode the save items are switched on only with global write access; without
            ' it they keep whatever state they had, as this branch never disables them.
            Case modMain.Program_Modes.Change

                __mode = TELTANOREnumerations.DATA_FORM_MODE.DATA_CHANGE

                ' Toggle the save buttons
                If TELTANORNetBase.TELTANORGlobal.GlobalWriteAccess Then
                    tsbSave.Enabled = True
                    tsbSaveClose.Enabled = True
                    tsmSave.Enabled = True
                    tsmSaveClose.Enabled = True
                End If

                ' Turn off clear button
                ToolStripSeparatorClearBar.Visible = False
                ToolStripSeparatorClearMenu.Visible = False
                tsmClear.Visible = False
                tsmClear.Enabled = False
                tsbClear.Visible = False
                tsbClear.Enabled = False

                ' Turn on data control edit
                ToggleDataControlEdit(True)

                ' This must come after ToggleDataControlEdit(True), which sets every
                ' TELTANORTextBox in grpMain editable and could undo it.
                txtId.Editable = False
                txtName.Focus()
            ' Add and add-from both become DATA_ADD; the clear items are shown but left disabled
            ' here and are enabled after the Select through DisableNavButton.
            Case modMain.Program_Modes.AddNew, modMain.Program_Modes.AddFrom

                __mode = TELTANOREnumerations.DATA_FORM_MODE.DATA_ADD

                ' Toggle the save buttons
                If TELTANORNetBase.TELTANORGlobal.GlobalWriteAccess Then
                    tsbSave.Enabled = True
                    tsmSave.Enabled = True
                    tsbSaveClose.Enabled = True
                    tsmSaveClose.Enabled = True
                End If

                ' Turn on clear button
                ToolStripSeparatorClearBar.Visible = True
                ToolStripSeparatorClearMenu.Visible = True
                tsmClear.Visible = True
                tsmClear.Enabled = False
                tsbClear.Visible = True
                tsbClear.Enabled = False

                ' Turn on data control edit
                ToggleDataControlEdit(True)

                txtId.Focus()
        End Select

        ' The peer list is usable only outside add mode, and it is kept out of the tab order
        ' whenever it is disabled.
        With cboPeers
            .Enabled = (__mode <> TELTANOREnumerations.DATA_FORM_MODE.DATA_ADD)
            .TabStop = .Enabled

        End With

        ' If we're in add mode, the ID field is editable and so needs to be added to the tab order. 
        ' Otherwise it should be excluded.
        txtId.TabStop = txtId.Editable

        'determine how to set the nav buttons
        Dim DisableNavButton As Boolean = __mode <> TELTANOREnumerations.DATA_FORM_MODE.DATA_INSPECT AndAlso Not _
                  __mode = TELTANOREnumerations.DATA_FORM_MODE.DATA_CHANGE

        ' Set the navigation buttons according to the above return code
        EnableDisableNavigation(Not DisableNavButton)

        'handle the new clear button(s)
        tsbClear.Enabled = DisableNavButton
        ' DisableNavButton is True only when __mode is neither inspect nor change, e.g. DATA_ADD:
        ' navigation goes off and clear is enabled; in inspect or change, navigation stays on and
        ' clear, already hidden, is disabled.
        tsmClear.Enabled = DisableNavButton
        ' The state manager receives the mode only after all controls have been set for it.
        __ssManager.setDataAccessMode(__mode)

    End Sub

    ''' <summary>
    ''' Applies the same state to the four toolbar and four menu navigation items; On Error Resume
    ''' Next lets the remaining assignments run if one fails.
    ''' </summary>
    Private Sub EnableDisableNavigation(ByVal enable As Boolean)

        On Error Resume Next

        tsbFirst.Enabled = enable
        tsbNext.Enabled = enable
        tsbPrevious.Enabled = enable
        tsbLast.Enabled = enable
        tsmFirst.Enabled = enable
        tsmNext.Enabled = enable
        tsmPrevious.Enabled = enable
        tsmLast.Enabled = enable

    End Sub

    ''' <summary>
    ''' Switches editing for the filter box, the text boxes directly in grpMain, the account boxes
    ''' on tpAccounts and the rules grid; text boxes nested in containers inside grpMain are not
    ''' reached, because only its own Controls collection is searched.
    ''' </summary>
    Private Sub ToggleDataControlEdit(Editable As Boolean)

        ' Sets all the basic form contorls to the appropriate state
        cmbFunctionTypeFilter.Editable = Editable

        With grpMain
            .Controls.OfType(Of TELTANORTextBox).ToList().ForEach(
            Sub(t)
                t.Editable = Editable
            End Sub)

        End With

        With tpAccounts
            .Controls.Cast(Of Control)().OfType(Of TELTANORAccountClass).ToList().ForEach(Sub(t) t.Editable = Editable)
        End With

        With qgRules
            .ReadOnly = Not Editable
            .AllowAddNew = Editable
            .AllowUserToDeleteRows = Editable

            ' The function-type column and the grid toolbar are available only while editing.
            colFunctionType.Visible = Editable
            tsGrid.Enabled = Editable
        End With
    End Sub

    ''' <summary>
    ''' Configures the rules grid's lookup columns and binds the grid to _dtGridDisplay, always
    ''' returning an empty string. AutoGenerateColumns is off, so only the predefined columns show.
    ''' </summary>
    Private Function FormatGrid() As String

        With qgRules
            .AutoGenerateColumns = False

            ' Uses the Value/Description table from LoadVariableList, so users see "name -
            ' description" while the cell stores the bare name.
            colVariable.DataSource = _dtVariables
            colVariable.ValueMember = "Value"
            colVariable.DisplayMember = "Description"
            colVariable.AutoComplete = True

            colOperator.DataSource = __operatorList
            colOperator.DisplayMember = "FormattedDisplayMember"
            colOperator.ValueMember = "ValueMember"
            colOperator.AutoComplete = True

            ' The grid's data source is set last, after its columns are configured.
            .DataSource = _dtGridDisplay
        End With

        Return ""
    End Function

    ''' <summary>
    ''' Creates the lookup tables and binds them to the three combo boxes. Adding columns that
    ''' already exist throws, so this must run only once per form and before LoadVariableList, which
    ''' fills _dtVariables. Returns an empty string.
    ''' </summary>
    Private Function LoadDropDowns() As String

        Dim row As DataRow

        Dim tempDT As DataTable

        With _dtVariables
            .Columns.Add("Value")
            .Columns.Add("Description")
            .Columns.Add("FunctionType")
        End With

        _dvVariables = New DataView(_dtVariables)

        '   Classifying Peer
        tempDT = _dtMultiAcct
        With tempDT
            .Columns.Add("Value")
            .Columns.Add("Description")
            row = tempDT.NewRow
            row("Value") = ""
            row("Description") = ""
            .Rows.Add(row)
            ' The copies are taken after the blank row and before S, A and O, so _dtEvalAs and
            ' _dtEvalAcct start with the same two columns and one blank row, but none of the
            ' multi-account choices.
            Me._dtEvalAs = tempDT.Copy
            Me._dtEvalAcct = tempDT.Copy
            row = tempDT.NewRow
            row("Value") = "S"
            row("Description") = "S - Standard behavior"
            .Rows.Add(row)
            row = tempDT.NewRow
            row("Value") = "A"
            row("Description") = "A - Match all accounts"
            .Rows.Add(row)
            row = tempDT.NewRow
            row("Value") = "O"
            row("Description") = "O - Match one or more accounts"
            .Rows.Add(row)
            '	Assign datatable to dropdown
            With cboMultiAcct
                .DataSource = _dtMultiAcct
                .DisplayMember = "Description"
                .ValueMember = "Value"
            End With
        End With


        ' tempDT now refers to the copy, so these rows go into _dtEvalAcct only and leave
        ' _dtMultiAcct unchanged.
        tempDT = _dtEvalAcct
        With tempDT
            row = tempDT.NewRow
            row("Value") = "C"
            row("Description") = "C - Combined"
            .Rows.Add(row)
            row = tempDT.NewRow
            row("Value") = "S"
            row("Description") = "S - Separate"
            .Rows.Add(row)
            With cboEvalAcctFields
                .DataSource = _dtEvalAcct
                .DisplayMember = "Description"
                .ValueMember = "Value"
            End With
        End With

        ' The eval-as choices are added the same way; the combo stores the one-letter Value while
        ' showing its Description.
        tempDT = _dtEvalAs
        With tempDT
            row = tempDT.NewRow
            row("Value") = "T"
            row("Description") = "T - Apply if all variables are True"
            .Rows.Add(row)
            row = tempDT.NewRow
            row("Value") = "F"
            row("Description") = "F - Apply if all variables are False"
            .Rows.Add(row)
            row = tempDT.NewRow
            row("Value") = "X"
            row("Description") = "X - Apply if any variable is True"
            .Rows.Add(row)
            row = tempDT.NewRow
            row("Value") = "Y"
            row("Description") = "Y - Apply if any variable is False"
            .Rows.Add(row)
            With cboEvalAs
                .DataSource = _dtEvalAs
                .DisplayMember = "Description"
                .ValueMember = "Value"
            End With
        End With

        Return ""
    End Function
End Class
