' Saves and shows the group edit form: toolbar and menu handlers, change tracking, validation, and
' building a create or update request from the bound record and two grids. On save, control runs
' through SaveData, which calls EndEdit on the binding source for the current mode, then
' ValidateFields and GridValCheck. It then copies the user grid and route grid rows into the DTO's
' lists and posts or puts it to the web service, refreshing the main window's grid on success.
' _DirtyFields and the two grid flags track unsaved edits and are cleared by ClearForm or a
' successful save, while _IsBusy stops a second save from starting while one runs. ShowForm with a
' binding source builds a fresh instance and runs its setup steps in a fixed order before showing
' it.
Option Explicit On

Imports TELTANORNetRestClients
Imports TELTANORNetRestClients.DTO
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetBase.TELTANORGlobal
Imports TELTANORSystem.TELTANORNetBase.TELTANORClass
Partial Friend Class frmGroupData
    Inherits System.Windows.Forms.Form


#Region "Partial Implementation"

#Region "Print screen and the menu"

    Private Sub tsbPrintForm_Click(sender As Object, e As EventArgs) Handles tsbPrintForm.Click
        Call PrintForm()
    End Sub

    Private Sub tsmPrint_Click(sender As Object, e As EventArgs) Handles tsmPrint.Click
        Call PrintForm()
    End Sub

    ''' <summary>
    ''' One handler serves every toolbar button and both menus, so hovering over any of them
    ''' activates the form and a following click lands on an already active window.
    ''' </summary>
    Private Sub tsbPrintForm_MouseEnter(sender As Object, e As EventArgs) Handles tsbSave.MouseEnter, _
        tsbSaveClose.MouseEnter, _
        tsbClose.MouseEnter, _
        tsbFirst.MouseEnter, _
        tsbPrevious.MouseEnter, _
        tsbNext.MouseEnter, _
        tsbLast.MouseEnter, _
        tsbPrintForm.MouseEnter, _
        tsmNavigation.MouseEnter, _
        tsmFile.MouseEnter
        Activate()
    End Sub

    Private Sub txtGroup_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtGroup.TextChanged
        ' A locked key only follows the record shown through its binding; that is no edit.
        If txtGroup.Editable Then _DirtyFields = True
    End Sub

    ''' <summary>
    ''' Unlike txtGroup, there is no Editable check, so any text change sets the flag, including one
    ''' pushed by the binding.
    ''' </summary>
    Private Sub txtName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtName.TextChanged
        _DirtyFields = True
    End Sub

    Private Sub txtNameAbbr_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNameAbbr.TextChanged
        _DirtyFields = True
    End Sub

    ''' <summary>
    ''' Resets the controls that are not bound to the record and empties both grids. It then clears
    ''' all three dirty flags, so a cleared form is not treated as carrying unsaved edits.
    ''' </summary>
    Private Sub ClearForm()

        cboDeftQueue.SelectedItem = Nothing
        chkDisableGlobalBeg.Checked = False
        chkDisableGlobalEnd.Checked = False

        qgUserGroup.ClearGrid()
        qgGrpRoutes.ClearGrid()

        _DirtyFields = False
        _DirtyGridUser = False
        _DirtyGridRoute = False

    End Sub

#End Region

