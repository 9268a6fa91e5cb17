' Keeps the record state of a group-editing form: flags for which parts have loaded or been
' edited, the tables behind its two grids, and the close path that offers to save. When the
' binding source moves to a record, that record is copied into an update object held by a second
' binding source. Its user-group and function-route lists are then copied into row tables shown in
' two grids. AllLoadsDone reports true only after all three load flags are set, and it then clears
' them together with the dirty flags. Closing checks the dirty flags after moving focus, and a
' save-and-close sets _SaveClose so that a nested close goes straight through.
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.TELTANORNetBase.SaveCustomSettings
Imports TELTANORSystem.Security.Common
Imports TELTANORSystem.GlobalUserInformationHRS
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase.ReverseCryptography


Partial Class frmGroupData
    Inherits System.Windows.Forms.Form

    Dim _CompletedLoad As Boolean = False
    Dim _HandleSelection As Boolean = True
    ''' <summary>
    ''' There is one dirty flag per editable part: fields, user grid and route grid. IsAnythingDirty
    ''' is true if any of them is set, and AllLoadsDone clears all three.
    ''' </summary>
    Dim _DirtyFields As Boolean = False
    Dim _DirtyGridUser As Boolean = False
    Dim _DirtyGridRoute As Boolean = False
    ''' <summary>
    ''' Set only while DoClose runs a save. While it is true, DoClose closes at once with no prompt.
    ''' </summary>
    Dim _SaveClose As Boolean = False

    Dim _IsInUserGrid As Boolean = False


    ''' <summary>
    ''' AllLoadsDone needs all three of these load flags set and then clears them, so each finished
    ''' load cycle reports true once.
    ''' </summary>
    Dim _LoadDoneUsers As Boolean = False
    Dim _LoadDoneRoutes As Boolean = False
    Dim _LoadDoneFields As Boolean = False


    Dim _UpdateDoneFields As Boolean = False
    Dim _UpdateDoneUsers As Boolean = False
    Dim _UpdateDoneRoutes As Boolean = False

    ''' <summary>
    ''' Tables behind the user and route grids. Their columns are added on the first record change,
    ''' and their rows are rebuilt on every change.
    ''' </summary>
    Dim _DTGridUser As New DataTable("_DTGridUser")
    Dim _DTGridRoutes As New DataTable("_DTGridRoutes")

    Dim _DTQueueID1 As New DataTable("_DTQueueID1")
    Dim _DTQueueID2 As New DataTable("_DTQueueID2")

    Dim _DTUsers As New DataTable("_DTUsers")
    Dim _DTRoute As New DataTable("_DTRoute")
    Dim _DTFunction As New DataTable("_DTFunction")

    ''' <summary>
    ''' Cleared here when the user cancels the close prompt.
    ''' </summary>
    Dim _IsBusy As Boolean = False

#Region "WF Methods"
    ''' <summary>
    ''' Example: fields and users done but routes not gives False and leaves every flag unchanged.
    ''' On True it also clears the load and dirty flags, so a second call straight after returns
    ''' False.
    ''' </summary>
    Private Function AllLoadsDone() As Boolean

        If _LoadDoneFields = True And _LoadDoneUsers = True And _LoadDoneRoutes = True Then
            _LoadDoneUsers = False
            _LoadDoneFields = False
            _LoadDoneRoutes = False
            _DirtyFields = False
            _DirtyGridRoute = False
            _DirtyGridUser = False

            Return True

        End If
        Return False

    End Function

    ''' <summary>
    ''' Moving focus to a group box and pumping the message queue first lets an edit still open in a
    ''' control be committed and set its dirty flag. Any error from that step is ignored.
    ''' </summary>
    Private Function IsAnythingDirty() As Boolean
        Try
            'lose focus and set events
            Me.GroupBox1.Focus()
            Application.DoEvents()
        Catch ex As Exception

        End Try

        Dim State As Boolean = False
        If _DirtyFields = True Then
            State = True
        ElseIf _DirtyGridUser = True Then
            State = True
        ElseIf _DirtyGridRoute = True Then
            State = True

        End If
        Return State

    End Function

    ''' <summary>
    ''' Prompts only when something is dirty and the form is not in inspection mode; otherwise it
    ''' closes directly. No closes without saving, and Cancel clears _IsBusy and leaves the form
    ''' open.
    ''' </summary>
    Private Sub DoClose(sender As Object)

        If _SaveClose = True Then
            Me.CloseForm(Nothing)
            Exit Sub
        End If

        If Me.IsAnythingDirty = True And _MyMode <> DATA_FORM_MODE.INSPECTION_MODE Then
            Dim Answer As Windows.Forms.DialogResult
            Answer = MessageBox.Show("You have unsaved changes in this form. Do you want to save them before moving to another record?", "Save Dialog", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)

            If Answer = Windows.Forms.DialogResult.No Then
                Me.CloseForm(sender)
            ElseIf Answer = Windows.Forms.DialogResult.Cancel Then
                _IsBusy = False
            ElseIf Answer = Windows.Forms.DialogResult.Yes Then
                ' If validation fails, nothing is saved, the form stays open and _SaveClose stays
                ' cleared.
                If Me.ValidateFields = True Then
                    ' Set while SaveData runs; the form closes only when the save succeeds, and
                    ' the flag is cleared after, so a later close prompts again.
                    _SaveClose = True
                    If Me.SaveData() Then Me.CloseForm(sender)
                    _SaveClose = False
                Else
                    _SaveClose = False
                End If
            End If
        Else
            Me.CloseForm(sender)
        End If

    End Sub

    ''' <summary>
    ''' Each grid layout is stored under its own key, and ApplySettings reads the same keys, so the
    ''' key strings must match in both methods.
    ''' </summary>
    Private Sub SaveSettings()
        SaveGridSettings(qgGrpRoutes, True, False, False, "frmGroupqgGrpRoutes")
        SaveGridSettings(qgUserGroup, True, False, False, "frmGroupqgUserGroup")
        SaveFormSettings(Me, "")
    End Sub

    Private Sub ApplySettings()
        LoadFormSettings(Me, 716, 711, "")
        LoadGridSettings(qgGrpRoutes, True, False, False, "frmGroupqgGrpRoutes")
        LoadGridSettings(qgUserGroup, True, False, False, "frmGroupqgUserGroup")
    End Sub

    ''' <summary>
    ''' Maps the form mode to one letter: DataCorrection gives "C" and DataDeletion gives "A". Every
    ''' other mode, inspection included, falls to "I".
    ''' </summary>
    Private Function ModeTag() As String

        Dim ModeCode As String = "I"
        Select Case _MyMode
            Case DATA_FORM_MODE.DataCorrection
                ModeCode = "C"
            Case DATA_FORM_MODE.DataDeletion
                ModeCode = "A"
            Case Else
                ModeCode = "I"
        End Select
        Return ModeCode
    End Function

    Private Sub DisplayStatus(msg As String)
        tslGroup.Text = msg
    End Sub

