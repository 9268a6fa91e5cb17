' Binds a rule record and its detail lines to the rules form, then validates the edited rule and
' saves it through the web API. BindData connects the text and combo controls to __bindingSource,
' or in edit mode to a separate __updateBindingSource that holds an update DTO. It also copies the
' detail lines into _dtGridDisplay for the grid and fills the account class controls. SaveData
' commits pending edits, checks that all detail variables share one function type, checks each
' line with ValidateRuleDetails, and posts or puts the DTO. It then refreshes the main form's grid
' and the function type column. ShouldNavigate calls SaveData when the user chooses to save
' unsaved edit-mode changes, and DisplayStatus sends every message to the status manager.
Imports QSSNETControls.GlobalAPICalls
Imports JALRINO.modfrmCaller
Imports TELTANORNetRestClients
Imports TELTANORNetRestClients.DTO.HRSPay
Imports TELTANORSystem
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetBase.SupportingRoutines

Partial Class frmRulesData
  Inherits System.Windows.Forms.Form

#Region "Private Methods"
  ''' <summary>
  ''' Three modes are handled: add mode binds to a creation DTO, edit mode binds to an update DTO
  ''' built from the current record, and any other mode binds straight to the current HrwfRuleDto.
  ''' </summary>
  Private Sub BindData()
    ' Any exception in this method is swallowed, so a failure partway leaves the rest of the
    ' controls unbound with no message.
    Try
      LoadVariableList()
      LoadVariableListInGrid()
      InitAccountMasks()
      'setup operator column datasource
      With Me.colOperator
        ' Each operator cell shows the list item's FormattedDisplayMember text and stores its
        ' ValueMember.
        .DataSource = __operatorList
        .DisplayMember = "FormattedDisplayMember"
        .ValueMember = "ValueMember"
      End With

      ' The peer selector shares __bindingSource, so picking a RuleId moves the current record. In
      ' add mode it stays unbound.
      If __mode <> DATA_FORM_MODE.ADD_MODE Then
        With cboPeers
          .DataSource = __bindingSource
          .DisplayMember = "RuleId"
        End With
      End If

      ' Columns are created only once. Adding a column name that already exists to a DataTable
      ' throws, so a repeated BindData call would fail without this check.
      If _dtGridDisplay.Columns.Count = 0 Then
        _dtGridDisplay.Columns.Add("Sequence")
        _dtGridDisplay.Columns.Add("FunctionType")
        _dtGridDisplay.Columns.Add("Variable")
        _dtGridDisplay.Columns.Add("Operator")
        _dtGridDisplay.Columns.Add("LoValue")
        _dtGridDisplay.Columns.Add("HiValue")
      End If

      ' Add mode and view mode both bind to __bindingSource itself, so edits go straight into its
      ' current item.
      If __mode <> DATA_FORM_MODE.EDIT_MODE Then '---not edit mode---
        'set-up data bindings
        txtId.DataBindings.Add(New Binding("Text", __bindingSource, "RuleId", True))
        txtName.DataBindings.Add(New Binding("Text", __bindingSource, "Name", True))
        txtNameAbbr.DataBindings.Add(New Binding("Text", __bindingSource, "NameAbbr", True))
        ' The evaluation combos and the first three flag text boxes bind to the same MiscFlag01–03
        ' properties, so changing one updates the other.
        cboEvalAs.DataBindings.Add(New Binding("SelectedValue", __bindingSource, "MiscFlag01", True))
        cboEvalAcctFields.DataBindings.Add(New Binding("SelectedValue", __bindingSource, "MiscFlag02", True))
        cboMultiAcct.DataBindings.Add(New Binding("SelectedValue", __bindingSource, "MiscFlag03", True))
        txtFlag1.DataBindings.Add(New Binding("Text", __bindingSource, "MiscFlag01", True))
        txtFlag2.DataBindings.Add(New Binding("Text", __bindingSource, "MiscFlag02", True))
        txtFlag3.DataBindings.Add(New Binding("Text", __bindingSource, "MiscFlag03", True))
        txtFlag4.DataBindings.Add(New Binding("Text", __bindingSource, "MiscFlag04", True))
        txtFlag5.DataBindings.Add(New Binding("Text", __bindingSource, "MiscFlag05", True))
        txtFlag6.DataBindings.Add(New Binding("Text", __bindingSource, "MiscFlag06", True))
        txtFlag7.DataBindings.Add(New Binding("Text", __bindingSource, "MiscFlag07", True))
        txtFlag8.DataBindings.Add(New Binding("Text", __bindingSource, "MiscFlag08", True))
        txtFlag9.DataBindings.Add(New Binding("Text", __bindingSource, "MiscFlag09", True))
        txtFlag10.DataBindings.Add(New Binding("Text", __bindingSource, "MiscFlag10", True))

        ' Column 2 is the Variable column. The move is attempted inside its own Try so that a grid
        ' with no rows does not abort the binding.
        Try
          Me.qgRules.CurrentCell = Me.qgRules(2, 0)
          qgRules.GotoCell(2, 0, True)
        Catch ex As Exception
          'ignore
        End Try

        ' In add mode the current item is a HrwfRuleForCreationDto, and its detail lines replace
        ' any rows already in the table.
        If __mode = DATA_FORM_MODE.ADD_MODE Then
          _dtGridDisplay.Rows.Clear()
          Dim rule = TryCast(__bindingSource.Current, HrwfRuleForCreationDto)
          For Each det In rule.HrwfRuleDet
            Dim dr = _dtGridDisplay.NewRow()
            dr("Sequence") = det.SeqNo
            dr("FunctionType") = GetFunctionTypeForVariable(det.Variable)
            dr("Variable") = det.Variable
            dr("Operator") = det.Operator
            dr("LoValue") = det.LoValue
            dr("HiValue") = det.HiValue
            _dtGridDisplay.Rows.Add(dr)
          Next
          ' AcceptChanges marks the loaded rows as unchanged, so later row states reflect only
          ' user edits.
          _dtGridDisplay.AcceptChanges()
          _dvVariables = New DataView(_dtGridDisplay)

          Try
            Me.qgRules.CurrentCell = Me.qgRules(2, 0)
            qgRules.GotoCell(2, 0, True)
          Catch ex As Exception
            'ignore
          End Try

          ' Each account class is written into its control by position: mask i goes to
          ' cboAccount{i+1}. For example, three masks fill cboAccount1, cboAccount2 and
          ' cboAccount3.
          Dim acctMasks = CType(__bindingSource.Current, HrwfRuleForCreationDto).HrwfRuleAcct

          ' The loop takes the first control found on tpAccounts with that name. If there are more
          ' masks than controls, the index throws and the outer Try ends the binding.
          For i As Integer = 0 To acctMasks.Count - 1
            'set the value of the users defined account classes
            Dim acctDataEntryCtrl As TELTANORAccountClass = CType(Me.tpAccounts.Controls.Find(String.Format("cboAccount{0}", i + 1), False)(0), TELTANORAccountClass)
            acctDataEntryCtrl.ClipText = acctMasks.ElementAt(i).Acctclass
          Next
        Else
          ' In view mode the rows are added straight from the current HrwfRuleDto, without the
          ' Rows.Clear and AcceptChanges used in the other branches.
          For Each det In CType(__bindingSource.Current, HrwfRuleDto).HrwfRuleDet
            _dtGridDisplay.Rows.Add(det.SeqNo, GetFunctionTypeForVariable(det.Variable), det.Variable, det.Operator, det.LoValue, det.HiValue)
          Next
          Dim acctMasks = CType(__bindingSource.Current, HrwfRuleDto).HrwfRuleAcct

          For i As Integer = 0 To acctMasks.Count - 1
            'set the value of the users defined account classes
            Dim acctDataEntryCtrl As TELTANORAccountClass = CType(Me.tpAccounts.Controls.Find(String.Format("cboAccount{0}", i + 1), False)(0), TELTANORAccountClass)
            acctDataEntryCtrl.ClipText = acctMasks.ElementAt(i).Acctclass
          Next
        End If
      Else '---edit mode---
        ' Edit mode keeps the fetched record untouched and edits a mapped update DTO in its own
        ' binding source. SaveData later sends that DTO.
        Dim updateDto = MapRecordToUpdateDTO(CType(__bindingSource.Current, HrwfRuleDto))
        'bind
        __updateBindingSource = New BindingSource() With {.DataSource = updateDto}
        ' The Id box stays bound to the original record, so the Id that SaveData puts in the
        ' update URL comes from __bindingSource.
        txtId.DataBindings.Add(New Binding("Text", __bindingSource, "RuleId", True))
        txtName.DataBindings.Add(New Binding("Text", __updateBindingSource, "Name", True))
        txtNameAbbr.DataBindings.Add(New Binding("Text", __updateBindingSource, "NameAbbr", True))
        cboEvalAs.DataBindings.Add(New Binding("SelectedValue", __updateBindingSource, "MiscFlag01", True))
        cboEvalAcctFields.DataBindings.Add(New Binding("SelectedValue", __updateBindingSource, "MiscFlag02", True))
        cboMultiAcct.DataBindings.Add(New Binding("SelectedValue", __updateBindingSource, "MiscFlag03", True))
        txtFlag1.DataBindings.Add(New Binding("Text", __updateBindingSource, "MiscFlag01", True))
        txtFlag2.DataBindings.Add(New Binding("Text", __updateBindingSource, "MiscFlag02", True))
        txtFlag3.DataBindings.Add(New Binding("Text", __updateBindingSource, "MiscFlag03", True))
        txtFlag4.DataBindings.Add(New Binding("Text", __updateBindingSource, "MiscFlag04", True))
        txtFlag5.DataBindings.Add(New Binding("Text", __updateBindingSource, "MiscFlag05", True))
        txtFlag6.DataBindings.Add(New Binding("Text", __updateBindingSource, "MiscFlag06", True))
        txtFlag7.DataBindings.Add(New Binding("Text", __updateBindingSource, "MiscFlag07", True))
        txtFlag8.DataBindings.Add(New Binding("Text", __updateBindingSource, "MiscFlag08", True))
        txtFlag9.DataBindings.Add(New Binding("Text", __updateBindingSource, "MiscFlag09", True))
        txtFlag10.DataBindings.Add(New Binding("Text", __updateBindingSource, "MiscFlag10", True))

        ' The grid rows are rebuilt from the update DTO's detail lines, not from the fetched
        ' record.
        _dtGridDisplay.Rows.Clear()
        Dim rule = TryCast(__updateBindingSource.Current, HrwfRuleForUpdateDto)
        For Each det In rule.HrwfRuleDet
          Dim dr = _dtGridDisplay.NewRow()
          dr("Sequence") = det.SeqNo
          dr("FunctionType") = GetFunctionTypeForVariable(det.Variable)
          dr("Variable") = det.Variable
          dr("Operator") = det.Operator
          dr("LoValue") = det.LoValue
          dr("HiValue") = det.HiValue
          _dtGridDisplay.Rows.Add(dr)
        Next
        _dtGridDisplay.AcceptChanges()
        _dvVariables = New DataView(_dtGridDisplay)

        Try
          Me.qgRules.CurrentCell = Me.qgRules(2, 0)
          qgRules.GotoCell(2, 0, True)
        Catch ex As Exception
          'ignore
        End Try

        ' The account masks come from the update binding source's DataSource, which is the same
        ' DTO that the detail lines were read from.
        Dim acctMasks = CType(__updateBindingSource.DataSource, HrwfRuleForUpdateDto).HrwfRuleAcct

        For i As Integer = 0 To acctMasks.Count - 1
          'set the value of the users defined account classes
          Dim acctDataEntryCtrl As TELTANORAccountClass = CType(Me.tpAccounts.Controls.Find(String.Format("cboAccount{0}", i + 1), False)(0), TELTANORAccountClass)
          acctDataEntryCtrl.ClipText = acctMasks.ElementAt(i).Acctclass
        Next
      End If
    Catch ex As Exception
      'ignore
    End Try
  End Sub

  ''' <summary>
  ''' Recomputes the FunctionType cell of every grid row from its Variable cell, for example after a
  ''' save.
  ''' </summary>
  Private Sub UpdateFunctionTypesOnGrid()
    Try
      'set the function type
      Dim varColumnIndex = 2
      ' Column indexes follow _dtGridDisplay's order: Sequence 0, FunctionType 1, Variable 2.
      Dim functionTypeColumnIndex = 1
      With Me.qgRules
        .Rows.Cast(Of DataGridViewRow).ToList() _
          .ForEach(Sub(r)
                     Dim dtVariable As Object = .GetCellValue(varColumnIndex, r.Index) 'so funny story goes we need that to have the correct values in the gridview 
                     If dtVariable IsNot Nothing Then
                       Dim functionType = GetFunctionTypeForVariable(dtVariable.ToString())
                       ' Rows whose Variable cell is Nothing, such as the new-row placeholder,
                       ' keep their FunctionType unchanged.
                       .SetCellValue(functionTypeColumnIndex, r.Index, functionType)
                       ' The cell is invalidated so that the new function type is repainted at
                       ' once.
                       Me.qgRules.InvalidateCell(1, r.Index)
                     End If
                   End Sub)
        ' EndEdit commits the values that were set, and Refresh redraws the whole grid. Any error
        ' is ignored.
        .EndEdit()
        .Refresh()
      End With
    Catch ex As Exception
      'ignore
    End Try
  End Sub

  ''' <summary>
  ''' Only add mode requires an Id. In edit mode the Id is taken from the bound record.
  ''' </summary>
  Private Function ValidateData() As Boolean
    If __mode = DATA_FORM_MODE.ADD_MODE AndAlso String.IsNullOrWhiteSpace(Me.txtId.Text) Then
      DisplayStatus("Id is required")
      Me.txtId.Focus()
      Return False
    End If

    Return True
  End Function

  ''' <summary>
  ''' The detail lines are checked in order, and the first failing line is reported by its 1-based
  ''' position and returns False.
  ''' </summary>
  Private Function ValidateRuleDetails(recs As List(Of HrwfRuleDetForCreationDto)) As Boolean
    Dim valid As Boolean = False
    Try


      ' A Nothing or empty list passes without any check.
      If recs IsNot Nothing AndAlso recs.Count > 0 Then
        Dim lineNo = 1
        For Each det In recs
          ' A variable whose data type text contains "N" is checked numerically. Any other
          ' variable is compared as text.
          Dim isStringFunctionType = Not GetDataTypeForVariable(det.Variable).Contains("N")
          ' The IB operator needs both bounds, with Lo not above Hi. Every other operator needs
          ' LoValue only and rejects a HiValue.
          If det.Operator = "IB" Then
            If String.IsNullOrEmpty(det.LoValue) OrElse String.IsNullOrEmpty(det.HiValue) Then
              DisplayStatus(String.Format("Both LoValue and HiValue are required on line {0}", lineNo.ToString()))
              Return False
            Else
              If Not isStringFunctionType Then
                If Not IsNumeric(det.LoValue) OrElse Not IsNumeric(det.HiValue) Then
                  DisplayStatus(String.Format("Both LoValue and HiValue must be numeric on line {0}", lineNo.ToString()))
                  Return False
                Else
                  ' For example, Lo "10" and Hi "9" fail here because 10 > 9, yet as text "10"
                  ' sorts before "9" and would pass the lexical check.
                  If CDbl(det.LoValue) > CDbl(det.HiValue) Then
                    DisplayStatus(String.Format("HiValue must be numerically greater or equal to LoValue on line {0}", lineNo.ToString()))
                    Return False
                  End If
                End If
              Else
                ' String.Compare uses culture-sensitive ordering, so the order of the bounds is
                ' the culture's text order, not numeric order.
                If String.Compare(det.LoValue, det.HiValue) > 0 Then
                  DisplayStatus(String.Format("HiValue must be lexically greater or equal to LoValue on line {0}", lineNo.ToString()))
                  Return False
                End If
              End If
            End If
          Else
            If String.IsNullOrEmpty(det.LoValue) Then
              DisplayStatus(String.Format("LoValue is required on line {0}", lineNo.ToString()))
              Return False
            Else
              ' A HiValue given with a single-value operator is rejected, not silently dropped.
              If Not String.IsNullOrEmpty(det.HiValue) Then
                DisplayStatus(String.Format("HiValue can't be specified for this operator type ({0}) on line {1}", det.Operator, lineNo.ToString()))
                Return False
              End If
              If Not isStringFunctionType Then
                If Not IsNumeric(det.LoValue) Then
                  DisplayStatus(String.Format("LoValue must be numeric on line {0}", lineNo.ToString()))
                  Return False
                End If
              End If
            End If
          End If
          lineNo += 1
        Next
      End If

      ' The method reaches this line only when every line has passed. An exception from a lookup
      ' leaves valid False, so it returns False without a status message.
      valid = True
    Catch ex As Exception
      'ignore
    End Try

    Return valid
  End Function
  ''' <summary>
  ''' Applies the same rules as the creation overload to the update DTO's detail lines.
  ''' </summary>
  Private Function ValidateRuleDetails(recs As List(Of HrwfRuleDetForUpdateDto)) As Boolean
    Dim valid As Boolean = False
    Try


      If recs IsNot Nothing AndAlso recs.Count > 0 Then
        Dim lineNo = 1
        For Each det In recs
          ' The same "N" data type test decides between a numeric check and a text check.
          Dim isStringFunctionType = Not GetDataTypeForVariable(det.Variable).Contains("N")
          If det.Operator = "IB" Then
            If String.IsNullOrEmpty(det.LoValue) OrElse String.IsNullOrEmpty(det.HiValue) Then
              DisplayStatus(String.Format("Both LoValue and HiValue are required on line {0}", lineNo.ToString()))
              Return False
            Else
              If Not isStringFunctionType Then
                If Not IsNumeric(det.LoValue) OrElse Not IsNumeric(det.HiValue) Then
                  DisplayStatus(String.Format("Both LoValue and HiValue must be numeric on line {0}", lineNo.ToString()))
                  Return False
                Else
                  If CDbl(det.LoValue) > CDbl(det.HiValue) Then
                    DisplayStatus(String.Format("HiValue must be numerically greater or equal to LoValue on line {0}", lineNo.ToString()))
                    Return False
                  End If
                End If
              Else
                If String.Compare(det.LoValue, det.HiValue) > 0 Then
                  DisplayStatus(String.Format("HiValue must be lexically greater or equal to LoValue on line {0}", lineNo.ToString()))
                  Return False
                End If
              End If
            End If
          Else
            If String.IsNullOrEmpty(det.LoValue) Then
              DisplayStatus(String.Format("LoValue is required on line {0}", lineNo.ToString()))
              Return False
            Else
              If Not String.IsNullOrEmpty(det.HiValue) Then
                DisplayStatus(String.Format("HiValue can't be specified for this operator type ({0}) on line {1}", det.Operator, lineNo.ToString()))
                Return False
              End If
              If Not isStringFunctionType Then
                If Not IsNumeric(det.LoValue) Then
                  DisplayStatus(String.Format("LoValue must be numeric on line {0}", lineNo.ToString()))
                  Return False
                End If
              End If
            End If
          End If
          lineNo += 1
        Next
      End If

      valid = True
    Catch ex As Exception
      'ignore
    End Try

    Return valid
  End Function
  ''' <summary>
  ''' Returns True only after the web API reports success. Every validation failure shows a status
  ''' message and returns False.
  ''' </summary>
  Private Function SaveData() As Boolean
    Dim datasaved As Boolean = False

    ' Ends any grid cell edit that is still open, so the grid values are current before the detail
    ' lines are read.
    Me.qgRules.EndEdit()
    ' Lets the focused control push its value into its binding; EndEdit below does not do that on every runtime.
    ValidateChildren()

    ' Exit Function returns the default False when the Id check fails.
    If Not ValidateData() Then Exit Function

    ' These three locals are shared with the ForEach lambdas below, which update them for the
    ' function type check.
    Dim currentLineNumber As Integer = 1
    Dim currentSourceType As String = String.Empty
    Dim foundDifferentFunction As Boolean = False
    If __mode = DATA_FORM_MODE.ADD_MODE Then
      ' Pushes the bound control values into the creation DTO before it is read.
      __bindingSource.EndEdit()
      ' In add mode the DataSource itself is the creation DTO. Anything else stops the save.
      Dim ruleDto As HrwfRuleForCreationDto = TryCast(__bindingSource.DataSource, HrwfRuleForCreationDto)
      If ruleDto Is Nothing Then
        DisplayStatus("Error setting up data to add")
        Return datasaved
      End If
      'set the account masks
      ruleDto.HrwfRuleAcct = GetAccountMasksForCreation()
      ' Both collections are replaced from the account controls and the grid, so what the user
      ' sees is what is sent.
      ruleDto.HrwfRuleDet = GetVariablesForCreation()

      ' Trace: with variables A and B of one type and C of another, the counter goes 1→2→3, and C
      ' sets the flag, so "Line # 3" is shown. Blank rows still advance the count.
      If ruleDto.HrwfRuleDet IsNot Nothing Then
        ' The first non-blank variable fixes the function type, and every later variable must
        ' match it. Exit Sub leaves only the current item's lambda, so ForEach still visits the
        ' later items; the line count stops at the first mismatch.
        ruleDto.HrwfRuleDet.ForEach(
          Sub(det)
            'make sure that the variable is for the given data type
            If currentSourceType = String.Empty AndAlso Not String.IsNullOrWhiteSpace(det.Variable) Then
              currentSourceType = GetFunctionTypeForVariable(det.Variable)
            End If

            If currentSourceType <> String.Empty AndAlso Not String.IsNullOrWhiteSpace(det.Variable) Then
              If GetFunctionTypeForVariable(det.Variable) <> currentSourceType Then
                foundDifferentFunction = True
                Exit Sub
              End If
            End If
            If Not foundDifferentFunction Then currentLineNumber += 1
          End Sub)
        ' The function type check runs before ValidateRuleDetails, so a mixed-type rule is
        ' reported even if its values are also invalid.
        If foundDifferentFunction Then
          DisplayStatus($"Different function type variable found on Line # {currentLineNumber}")
          Return datasaved
        Else
          If Not ValidateRuleDetails(ruleDto.HrwfRuleDet) Then
            Return datasaved
          End If
        End If
      End If

      DisplayStatus("Saving...")
      Dim msg As String = ""
      Dim hrwfRuleDto As HrwfRuleDto = Nothing
      ' Posts the creation DTO to /hrwfrules/{logon district}. On failure msg is shown instead.
      Dim success = New WebApiSyncCalls(Of HrwfRuleDto)().AddSingleRecord(String.Format("/hrwfrules/{0}", GetLogonDistrict()), hrwfRuleDto, msg, ruleDto)
      If success Then
        ' The save counts as done whenever the call succeeds. The dirty flag is cleared only when
        ' a record is returned.
        If hrwfRuleDto IsNot Nothing Then
          DisplayStatus("Added record with Id: " & hrwfRuleDto.RuleId)
          __isDirty = False
        Else
          DisplayStatus("Error adding record")
        End If

        ' The flag is set before the main form is asked to refresh its grid.
        booUpdateRefresh = True
        EntryPoint._mainForm.cmdRefreshGrid()

        ' Recomputes the function type column, since the grid values may have changed since they
        ' were loaded.
        UpdateFunctionTypesOnGrid()

        datasaved = True
      Else
        DisplayStatus(msg)
        datasaved = False
      End If
    ElseIf __mode = DATA_FORM_MODE.EDIT_MODE Then
      ' Pushes the bound control values into the update DTO.
      __updateBindingSource.EndEdit()
      ' In edit mode the DataSource is the update DTO made in BindData.
      Dim ruleDto = TryCast(__updateBindingSource.DataSource, HrwfRuleForUpdateDto)
      If ruleDto Is Nothing Then
        DisplayStatus("Error setting up data to update")
        Return datasaved
      End If

      'for now get all the variables for entry, we will check later if there is no rule on the grid or if it is deleted or if there is value on it, we will remove it
      ruleDto.HrwfRuleDet = GetVariablesForUpdate()
      ' The rebuilt detail lines are then filtered, so only rows that name a variable are sent.
      ' Line numbers in the messages below count only those rows.
      ruleDto.HrwfRuleAcct = GetAccountMasksForUpdate()
      'remove the ones from the dto that have no variable
      ruleDto.HrwfRuleDet = ruleDto.HrwfRuleDet.Where(Function(d) Not String.IsNullOrEmpty(d.Variable)).ToList()
      ' The same single function type rule as in add mode applies here, and the counter stops at
      ' the first mismatch.
      If ruleDto.HrwfRuleDet IsNot Nothing Then
        ruleDto.HrwfRuleDet.ForEach(
          Sub(det)
            'make sure that the variable is for the given data type
            If currentSourceType = String.Empty AndAlso Not String.IsNullOrWhiteSpace(det.Variable) Then
              currentSourceType = GetFunctionTypeForVariable(det.Variable)
            End If

            If currentSourceType <> String.Empty AndAlso Not String.IsNullOrWhiteSpace(det.Variable) Then
              If GetFunctionTypeForVariable(det.Variable) <> currentSourceType Then
                foundDifferentFunction = True
                Exit Sub
              End If
            End If
            If Not foundDifferentFunction Then currentLineNumber += 1
          End Sub)
        If foundDifferentFunction Then
          DisplayStatus($"Different function type variable found on Line # {currentLineNumber}")
          Return datasaved
        Else
          If Not ValidateRuleDetails(ruleDto.HrwfRuleDet) Then
            Return datasaved
          End If
        End If

      End If
      DisplayStatus("Saving...")
      ' The Id is trimmed before it is put in the path /hrwfrules/{district}/{id}.
      Dim ruleId = Trim(txtId.Text)
      Dim msg As String = ""
      Dim hrwfRuleDto As HrwfRuleDto = Nothing
      ' Puts the update DTO. Unlike the add branch, success alone clears the dirty flag.
      Dim success = New WebApiSyncCalls(Of HrwfRuleDto)().UpDateSingleRecord(String.Format("/hrwfrules/{0}/{1}", GetLogonDistrict(), ruleId), hrwfRuleDto, msg, ruleDto)
      If success Then
        booUpdateRefresh = True
        EntryPoint._mainForm.cmdRefreshGrid()

        DisplayStatus("Update Successful")
        UpdateFunctionTypesOnGrid()

        __isDirty = False
        datasaved = True
      Else
        DisplayStatus(msg)
        datasaved = False
      End If
    End If

    Return datasaved
  End Function

  ''' <summary>
  ''' Returns whether the form may leave the current record. Only edit mode can block this.
  ''' </summary>
  Private Function ShouldNavigate() As Boolean
    Dim canNavigate As Boolean = True
    'validate that we can exit
    If __mode <> DATA_FORM_MODE.EDIT_MODE Then Return canNavigate

    ' Ends the current edit first, so the dirty flag reflects the latest control values.
    __updateBindingSource.EndEdit()
    ' With changes pending, Yes saves and allows the move only if SaveData succeeds, No discards
    ' them, and Cancel stays put.
    If __isDirty Then
      Dim msgResult = MsgBox("You have unsaved changes on this screen. Do you want to save them?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, "Save Dialog")

      If msgResult = MsgBoxResult.No Then
        canNavigate = True
      ElseIf msgResult = MsgBoxResult.Yes Then
        'try saving
        canNavigate = SaveData()
      Else
        canNavigate = False
      End If
    Else
      canNavigate = True
    End If

    Return canNavigate
  End Function

  ''' <summary>
  ''' All user messages from this form go through the status manager, not message boxes.
  ''' </summary>
  Private Sub DisplayStatus(msg As String)
    __ssManager.setStatusMessage(msg)
  End Sub

  Private Sub SetupMenuIcons()
    'load up icons for use with toolstrip
    Icon = TELTANORGlobal.GetTELTANORIcon("icoTOOLS24")

    'specific menu icons
    tsmSave.ToolTipText = "Save"
    ' Each toolbar button gets a named icon converted to a bitmap. The navigation buttons get
    ' images only, with no tooltips.
    tsmSave.Image = TELTANORGlobal.GetTELTANORIcon("icoDISJ24").ToBitmap
    tsmSaveClose.ToolTipText = "Save and Close"
    tsmSaveClose.Image = TELTANORGlobal.GetTELTANORIcon("icoFOLDERANDDISK24").ToBitmap
    tsmPrint.ToolTipText = "Print this Form"
    tsmPrint.Image = TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap
    tsmClose.ToolTipText = "Close this Form"
    tsmClose.Image = TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap

    'goto specificons
    tsmFirst.Image = TELTANORGlobal.GetTELTANORIcon("icoSTART24").ToBitmap
    tsmNext.Image = TELTANORGlobal.GetTELTANORIcon("icoNEXT24").ToBitmap
    tsmPrevious.Image = TELTANORGlobal.GetTELTANORIcon("icoPREVIOUS24").ToBitmap
    tsmLast.Image = TELTANORGlobal.GetTELTANORIcon("icoLAST24").ToBitmap

    ' The tooltip names F4 as the key for clearing the fields.
    tsmClear.ToolTipText = "Clear Fields [F4]"
    tsmClear.Image = TELTANORGlobal.GetTELTANORIcon("icoERASE24").ToBitmap
  End Sub
#End Region
End Class