#Region "Data Save"

    Private Function SaveData() As Boolean
        ' Returns False at once while a save is running; the caller sees the same result as a
        ' failed validation.
        If _IsBusy Then Return False
        'there was a problem with more than one user activating the new button and having old values show up for the second user.
        'This should fix that - Otherwise the save could occur on another thread at the same time and clear the value of _IsBusy
        'which could cause a problem with another save event
        _IsBusy = True

        Dim boolSaveData As Boolean = False

        ' Commits pending edits from bound controls into the data source for the current mode.
        ' Errors here are swallowed, so ValidateFields still gets to report a readable message.
        Try
            If _MyMode = TELTANOREnumerations.DATA_FORM_MODE.ADD_MODE Then
                __bindingSource.EndEdit()
            Else
                __updateBindingSource.EndEdit()
            End If

            ' ValidateChildren raises Validating on the child controls, so their handlers run
            ' before the field checks read any values.
            Call ValidateChildren()
        Catch ex As Exception
            'do nothing...
        End Try

        ' The busy flag is released before returning, so the user can correct the fields and save
        ' again.
        If Not ValidateFields() Then
            _IsBusy = False
            Return boolSaveData
        End If

        If _MyMode = TELTANOREnumerations.DATA_FORM_MODE.ADD_MODE Then

            ' A second EndEdit commits anything changed after the first one, such as an edit
            ' committed when validation moved focus and pumped messages.
            __bindingSource.EndEdit()

            ' TryCast yields Nothing, not an exception, when the binding source holds some other
            ' type.
            Dim groupObj As HRSPay.HrwfGroupForCreationDto =
                    TryCast(__bindingSource.DataSource, HRSPay.HrwfGroupForCreationDto)


            ' Unused flag fields are filled with a single space rather than left empty, the same
            ' way here, in the user rows and in the route rows.
            With groupObj
                .MiscFlag03 = " "
                .MiscFlag04 = " "
                .MiscFlag05 = " "
                .MiscFlag06 = " "
                .MiscFlag07 = " "
                .MiscFlag08 = " "
                .MiscFlag09 = " "
                .MiscFlag10 = " "
                .Rfu = " "

                Try
                    ' Replaces whatever list came with the bound object, so the request holds only
                    ' the rows now in the grid.
                    .HrwfUserGroup = New List(Of HRSPay.HrwfUserGroupGForCreationDto)
                Catch

                End Try

                ' j counts the entries actually added and stays separate from the grid row index
                ' i, because blank rows are skipped. For example, grid rows 0 = blank, 1 = "U1"
                ' and 2 = "U2" give entries 0 and 1, with SeqNo "1" and "2".
                Dim j As Integer = 0
                Dim i As Integer
                For i = 0 To qgUserGroup.RowCount - 1

                    ' Rows with no user id in column 0, such as an empty trailing row, are skipped
                    ' and produce no entry.
                    If qgUserGroup.Item(0, i).Value Is Nothing Then Continue For
                    If qgUserGroup.Item(0, i).Value.ToString().Trim() = "" Then Continue For

                    .HrwfUserGroup.Add(New HRSPay.HrwfUserGroupGForCreationDto())
                    .HrwfUserGroup(j).UserId = qgUserGroup.Item(0, i).Value.ToString

                    Try
                        ' Column 1 is converted with CBool on its text, so "True" and "False"
                        ' convert. A Nothing cell makes ToString throw, and text that cannot
                        ' convert also throws; both fall to False in the Catch.
                        .HrwfUserGroup(j).MiscFlag01 = CBool(qgUserGroup.Item(1, i).Value.ToString)
                    Catch ex As Exception
                        .HrwfUserGroup(j).MiscFlag01 = False 'Default value
                    End Try

                    ' QueueId is copied only when the cell has a value; otherwise the new DTO
                    ' keeps its default.
                    If Not qgUserGroup.Item(2, i).Value Is Nothing Then
                        .HrwfUserGroup(j).QueueId = qgUserGroup.Item(2, i).Value.ToString
                    End If

                    Try
                        .HrwfUserGroup(j).MiscFlag02 = CBool(qgUserGroup.Item(3, i).Value.ToString)
                    Catch ex As Exception
                        .HrwfUserGroup(j).MiscFlag02 = False 'Default value
                    End Try

                    Try
                        .HrwfUserGroup(j).MiscFlag03 = CBool(qgUserGroup.Item(4, i).Value.ToString)
                    Catch ex As Exception
                        .HrwfUserGroup(j).MiscFlag03 = False 'Default value
                    End Try

                    Try
                        .HrwfUserGroup(j).MiscFlag04 = CBool(qgUserGroup.Item(5, i).Value.ToString)
                    Catch ex As Exception
                        .HrwfUserGroup(j).MiscFlag04 = False 'Default value
                    End Try

                    .HrwfUserGroup(j).MiscFlag05 = " "
                    .HrwfUserGroup(j).MiscFlag06 = " "
                    .HrwfUserGroup(j).MiscFlag07 = " "
                    .HrwfUserGroup(j).MiscFlag08 = " "
                    .HrwfUserGroup(j).MiscFlag09 = " "
                    .HrwfUserGroup(j).MiscFlag10 = " "
                    ' SeqNo is the 1-based position among the kept rows and is stored as text,
                    ' while the route SeqNo below is numeric.
                    .HrwfUserGroup(j).SeqNo = (j + 1).ToString
                    .HrwfUserGroup(j).Rfu = " "

                    j = j + 1
                Next

                ' i is reused as the route output index and j as the grid row index, the reverse
                ' of the user loop above.
                i = 0
                Try
                    .HrwfFuncRoute = New List(Of HRSPay.HrwfFuncRouteForCreationDto)
                Catch

                End Try

                ' Follows the same pattern as users: rows without a route id are skipped and the
                ' kept routes are numbered from 1 in grid order.
                For j = 0 To qgGrpRoutes.RowCount - 1

                    If qgGrpRoutes.Item(0, j).Value Is Nothing Then Continue For
                    If qgGrpRoutes.Item(0, j).Value.ToString().Trim() = "" Then Continue For

                    .HrwfFuncRoute.Add(New HRSPay.HrwfFuncRouteForCreationDto())
                    .HrwfFuncRoute(i).RouteId = qgGrpRoutes.Item(0, j).Value.ToString

                    ' FunctionId is checked for Nothing here, but GridValCheck has already
                    ' rejected any route row that has no function id.
                    If Not qgGrpRoutes.Item(1, j).Value Is Nothing Then
                        .HrwfFuncRoute(i).FunctionId = qgGrpRoutes.Item(1, j).Value.ToString
                    End If

                    .HrwfFuncRoute(i).MiscFlag01 = " "
                    .HrwfFuncRoute(i).MiscFlag02 = " "
                    .HrwfFuncRoute(i).MiscFlag03 = " "
                    .HrwfFuncRoute(i).MiscFlag04 = " "
                    .HrwfFuncRoute(i).MiscFlag05 = " "
                    .HrwfFuncRoute(i).MiscFlag06 = " "
                    .HrwfFuncRoute(i).MiscFlag07 = " "
                    .HrwfFuncRoute(i).MiscFlag08 = " "
                    .HrwfFuncRoute(i).MiscFlag09 = " "
                    .HrwfFuncRoute(i).MiscFlag10 = " "
                    .HrwfFuncRoute(i).SeqNo = i + 1
                    .HrwfFuncRoute(i).Rfu = " "

                    i = i + 1
                Next

            End With

            If groupObj Is Nothing Then
                DisplayStatus("Error setting up data to add")
                Return boolSaveData
            End If

            DisplayStatus("Saving...")

            Dim strResults As String = ""
            Dim resultGroup As HRSPay.HrwfGroupDto = Nothing
            Dim groupAPIClient = New WebApiSyncCalls(Of HRSPay.HrwfGroupDto)()
            ' Posts to the group collection path for the logon district. On success resultGroup
            ' receives the created record; on failure strResults holds the error text that is
            ' shown below.
            Dim boolResults As Boolean = groupAPIClient.AddSingleRecord(Of HRSPay.HrwfGroupForCreationDto) _
                    (String.Format("/hrwfgroups/{0}", GlobalAPICalls.GetLogonDistrict()), resultGroup, strResults, groupObj)


            If boolResults Then

                If Not resultGroup Is Nothing Then
                    DisplayStatus("Added record with Id: " & resultGroup.GroupId)
                Else
                    DisplayStatus("Error adding record")
                End If

                booUpdateRefresh = True

                ' The main window reloads its grid so the new group appears there. The dirty flag
                ' is cleared only after the service reports success.
                EntryPoint._mainForm.cmdRefreshGrid()

                _DirtyFields = False
                boolSaveData = True
            Else
                DisplayStatus(strResults)
                boolSaveData = False
            End If

        ElseIf _MyMode = TELTANOREnumerations.DATA_FORM_MODE.UPDATE_MODE Then

            ' Same flow as the add branch, but with the update binding source and the update DTO
            ' types; no group-level flags are overwritten here.
            __updateBindingSource.EndEdit()

            Dim groupUpdateObj As HRSPay.HrwfGroupForUpdateDto =
                    TryCast(__updateBindingSource.DataSource, HRSPay.HrwfGroupForUpdateDto)

            With groupUpdateObj

                Try
                    .HrwfUserGroup = New List(Of HRSPay.HrwfUserGroupGForUpdateDto)
                Catch

                End Try

                Dim j As Integer = 0
                Dim i As Integer

                For i = 0 To qgUserGroup.RowCount - 1

                    If qgUserGroup.Item(0, i).Value Is Nothing Then Continue For
                    If qgUserGroup.Item(0, i).Value.ToString().Trim() = "" Then Continue For


                    .HrwfUserGroup.Add(New HRSPay.HrwfUserGroupGForUpdateDto())
                    .HrwfUserGroup(j).UserId = qgUserGroup.Item(0, i).Value.ToString

                    Try
                        .HrwfUserGroup(j).MiscFlag01 = CBool(qgUserGroup.Item(1, i).Value.ToString())
                    Catch ex As Exception
                        .HrwfUserGroup(j).MiscFlag01 = False 'Default value
                    End Try

                    If Not qgUserGroup.Item(2, i).Value Is Nothing Then
                        .HrwfUserGroup(j).QueueId = qgUserGroup.Item(2, i).Value.ToString
                    End If

                    Try
                        .HrwfUserGroup(j).MiscFlag02 = CBool(qgUserGroup.Item(3, i).Value.ToString())
                    Catch ex As Exception
                        .HrwfUserGroup(j).MiscFlag02 = False 'Default value
                    End Try

                    Try
                        .HrwfUserGroup(j).MiscFlag03 = CBool(qgUserGroup.Item(4, i).Value.ToString())
                    Catch ex As Exception
                        .HrwfUserGroup(j).MiscFlag03 = False 'Default value
                    End Try

                    Try
                        .HrwfUserGroup(j).MiscFlag04 = CBool(qgUserGroup.Item(5, i).Value.ToString())
                    Catch ex As Exception
                        .HrwfUserGroup(j).MiscFlag04 = False 'Default value
                    End Try

                    .HrwfUserGroup(j).MiscFlag05 = " "
                    .HrwfUserGroup(j).MiscFlag06 = " "
                    .HrwfUserGroup(j).MiscFlag07 = " "
                    .HrwfUserGroup(j).MiscFlag08 = " "
                    .HrwfUserGroup(j).MiscFlag09 = " "
                    .HrwfUserGroup(j).MiscFlag10 = " "
                    .HrwfUserGroup(j).SeqNo = (j + 1).ToString()
                    .HrwfUserGroup(j).Rfu = " "

                    j = j + 1
                Next

                i = 0

                Try
                    .HrwfFuncRoute = New List(Of HRSPay.HrwfFuncRouteForUpdateDto)
                Catch

                End Try


                For j = 0 To qgGrpRoutes.RowCount - 1

                    If qgGrpRoutes.Item(0, j).Value Is Nothing Then Continue For
                    If qgGrpRoutes.Item(0, j).Value.ToString().Trim() = "" Then Continue For

                    .HrwfFuncRoute.Add(New HRSPay.HrwfFuncRouteForUpdateDto())
                    .HrwfFuncRoute(i).RouteId = qgGrpRoutes.Item(0, j).Value.ToString
                    ' FunctionId is read without a Nothing check; GridValCheck has already
                    ' required it for every row that has a route id.
                    .HrwfFuncRoute(i).FunctionId = qgGrpRoutes.Item(1, j).Value.ToString
                    .HrwfFuncRoute(i).MiscFlag01 = " "
                    .HrwfFuncRoute(i).MiscFlag02 = " "
                    .HrwfFuncRoute(i).MiscFlag03 = " "
                    .HrwfFuncRoute(i).MiscFlag04 = " "
                    .HrwfFuncRoute(i).MiscFlag05 = " "
                    .HrwfFuncRoute(i).MiscFlag06 = " "
                    .HrwfFuncRoute(i).MiscFlag07 = " "
                    .HrwfFuncRoute(i).MiscFlag08 = " "
                    .HrwfFuncRoute(i).MiscFlag09 = " "
                    .HrwfFuncRoute(i).MiscFlag10 = " "
                    .HrwfFuncRoute(i).SeqNo = i + 1
                    .HrwfFuncRoute(i).Rfu = " "

                    i = i + 1
                Next
            End With

            If groupUpdateObj Is Nothing Then
                DisplayStatus("Error setting up data to update")
                _IsBusy = False

                Return boolSaveData
            End If

            DisplayStatus("Saving...")

            'This is for when the primary key changes with the update
            If _oldGroupValue Is Nothing Then
                ' When no earlier key was recorded, the current text becomes the old key, so the
                ' update targets the group as it now reads.
                _oldGroupValue = txtGroup.Text
            End If

            ' The trimmed old key goes into the URL, so the service finds the record even when the
            ' edit changed its id. For example, renaming "G1 " to "G2" puts to
            ' /hrwfgroups/{district}/G1 with the new values in the body.
            Dim groupIdOld As String = Trim(_oldGroupValue)

            Dim strResults As String = ""
            Dim resultGroup As HRSPay.HrwfGroupDto = Nothing
            Dim groupAPIClient = New WebApiSyncCalls(Of HRSPay.HrwfGroupDto)()
            Dim boolResults As Boolean = groupAPIClient.UpDateSingleRecord(Of HRSPay.HrwfGroupForUpdateDto) _
                    (String.Format("/hrwfgroups/{0}/{1}", GlobalAPICalls.GetLogonDistrict(), groupIdOld), resultGroup, strResults, groupUpdateObj)


            If boolResults Then
                booUpdateRefresh = True

                EntryPoint._mainForm.cmdRefreshGrid()

                DisplayStatus("Update Successful")
                _DirtyFields = False
                boolSaveData = True
            Else
                DisplayStatus(strResults)
                boolSaveData = False
            End If
        End If

        ' Releases the busy flag on the add and update paths that reach this point; the Boolean
        ' tells the caller whether the service accepted the save.
        _IsBusy = False

        Return boolSaveData

    End Function

