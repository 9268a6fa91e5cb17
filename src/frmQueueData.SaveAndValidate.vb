' Backs the queue maintenance form: it loads a queue record into the fields, lets the user reorder
' and delete member rows in the users grid, and checks and saves the queue through the web API.
' ShowQueue fills the controls from _CurrentQueue through LoadDataFields. SaveData then commits
' the binding sources, runs ValidateFields, and copies the check boxes, the days box and every
' grid row into a creation or update DTO before sending it. _IsBusy keeps saves from overlapping.
' _MyMode picks add or edit, and _DirtyFields and _DirtyGrid are cleared only by a clear or a
' successful save.
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.ConstantsAndStructures.TELTANORStructures
Imports TELTANORSystem.Databases.DatabaseFunctions
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.Databases
Imports TELTANORSystem.Databases.GLDSYS
Imports TELTANORNetRestClients

Partial Friend Class frmQueueData
    Inherits System.Windows.Forms.Form

#Region "Member Variables"

#End Region

#Region "Controls"
#End Region

#Region "Grid Custom Buttons"
    ''' <summary>
    ''' Swaps the current grid row with the one below it by exchanging cell values. Both rows are
    ''' cloned first, because writing the upper row straight away would overwrite values still
    ''' needed for the lower one.
    ''' </summary>
    Private Sub tsbMoveDown_Click(sender As Object, e As EventArgs) Handles tsbMoveDown.Click
        Dim y As Integer
        Dim pgmax As Integer
        Dim agmin As Integer
        Dim shw As New DataGridViewRow
        Dim nxt As New DataGridViewRow

        Try
            ' Commits any cell still being edited so that the swap carries the typed value; a
            ' failure here is ignored.
            qgUsers.EndEdit()
        Catch ex As Exception
        End Try
        ' Moves happen only when the current row is neither the last row nor the one just above
        ' it. With 5 rows (indexes 0 to 4), only rows 0, 1 and 2 can move down.
        If qgUsers.RowIndex <> qgUsers.Rows.Count - 1 AndAlso qgUsers.RowIndex <> qgUsers.RowCount - 2 Then
            agmin = qgUsers.RowIndex
            pgmax = qgUsers.RowIndex + 1
            shw = CloneGridRowWithValues(qgUsers.Rows(agmin))
            nxt = CloneGridRowWithValues(qgUsers.Rows(pgmax))
            For y = 0 To shw.Cells.Count - 1
                qgUsers.Rows(agmin).Cells(y).Value = nxt.Cells(y).Value
                qgUsers.Rows(pgmax).Cells(y).Value = shw.Cells(y).Value
            Next y
            ' Selection follows the moved row, so repeated clicks keep moving the same entry down.
            qgUsers.GoToRow(pgmax)
        End If
    End Sub

    Private Sub tsbDelete_Click(sender As Object, e As EventArgs) Handles tsbDelete.Click
        ' _LastGridRow comes from the SelectionChanged handler; the grid's new-row placeholder is
        ' never removed.
        If qgUsers.Rows(_LastGridRow).IsNewRow Then Return

        qgUsers.RemoveRow(_LastGridRow)
    End Sub
#End Region


    Private Sub qgUsers_SelectionChanged(sender As Object, e As EventArgs) Handles qgUsers.SelectionChanged
        _LastGridRow = qgUsers.GetCurrentRow
    End Sub

    ''' <summary>
    ''' The fields are filled from _CurrentQueue, not from que; que only supplies the display text
    ''' and the peer selection in the non-copy branch.
    ''' </summary>
    Friend Sub ShowQueue(que As M_REQ_QUEUE)
        '*** setup form fields and show the record
        LoadDataFields()
        ' In AddFrom mode the id, name and abbreviation are blanked so the copy needs a new key,
        ' while the other loaded options stay as they were.
        If _mainForm.ProgMode = Program_Modes.AddFrom Then
            tslQueue.Text = ""
            txtQueue.Text = ""
            txtName.Text = ""
            txtNameAbbr.Text = ""
            ' _ChangingPeer stays True only while cboPeers is changed from code here, and is reset
            ' straight after.
            _ChangingPeer = True
            cboPeers.SelectedItem = vbNullString
            _ChangingPeer = False
        Else
            tslQueue.Text = getDisplayedQueue(que)
            tslQueue.Invalidate()
            _ChangingPeer = True
            ' Selects the peer item that FindString returns for the queue id.
            cboPeers.SelectedIndex = cboPeers.FindString(que.RqqeQueue.ToString)
            _ChangingPeer = False
        End If

        ' Grid settings are applied and the form released only once every load flag checked by
        ' AllLoadsDone is set, whichever load finishes last.
        _LoadDoneFields = True
        If AllLoadsDone() Then
            '*** need to apply last grid setup
            ApplyGridSettings()
            'necessary for first display
            FormHolding(False)
        End If

        If Not _CompletedLoad Then ShowForm(Nothing)
    End Sub

    ''' <summary>
    ''' _DropdownsLoaded makes the lists build only once. Each list starts with a blank " " item.
    ''' Every other item begins with its one-letter code, which PopXferRecord and LoadDataFields
    ''' read with Strings.Left(…, 1).
    ''' </summary>
    Private Sub SetupDropdowns()
        If Not _DropdownsLoaded Then
            cboDefNotify.Clear()
            cboDefNotify.AddItem(" ")
            cboDefNotify.AddItem("@ - Notify of new additions")
            cboDefNotify.AddItem("D - Notify of first new req. each day")
            cboDefNotify.AddItem("N - No notification requested")
            cboDefNotify.AddItem("A - Notify only if the owner is absent")

            cboDefApproval.Clear()
            cboDefApproval.AddItem(" ")
            cboDefApproval.AddItem("Y - Members can approve ")
            cboDefApproval.AddItem("N - Members cannot approve ")
            cboDefApproval.AddItem("A - Can approve only if owner is absent")

            _DropdownsLoaded = True
        End If
    End Sub

    ''' <summary>
    ''' Resets only the option fields, leaving id, name and grid alone. It then clears both dirty
    ''' flags, so the reset itself does not count as an unsaved change.
    ''' </summary>
    Private Sub ClearForm()
        chkQueueType.Checked = False
        cboDefNotify.SelectedItem = vbNullString
        cboDefApproval.SelectedItem = vbNullString
        chkAutoApproval.Checked = False
        txtTimeOutDays.Text = ""
        chkTimeOutOrig.Checked = False
        cboAndOrUser.SelectedItem = vbNullString
        _DirtyFields = False
        _DirtyGrid = False
    End Sub

    ''' <summary>
    ''' Returns True only when the API call succeeds. A second call while one is running returns
    ''' False at once through _IsBusy.
    ''' </summary>
    Private Function SaveData() As Boolean
        Dim booResult As Boolean

        If _IsBusy Then Return False
        _IsBusy = True
        booResult = False

        Try
            ' Raises validation on all child controls so pending edits reach their bound values
            ' before anything is read.
            ValidateChildren()
        Catch ex As Exception
        End Try

        'for some reason the databinding doesn't like the combobox on this form, so change the data manually every time
        Try
            ' Add mode binds a creation DTO through __bindingSource, and edit mode binds an update
            ' DTO through __updateBindingSource. EndEdit pushes the control values into that DTO.
            If _MyMode = DATA_FORM_MODE.ADD_MODE Then
                Try
                    Me.__bindingSource.EndEdit()
                Catch ex As Exception
                End Try
            Else
                Try
                    Me.__updateBindingSource.EndEdit()
                Catch ex As Exception
                End Try
            End If
        Catch

        End Try

        ' A failed check also clears _IsBusy here so the user can fix the field and save again.
        If Not ValidateFields() Then
            _IsBusy = False
            Return booResult
        End If

        If _MyMode = DATA_FORM_MODE.ADD_MODE Then
            Try
                Me.__bindingSource.EndEdit()
            Catch ex As Exception
            End Try
            Dim aQueue As DTO.HRSPay.HrwfQueueForCreationDto = TryCast(Me.__bindingSource.DataSource, DTO.HRSPay.HrwfQueueForCreationDto)
            With aQueue
                If chkQueueType.Checked Then
                    ' The check boxes map to "Y"/"N" in MiscFlag01, MiscFlag04 and MiscFlag05, and
                    ' the unused flags 06 to 10 and Rfu are sent as a single space.
                    .MiscFlag01 = "Y"
                Else
                    .MiscFlag01 = "N"
                End If

                If chkAutoApproval.Checked Then
                    .MiscFlag04 = "Y"
                Else
                    .MiscFlag04 = "N"
                End If

                If chkTimeOutOrig.Checked Then
                    .MiscFlag05 = "Y"
                Else
                    .MiscFlag05 = "N"
                End If

                ' A blank days box is sent as 0. Any other text goes through CDec; ValidateFields
                ' has checked that it is a number.
                If txtTimeOutDays.Text <> "" Then
                    .Days = CDec(txtTimeOutDays.Text)
                Else
                    .Days = 0
                End If

                .MiscFlag06 = " "
                .MiscFlag07 = " "
                .MiscFlag08 = " "
                .MiscFlag09 = " "
                .MiscFlag10 = " "
                .Rfu = " "

                'process grid
                .HrwfQueueUser.Clear()
                For i As Integer = 0 To qgUsers.RowCount - 1
                    ' Every row gets an element, so (i) stays on its row; those of the rows with a
                    ' blank user id, which are skipped, are dropped after the loop.
                    .HrwfQueueUser.Add(New DTO.HRSPay.HrwfQueueUserForCreationDto)
                    If (qgUsers.Item(0, i).Value IsNot Nothing AndAlso qgUsers.Item(0, i).Value.ToString <> "") Then
                        ' PadLeft(1, " "c) turns an empty cell text into one space and leaves
                        ' longer text unchanged, so "" becomes " " and "Y" stays "Y". Columns 0 to
                        ' 4 are user id and member flags 01 to 04.
                        .HrwfQueueUser(i).UserId = qgUsers.Item(0, i).Value.ToString.PadLeft(1, " "c)
                        .HrwfQueueUser(i).MiscFlag01 = qgUsers.Item(1, i).Value.ToString.PadLeft(1, " "c)
                        .HrwfQueueUser(i).MiscFlag02 = qgUsers.Item(2, i).Value.ToString.PadLeft(1, " "c)
                        .HrwfQueueUser(i).MiscFlag03 = qgUsers.Item(3, i).Value.ToString.PadLeft(1, " "c)
                        .HrwfQueueUser(i).MiscFlag04 = qgUsers.Item(4, i).Value.ToString.PadLeft(1, " "c)
                        .HrwfQueueUser(i).MiscFlag05 = " "
                        .HrwfQueueUser(i).MiscFlag06 = " "
                        .HrwfQueueUser(i).MiscFlag07 = " "
                        .HrwfQueueUser(i).MiscFlag08 = " "
                        .HrwfQueueUser(i).MiscFlag09 = " "
                        .HrwfQueueUser(i).MiscFlag10 = " "
                        .HrwfQueueUser(i).Rfu = " "
                    End If
                Next
                .HrwfQueueUser.RemoveAll(Function(u) u.UserId Is Nothing)
            End With

            If aQueue Is Nothing Then
                'something wrong.
                DisplayStatus("Error setting up data to add")
                Return booResult
            End If

            DisplayStatus("Saving...")

            Dim msg As String = ""
            Dim returned As DTO.HRSPay.HrwfQueueDto = Nothing

            ' Posts to /hrwfqueues/{district}. On success, returned holds the created record and
            ' its QueueId is shown; on failure, msg carries the text displayed instead.
            If New WebApiSyncCalls(Of DTO.HRSPay.HrwfQueueDto)().AddSingleRecord(Of DTO.HRSPay.HrwfQueueForCreationDto)(
                  String.Format("/hrwfqueues/{0}", GlobalAPICalls.GetLogonDistrict()),
                       returned, msg, aQueue
                       ) Then
                'success
                If returned IsNot Nothing Then
                    DisplayStatus("Added record with Id: " & returned.QueueId)
                Else
                    DisplayStatus("Error adding record")
                End If
                ' A success still refreshes the main grid and clears the dirty flags even when no
                ' record came back.
                booUpdateRefresh = True
                _mainForm.cmdRefreshGrid()
                _DirtyFields = False
                _DirtyGrid = False
                booResult = True
            Else
                DisplayStatus(msg)
                booResult = False
            End If
        ElseIf _MyMode = DATA_FORM_MODE.EDIT_MODE Then
            ' Edit mode fills the update DTO the same way as add mode.
            Me.__updateBindingSource.EndEdit()
            Dim aQueue As DTO.HRSPay.HrwfQueueForUpdateDto = TryCast(Me.__updateBindingSource.DataSource, DTO.HRSPay.HrwfQueueForUpdateDto)
            With aQueue
                If chkQueueType.Checked Then
                    .MiscFlag01 = "Y"
                Else
                    .MiscFlag01 = "N"
                End If

                If chkAutoApproval.Checked Then
                    .MiscFlag04 = "Y"
                Else
                    .MiscFlag04 = "N"
                End If

                If chkTimeOutOrig.Checked Then
                    .MiscFlag05 = "Y"
                Else
                    .MiscFlag05 = "N"
                End If

                If txtTimeOutDays.Text <> "" Then
                    .Days = CDec(txtTimeOutDays.Text)
                Else
                    .Days = 0
                End If

                .MiscFlag06 = " "
                .MiscFlag07 = " "
                .MiscFlag08 = " "
                .MiscFlag09 = " "
                .MiscFlag10 = " "
                .Rfu = " "

                'process grid
                .HrwfQueueUser.Clear()
                For i As Integer = 0 To qgUsers.RowCount - 1
                    .HrwfQueueUser.Add(New DTO.HRSPay.HrwfQueueUserForUpdateDto)
                    If (qgUsers.Item(0, i).Value IsNot Nothing AndAlso qgUsers.Item(0, i).Value.ToString <> "") Then
                        .HrwfQueueUser(i).UserId = qgUsers.Item(0, i).Value.ToString.PadLeft(1, " "c)
                        .HrwfQueueUser(i).MiscFlag01 = qgUsers.Item(1, i).Value.ToString.PadLeft(1, " "c)
                        .HrwfQueueUser(i).MiscFlag02 = qgUsers.Item(2, i).Value.ToString.PadLeft(1, " "c)
                        .HrwfQueueUser(i).MiscFlag03 = qgUsers.Item(3, i).Value.ToString.PadLeft(1, " "c)
                        .HrwfQueueUser(i).MiscFlag04 = qgUsers.Item(4, i).Value.ToString.PadLeft(1, " "c)
                        .HrwfQueueUser(i).MiscFlag05 = " "
                        .HrwfQueueUser(i).MiscFlag06 = " "
                        .HrwfQueueUser(i).MiscFlag07 = " "
                        .HrwfQueueUser(i).MiscFlag08 = " "
                        .HrwfQueueUser(i).MiscFlag09 = " "
                        .HrwfQueueUser(i).MiscFlag10 = " "
                        .HrwfQueueUser(i).Rfu = " "
                    End If
                Next
                .HrwfQueueUser.RemoveAll(Function(u) u.UserId Is Nothing)
            End With

            If aQueue Is Nothing Then
                'something wrong.
                DisplayStatus("Error setting up data to update")
                Return booResult
            End If

            DisplayStatus("Saving...")
            ' The update is addressed by _oldUserValue, trimmed, not by the text now in txtQueue.
            ' Only when it is Nothing does the current box text take its place. For example, with
            ' _oldUserValue "AP1" and the box changed to "AP2", the request goes to
            ' /hrwfqueues/{district}/AP1.
            If _oldUserValue Is Nothing Then _oldUserValue = txtQueue.Text

            Dim oldVal As String = Trim(_oldUserValue)
            Dim msg As String = ""
            Dim returned As DTO.HRSPay.HrwfQueueDto = Nothing

            If New WebApiSyncCalls(Of DTO.HRSPay.HrwfQueueDto)().UpDateSingleRecord(Of DTO.HRSPay.HrwfQueueForUpdateDto)(
                    String.Format("/hrwfqueues/{0}/{1}", GlobalAPICalls.GetLogonDistrict(), oldVal),
                    returned, msg, aQueue
                    ) Then
                'success
                booUpdateRefresh = True
                _mainForm.cmdRefreshGrid()
                DisplayStatus("Update Successful")
                _DirtyFields = False
                _DirtyGrid = False
                booResult = True
            Else
                DisplayStatus(msg)
                booResult = False
            End If
        End If

        ' Both API outcomes end here, releasing the busy guard for the next save.
        _IsBusy = False
        Return booResult
    End Function

    ''' <summary>
    ''' Returns True only when id and name are filled, the days text is blank or numeric,
    ''' GridValCheck passes, and the user does not cancel the no-users prompt.
    ''' </summary>
    Private Function ValidateFields() As Boolean
        Dim booResult As Boolean

        Try
            GroupBox1.Focus() 'causes focus to change; this will allow final validation of controls which might not have got to next control's focus event
            Application.DoEvents()
        Catch
        End Try

        ' Checks run in order: queue id, then name, then days, then grid. The first failure sets the
        ' status text and focus, and the later checks are skipped.
        booResult = True
        If Trim(txtQueue.Text) = "" Then
            tslQueue.Text = "Queue ID is Blank"
            booResult = False
            FormHolding(False)
            txtQueue.Focus()
        ElseIf Trim(txtName.Text) = "" Then
            tslQueue.Text = "Queue Name is Blank"
            booResult = False
            FormHolding(False)
            txtName.Focus()
        ElseIf Trim(txtTimeOutDays.Text) <> "" AndAlso Not IsNumeric(txtTimeOutDays.Text) Then
            ' Typing takes digits only, but pasted text is not filtered; SaveData converts the days.
            tslQueue.Text = "Time-Out Days is not a number"
            booResult = False
            FormHolding(False)
            txtTimeOutDays.Focus()
        Else
            '*** check the grid for errors
            If Not GridValCheck() Then
                booResult = False
            Else
                '*** presnt a message and allow the save process to be abandoned
                If _NoQueues AndAlso MsgBox("There were no Users assigned to this Queue.  Would you like to continue with the Save operation?", MsgBoxStyle.YesNo + MsgBoxStyle.Information, ApplicationFriendlyName) = MsgBoxResult.No Then
                    Return False
                End If
                ' _CurrentQueue is rebuilt from the typed id and name and the active district, so
                ' the status label shows the queue about to be saved.
                _CurrentQueue = New M_REQ_QUEUE With {.RqqeQueue = txtQueue.Text, .RqqeName = txtName.Text, .RqqeDiQueue = gstrActiveDiNo}
                tslQueue.Text = getDisplayedQueue(_CurrentQueue)
            End If
        End If

        ' The message repeats whatever the failing check left in tslQueue; for a grid failure,
        ' that is the text GridValCheck set.
        If Not booResult Then MsgBox($"Validation failed on one or more required fields.{vbCrLf}{tslQueue.Text}", MsgBoxStyle.Exclamation, ApplicationFriendlyName)

        Return booResult
    End Function

    ''' <summary>
    ''' Writes to the same label that ValidateFields uses, so each later status replaces the
    ''' validation text.
    ''' </summary>
    Private Sub DisplayStatus(msg As String)
        tslQueue.Text = msg
    End Sub

    ''' <summary>
    ''' caller is not used; the form simply closes.
    ''' </summary>
    Private Sub CloseForm(caller As Object)
        Me.Close()
    End Sub


    ''' <summary>
    ''' Copies the form into _XferRecord using the stored codes, which differ from the flags
    ''' SaveData sends. Queue type becomes "A" or a space, and the days stay as text.
    ''' </summary>
    Private Sub PopXferRecord()
        With _XferRecord
            .RqqeDiQueue = gstrActiveDiNo
            ' Upper-casing happens only outside edit mode, and it is written back into the box as
            ' well as the record.
            If gbooForceUpper And _MyMode <> DATA_FORM_MODE.EDIT_MODE Then txtQueue.Text = txtQueue.Text.ToUpper
            .RqqeQueue = Trim(txtQueue.Text)
            .RqqeName = Trim(txtName.Text)
            .RqqeNameAbbr = Trim(txtNameAbbr.Text)
            .RqqeTimeOutUser = Trim(cboAndOrUser.Text)
            .RqqeTimeOutDiUser = gstrActiveDiNo
            If chkAutoApproval.Checked Then
                .RqqeAutoApproval = "Y"
            Else
                .RqqeAutoApproval = "N"
            End If

            Try
                ' The code is the first character of the chosen item, so "D - Notify of first new
                ' req. each day" gives "D". When SelectedItem is Nothing, ToString throws, the
                ' Catch swallows it, and the field keeps its earlier value.
                If Trim(cboDefApproval.SelectedItem.ToString) <> "" Then
                    .RqqeDftApproval = Strings.Left(cboDefApproval.SelectedItem.ToString, 1)
                Else
                    .RqqeDftApproval = ""
                End If
            Catch ex As Exception
            End Try

            Try
                If Trim(cboDefNotify.SelectedItem.ToString) <> "" Then
                    .RqqeDftNotify = Strings.Left(cboDefNotify.SelectedItem.ToString, 1)
                Else
                    .RqqeDftNotify = ""
                End If
            Catch ex As Exception
            End Try

            .RqqeQueue = Trim(txtQueue.Text)

            If chkQueueType.Checked Then
                .RqqeQueueType = "A"
            Else
                .RqqeQueueType = " "
            End If

            ' A blank days box is stored as "0"; any other text is kept trimmed and unconverted.
            If Trim(txtTimeOutDays.Text) = "" Then
                .RqqeTimeOutDays = "0"
            Else
                .RqqeTimeOutDays = Trim(txtTimeOutDays.Text)
            End If

            If chkTimeOutOrig.Checked Then
                .RqqeTimeOutNotify = "Y"
            Else
                .RqqeTimeOutNotify = "N"
            End If
        End With
    End Sub

    ''' <summary>
    ''' Pushes _CurrentQueue into the controls; for the two code dropdowns it finds the item whose
    ''' first character equals the stored code.
    ''' </summary>
    Private Sub LoadDataFields()
        With _CurrentQueue
            txtQueue.Text = .RqqeQueue

            txtName.Text = .RqqeName

            txtNameAbbr.Text = .RqqeNameAbbr

            ' In Inspect mode the user list is replaced by the stored user alone, so that value
            ' can be shown as the current text.
            If _mainForm.ProgMode = modMain.Program_Modes.Inspect Then
                cboAndOrUser.Clear()
                cboAndOrUser.AddItem(.RqqeTimeOutUser)
            End If
            Try
                cboAndOrUser.Text = .RqqeTimeOutUser
            Catch
            End Try

            If .RqqeAutoApproval = "Y" Then
                chkAutoApproval.Checked = True
            Else
                chkAutoApproval.Checked = False
            End If

            Dim i As Integer
            Try
                ' i counts the items passed before the first match. A stored "N" in the approval
                ' list stops at index 2 and selects "N - Members cannot approve". When nothing
                ' matches, i ends at the item count. A match on the blank item leaves i at 0,
                ' which clears the selection.
                i = 0
                For Each s As Object In cboDefApproval.Items
                    If Strings.Left(s.ToString, 1) = .RqqeDftApproval Then Exit For
                    i += 1
                Next
                If i = 0 Or i > cboDefApproval.ListCount Then
                    cboDefApproval.SelectedItem = vbNullString
                Else
                    cboDefApproval.SelectedIndex = i
                End If
            Catch
                cboDefApproval.SelectedItem = vbNullString
            End Try


            Try
                i = 0
                ' Uses the same search as the approval list, so a stored "A" stops at index 4,
                ' "Notify only if the owner is absent".
                For Each s As Object In cboDefNotify.Items
                    If Strings.Left(s.ToString, 1) = .RqqeDftNotify Then Exit For
                    i += 1
                Next
                If i = 0 Or i > cboDefNotify.ListCount Then
                    cboDefNotify.SelectedItem = vbNullString
                Else
                    cboDefNotify.SelectedIndex = i
                End If
            Catch ex As Exception
                cboDefNotify.SelectedItem = vbNullString
            End Try

            txtQueue.Text = .RqqeQueue

            ' Only "A" ticks the queue-type box; any other stored value, including a space, leaves
            ' it clear.
            If .RqqeQueueType = "A" Then
                chkQueueType.Checked = True
            Else
                chkQueueType.Checked = False
            End If

            ' The days text is shown as stored, and the "Y" test for the time-out check box
            ' matches what PopXferRecord writes.
            txtTimeOutDays.Text = .RqqeTimeOutDays
            If .RqqeTimeOutNotify = "Y" Then
                chkTimeOutOrig.Checked = True
            Else
                chkTimeOutOrig.Checked = False
            End If
        End With
    End Sub

    Private Sub PrintForm()
        Call TELTANORFormPrinter.PrintForm(Me, True, True)
    End Sub

    ''' <summary>
    ''' The form and toolbar buttons get icons by resource name. Save, print, close and clear get
    ''' tooltips; the four navigation buttons get images only.
    ''' </summary>
    Private Sub SetupMenuIcons()
        Icon = GetTELTANORIcon("icoTOOLS24")

        tsmSave.ToolTipText = "Save"
        tsmSave.Image = GetTELTANORIcon("icoDISJ24").ToBitmap
        tsmSaveClose.ToolTipText = "Save and Close"
        tsmSaveClose.Image = GetTELTANORIcon("icoFOLDERANDDISK24").ToBitmap
        tsmPrint.ToolTipText = "Print this Form"
        tsmPrint.Image = GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap
        tsmClose.ToolTipText = "Close this Form"
        tsmClose.Image = GetTELTANORIcon("icoEXITS24").ToBitmap
        tsmFirst.Image = GetTELTANORIcon("icoSTART24").ToBitmap
        tsmNext.Image = GetTELTANORIcon("icoNEXT24").ToBitmap
        tsmPrevious.Image = GetTELTANORIcon("icoPREVIOUS24").ToBitmap
        tsmLast.Image = GetTELTANORIcon("icoLAST24").ToBitmap

        tsmClear.ToolTipText = "Clear Fields [F4]"
        tsmClear.Image = GetTELTANORIcon("icoERASE24").ToBitmap
    End Sub
End Class
