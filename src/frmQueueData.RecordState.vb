' Shows the queue record selected in the form's main binding source, tracks whether its fields or
' its user grid have changed, and decides whether closing the form needs a save prompt. When the
' current record changes, it is copied into an update DTO bound to a second binding source, and
' its flags are turned into check boxes. The queue's users are rebuilt into a DataTable that feeds
' the grid, and then both dirty flags are cleared. DoClose reads those flags through
' IsAnythingDirty and, outside inquiry mode, offers to save first. Window size, window position
' and grid column widths are stored as general settings, with the column widths kept separately
' for each form mode.
Imports TELTANORSystem
Imports TELTANORNetRestClients.DTO.HRSPay
Imports TELTANORBase = TELTANORSystem.TELTANORNetBase.QSSXDSProxy

Partial Friend Class frmQueueData
    Inherits System.Windows.Forms.Form

#Region "Private Properties"
    Private _HandleSelection As Boolean = True

    Private _CompletedLoad As Boolean = False
    ''' <summary>
    ''' Set only while a save asked for from the close prompt is running; DoClose checks it before
    ''' anything else.
    ''' </summary>
    Private _SaveClose As Boolean = False
    Private usersdto As New List(Of HrwfUserDto)
    Private _dtUsers As New DataTable("_dtUsers")
    Private _dtUsers2 As New DataTable("_dtUsers2")
    ''' <summary>
    ''' Backing table of the user grid; its columns are added once and its rows are rebuilt for
    ''' every newly selected record.
    ''' </summary>
    Private _dtUsersGrid As New DataTable("_dtUsersGrid")
    Private _DTReplace As New DataTable("_DTReplace")
    Private _DTApproval As New DataTable("_DTApproval")
    Private _DTQueueOwner As New DataTable("_DTQueueOwner")
    Private _DTQueueNotification As New DataTable("_DTQueueNotification")
    Private _DTDefNotify As New DataTable("_DTDefNotify")
    Private _DTDefApproval As New DataTable("_DTDefApproval")

#End Region