#End Region

#Region "Close Form"

    Private Sub CloseForm(caller As Object)

        Me.Close()

    End Sub

#End Region


#End Region

#Region "Validate Fields"

    ''' <summary>
    ''' Checks run in order and stop at the first failure: group id, then name, then the grids. The
    ''' reason that check leaves in tslGroup is repeated in the message box.
    ''' </summary>
    Private Function ValidateFields() As Boolean

        Try
            ' Moves focus off the editors and pumps messages so pending edits are committed before
            ' the text is read; any failure here is ignored.
            GroupBox1.Focus()
            System.Windows.Forms.Application.DoEvents()
        Catch ex As Exception

        End Try

        Dim isValid As Boolean = True

        'Group Validations
        If Trim(txtGroup.Text) = "" Then

            tslGroup.Text = "Group ID is Blank"
            isValid = False
            ' FormHolding(False) re-enables disabled controls and reapplies the form mode, so the
            ' user can reach the field to correct it.
            FormHolding(False)
            txtGroup.Focus()

        ElseIf Trim(txtName.Text) = "" Then
            tslGroup.Text = "Group Name is Blank"
            isValid = False
            FormHolding(False)
            txtName.Focus()

        ElseIf GridValCheck() = False Then

            isValid = False

        End If

        If isValid = False Then

            MsgBox("Validation failed on one or more required fields." & vbCrLf & tslGroup.Text,
                   MsgBoxStyle.Exclamation, TELTANORGlobal.ApplicationFriendlyName)

        End If

        Return isValid

    End Function

    ''' <summary>
    ''' Requires at least one user row, and a function id on every route row that has a route id.
    ''' Returns False with the reason left in tslGroup.
    ''' </summary>
    Private Function GridValCheck() As Boolean


        ' This local shares the name of the ValidateFields function and hides it inside this
        ' method only.
        Dim ValidateFields As Boolean = True

        Dim counter As Integer = 0
        ' Counting stops at the first row whose UserID is blank or Nothing, since ToString then
        ' throws into the Catch. So a grid with rows "" and "U1" counts zero and fails.
        For Each temprow As DataGridViewRow In qgUserGroup.Rows
            'The following try/catch accounts for a new row on the grid that may not have a value in a row
            Try
                If Trim(temprow.Cells("UserID").Value.ToString()) = "" Then Exit For
                counter += 1
            Catch ex As Exception
                Exit For
            End Try
        Next

        If counter = 0 Then
            tslGroup.Text = "At least one entry is required for Users."
            ValidateFields = False
            FormHolding(False)
            qgUserGroup.Focus()
        Else
            ' Route rows are checked only after the users pass, so at most one message is
            ' produced.
            counter = 0
            For i = 0 To qgGrpRoutes.RowCount - 1

                If qgGrpRoutes.Item(0, i).Value Is Nothing Then Continue For
                If qgGrpRoutes.Item(0, i).Value.ToString().Trim() = "" Then Continue For

                ' The first row that has a route id but no function id ends the scan with that
                ' message; blank route rows were already skipped above.
                If qgGrpRoutes.Item(1, i).Value Is Nothing OrElse qgGrpRoutes.Item(1, i).Value.ToString().Trim() = "" Then
                    tslGroup.Text = "If Route ID is selected, Function ID is required"
                    ValidateFields = False
                    FormHolding(False)
                    qgGrpRoutes.Focus()
                    Exit For
                End If

            Next
        End If

        Return ValidateFields
    End Function