#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Runs each time the binding source moves to a record. It rebuilds the update object and both
    ''' grids from that record.
    ''' </summary>
    Private Sub __bindingSource_CurrentChanged(sender As Object, e As EventArgs) Handles __bindingSource.CurrentChanged
        ' A list left empty, as by a refresh that failed, has no record to show.
        If __bindingSource.Current Is Nothing Then Exit Sub

        ' Columns are added only on the first call, so later records reuse the same schema and
        ' only the rows change.
        If _DTGridUser.Columns.Count = 0 Then
            _DTGridUser.Columns.Add("UserID")
            _DTGridUser.Columns.Add("MiscFlag01", GetType(Boolean))
            _DTGridUser.Columns.Add("QueueId")
            _DTGridUser.Columns.Add("MiscFlag02", GetType(Boolean))
            _DTGridUser.Columns.Add("MiscFlag03", GetType(Boolean))
            _DTGridUser.Columns.Add("MiscFlag04", GetType(Boolean))
        End If

        Dim row As DataRow
        'map the update object, not the access object
        Dim record As TELTANORNetRestClients.DTO.HRSPay.HrwfGroupForUpdateDto
        ' Current is passed to a parameter typed as HrwfGroupDto, so the list behind
        ' __bindingSource must hold that type.
        record = MapRecordToUpdateDTO(__bindingSource.Current)

        ' The update binding source is created once, and after that only its DataSource is
        ' replaced.
        If __updateBindingSource Is Nothing Then
            __updateBindingSource = New BindingSource With {.DataSource = record}
        Else
            __updateBindingSource.DataSource = record
        End If


        'rest of code uses the access new object
        _DTGridUser.Rows.Clear()
        ' UserId has trailing spaces trimmed for display, while the flag and queue columns are
        ' copied as they are.
        For Each element In record.HrwfUserGroup
            row = _DTGridUser.NewRow
            row.Item("UserID") = element.UserId.TrimEnd()
            row.Item("MiscFlag01") = element.MiscFlag01
            row.Item("QueueId") = element.QueueId
            row.Item("MiscFlag02") = element.MiscFlag02
            row.Item("MiscFlag03") = element.MiscFlag03
            row.Item("MiscFlag04") = element.MiscFlag04
            _DTGridUser.Rows.Add(row)
        Next
        Me.qgUserGroup.DataSource = _DTGridUser
        Try
            'so the row with the warning text is not on screen
            'this is so the warning remains on new entries but not
            ' if it replaced by the database detail to avoid confusion on the user screen
            If Me.qgUserGroup.RowCount > 1 Then
                ' A first cell that is Nothing or empty marks the placeholder row. A lone row is
                ' never removed, and errors while checking or removing are swallowed.
                If Me.qgUserGroup.Item(0, 0).Value Is Nothing OrElse Me.qgUserGroup.Item(0, 0).Value.ToString = "" Then
                    Me.qgUserGroup.RemoveRow(0)
                End If
            End If
        Catch ex As Exception
        End Try

        If _DTGridRoutes.Columns.Count = 0 Then
            _DTGridRoutes.Columns.Add("RouteID")
            _DTGridRoutes.Columns.Add("FunctionId")
        End If
        ' Rows are cleared before each fill, so no routes from the previous record remain.
        _DTGridRoutes.Rows.Clear()

        For Each element In record.HrwfFuncRoute
            row = _DTGridRoutes.NewRow
            row.Item("RouteID") = element.RouteId
            row.Item("FunctionId") = element.FunctionId
            _DTGridRoutes.Rows.Add(row)
        Next

        Me.qgGrpRoutes.DataSource = _DTGridRoutes
        Try
            'so the row with the warning text is not on screen
            If Me.qgGrpRoutes.RowCount > 1 Then
                If Me.qgGrpRoutes.Item(0, 0).Value Is Nothing OrElse Me.qgGrpRoutes.Item(0, 0).Value.ToString = "" Then
                    Me.qgGrpRoutes.RemoveRow(0)
                End If
            End If
        Catch ex As Exception
        End Try

        ' Filling the grids is not a user edit, so the field flag is reset last. The two grid
        ' dirty flags are left untouched here.
        _DirtyFields = False

    End Sub

    '*-----------------------------------------------------------------------*
    '* MapRecordToUpdateDTO
    '*
    '*   Custom routine to map data returned from a REST Client to a Data
    '*    Type that can be saved save data with the REST Client
    '*-----------------------------------------------------------------------*
    Private Function MapRecordToUpdateDTO(holdRec As TELTANORNetRestClients.DTO.HRSPay.HrwfGroupDto) As TELTANORNetRestClients.DTO.HRSPay.HrwfGroupForUpdateDto

        ' Builds the update object field by field and gives it new child lists filled with new
        ' objects. Adding to or removing from these lists leaves the fetched record's lists as
        ' they were.
        Dim newRec As New TELTANORNetRestClients.DTO.HRSPay.HrwfGroupForUpdateDto With {
            .QueueId = holdRec.QueueId,
            .Name = holdRec.Name,
            .NameAbbr = holdRec.NameAbbr,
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
            .Rfu = holdRec.Rfu,
            .HrwfUserGroup = New List(Of TELTANORNetRestClients.DTO.HRSPay.HrwfUserGroupGForUpdateDto),
            .HrwfFuncRoute = New List(Of TELTANORNetRestClients.DTO.HRSPay.HrwfFuncRouteForUpdateDto)
        }


        Dim newUsrGrp As TELTANORNetRestClients.DTO.HRSPay.HrwfUserGroupGForUpdateDto
        ' Each user-group entry keeps its SeqNo and its position in the list. If HrwfUserGroup is
        ' Nothing, For Each throws here.
        For Each usrGrp In holdRec.HrwfUserGroup
            newUsrGrp = New TELTANORNetRestClients.DTO.HRSPay.HrwfUserGroupGForUpdateDto With {
                .UserId = usrGrp.UserId,
                .SeqNo = usrGrp.SeqNo,
                .QueueId = usrGrp.QueueId,
                .MiscFlag01 = usrGrp.MiscFlag01,
                .MiscFlag02 = usrGrp.MiscFlag02,
                .MiscFlag03 = usrGrp.MiscFlag03,
                .MiscFlag04 = usrGrp.MiscFlag04,
                .MiscFlag05 = usrGrp.MiscFlag05,
                .MiscFlag06 = usrGrp.MiscFlag06,
                .MiscFlag07 = usrGrp.MiscFlag07,
                .MiscFlag08 = usrGrp.MiscFlag08,
                .MiscFlag09 = usrGrp.MiscFlag09,
                .MiscFlag10 = usrGrp.MiscFlag10,
                .Rfu = usrGrp.Rfu
            }
            newRec.HrwfUserGroup.Add(newUsrGrp)
        Next

        Dim newFuncRoute As TELTANORNetRestClients.DTO.HRSPay.HrwfFuncRouteForUpdateDto
        ' Function routes are copied the same way, keeping SeqNo and list order.
        For Each funcRoute In holdRec.HrwfFuncRoute
            newFuncRoute = New TELTANORNetRestClients.DTO.HRSPay.HrwfFuncRouteForUpdateDto With {
                .FunctionId = funcRoute.FunctionId,
                .SeqNo = funcRoute.SeqNo,
                .RouteId = funcRoute.RouteId,
                .MiscFlag01 = funcRoute.MiscFlag01,
                .MiscFlag02 = funcRoute.MiscFlag02,
                .MiscFlag03 = funcRoute.MiscFlag03,
                .MiscFlag04 = funcRoute.MiscFlag04,
                .MiscFlag05 = funcRoute.MiscFlag05,
                .MiscFlag06 = funcRoute.MiscFlag06,
                .MiscFlag07 = funcRoute.MiscFlag07,
                .MiscFlag08 = funcRoute.MiscFlag08,
                .MiscFlag09 = funcRoute.MiscFlag09,
                .MiscFlag10 = funcRoute.MiscFlag10,
                .Rfu = funcRoute.Rfu
            }
            newRec.HrwfFuncRoute.Add(newFuncRoute)
        Next

        Return newRec

    End Function

End Class
