' This partial form saves a workflow user through the web API and fills the lookup tables that its
' combos and grids draw on. SaveData first commits pending grid and binding edits and runs
' ValidateFields. It then copies the chosen user's name and the rows of the groups and queues
' grids into the creation or update DTO bound to the form, and posts or puts it. BuildDatatables
' seeds each lookup table with a blank row, fills groups and queues from the API, adds fixed code
' rows, and ends by loading the user list. The shared _IsBusy flag turns away a second SaveData
' call while one is running.
Imports System.Configuration
Imports System.Net.Http.Formatting
Imports TELTANORNetRestClients
Imports TELTANORNetRestClients.DTO.HRSPay
Imports TELTANORSystem
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase

Partial Friend Class frmUserData
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Returns True only when the API reports success; in add mode it also needs a non-null
    ''' returned user. A call made while _IsBusy is set returns False at once without touching the
    ''' form.
    ''' </summary>
    Private Function SaveData() As Boolean
        If _IsBusy Then Return False
        _IsBusy = True
        Dim success As Boolean = False

        Dim existingDataRow As DataRow

        ' Ending the grid edits first commits a cell the user is still typing in, so the loops
        ' below read its value. A failure here is ignored and the save carries on.
        Try
            qgGroups.EndEdit()
            qgQueues.EndEdit()
        Catch ex As Exception
        End Try

        Try
            ' The mode picks which binding source is flushed. Add mode uses __bindingSource, which
            ' holds the creation DTO, and change mode uses __updateBindingSource, which holds the
            ' update DTO.
            If _MyMode = ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.ADD_MODE Then
                Try
                    __bindingSource.EndEdit()
                Catch ex As Exception
                End Try
            Else
                Try
                    __updateBindingSource.EndEdit()
                Catch ex As Exception
                End Try
            End If

        Catch ex As Exception

        End Try

        ' On a failed check the busy flag is cleared and False is returned. ValidateFields has
        ' already shown its own message box.
        If Not ValidateFields() Then
            _IsBusy = False
            Return success
        End If

        ' The row comes from _DTUsers through the combo's DataRowView, so the "Name" read below is
        ' the one GetUserList stored for the chosen user.
        existingDataRow = CType(cboUser.SelectedItem, DataRowView).Row

        If _MyMode = ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.ADD_MODE Then
            Try
                __bindingSource.EndEdit()
            Catch ex As Exception
            End Try

            ' After EndEdit this DTO already carries the values of the bound form fields. The code
            ' below only adds the name, the fixed fields and the grid rows.
            Dim utf As HrwfUserForCreationDto = TryCast(__bindingSource.DataSource, HrwfUserForCreationDto)

            Dim i As Integer

            With utf
                .Name = existingDataRow("Name").ToString()
                ' A missing email, and each fixed misc field below, is sent as a single space
                ' rather than as null.
                If .Email Is Nothing Then .Email = " "

                .MiscFlag01 = True
                .MiscFlag03 = " "
                .MiscFlag10 = " "
                .MiscFlag11 = " "
                .MiscFlag12 = " "
                .MiscFlag13 = " "
                .MiscFlag14 = " "
                .MiscFlag15 = " "
                .MiscFlag16 = " "
                .MiscFlag17 = " "
                .MiscFlag18 = " "
                .MiscFlag19 = " "
                .MiscFlag20 = " "
                .SecurityFlag09 = " "
                .Rfu = " "

                ' The group list is rebuilt from scratch on every save, so rows removed from the
                ' grid leave nothing behind in the DTO.
                .HrwfUserGroup.Clear()

                ' An entry is added before the blank test so that list index i always addresses
                ' grid row i. Blank rows keep a Nothing GroupId until the RemoveAll below.
                For i = 0 To qgGroups.RowCount - 1
                    .HrwfUserGroup.Add(New HrwfUserGroupForCreationDto())
                    If qgGroups.Item(0, i).Value IsNot Nothing AndAlso qgGroups.Item(0, i).Value.ToString() <> "" Then
                        ' PadLeft(1, " "c) only changes an empty string, turning "" into " ". A
                        ' longer value such as "G1" passes through unchanged.
                        .HrwfUserGroup(i).GroupId = qgGroups.Item(0, i).Value.ToString().PadLeft(1, " "c)
                        ' Group flag cells 1, 3, 4 and 5 are sent as ticked or not; a cell never
                        ' ticked holds no value and is sent as False.
                        .HrwfUserGroup(i).MiscFlag01 = Equals(qgGroups.Item(1, i).Value, True)
                        .HrwfUserGroup(i).QueueId = qgGroups.Item(2, i).Value.ToString().PadLeft(1, " "c)
                        .HrwfUserGroup(i).MiscFlag02 = Equals(qgGroups.Item(3, i).Value, True)
                        .HrwfUserGroup(i).MiscFlag03 = Equals(qgGroups.Item(4, i).Value, True)
                        .HrwfUserGroup(i).MiscFlag04 = Equals(qgGroups.Item(5, i).Value, True)
                        .HrwfUserGroup(i).MiscFlag05 = " "
                        .HrwfUserGroup(i).MiscFlag06 = " "
                        .HrwfUserGroup(i).MiscFlag07 = " "
                        .HrwfUserGroup(i).MiscFlag08 = " "
                        .HrwfUserGroup(i).MiscFlag09 = " "
                        .HrwfUserGroup(i).MiscFlag10 = " "
                        .HrwfUserGroup(i).Rfu = " "
                        ' SeqNo counts grid positions, blank rows included. If row 1 is blank,
                        ' rows 0 and 2 are sent with "1" and "3".
                        .HrwfUserGroup(i).SeqNo = (i + 1).ToString()
                    End If
                Next
                ' The entries of skipped rows are dropped, so each entry above matched its grid row.
                .HrwfUserGroup.RemoveAll(Function(g) g.GroupId Is Nothing)

            End With

            utf.HrwfQueueUser.Clear()
            ' Queue rows follow the same index-aligned pattern. Here flag cells 1 to 4 are sent as
            ' text, and an empty cell becomes " ".
            For i = 0 To qgQueues.RowCount - 1
                utf.HrwfQueueUser.Add(New HrwfQueueUserUForCreationDto())
                If qgQueues.Item(0, i).Value IsNot Nothing AndAlso qgQueues.Item(0, i).Value.ToString() <> "" Then
                    utf.HrwfQueueUser(i).QueueId = qgQueues.Item(0, i).Value.ToString().PadLeft(1, " "c)
                    utf.HrwfQueueUser(i).MiscFlag01 = qgQueues.Item(1, i).Value.ToString().PadLeft(1, " "c)
                    utf.HrwfQueueUser(i).MiscFlag02 = qgQueues.Item(2, i).Value.ToString().PadLeft(1, " "c)
                    utf.HrwfQueueUser(i).MiscFlag03 = qgQueues.Item(3, i).Value.ToString().PadLeft(1, " "c)
                    utf.HrwfQueueUser(i).MiscFlag04 = qgQueues.Item(4, i).Value.ToString().PadLeft(1, " "c)
                    utf.HrwfQueueUser(i).MiscFlag05 = " "
                    utf.HrwfQueueUser(i).MiscFlag06 = " "
                    utf.HrwfQueueUser(i).MiscFlag07 = " "
                    utf.HrwfQueueUser(i).MiscFlag08 = " "
                    utf.HrwfQueueUser(i).MiscFlag09 = " "
                    utf.HrwfQueueUser(i).MiscFlag10 = " "
                    utf.HrwfQueueUser(i).Rfu = " "
                End If
            Next
            utf.HrwfQueueUser.RemoveAll(Function(q) q.QueueId Is Nothing)

            If utf Is Nothing Then
                DisplayStatus("Error setting up data to add")
                Return success
            End If

            DisplayStatus("Saving...")

            Dim apiCalls As New WebApiSyncCalls(Of HrwfUserDto)

            Dim ErrorMessage As String = ""
            Dim resultUser As HrwfUserDto = Nothing

            ' The add posts to /hrwfusers/{district}. On failure the text in ErrorMessage goes to
            ' the status bar and success stays False.
            If apiCalls.AddSingleRecord(String.Format("/hrwfusers/{0}", GlobalAPICalls.GetLogonDistrict()), resultUser, ErrorMessage, utf) Then
                If resultUser IsNot Nothing Then
                    DisplayStatus("Added record with Id: " & resultUser.UserId)
                    success = True
                Else
                    DisplayStatus("Error adding record")
                End If
                ' Once the call reports success, the main form's grid is refreshed and the form is
                ' marked clean, even if no user came back.
                booUpdateRefresh = True
                EntryPoint._mainForm.cmdRefreshGrid()
                _DirtyFields = False
            Else
                'If there is an error then don't' close the form so 
                'they have the chance to increase the field or something like that
                DisplayStatus(ErrorMessage)
                success = False
            End If

        ElseIf _MyMode = ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.CHANGE_MODE Then

            __updateBindingSource.EndEdit()

            ' The update DTO is filled the same way as the creation one. The differences are that
            ' the email and top-level misc fields are not set here, and the group flags are
            ' converted from cell text.
            Dim utf As HrwfUserForUpdateDto = TryCast(__updateBindingSource.DataSource, HrwfUserForUpdateDto)

            With utf
                .Name = existingDataRow("Name").ToString()

                Dim i As Integer

                .HrwfUserGroup.Clear()
                For i = 0 To qgGroups.RowCount - 1
                    .HrwfUserGroup.Add(New HrwfUserGroupForUpdateDto())
                    If qgGroups.Item(0, i).Value IsNot Nothing AndAlso qgGroups.Item(0, i).Value.ToString() <> "" Then
                        .HrwfUserGroup(i).GroupId = qgGroups.Item(0, i).Value.ToString().PadLeft(1, " "c)
                        ' In update mode, a group flag cell that cannot be converted to Boolean is
                        ' sent as False.
                        Try
                            ' CBool is applied to the cell's text, so a cell holding the text
                            ' "True" counts as ticked. In add mode only a Boolean True counts.
                            .HrwfUserGroup(i).MiscFlag01 = CBool(qgGroups.Item(1, i).Value.ToString())
                        Catch ex As Exception
                            .HrwfUserGroup(i).MiscFlag01 = False
                        End Try
                        .HrwfUserGroup(i).QueueId = qgGroups.Item(2, i).Value.ToString().PadLeft(1, " "c)
                        Try
                            .HrwfUserGroup(i).MiscFlag02 = CBool(qgGroups.Item(3, i).Value.ToString())
                        Catch ex As Exception
                            .HrwfUserGroup(i).MiscFlag02 = False
                        End Try
                        Try
                            .HrwfUserGroup(i).MiscFlag03 = CBool(qgGroups.Item(4, i).Value.ToString())
                        Catch ex As Exception
                            .HrwfUserGroup(i).MiscFlag03 = False
                        End Try
                        Try
                            .HrwfUserGroup(i).MiscFlag04 = CBool(qgGroups.Item(5, i).Value.ToString())
                        Catch ex As Exception
                            .HrwfUserGroup(i).MiscFlag04 = False
                        End Try
                        .HrwfUserGroup(i).MiscFlag05 = " "
                        .HrwfUserGroup(i).MiscFlag06 = " "
                        .HrwfUserGroup(i).MiscFlag07 = " "
                        .HrwfUserGroup(i).MiscFlag08 = " "
                        .HrwfUserGroup(i).MiscFlag09 = " "
                        .HrwfUserGroup(i).MiscFlag10 = " "
                        .HrwfUserGroup(i).Rfu = " "
                        .HrwfUserGroup(i).SeqNo = (i + 1).ToString()
                    End If
                Next
                .HrwfUserGroup.RemoveAll(Function(g) g.GroupId Is Nothing)

            End With
            utf.HrwfQueueUser.Clear()
            Dim j As Integer
            ' The queue rows are rebuilt with their own counter j, in the same way as in add mode.
            For j = 0 To qgQueues.RowCount - 1
                utf.HrwfQueueUser.Add(New HrwfQueueUserUForUpdateDto())
                If qgQueues.Item(0, j).Value IsNot Nothing AndAlso qgQueues.Item(0, j).Value.ToString() <> "" Then
                    utf.HrwfQueueUser(j).QueueId = qgQueues.Item(0, j).Value.ToString().PadLeft(1, " "c)
                    utf.HrwfQueueUser(j).MiscFlag01 = qgQueues.Item(1, j).Value.ToString().PadLeft(1, " "c)
                    utf.HrwfQueueUser(j).MiscFlag02 = qgQueues.Item(2, j).Value.ToString().PadLeft(1, " "c)
                    utf.HrwfQueueUser(j).MiscFlag03 = qgQueues.Item(3, j).Value.ToString().PadLeft(1, " "c)
                    utf.HrwfQueueUser(j).MiscFlag04 = qgQueues.Item(4, j).Value.ToString().PadLeft(1, " "c)
                    utf.HrwfQueueUser(j).MiscFlag05 = " "
                    utf.HrwfQueueUser(j).MiscFlag06 = " "
                    utf.HrwfQueueUser(j).MiscFlag07 = " "
                    utf.HrwfQueueUser(j).MiscFlag08 = " "
                    utf.HrwfQueueUser(j).MiscFlag09 = " "
                    utf.HrwfQueueUser(j).MiscFlag10 = " "
                    utf.HrwfQueueUser(j).Rfu = " "
                End If
            Next
            utf.HrwfQueueUser.RemoveAll(Function(q) q.QueueId Is Nothing)

            If utf Is Nothing Then
                DisplayStatus("Error setting up data to update")
                Return success
            End If

            DisplayStatus("Saving...")

            ' _oldUserValue holds the key the record is stored under. When it is unset, the
            ' combo's current value is used instead.
            If _oldUserValue Is Nothing Then
                _oldUserValue = cboUser.SelectedValue.ToString()
            End If
            'use primary key value to do the update
            Dim oldId As String = Trim(_oldUserValue)

            Dim ErrorMessage As String = ""
            Dim resultUser As HrwfUserDto = Nothing

            Dim apiCalls As New WebApiSyncCalls(Of HrwfUserDto)

            ' The trimmed key is the last path segment. A key of " U7 " gives
            ' "/hrwfusers/{district}/U7".
            If apiCalls.UpDateSingleRecord(String.Format("/hrwfusers/{0}/{1}", GlobalAPICalls.GetLogonDistrict(), oldId), resultUser, ErrorMessage, utf) Then
                ' A successful update refreshes the main grid and marks the form clean, as the add
                ' branch does.
                booUpdateRefresh = True
                EntryPoint._mainForm.cmdRefreshGrid()
                DisplayStatus("Update Successful")
                _DirtyFields = False
                success = True
            Else
                DisplayStatus(ErrorMessage)
                success = False
            End If
        End If

        ' The flag is cleared here on the normal path, so the next save can run.
        _IsBusy = False
        Return success
    End Function

    Private Sub CloseForm(caller As Object)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Validate fields 
    ''' </summary>
    Private Function ValidateFields() As Boolean
        ' Moving focus to grpMain and pumping pending messages lets the control that had focus
        ' finish its own leave and validation handling. Its committed value is then what the
        ' checks below read.
        Try
            grpMain.Focus()
            Application.DoEvents()
        Catch clfx As Exception
            'Do nothing
        End Try

        ValidateFields = True

        ' The checks run in order and only the first failure is reported. Its text is left in
        ' tslUser, and focus moves to the control at fault.
        If cboUser.SelectedValue Is Nothing Then
            tslUser.Text = "Invalid User ID selected"
            ValidateFields = False
            FormHolding(False)
            cboUser.Focus()
        ElseIf Trim(cboUser.Text) = "" Then
            tslUser.Text = "User ID is Blank"
            ValidateFields = False
            FormHolding(False)
            cboUser.Focus()
        ElseIf Trim(cboNotifyMethod.Text) = "" Then
            tslUser.Text = "Notify Method is Blank"
            ValidateFields = False
            FormHolding(False)
            cboNotifyMethod.Focus()
        ElseIf GridValCheck() = False Then
            ValidateFields = False
        End If

        ' One message box reports the failure, adding the text the failing check left in tslUser.
        If ValidateFields = False Then
            MsgBox("Validation failed on one or more required fields." & vbNewLine & tslUser.Text, MsgBoxStyle.Exclamation, TELTANORGlobal.ApplicationFriendlyName)
        End If
    End Function

    ''' <summary>
    ''' ClearForm blanks every field and both grids, then clears the three dirty flags.
    ''' </summary>
    Private Sub ClearForm()
        cboUser.SelectedItem = Nothing
        cboNotifyMethod.SelectedItem = Nothing
        txtNotifyAddress.Text = ""
        chkAbsent.Checked = False
        chkAbsentNotify.Checked = False
        qdatAbsenceEndDate.ClearDate()
        chkSuperUser.Checked = False
        chkChgLog.Checked = False
        chkChangeReq.Checked = False
        chkDeleteReq.Checked = False
        chkMaintUsers.Checked = False
        chkMaintGroups.Checked = False
        chkMaintQueues.Checked = False
        chkMaintNodes.Checked = False
        chkMaintRules.Checked = False
        chkMaintRoutes.Checked = False

        qgGroups.ClearGrid()
        qgQueues.ClearGrid()
        ' The flags are reset after the controls, so the form ends up unmarked whatever the resets
        ' above set.
        _DirtyFields = False
        _DirtyGridQueue = False
        _DirtyGridGroup = False
    End Sub

    ''' <summary>
    ''' Builds the lookup tables and binds the notify and user combos. It returns False in every
    ''' case.
    ''' </summary>
    Private Function BuildDatatables() As Boolean
        Dim JustInCase As DataTable
        Dim dRow As DataRow

        ' The table gets its columns and one blank row before it is copied. DataTable.Copy copies
        ' both structure and rows, so each copy starts with Value and Description and one empty
        ' choice.
        _DTGroupID.Columns.Add("Value")
        _DTGroupID.Columns.Add("Description")
        dRow = _DTGroupID.NewRow()
        dRow.Item("Value") = ""
        dRow.Item("Description") = ""
        _DTGroupID.Rows.Add(dRow)
        ' The copies are taken before GetGroups adds group rows, so none of them receive groups.
        _DTQueueID1 = _DTGroupID.Copy
        _DTQueueOwner = _DTGroupID.Copy
        _DTQueueNotification = _DTGroupID.Copy
        _DTReplace = _DTGroupID.Copy
        _DTApproval = _DTGroupID.Copy
        _DTNotify = _DTGroupID.Copy

        ' GetGroups must run after the copies above, or every copied table would also hold the
        ' group list.
        GetGroups()

        ' JustInCase is only an alias, so rows added through it land in _DTNotify. The list ends
        ' as blank, N, E, W and H.
        JustInCase = _DTNotify
        dRow = JustInCase.NewRow
        dRow.Item("Value") = "N"
        dRow.Item("Description") = "N - None"
        JustInCase.Rows.Add(dRow)
        dRow = JustInCase.NewRow
        dRow.Item("Value") = "E"
        dRow.Item("Description") = "E - Email"
        JustInCase.Rows.Add(dRow)
        dRow = JustInCase.NewRow
        dRow.Item("Value") = "W"
        dRow.Item("Description") = "W - Work Email"
        JustInCase.Rows.Add(dRow)
        dRow = JustInCase.NewRow
        dRow.Item("Value") = "H"
        dRow.Item("Description") = "H - Home Email"
        JustInCase.Rows.Add(dRow)

        ' The combo shows Description, for example "E - Email", and yields Value, for example "E".
        cboNotifyMethod.DataSource = _DTNotify
        cboNotifyMethod.DisplayMember = "Description"
        cboNotifyMethod.ValueMember = "Value"

        ' GetQueues fills _DTQueueID1, which already holds its blank row, and then derives
        ' _DTQueueID2 from it.
        GetQueues()

        ' These code-only tables use the same text for Value and Description.
        JustInCase = _DTQueueOwner
        dRow = JustInCase.NewRow
        dRow.Item("Value") = "N"
        dRow.Item("Description") = "N"
        JustInCase.Rows.Add(dRow)
        dRow = JustInCase.NewRow
        dRow.Item("Value") = "A"
        dRow.Item("Description") = "A"
        JustInCase.Rows.Add(dRow)
        dRow = JustInCase.NewRow
        dRow.Item("Value") = "Y"
        dRow.Item("Description") = "Y"
        JustInCase.Rows.Add(dRow)

        JustInCase = _DTQueueNotification
        dRow = JustInCase.NewRow
        dRow.Item("Value") = "@"
        dRow.Item("Description") = "@"
        JustInCase.Rows.Add(dRow)
        dRow = JustInCase.NewRow
        dRow.Item("Value") = "D"
        dRow.Item("Description") = "D"
        JustInCase.Rows.Add(dRow)
        dRow = JustInCase.NewRow
        dRow.Item("Value") = "N"
        dRow.Item("Description") = "N"
        JustInCase.Rows.Add(dRow)
        dRow = JustInCase.NewRow
        dRow.Item("Value") = "A"
        dRow.Item("Description") = "A"
        JustInCase.Rows.Add(dRow)

        JustInCase = _DTApproval
        dRow = JustInCase.NewRow
        dRow.Item("Value") = "N"
        dRow.Item("Description") = "N"
        JustInCase.Rows.Add(dRow)
        dRow = JustInCase.NewRow
        dRow.Item("Value") = "A"
        dRow.Item("Description") = "A"
        JustInCase.Rows.Add(dRow)
        dRow = JustInCase.NewRow
        dRow.Item("Value") = "Y"
        dRow.Item("Description") = "Y"
        JustInCase.Rows.Add(dRow)

        JustInCase = _DTReplace
        dRow = JustInCase.NewRow
        dRow.Item("Value") = "Y"
        dRow.Item("Description") = "Y"
        JustInCase.Rows.Add(dRow)
        dRow = JustInCase.NewRow
        dRow.Item("Value") = "A"
        dRow.Item("Description") = "A"
        JustInCase.Rows.Add(dRow)
        dRow = JustInCase.NewRow
        dRow.Item("Value") = "N"
        dRow.Item("Description") = "N"
        JustInCase.Rows.Add(dRow)
        dRow = JustInCase.NewRow
        dRow.Item("Value") = "B"
        dRow.Item("Description") = "B"
        JustInCase.Rows.Add(dRow)
        dRow = JustInCase.NewRow
        dRow.Item("Value") = "I"
        dRow.Item("Description") = "I"
        JustInCase.Rows.Add(dRow)
        dRow = JustInCase.NewRow
        dRow.Item("Value") = "R"
        dRow.Item("Description") = "R"
        JustInCase.Rows.Add(dRow)
        ' The user list loads last, after the other lookup tables are complete.
        GetUserList()

        Return False
    End Function

    ''' <summary>
    ''' Columns are created only when the table has none, so a later call does not add them again.
    ''' </summary>
    Public Function GetUserList() As Boolean

        If _DTUsers.Columns.Count = 0 Then
            _DTUsers.Columns.Add("Value")
            _DTUsers.Columns.Add("Description")
            _DTUsers.Columns.Add("Name")
        End If

        Dim ErrorMessage As String = ""
        Dim listOfUsers As List(Of HrwfUserListDto) = Nothing

        Dim apiCalls As New WebApiSyncCalls(Of HrwfUserListDto)

        ' Fetches the users valid for workflow in the logon district. The returned list feeds the
        ' rows below, and ErrorMessage is not read.
        apiCalls.GetListOfRecords(String.Format("/hrwfusers/validuserlistforworkflow/{0}/APPUSERMODE", GlobalAPICalls.GetLogonDistrict()), listOfUsers, ErrorMessage)

        Dim dRow As DataRow

        For Each result In listOfUsers


            dRow = _DTUsers.NewRow
            dRow.Item("Value") = result.UserRef
            ' Description reads "Name - UserRef", for example "Ann - U1", so the sort below orders
            ' users by name. Name is kept in its own column for SaveData to read.
            dRow.Item("Description") = result.Name & " - " & result.UserRef
            dRow.Item("Name") = result.Name

            _DTUsers.Rows.Add(dRow)

        Next
        ' A bound DataTable is shown through its DefaultView, so this sort sets the order the
        ' combo lists.
        _DTUsers.DefaultView.Sort = "Description ASC"

        cboUser.DataSource = _DTUsers
        cboUser.DisplayMember = "Description"
        cboUser.ValueMember = "Value"
        ' Clearing the flag after binding keeps the list load from marking the form as changed.
        _DirtyFields = False
        Return True
    End Function

    ''' <summary>
    ''' Appends one "GroupId - Name" row per group to _DTGroupID. The blank row added earlier sorts
    ''' first, since an empty Description comes before any other text.
    ''' </summary>
    Public Function GetGroups() As Boolean
        Dim dRow As DataRow

        Dim ErrorMessage As String = ""
        Dim listOfGroups As List(Of HrwfGroupDto) = Nothing

        Dim apiCalls As New WebApiSyncCalls(Of HrwfGroupDto)

        ' Groups are fetched for the logon district only, and ErrorMessage is not checked.
        apiCalls.GetListOfRecords(String.Format("/hrwfgroups/{0}", GlobalAPICalls.GetLogonDistrict()), listOfGroups, ErrorMessage)

        For Each theSel In listOfGroups

            dRow = _DTGroupID.NewRow
            dRow.Item("Value") = theSel.GroupId
            dRow.Item("Description") = theSel.GroupId & " - " & theSel.Name
            _DTGroupID.Rows.Add(dRow)

        Next
        _DTGroupID.DefaultView.Sort = "Description asc"

        Return True
    End Function

    ''' <summary>
    ''' Appends one "QueueId - Name" row per queue to _DTQueueID1, then copies the filled table to
    ''' _DTQueueID2.
    ''' </summary>
    Public Function GetQueues() As Boolean
        Dim dRow As DataRow

        Dim ErrorMessage As String = ""
        Dim listOfQueues As List(Of HrwfQueueDto) = Nothing

        Dim apiCalls As New WebApiSyncCalls(Of HrwfQueueDto)

        apiCalls.GetListOfRecords(String.Format("/hrwfqueues/{0}", GlobalAPICalls.GetLogonDistrict()), listOfQueues, ErrorMessage)

        For Each theSel In listOfQueues

            dRow = _DTQueueID1.NewRow
            dRow.Item("Value") = theSel.QueueId
            dRow.Item("Description") = theSel.QueueId & " - " & theSel.Name
            _DTQueueID1.Rows.Add(dRow)

        Next
        _DTQueueID1.DefaultView.Sort = "Description asc"

        _DTQueueID2 = _DTQueueID1.Copy()
        ' The copy's own view is sorted again, because the sort belongs to the original table's
        ' view and not to its rows.
        _DTQueueID2.DefaultView.Sort = "Description asc"

        Return True
    End Function

End Class