#End Region

#Region "Print Form"

    Private Sub PrintForm()
        TELTANORFormPrinter.PrintForm(Me, True, True)
    End Sub

#End Region

#Region "Menu and Toolbar Setup"

    ''' <summary>
    ''' Menu items reuse the toolbar icons. Of the menu tooltips, only Clear lists its shortcut key,
    ''' while the toolbar tooltips below list theirs.
    ''' </summary>
    Private Sub SetupMenuIcons()
        Me.Icon = GetTELTANORIcon("icoTOOLS24")

        tsmSave.ToolTipText = "Save"
        tsmSave.Image = GetTELTANORIcon("icoDISJ24").ToBitmap()

        tsmSaveClose.ToolTipText = "Save and Close"
        tsmSaveClose.Image = GetTELTANORIcon("icoFOLDERANDDISK24").ToBitmap()

        tsmPrint.ToolTipText = "Print this Form"
        tsmPrint.Image = GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap()

        tsmClose.ToolTipText = "Close this Form"
        tsmClose.Image = GetTELTANORIcon("icoEXITS24").ToBitmap()

        tsmFirst.Image = GetTELTANORIcon("icoSTART24").ToBitmap()
        tsmNext.Image = GetTELTANORIcon("icoNEXT24").ToBitmap()
        tsmPrevious.Image = GetTELTANORIcon("icoPREVIOUS24").ToBitmap()
        tsmLast.Image = GetTELTANORIcon("icoLAST24").ToBitmap()

        tsmClear.ToolTipText = "Clear Fields [F4]"
        tsmClear.Image = GetTELTANORIcon("icoERASE24").ToBitmap()
    End Sub

    Private Sub SetupToolbar()
        tsbSave.ToolTipText = "Save [F9]"
        tsbSave.Image = GetTELTANORIcon("icoDISJ24").ToBitmap()

        tsbClose.ToolTipText = "Close [F12]"
        tsbClose.Image = GetTELTANORIcon("icoEXITS24").ToBitmap()

        tsbSaveClose.ToolTipText = "Save and Close [Ctrl + F9]"
        tsbSaveClose.Image = GetTELTANORIcon("icoFOLDERANDDISK24").ToBitmap()

        tsbPrintForm.ToolTipText = "Print this Form [F11]"
        tsbPrintForm.Image = GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap()

        tsbFirst.ToolTipText = "First Group [Shift + F5]"
        tsbFirst.Image = GetTELTANORIcon("icoSTART24").ToBitmap()

        tsbNext.ToolTipText = "Next Group [F6]"
        tsbNext.Image = GetTELTANORIcon("icoNEXT24").ToBitmap()

        tsbPrevious.ToolTipText = "Previous Group [F5]"
        tsbPrevious.Image = GetTELTANORIcon("icoPREVIOUS24").ToBitmap()

        tsbLast.ToolTipText = "Last Group [Shift + F6]"
        tsbLast.Image = GetTELTANORIcon("icoLAST24").ToBitmap()

        tsbClear.ToolTipText = "Clear Fields [F4]"
        tsbClear.Image = GetTELTANORIcon("icoERASE24").ToBitmap()

        tsbDelete.Image = GetTELTANORIcon("icoERASE24").ToBitmap()
        tsbMoveUp.Image = GetTELTANORIcon("icoMOVEROWUP24").ToBitmap()
        tsbMoveDown.Image = GetTELTANORIcon("icoMOVEROWDOWN24").ToBitmap()

        tsbDelete2.Image = GetTELTANORIcon("icoERASE24").ToBitmap()
        tsbMoveUp2.Image = GetTELTANORIcon("icoMOVEROWUP24").ToBitmap()
        tsbMoveDown2.Image = GetTELTANORIcon("icoMOVEROWDOWN24").ToBitmap()
    End Sub

