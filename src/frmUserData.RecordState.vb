' Handles moving between user records on the form and showing the selected record. When the peers
' combo changes, the handler checks for unsaved edits and asks whether to save them. Depending on
' the answer it discards the edits, returns to the previous user, or saves and then moves on. When
' the binding source's current record changes, the record is copied into an update DTO, which
' becomes the data source of the update binding source. The record's group and queue children are
' then copied into two DataTables that feed the two grids. Two fields connect the handlers:
' _oldUserValue holds the last accepted selection for reverting, and _HandleSelection lets the
' code change the combo without re-entering its own prompt logic.
Imports System.ComponentModel
Imports QSSGUIControls = TELTANORSystem.GUI.Controls
Imports System.Windows.Forms
Imports TELTANORNetRestClients.DTO.HRSPay
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports System.Linq
Partial Friend Class frmUserData
    Inherits System.Windows.Forms.Form

#Region " Private Variables "
    ''' <summary>
    ''' Until this is True the peers combo handler ignores every selection change.
    ''' </summary>
    Private _CompletedLoad As Boolean = False
    ''' <summary>
    ''' A one-shot switch for the combo handler. The code sets it False just before it resets
    ''' cboPeers.SelectedValue itself, so the change event that follows is consumed and the flag
    ''' goes back to True, without prompting again.
    ''' </summary>
    Private _HandleSelection As Boolean = True
    ''' <summary>
    ''' Cleared when a record is shown and when the user declines to save; the grid dirty flags are
    ''' kept separately.
    ''' </summary>
    Private _DirtyFields As Boolean = False
    Private _DirtyGridQueue As Boolean = False
    Private _DirtyGridGroup As Boolean = False
    Private _SaveClose As Boolean = False
    Private rectoupdate As New HrwfUserForUpdateDto


    '   Used For Asynch Loads
    Private _LoadDoneQueue As Boolean = False
    Private _LoadDoneGroup As Boolean = False
    Private _LoadDoneFields As Boolean = False


    '   Our reference data
    Private _DTUsers As New DataTable("_DTUsers")

    Private _DTNotify As New DataTable("_DTNotify")

    Private _DTGroupID As New DataTable("_DTGroupID")
    Private _DTQueueID1 As New DataTable("_DTQueueID1")
    Private _DTQueueID2 As New DataTable("_DTQueueID2")
    Private _DTQueueOwner As New DataTable("_DTQueueOwner")
    Private _DTQueueNotification As New DataTable("_DTQueueNotification")
    Private _DTApproval As New DataTable("_DTApproval")

    Private _DTReplace As New DataTable("_DTReplace")

    '   Our data for the grids
    Private _DTGridGroup As New DataTable("_DTGridGroup")
    ''' <summary>
    ''' The queue table's columns are added with no type, so they are String columns and hold the
    ''' flags as text, unlike the Boolean flag columns of _DTGridGroup.
    ''' </summary>
    Private _DTGridQueue As New DataTable("_DTGridQueue")

    ''' <summary>
    ''' Reset to False when the user cancels the save prompt on a peer change.
    ''' </summary>
    Private _IsBusy As Boolean = False

    Private _UpdateDoneQueue As Boolean = False
    Private _UpdateDoneGroup As Boolean = False
    Private _UpdateDoneFields As Boolean = False

    Private _FinishingAdd As Boolean = False
    Private _DropdownsLoaded As Boolean = False
#End Region 'Private Variables

    ''' <summary>
    ''' Returns True when the date matches any of three sentinel values: the 12/31/1899 literal,
    ''' DateTime.MinValue, or the picker control's ZERO_DATE. All three comparisons are evaluated
    ''' because Or does not short-circuit, which is harmless here.
    ''' </summary>
    Public Function isZeroDate(ByVal myDate As DateTime) As Boolean
        Dim rtn As Boolean = False
        If myDate = #12/31/1899# Or myDate = DateTime.MinValue Or myDate = QSSGUIControls.TELTANORDateTimePicker.ZERO_DATE Then
            rtn = True
        Else
            rtn = False
        End If
        Return rtn
    End Function

    Public Sub New()
        InitializeComponent()
    End Sub