#Region "Private Methods"
    ''' <summary>
    ''' Returns True when either the field flag or the grid flag is set. ValidateChildren runs first
    ''' so that a control still being edited gets its validation events before the flags are read;
    ''' an exception from that step is ignored and the flags are read anyway.
    ''' </summary>
    Private Function IsAnythingDirty() As Boolean

        Try
            ValidateChildren()
        Catch ex As Exception

        End Try
        Dim FoundDirty As Boolean = False
        If _DirtyFields Then
            FoundDirty = True
        Else
            If _DirtyGrid Then
                FoundDirty = True
            End If
        End If
        Return FoundDirty
    End Function

    ''' <summary>
    ''' In inquiry mode nothing can be saved, so a dirty form closes without asking. If the user
    ''' answers Yes and SaveData returns False, the form stays open.
    ''' </summary>
    Private Sub DoClose(ByVal sender As Object)

        If _SaveClose Then
            CloseForm(Nothing)
            Exit Sub
        End If
        If IsAnythingDirty() Then
            If _MyMode <> ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.DFM_INQUIRY Then
                'need to prompt for saving changes before closing
                Dim xresp As DialogResult = MessageBox.Show("You have unsaved changes in this form. Do you want to save them before closing?", "Save Dialog", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If xresp = Windows.Forms.DialogResult.No Then
                    'user does not want to save recent changes. Perform the close of the form
                    CloseForm(sender)
                ElseIf xresp = Windows.Forms.DialogResult.Yes Then
                    'user wants to save the recent changes before leaving
                    _SaveClose = True
                    ' While this is set, the close that follows a successful save goes straight to
                    ' CloseForm without prompting again; it is cleared afterwards so later closes
                    ' prompt again.
                    If SaveData() Then CloseForm(sender)
                    _SaveClose = False
                End If
            Else
                'form is in INQ mode, check for changes but no need to save them
                CloseForm(sender)
            End If
        Else
            'form is not dirty, close it
            CloseForm(sender)
        End If
    End Sub


    Private Sub SaveSettings()
        'save appropriate settings for this form
        TELTANORBase.AddSettingsUpdate("GENERAL", UCase("frmQueueData-HEIGHT"), Me.Height.ToString, "Queue Form - Height", False)
        TELTANORBase.AddSettingsUpdate("GENERAL", UCase("frmQueueData-WIDTH"), Me.Width.ToString, "Queue Form - Width", False)
        ' The X coordinate is stored under the TOP key and Y under LEFT; ApplySettings reads them
        ' back the same way, so the pair round-trips.
        TELTANORBase.AddSettingsUpdate("GENERAL", UCase("frmQueueData-TOP"), Me.Location.X.ToString, "Queue Form - Top", False)
        TELTANORBase.AddSettingsUpdate("GENERAL", UCase("frmQueueData-LEFT"), Me.Location.Y.ToString, "Queue Form - Left", False)
        SaveGridSettings()
        TELTANORBase.UpdateSettings()
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub ApplySettings()
        System.Windows.Forms.Application.DoEvents()
        ' Stored or default sizes are raised to a floor: the default height 509 becomes 569 and
        ' the default width 698 becomes 725, so a first run opens at 725 by 569.
        Me.Height = TELTANORBase.SettingValue("GENERAL", UCase("frmQueueData-HEIGHT"), 509.ToString)
        If Me.Height < 569 Then Me.Height = 569
        Me.Width = TELTANORBase.SettingValue("GENERAL", UCase("frmQueueData-WIDTH"), 698.ToString)
        If Me.Width < 725 Then Me.Width = 725
        Dim startPoint As New Point
        startPoint.X = TELTANORBase.SettingValue("GENERAL", UCase("frmQueueData-TOP"), 0.ToString)
        ' A stored X larger than the form's height is reset to 0, as is a stored Y larger than its
        ' width; with nothing stored, both coordinates default to 0.
        If Me.Height - startPoint.X < 0 Then startPoint.X = 0
        startPoint.Y = TELTANORBase.SettingValue("GENERAL", UCase("frmQueueData-LEFT"), 0.ToString)
        If Me.Width - startPoint.Y < 0 Then startPoint.Y = 0
        Me.Location = startPoint
        ApplyGridSettings()
    End Sub
    Private Sub SaveGridSettings()
        Dim X As Integer
        Dim prefix As String
        '   ============= Grid 1 QGUQ ================
        With qgUsers
            ' Each key joins the grid prefix, the mode tag and the column index. For example,
            ' column 2 in change mode is QGUQC-COLW2, so every mode keeps its own widths.
            prefix = "QGUQ" & ModeTag()
            For X = 0 To (.ColumnCount - 1)
                ' Each column is tried on its own, so a failure on one does not stop the rest from
                ' being queued.
                Try
                    TELTANORBase.AddSettingsUpdate("GENERAL", prefix & "-COLW" & X.ToString, .Columns(X).Width.ToString, .Name & " - Column " & X & " Width", False)
                Catch ex As Exception
                End Try
            Next
        End With

    End Sub
    Private Sub ApplyGridSettings()
        Dim X As Integer
        Dim Prefix As String
        '   ============= Grid 1 QGUQ ================
        With qgUsers
            Prefix = "QGUQ" & ModeTag()
            For X = 0 To (.ColumnCount - 1)
                Try
                    ' The current width is passed as the default, so a column with no stored width
                    ' keeps its size; a failed read or assignment leaves that column unchanged and
                    ' moves on.
                    .Columns(X).Width = TELTANORBase.SettingValue("GENERAL", Prefix & "-COLW" & X.ToString, .Columns(X).Width.ToString)
                Catch ex As Exception

                End Try
            Next
        End With

    End Sub
    ''' <summary>
    ''' Change mode gives C, add mode gives A, and inquiry or any other mode gives I.
    ''' </summary>
    Private Function ModeTag() As String
        Dim myModeTag As String = "I"
        Select Case _MyMode
            Case ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.DFM_CHANGE
                myModeTag = "C"
            Case ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.DFM_ADD
                myModeTag = "A"
            Case Else
                myModeTag = "I"
        End Select
        Return myModeTag
    End Function