#End Region

#Region "Show Form"

    ''' <summary>
    ''' Builds and shows a new instance instead of using Me. Any failure during setup is reported
    ''' to the user, no form appears and the main window is released.
    ''' </summary>
    Public Sub ShowForm(ByVal bindingSource As System.Windows.Forms.BindingSource)
        ' Declared outside the Try so the Catch can dispose of a form that was only partly built.
        Dim groupForm As frmGroupData = Nothing
        Try
            groupForm = New frmGroupData()
            groupForm.SetFormMode()
            ' The new form shares the caller's binding source. It is set after SetFormMode and
            ' before the tables, grid formatting and binding are built on it.
            groupForm.__bindingSource = bindingSource
            groupForm.BuildDatatables()
            groupForm.FormatGrids()
            groupForm.BindData()
            groupForm.Show()
        Catch ex As Exception
            MsgBox("Unable to open the group form." & vbCrLf & ex.Message,
                   MsgBoxStyle.Exclamation, TELTANORGlobal.ApplicationFriendlyName)
            ' The form that failed lets go of the main window's records and is released.
            If groupForm IsNot Nothing Then
                groupForm.__bindingSource = Nothing
                groupForm.Dispose()
            End If
            _mainForm.DataFormClosed("Group", False)
        End Try
    End Sub

    ''' <summary>
    ''' Shows this instance without any setup. _CompletedLoad is set only after the show and the
    ''' message pump have finished.
    ''' </summary>
    Public Sub ShowForm(ByVal caller As Object)
        MyBase.Show()
        System.Windows.Forms.Application.DoEvents()
        _CompletedLoad = True
    End Sub