#Region "Formatting Stuff"
    Private Sub DisplayStatus(msg As String)
        '========================================================================
        '   Procedure   :   DisplayStatus
        '   Description :   Change the Message text of the status bar
        '   History     :   Written September 23, 2019
        '====================================================================================================
        tslUser.Text = msg
    End Sub

#End Region 'Formatting Stuff

    ''' <summary>
    ''' Guards a change of user in the peers combo. In change mode with unsaved edits, the user is
    ''' asked Yes/No/Cancel, and the answer decides whether the new selection stands or the combo is
    ''' put back to _oldUserValue.
    ''' </summary>
    Private Sub cboPeers_SelectedValueChanged(sender As Object, e As EventArgs) Handles cboPeers.SelectedValueChanged
        ' The change was made by this code while reverting, so it is swallowed here and the switch
        ' is re-armed for the next change.
        If Not _HandleSelection Then
            _HandleSelection = True
            Exit Sub
        End If

        If _CompletedLoad Then
            ' Captured before the prompt, because saving can rebind the combo's list and lose the
            ' user's pick.
            Dim picked As Object = cboPeers.SelectedValue
            ' Only change mode prompts; in other modes, or with nothing dirty, the selection is
            ' accepted at once.
            If IsAnythingDirty() And _MyMode = DATA_FORM_MODE.CHANGE_MODE Then
                Dim strMsg As String = "You have unsaved changes in this form. Do you want to save them before moving to another record?"
                Dim intResult As DialogResult = MessageBox.Show(strMsg, "Save Dialog",
                                            MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                ' No: the field edits are dropped by clearing the flag, and the code falls through
                ' to accept the new selection.
                If intResult = DialogResult.No Then
                    _DirtyFields = False
                ElseIf intResult = DialogResult.Cancel Then
                    ' Cancel: _HandleSelection is set False so that the revert below does not run
                    ' this handler's prompt a second time.
                    _IsBusy = False
                    _HandleSelection = False
                    cboPeers.SelectedValue = _oldUserValue
                    Exit Sub
                ElseIf intResult = DialogResult.Yes Then
                    ' Edits that fail validation or the save stay on the old user.
                    If Not ValidateFields() OrElse Not SaveData() Then
                        _HandleSelection = False
                        cboPeers.SelectedValue = _oldUserValue
                        Exit Sub
                    Else
                        ' Lets pending window messages, such as the rebinding after the save,
                        ' finish before the pick is set again. Setting the value can raise this
                        ' handler again with _HandleSelection still True.
                        Application.DoEvents()
                        ' The save reloaded the list under the combo; the user picked is shown again.
                        cboPeers.SelectedValue = picked
                    End If
                End If
            End If
            ' Records the accepted selection as the value to revert to later. If SelectedValue is
            ' Nothing, ToString throws and the old value is kept.
            Try
                _oldUserValue = cboPeers.SelectedValue.ToString()
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub qgGroups_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles qgGroups.CellContentClick

    End Sub

    ''' <summary>
    ''' Shows the record that has become current. It builds the grid tables' columns on first use,
    ''' maps the record to an update DTO, rebinds the update source, refills both grid tables from
    ''' the DTO's child lists, and marks the fields clean.
    ''' </summary>
    Private Sub __bindingSource_CurrentChanged(sender As Object, e As EventArgs) Handles __bindingSource.CurrentChanged
        ' A list left empty, as by a refresh that failed, has no record to show.
        If __bindingSource.Current Is Nothing Then Exit Sub
        If _DTGridGroup.Columns.Count = 0 Then
            _DTGridGroup.Columns.Add("GroupId")
            _DTGridGroup.Columns.Add("MiscFlag01", GetType(System.Boolean))
            _DTGridGroup.Columns.Add("QueueId")
            _DTGridGroup.Columns.Add("MiscFlag02", GetType(System.Boolean))
            _DTGridGroup.Columns.Add("MiscFlag03", GetType(System.Boolean))
            _DTGridGroup.Columns.Add("MiscFlag04", GetType(System.Boolean))

        End If

        Dim theRow As DataRow

        ' Current is an Object converted implicitly to HrwfUserDto. A current item of any other
        ' type throws InvalidCastException here.
        Dim hold As HrwfUserForUpdateDto = MapRecordToUpdateDTO(__bindingSource.Current)

        '... bind controls
        If __updateBindingSource Is Nothing Then
            ' The BindingSource is created only for the first record. After that its DataSource is
            ' swapped, so controls already bound to it stay bound.
            __updateBindingSource = New BindingSource() With {
                .DataSource = hold
            }
        Else
            __updateBindingSource.DataSource = hold
        End If
        ' Only rows are cleared; the columns are reused, so the grid shows just the current user's
        ' groups.
        _DTGridGroup.Rows.Clear()
        For Each grp As HrwfUserGroupForUpdateDto In hold.HrwfUserGroup
            theRow = _DTGridGroup.NewRow()
            theRow("GroupId") = grp.GroupId
            theRow("MiscFlag01") = grp.MiscFlag01
            theRow("QueueId") = grp.QueueId
            theRow("MiscFlag02") = grp.MiscFlag02
            theRow("MiscFlag03") = grp.MiscFlag03
            theRow("MiscFlag04") = grp.MiscFlag04
            _DTGridGroup.Rows.Add(theRow)
        Next
        qgGroups.DataSource = _DTGridGroup
        ' If the grid's first row has an empty first cell while more rows exist, that row is
        ' passed to RemoveRow. For example, with 3 rows and a blank first GroupId, row 0 is
        ' removed. Any exception is swallowed so that the queue grid still gets filled.
        Try
            '... fixing an issue in the grid that is causing me to lose expected data from the grid. 
            If qgGroups.RowCount > 1 Then
                If qgGroups(0, 0).Value Is Nothing OrElse qgGroups(0, 0).Value.ToString() = "" Then
                    qgGroups.RemoveRow(0)
                End If
            End If
        Catch ex As Exception
        End Try
        If _DTGridQueue.Columns.Count = 0 Then
            _DTGridQueue.Columns.Add("QueueId")
            _DTGridQueue.Columns.Add("MiscFlag01")
            _DTGridQueue.Columns.Add("MiscFlag02")
            _DTGridQueue.Columns.Add("MiscFlag03")
            _DTGridQueue.Columns.Add("MiscFlag04")

        End If
        ' Same refill pattern as the groups table, one row per HrwfQueueUser entry, in list order.
        _DTGridQueue.Rows.Clear()
        For Each user As HrwfQueueUserUForUpdateDto In hold.HrwfQueueUser
            theRow = _DTGridQueue.NewRow()
            theRow("QueueId") = user.QueueId
            theRow("MiscFlag01") = user.MiscFlag01
            theRow("MiscFlag02") = user.MiscFlag02
            theRow("MiscFlag03") = user.MiscFlag03
            theRow("MiscFlag04") = user.MiscFlag04
            _DTGridQueue.Rows.Add(theRow)
        Next
        qgQueues.DataSource = _DTGridQueue
        Try
            '... fixing an issue in the grid that is causing me to lose expected data from the grid. 
            If qgQueues.RowCount > 1 Then
                If qgQueues(0, 0).Value Is Nothing OrElse qgQueues(0, 0).Value.ToString() = "" Then
                    qgQueues.RemoveRow(0)
                End If
            End If
        Catch ex As Exception
        End Try
        ' A freshly shown record starts with its field dirty flag clear; _DirtyGridGroup and
        ' _DirtyGridQueue are not touched here.
        _DirtyFields = False
    End Sub

    ''' <summary>
    ''' Copies a user record into a new update DTO. The user's Name, MiscFlag01–20, Email,
    ''' AbsentEndDate, SecurityFlag01–10 and Rfu are copied, and fresh child lists are built. Each
    ''' queue child gets QueueId, MiscFlag01–10 and Rfu; each group child gets those plus GroupId
    ''' and SeqNo. A Nothing child list on holdRec makes its For Each throw NullReferenceException.
    ''' </summary>
    Private Function MapRecordToUpdateDTO(ByVal holdRec As HrwfUserDto) As HrwfUserForUpdateDto

        Dim hHrwfUserUpdateDto As New HrwfUserForUpdateDto With {
                .Name = holdRec.Name,
                .MiscFlag01 = holdRec.MiscFlag01,
                .MiscFlag02 = holdRec.MiscFlag02,
                .MiscFlag03 = holdRec.MiscFlag03,
                .MiscFlag04 = holdRec.MiscFlag04,
                .MiscFlag05 = holdRec.MiscFlag05,
                .MiscFlag06 = holdRec.MiscFlag06,
                .MiscFlag07 = holdRec.MiscFlag07,
                .MiscFlag08 = holdRec.MiscFlag08,
                .MiscFlag09 = holdRec.MiscFlag09,
                .MiscFlag10 = holdRec.MiscFlag10,
                .MiscFlag11 = holdRec.MiscFlag11,
                .MiscFlag12 = holdRec.MiscFlag12,
                .MiscFlag13 = holdRec.MiscFlag13,
                .MiscFlag14 = holdRec.MiscFlag14,
                .MiscFlag15 = holdRec.MiscFlag15,
                .MiscFlag16 = holdRec.MiscFlag16,
                .MiscFlag17 = holdRec.MiscFlag17,
                .MiscFlag18 = holdRec.MiscFlag18,
                .MiscFlag19 = holdRec.MiscFlag19,
                .MiscFlag20 = holdRec.MiscFlag20,
                .Email = holdRec.Email,
                .AbsentEndDate = holdRec.AbsentEndDate,
                .SecurityFlag01 = holdRec.SecurityFlag01,
                .SecurityFlag02 = holdRec.SecurityFlag02,
                .SecurityFlag03 = holdRec.SecurityFlag03,
                .SecurityFlag04 = holdRec.SecurityFlag04,
                .SecurityFlag05 = holdRec.SecurityFlag05,
                .SecurityFlag06 = holdRec.SecurityFlag06,
                .SecurityFlag07 = holdRec.SecurityFlag07,
                .SecurityFlag08 = holdRec.SecurityFlag08,
                .SecurityFlag09 = holdRec.SecurityFlag09,
                .SecurityFlag10 = holdRec.SecurityFlag10,
                .Rfu = holdRec.Rfu,
                .HrwfUserGroup = New List(Of HrwfUserGroupForUpdateDto),
                .HrwfQueueUser = New List(Of HrwfQueueUserUForUpdateDto)
                }
        ' Queue entries are appended in source order, so the grid rows keep that order.
        For Each userQueue As HrwfQueueUserDto In holdRec.HrwfQueueUser
            Dim hHrwfUserQueueUpdateDto As New HrwfQueueUserUForUpdateDto With {
                    .QueueId = userQueue.QueueId,
                    .MiscFlag01 = userQueue.MiscFlag01,
                    .MiscFlag02 = userQueue.MiscFlag02,
                    .MiscFlag03 = userQueue.MiscFlag03,
                    .MiscFlag04 = userQueue.MiscFlag04,
                    .MiscFlag05 = userQueue.MiscFlag05,
                    .MiscFlag06 = userQueue.MiscFlag06,
                    .MiscFlag07 = userQueue.MiscFlag07,
                    .MiscFlag08 = userQueue.MiscFlag08,
                    .MiscFlag09 = userQueue.MiscFlag09,
                    .MiscFlag10 = userQueue.MiscFlag10,
                    .Rfu = userQueue.Rfu
                    }
            hHrwfUserUpdateDto.HrwfQueueUser.Add(hHrwfUserQueueUpdateDto)
        Next
        For Each userGroup As HrwfUserGroupDto In holdRec.HrwfUserGroup

            Dim hHrwfUserGroupUpdateDto As New HrwfUserGroupForUpdateDto With {
                    .QueueId = userGroup.QueueId,
                    .MiscFlag01 = userGroup.MiscFlag01,
                    .MiscFlag02 = userGroup.MiscFlag02,
                    .MiscFlag03 = userGroup.MiscFlag03,
                    .MiscFlag04 = userGroup.MiscFlag04,
                    .MiscFlag05 = userGroup.MiscFlag05,
                    .MiscFlag06 = userGroup.MiscFlag06,
                    .MiscFlag07 = userGroup.MiscFlag07,
                    .MiscFlag08 = userGroup.MiscFlag08,
                    .MiscFlag09 = userGroup.MiscFlag09,
                    .MiscFlag10 = userGroup.MiscFlag10,
                    .Rfu = userGroup.Rfu,
                    .GroupId = userGroup.GroupId,
                    .SeqNo = userGroup.SeqNo
                    }
            hHrwfUserUpdateDto.HrwfUserGroup.Add(hHrwfUserGroupUpdateDto)
        Next
        Return hHrwfUserUpdateDto
    End Function

End Class