#End Region
    ''' <summary>
    ''' Cleared whenever a record is shown; IsAnythingDirty, and through it DoClose, reads them to
    ''' decide on the save prompt.
    ''' </summary>
    Private _DirtyFields As Boolean = False
    Private _DirtyGrid As Boolean = False
    Private _LoadDoneFields As Boolean = False
    Private _LoadDoneGrid As Boolean = False
    Private _UpdateDoneFields As Boolean = False
    Private _UpdateDoneGrid As Boolean = False
    Private _NoQueues As Boolean = False
    Private _DropdownsLoaded As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub __bindingSource_CurrentChanged(sender As Object, e As EventArgs) Handles __bindingSource.CurrentChanged
        ' A list left empty, as by a refresh that failed, has no record to show.
        If __bindingSource.Current Is Nothing Then Exit Sub
        ' The record is copied into a separate update DTO, so edits bound to the copy do not
        ' change the listed record object itself.
        Dim holdRec As HrwfQueueForUpdateDto = MapRecordToUpdateDTO(__bindingSource.Current)

        Dim recOriginal As HrwfQueueDto = TryCast(__bindingSource.Current, HrwfQueueDto)

        ' The update binding source is created on the first selection and only re-pointed
        ' afterwards, so anything bound to it keeps the same source object.
        If __updateBindingSource Is Nothing Then
            __updateBindingSource = New BindingSource() With
                {
                    .DataSource = holdRec
                }
        Else
            __updateBindingSource.DataSource = holdRec
        End If

        ' Only an exact Y checks a box; any other value, blank included, leaves it unchecked.
        chkQueueType.Checked = IIf(recOriginal.MiscFlag01 = "Y", True, False)
        chkAutoApproval.Checked = IIf(recOriginal.MiscFlag04 = "Y", True, False)
        chkTimeOutOrig.Checked = IIf(recOriginal.MiscFlag05 = "Y", True, False)

        'displays data for selected Queue.
        ' The queue id is shown here too: where its binding shows it only after this handler, the
        ' flags cleared below would not cover it.
        txtQueue.Text = recOriginal.QueueId
        Dim xRow As DataRow
        Try
            ' A Days with no value, or one that cannot be converted to Int32, throws here, and the
            ' box is then left blank.
            txtTimeOutDays.Text = Convert.ToInt32(recOriginal.Days.Value).ToString
        Catch ex As Exception
            txtTimeOutDays.Text = ""
        End Try

        ' The table is reused across records, so its five columns are added only on the first
        ' pass.
        If _dtUsersGrid.Columns.Count = 0 Then
            _dtUsersGrid.Columns.Add("UserID")
            _dtUsersGrid.Columns.Add("QueueOwner")
            _dtUsersGrid.Columns.Add("Notification")
            _dtUsersGrid.Columns.Add("Approval")
            _dtUsersGrid.Columns.Add("Replace")
        End If

        _dtUsersGrid.Rows.Clear()
        ' Queue user flags 01 to 04 fill the owner, notification, approval and replace columns in
        ' that order, and trailing spaces are trimmed from the user id.
        For Each qm As HrwfQueueUserDto In recOriginal.HrwfQueueUser

            xRow = _dtUsersGrid.NewRow()
            xRow("UserID") = qm.UserId.TrimEnd
            xRow("QueueOwner") = qm.MiscFlag01
            xRow("Notification") = qm.MiscFlag02
            xRow("Approval") = qm.MiscFlag03
            xRow("Replace") = qm.MiscFlag04
            _dtUsersGrid.Rows.Add(xRow)
        Next
        qgUsers.DataSource = _dtUsersGrid

        ' The flags are cleared last, after every control has been filled, so the newly shown
        ' record starts out clean whatever the assignments above may have set.
        _DirtyFields = False
        _DirtyGrid = False

    End Sub
    ''' <summary>
    ''' Builds a new update DTO holding the header fields and a new list with one update entry per
    ''' queue user, in the same order. The source's user list must not be Nothing, or the loop
    ''' throws.
    ''' </summary>
    Private Function MapRecordToUpdateDTO(holdRec As HrwfQueueDto) As HrwfQueueForUpdateDto
        Dim result As New HrwfQueueForUpdateDto() With
            {
                .UserId = holdRec.UserId,
                .Name = holdRec.Name,
                .NameAbbr = holdRec.NameAbbr,
                .Days = holdRec.Days,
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
                .HrwfQueueUser = New List(Of HrwfQueueUserForUpdateDto)
            }

        For Each qgItem As HrwfQueueUserDto In holdRec.HrwfQueueUser
            Dim updateRec As New HrwfQueueUserForUpdateDto() With
            {
                    .UserId = qgItem.UserId,
                    .MiscFlag01 = qgItem.MiscFlag01,
                    .MiscFlag02 = qgItem.MiscFlag02,
                    .MiscFlag03 = qgItem.MiscFlag03,
                    .MiscFlag04 = qgItem.MiscFlag04,
                    .MiscFlag05 = qgItem.MiscFlag05,
                    .MiscFlag06 = qgItem.MiscFlag06,
                    .MiscFlag07 = qgItem.MiscFlag07,
                    .MiscFlag08 = qgItem.MiscFlag08,
                    .MiscFlag09 = qgItem.MiscFlag09,
                    .MiscFlag10 = qgItem.MiscFlag10,
                    .Rfu = qgItem.Rfu
                }
            result.HrwfQueueUser.Add(updateRec)
        Next
        Return result
    End Function

End Class