#End Region

#Region "Status and Form State"

    Private Sub UpdateDateTimeInfo()
        Dim strInfo As String
        ' The time uses the en-US "T" pattern whatever the machine's culture, while the date uses
        ' the current culture's short form.
        Dim dtFormat As System.Globalization.DateTimeFormatInfo = New System.Globalization.CultureInfo("en-US", False).DateTimeFormat

        tslDate.Text = Now.ToShortDateString()
        tslTime.Text = DateTime.Now.ToString("T", dtFormat)

        ' The status text joins the user's year, the active district and the site into a single
        ' label.
        strInfo = "Yr: " & getFullYear(UserYear) & " Dist: " & gstrActiveDiNo & " Site: " & ProcessSiteNumber(UserSite)
        tslInfo.Text = strInfo
    End Sub

    ''' <summary>
    ''' A single flag turns the navigation menu and all four record buttons off or on together.
    ''' </summary>
    Private Sub EnableDisableGroupNavigation(ByVal disable As Boolean)
        tsmNavigation.Enabled = Not disable
        tsbFirst.Enabled = Not disable
        tsbPrevious.Enabled = Not disable
        tsbNext.Enabled = Not disable
        tsbLast.Enabled = Not disable
    End Sub

    ''' <summary>
    ''' Toggles each direct child control whose Enabled state equals onhold: True disables the
    ''' enabled ones, False enables the disabled ones. Nested controls follow their container. For
    ''' False, SetFormMode then reapplies the mode-specific enabling that the blanket enable
    ''' overrode.
    ''' </summary>
    Private Sub FormHolding(ByVal onhold As Boolean)
        Dim ctrl As Control

        For Each ctrl In Me.Controls
            If ctrl.Enabled = onhold Then
                Try
                    ctrl.Enabled = Not onhold
                Catch

                End Try
            End If
        Next

        If Not onhold Then
            SetFormMode()
        End If
    End Sub

#End Region


End Class
