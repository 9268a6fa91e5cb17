' Builds and fills the queue maintenance form: toolbar icons, lookup tables for the combo boxes
' and grid columns, data bindings, grid validation and the status strip. ShowForm(BindingSource)
' opens a new instance and calls SetFormMode, BuildDatatables, SetGridForMod and BindData in that
' order, so the mode is known and the lookup tables and grid columns exist before values are
' bound. BindData binds straight to the listed record in add mode, but in other modes binds most
' fields to a mapped update copy held in __updateBindingSource. Dirty flags (_DirtyFields,
' _DirtyGrid) are cleared after loading and after a save, and FormHolding toggles top-level
' controls and timers while work is pending.
Option Strict Off
Option Explicit On

Imports TELTANORNetRestClients
Imports TELTANORNetRestClients.DTO.HRSPay
Imports System.ComponentModel
Imports System.Globalization

Partial Friend Class frmQueueData
    Inherits System.Windows.Forms.Form

#Region "Initialize Form UI"
    ''' <summary>
    ''' Each tooltip names the shortcut key for its button; tsbClear and tsbDelete share the same
    ''' erase icon, and the move and delete buttons get no tooltip here.
    ''' </summary>
    Private Sub SetupToolbar()
        tsbSave.ToolTipText = "Save [F9]"
        tsbSave.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoDISJ24").ToBitmap
        tsbClose.ToolTipText = "Close [F12]"
        tsbClose.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap
        tsbSaveClose.ToolTipText = "Save and Close [Ctrl + F9]"
        tsbSaveClose.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoFOLDERANDDISK24").ToBitmap
        tsbPrintForm.ToolTipText = "Print this Form [F11]"
        tsbPrintForm.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap
        tsbFirst.ToolTipText = "First Queue [Shift + F5]"
        tsbFirst.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoSTART24").ToBitmap
        tsbNext.ToolTipText = "Next Queue [F6]"
        tsbNext.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoNEXT24").ToBitmap
        tsbPrevious.ToolTipText = "Previous Queue [F5]"
        tsbPrevious.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoPREVIOUS24").ToBitmap
        tsbLast.ToolTipText = "Last Queue [Shift + F6]"
        tsbLast.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoLAST24").ToBitmap
        tsbClear.ToolTipText = "Clear Fields [F4]"
        tsbClear.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoERASE24").ToBitmap
        tsbDelete.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoERASE24").ToBitmap
        tsbMoveUp.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoMOVEROWUP24").ToBitmap
        tsbMoveDown.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoMOVEROWDOWN24").ToBitmap

    End Sub
    ''' <summary>
    ''' form load mode for single form load, loading with data
    ''' </summary>
    ''' <param name="caller"></param>
    ''' <remarks></remarks>
    Public Sub ShowForm(caller As Object)
        ' DoEvents lets the newly shown form process its pending paint and load messages before
        ' _CompletedLoad is raised.
        Me.Show()
        System.Windows.Forms.Application.DoEvents()
        _CompletedLoad = True

    End Sub
    ''' <summary>
    ''' form load mode for single form load, loading with data
    ''' </summary>
    ''' <param name="bindingSource">binding source containing the queues</param>
    ''' <remarks></remarks>
    Public Sub ShowForm(bindingSource As BindingSource)

        ' Kept outside the Try so the Catch can dispose a form that was created but failed part
        ' way through setup.
        Dim newForm As frmQueueData = Nothing
        Try

            newForm = New frmQueueData

            _isloading = True

            ' The mode must be set first because BindData branches on _MyMode to choose between
            ' the creation DTO and the update DTO path.
            newForm.SetFormMode()

            ' The shared binding source is handed over before BindData reads its Current item, so
            ' the new form and the caller's list point at the same record position.
            newForm.__bindingSource = bindingSource

            ' Lookup tables must exist before SetGridForMod, whose combo columns take them as data
            ' sources.
            newForm.BuildDatatables()
            'Grid ready for updates
            newForm.SetGridForMod()

            'Bind controls to datasource
            newForm.BindData()
            'display
            newForm.Show()
        Catch ex As Exception
            ' Any failure in setup is only reported, then the main form is told through
            ' DataFormClosed that the queue form did not open.
            MessageBox.Show(ex.Message)
            ' The form that failed lets go of the main window's records and is released.
            If newForm IsNot Nothing Then
                newForm.__bindingSource = Nothing
                newForm.Dispose()
            End If
            _mainForm.DataFormClosed("Queue", False)
        End Try


        ' The flags are cleared after the Try block, so they are reset whether setup succeeded or
        ' failed.
        _DirtyFields = False _
        : _DirtyGrid = False _
        : _isloading = False

    End Sub
    Private Sub BindData()
        Try


            Dim row As DataRow
            Dim numValue As Nullable(Of Decimal)
            'bind datasources


            If _MyMode <> TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.MODEADD Then
                ' set which field combo box uses for the value to the QueueId
                With cboPeers
                    ' Binding cboPeers to the same source as the other controls means moving
                    ' through the list with this combo changes the record the text boxes show.
                    .DataSource = __bindingSource
                    .DisplayMember = "QueueId"
                    .ValueMember = "QueueId"

                    ' Remembers the QueueId that was current when the form opened.
                    _oldUserValue = .SelectedValue.ToString()

                End With
            End If


            ' In add mode the current item is expected to be an HrwfQueueForCreationDto; the
            ' TryCast gives Nothing for any other type.
            If _MyMode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.MODEADD Then

                ' Add mode's current item is a creation DTO.
                Dim queueDto = TryCast(__bindingSource.Current, HrwfQueueForCreationDto)

                ' The final True enables formatting on each binding, so values are converted to
                ' and from the control's text type.
                txtQueue.DataBindings.Add(New Binding("Text", __bindingSource, "QueueId", True))
                txtName.DataBindings.Add(New Binding("Text", __bindingSource, "Name", True))
                txtNameAbbr.DataBindings.Add(New Binding("Text", __bindingSource, "NameAbbr", True))

                ' Only the exact string "Y" checks a box; "N", an empty string or Nothing all
                ' leave it unchecked.
                chkQueueType.Checked = IIf(queueDto.MiscFlag01 = "Y", True, False)
                chkAutoApproval.Checked = IIf(queueDto.MiscFlag04 = "Y", True, False)
                chkTimeOutOrig.Checked = IIf(queueDto.MiscFlag05 = "Y", True, False)
                ' Binding SelectedValue means the stored flag must equal a Value in _DTDefNotify
                ' ("@", "D", "N", "A" or the blank row) for an entry to show.
                cboDefNotify.DataBindings.Add(New Binding("SelectedValue", __bindingSource, "MiscFlag02", True))
                cboDefApproval.DataBindings.Add(New Binding("SelectedValue", __bindingSource, "MiscFlag03", True))
                Try
                    ' Days is nullable; converting an empty value to Integer throws, so the Catch
                    ' leaves the box blank. CInt rounds to even, so 2.5 shows as 2 and 3.5 as 4.
                    numValue = queueDto.Days
                    txtTimeOutDays.Text = CInt(numValue).ToString
                Catch ex As Exception
                    txtTimeOutDays.Text = ""
                End Try

                ' SelectedValue matches the trimmed user ids that GetUsers stores in the Value
                ' column.
                cboAndOrUser.DataBindings.Add(New Binding("SelectedValue", __bindingSource, "UserId", True))

                'set up users grid
                If (_dtUsersGrid.Columns.Count = 0) Then
                    ' The Columns.Count check stops the five columns from being added twice if
                    ' BindData runs again on the same table.
                    _dtUsersGrid.Columns.Add("UserID")
                    _dtUsersGrid.Columns.Add("QueueOwner")
                    _dtUsersGrid.Columns.Add("Notification")
                    _dtUsersGrid.Columns.Add("Approval")
                    _dtUsersGrid.Columns.Add("Replace")
                End If

                For Each usr As HrwfQueueUserForCreationDto In queueDto.HrwfQueueUser
                    row = _dtUsersGrid.NewRow()
                    ' TrimEnd removes trailing padding so the id matches the trimmed Value column
                    ' of the user combo column; an untrimmed id would not match any entry.
                    row("UserID") = usr.UserId.TrimEnd
                    row("QueueOwner") = usr.MiscFlag01
                    row("Notification") = usr.MiscFlag02
                    row("Approval") = usr.MiscFlag03
                    row("Replace") = usr.MiscFlag04
                    _dtUsersGrid.Rows.Add(row)
                Next
                ' Column names here match the DataPropertyName values that SetGridForMod set, so
                ' each value lands in its combo column.
                qgUsers.DataSource = _dtUsersGrid


            Else
                ' In inspect and edit mode the fields bind to a mapped update copy, so typing changes
                ' that copy rather than the listed record. QueueId alone stays bound to the
                ' original source.
                Dim queueDto = MapRecordToUpdateDTO(CType(__bindingSource.Current, HrwfQueueDto))
                ' The original record is still used for the checkboxes, Days and the user rows,
                ' which are read once into controls and the grid instead of bound.
                Dim queueDto2 = TryCast(__bindingSource.Current, HrwfQueueDto)
                ' A new BindingSource over the single mapped DTO gives the edit controls their own
                ' currency separate from the list.
                __updateBindingSource = New BindingSource() With {.DataSource = queueDto}
                ' QueueId stays on the list source so the key field follows list navigation while
                ' the edited fields stay on the copy.
                txtQueue.DataBindings.Add(New Binding("Text", __bindingSource, "QueueId", True))
                txtName.DataBindings.Add(New Binding("Text", __updateBindingSource, "Name", True))
                txtNameAbbr.DataBindings.Add(New Binding("Text", __updateBindingSource, "NameAbbr", True))

                chkQueueType.Checked = IIf(queueDto2.MiscFlag01 = "Y", True, False)
                chkAutoApproval.Checked = IIf(queueDto2.MiscFlag04 = "Y", True, False)
                chkTimeOutOrig.Checked = IIf(queueDto2.MiscFlag05 = "Y", True, False)

                ' The combo values bind to the copy, so a change here alters the update DTO and
                ' not the listed HrwfQueueDto.
                cboDefNotify.DataBindings.Add(New Binding("SelectedValue", __updateBindingSource, "MiscFlag02", True))
                cboDefApproval.DataBindings.Add(New Binding("SelectedValue", __updateBindingSource, "MiscFlag03", True))
                cboAndOrUser.DataBindings.Add(New Binding("SelectedValue", __updateBindingSource, "UserId", True))
                Try
                    numValue = queueDto2.Days
                    txtTimeOutDays.Text = CInt(numValue).ToString
                Catch ex As Exception
                    txtTimeOutDays.Text = ""
                End Try

                'set up users grid
                If (_dtUsersGrid.Columns.Count = 0) Then
                    _dtUsersGrid.Columns.Add("UserID")
                    _dtUsersGrid.Columns.Add("QueueOwner")
                    _dtUsersGrid.Columns.Add("Notification")
                    _dtUsersGrid.Columns.Add("Approval")
                    _dtUsersGrid.Columns.Add("Replace")
                End If

                ' Same row layout as the add branch, but the items are HrwfQueueUserDto objects
                ' from the existing record.
                For Each usr As HrwfQueueUserDto In queueDto2.HrwfQueueUser
                    row = _dtUsersGrid.NewRow()
                    row("UserID") = usr.UserId.TrimEnd
                    row("QueueOwner") = usr.MiscFlag01
                    row("Notification") = usr.MiscFlag02
                    row("Approval") = usr.MiscFlag03
                    row("Replace") = usr.MiscFlag04
                    _dtUsersGrid.Rows.Add(row)
                Next
                qgUsers.DataSource = _dtUsersGrid

            End If
        Catch ex As Exception
            ' Errors while binding are only shown; the form stays open with whatever bindings were
            ' added before the failure.
            MessageBox.Show(ex.Message)
        End Try

        ' Binding sets control values, which can raise change events; clearing the flags
        ' afterwards means a freshly loaded record is not seen as edited.
        _DirtyFields = False _
        : _DirtyGrid = False


    End Sub

    ''' <summary>
    ''' initialize datasource and create empty dataviews
    ''' the data is refreshed from the appropriate database table when fired for single form load
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>for single form load</remarks>
    Private Function BuildDatatables() As Boolean


        'prepare data for those grid that does not need to go to server for the list source
        Dim row As DataRow
        'distric and name
        GetUsers()
        ' GetUsers has just built _dtUsers2, the sorted copy, which this combo lists by its "ID -
        ' Name" description.
        With cboAndOrUser
            .DataSource = _dtUsers2
            .DisplayMember = "Description"
            .ValueMember = "Value"
        End With
        '-------------------------------------------------------------
        Dim dt As DataTable = _DTQueueOwner
        ' _DTQueueOwner gets its columns and a blank row first, then is copied; each copy
        ' therefore starts with just the blank row, and _DTQueueOwner's own N, A, Y rows added
        ' later are not in the copies.
        dt.Columns.Add("Value")
        dt.Columns.Add("Description")
        row = dt.NewRow
        row("Value") = ""
        row("Description") = ""
        dt.Rows.Add(row)
        ' DataTable.Copy gives each lookup its own structure and rows, so the rows added below go
        ' only to their own table.
        _DTDefApproval = dt.Copy
        _DTQueueNotification = dt.Copy
        _DTReplace = dt.Copy
        _DTApproval = dt.Copy
        _DTDefNotify = dt.Copy

        'cbo- for  combobox Def Notify, Def Approval,
        With _DTDefNotify
            ' The blank first row lets a combo show no choice; each option's Description repeats
            ' its code so the code stays visible in the list.
            row = .NewRow
            row("Value") = "@"
            row("Description") = "@ - Notify of new additions"
            .Rows.Add(row)
            row = .NewRow
            row("Value") = "D"
            row("Description") = "D - Notify of first new req. each day"
            .Rows.Add(row)
            row = .NewRow
            row("Value") = "N"
            row("Description") = "N - No notification requested"
            .Rows.Add(row)
            row = .NewRow
            row("Value") = "A"
            row("Description") = "A - Notify only if the owner is absent"
            .Rows.Add(row)
            cboDefNotify.DataSource = _DTDefNotify
            cboDefNotify.DisplayMember = "Description"
            cboDefNotify.ValueMember = "Value"
        End With


        With _DTDefApproval
            row = .NewRow
            row("Value") = "Y"
            row("Description") = "Y - Members can approve "
            .Rows.Add(row)
            row = .NewRow
            row("Value") = "N"
            row("Description") = "N - Members cannot approve "
            .Rows.Add(row)
            row = .NewRow
            row("Value") = "A"
            row("Description") = "A - Can approve only if owner is absent"
            .Rows.Add(row)
            cboDefApproval.DataSource = _DTDefApproval
            cboDefApproval.DisplayMember = "Description"
            cboDefApproval.ValueMember = "Value"
        End With

        ' Grid lookups use the bare code as both Value and Description, keeping the narrow
        ' 65-pixel grid columns readable.
        With _DTQueueOwner
            row = .NewRow
            row("Value") = "N"
            row("Description") = "N"
            .Rows.Add(row)
            row = .NewRow
            row("Value") = "A"
            row("Description") = "A"
            .Rows.Add(row)
            row = .NewRow
            row("Value") = "Y"
            row("Description") = "Y"
            .Rows.Add(row)
        End With

        With _DTQueueNotification
            row = .NewRow
            row("Value") = "@"
            row("Description") = "@"
            .Rows.Add(row)
            row = .NewRow
            row("Value") = "D"
            row("Description") = "D"
            .Rows.Add(row)
            row = .NewRow
            row("Value") = "N"
            row("Description") = "N"
            .Rows.Add(row)
            row = .NewRow
            row("Value") = "A"
            row("Description") = "A"
            .Rows.Add(row)
        End With

        With _DTApproval
            row = .NewRow
            row("Value") = "N"
            row("Description") = "N"
            .Rows.Add(row)
            row = .NewRow
            row("Value") = "A"
            row("Description") = "A"
            .Rows.Add(row)
            row = .NewRow
            row("Value") = "Y"
            row("Description") = "Y"
            .Rows.Add(row)
        End With

        ' Replace is the only grid lookup with six codes; its grid column is named ReplaceRoute
        ' but binds to the "Replace" data column.
        With _DTReplace
            row = .NewRow
            row("Value") = "Y"
            row("Description") = "Y"
            .Rows.Add(row)
            row = .NewRow
            row("Value") = "A"
            row("Description") = "A"
            .Rows.Add(row)
            row = .NewRow
            row("Value") = "N"
            row("Description") = "N"
            .Rows.Add(row)
            row = .NewRow
            row("Value") = "B"
            row("Description") = "B"
            .Rows.Add(row)
            row = .NewRow
            row("Value") = "I"
            row("Description") = "I"
            .Rows.Add(row)
            row = .NewRow
            row("Value") = "R"
            row("Description") = "R"
            .Rows.Add(row)
        End With
        ' Returns False on every path, so callers gain nothing from checking the result.
        Return False
    End Function

    ''' <summary>
    ''' Fills _dtUsers with a blank row and one row per user from the web API for the logon
    ''' district, then makes a sorted copy in _dtUsers2 for the combo box.
    ''' </summary>
    Private Function GetUsers() As Boolean
        _dtUsers.Columns.Add("Value")
        _dtUsers.Columns.Add("Description")
        Dim row As DataRow
        With _dtUsers
            row = .NewRow
            row("Value") = ""
            row("Description") = ""
            .Rows.Add(row)
        End With

        Dim msg As String = ""
        Dim users As List(Of HrwfUserDto) = Nothing
        Dim uTempData As WebApiSyncCalls(Of HrwfUserDto) = New WebApiSyncCalls(Of HrwfUserDto)
        ' The users list is read after this call, so the call must fill it; the msg argument is
        ' not checked here.
        uTempData.GetListOfRecords($"/hrwfusers/{GlobalAPICalls.GetLogonDistrict}", users, msg)

        For Each usr As HrwfUserDto In users
            With _dtUsers
                row = .NewRow
                row("Value") = usr.UserId.TrimEnd
                ' The id is padded to 8 characters so names line up; for example "AB " becomes "AB
                ' - " followed by the name, and sorting by Description orders rows by id first.
                row("Description") = usr.UserId.TrimEnd.PadRight(8, " ") + " - " + usr.Name
                .Rows.Add(row)
            End With
        Next

        'sort the users table by Description
        _dtUsers.DefaultView.Sort = "Description asc"
        'make copy for Combobox
        _dtUsers2 = _dtUsers.DefaultView.ToTable()
        Return True
    End Function

    ''' <summary>
    ''' Builds the text for one queue: for example queue "Q1 " with name "Payroll" in district 5
    ''' gives "Q1, Payroll - District 5"; a blank name gives just "Q1".
    ''' </summary>
    Private Function getDisplayedQueue(que As TELTANORSystem.Databases.GLDSYS.M_REQ_QUEUE) As String
        Dim sSqueue As New System.Text.StringBuilder

        sSqueue.Append(Trim(que.RqqeQueue))
        If Trim(que.RqqeName) <> "" Then
            sSqueue.Append(",")
            sSqueue.Append(Space(1))
            sSqueue.Append(Trim(que.RqqeName))
            sSqueue.Append(" - District " & que.RqqeDiQueue)
        End If
        Return sSqueue.ToString
    End Function

    Private Sub UpdateDateTimeInfo()
        Dim MyCultureEN As CultureInfo
        Dim usDTFI As DateTimeFormatInfo
        ' Passing False ignores user overrides of the culture, so the time always uses the
        ' standard en-US long time pattern, for example "3:05:07 PM".
        MyCultureEN = New CultureInfo("en-US", False)
        usDTFI = MyCultureEN.DateTimeFormat
        ' The date uses the current thread culture's short date format, while the time below is
        ' forced to en-US.
        tslDate.Text = Now.ToShortDateString ' Get the date and time.
        tslTime.Text = Date.Now.ToString("T", usDTFI)
        'refresh user info
        Dim fullyear As String

        ' Builds the status text with year, active district and site, taken from shared session
        ' values.
        fullyear = "Yr: " & getFullYear(TELTANORSystem.TELTANORNetBase.TELTANORClass.UserYear) & " Dist: " & gstrActiveDiNo & " Site: " & ProcessSiteNumber(TELTANORSystem.TELTANORNetBase.TELTANORClass.UserSite)
        tslInfo.Text = fullyear
    End Sub

    ''' <summary>
    ''' The parameter is inverted: True disables the navigation menu and all four move buttons,
    ''' False enables them.
    ''' </summary>
    Private Sub EnableDisableQueueNavigation(disable As Boolean)
        tsmNavigation.Enabled = Not disable
        tsbFirst.Enabled = Not disable
        tsbPrevious.Enabled = Not disable
        tsbNext.Enabled = Not disable
        tsbLast.Enabled = Not disable
    End Sub

    ''' <summary>
    ''' Passing True disables every enabled top-level control and stops both timers; passing False
    ''' enables every disabled one and restarts them. Only direct children of the form are touched,
    ''' not controls inside containers.
    ''' </summary>
    Private Sub FormHolding(onhold As Boolean)
        Dim oneControl As Control
        For Each oneControl In Me.Controls
            If oneControl.Enabled = onhold Then
                Try
                    ' Errors from changing a single control are ignored so one control cannot stop
                    ' the rest from changing.
                    oneControl.Enabled = Not onhold
                Catch
                End Try
            End If
        Next
        tmrStatus.Enabled = Not onhold
        tmrRotate.Enabled = Not onhold

        If onhold = False Then
            'reset  the data mode
            SetFormMode()
        End If

    End Sub

    Private Sub SetGridForMod()
        'once the user populated dataset is ready
        qgUsers.AllowAddNew = True
        qgUsers.AllowUserToAddRows = True
        ' Turning off auto generation keeps the grid from adding a second set of columns from
        ' _dtUsersGrid when it becomes the data source.
        qgUsers.AutoGenerateColumns = False
        Dim colCbo1 As DataGridViewComboBoxColumn
        Dim colCbo2 As DataGridViewComboBoxColumn
        Dim colCbo3 As DataGridViewComboBoxColumn
        Dim colCbo4 As DataGridViewComboBoxColumn
        Dim colCbo5 As DataGridViewComboBoxColumn
        Try
            With qgUsers
                'data source names.... set from after build BUT BEFORE being set as the data source for the grid!!!....

                colCbo1 = New DataGridViewComboBoxColumn
                colCbo1.Name = "UserID"
                colCbo1.HeaderText = "User ID"

                ' Each combo column takes its list from the lookup tables BuildDatatables filled,
                ' so it must run after them.
                colCbo1.DataSource = _dtUsers
                colCbo1.DisplayMember = "Description"
                colCbo1.ValueMember = "Value"
                .Columns.Add(colCbo1)

                colCbo2 = New DataGridViewComboBoxColumn
                colCbo2.Name = "QueueOwner"
                colCbo2.HeaderText = "Queue Owner"
                colCbo2.DataSource = _DTQueueOwner
                colCbo2.DisplayMember = "Description"
                colCbo2.ValueMember = "Value"
                .Columns.Add(colCbo2)

                colCbo3 = New DataGridViewComboBoxColumn
                colCbo3.Name = "Notification"

                colCbo3.DataSource = _DTQueueNotification
                colCbo3.DisplayMember = "Description"
                colCbo3.ValueMember = "Value"
                .Columns.Add(colCbo3)


                colCbo4 = New DataGridViewComboBoxColumn
                colCbo4.Name = "Approval"
                colCbo4.DataSource = _DTApproval
                colCbo4.DisplayMember = "Description"
                colCbo4.ValueMember = "Value"
                .Columns.Add(colCbo4)


                colCbo5 = New DataGridViewComboBoxColumn
                colCbo5.Name = "ReplaceRoute"
                colCbo5.HeaderText = "Replace Route"
                colCbo5.DataSource = _DTReplace
                colCbo5.DisplayMember = "Description"
                colCbo5.ValueMember = "Value"
                .Columns.Add(colCbo5)

                ' DisplayIndex fixes the on-screen order independent of the order the columns were
                ' added.
                .Columns("UserID").DisplayIndex = 0
                .Columns("UserID").Width = 250
                .Columns("QueueOwner").DisplayIndex = 1
                .Columns("QueueOwner").Width = 65
                .Columns("Notification").DisplayIndex = 2
                .Columns("Notification").Width = 65
                .Columns("Approval").DisplayIndex = 3
                .Columns("Approval").Width = 65
                .Columns("ReplaceRoute").DisplayIndex = 4
                .Columns("ReplaceRoute").Width = 65

                ' The columns exist before the data source is set; the DataPropertyName values set
                ' next connect them to the table's columns.
                .DataSource = _dtUsersGrid


                .Columns("UserID").DataPropertyName = "UserID"
                .Columns("QueueOwner").DataPropertyName = "QueueOwner"
                .Columns("Notification").DataPropertyName = "Notification"
                .Columns("Approval").DataPropertyName = "Approval"
                ' The grid column ReplaceRoute reads and writes the data column named "Replace",
                ' the name BindData fills.
                .Columns("ReplaceRoute").DataPropertyName = "Replace"
            End With

        Catch
        End Try
        ' Runs even when the column setup above failed, because the empty Catch swallows any
        ' error.
        ApplyGridSettings()
    End Sub
    '--------------------------------------------------------------------------------------------------------------------
    Private Sub FinishedUpdating()
        If _MyMode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.MODEADD Then
            ' Clearing the text in add mode leaves the form ready for the next new queue.
            txtQueue.Text = "" : txtName.Text = "" : txtNameAbbr.Text = ""
        End If
        _DirtyFields = False _
        : _DirtyGrid = False

        If _MyMode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.MODEEDIT Then
            ' Marks that an edit was saved so the refresh that follows is treated as an update
            ' refresh.
            booUpdateRefresh = True
        End If

        EntryPoint._mainForm.cmdRefreshGrid()

        ' The main form is put on hold and this form released, so the user keeps working here
        ' after the save.
        EntryPoint._mainForm.FormHolding(True)
        FormHolding(False)
        tsmClear.Enabled = True : tsbClear.Enabled = True
        If _MyMode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.MODEADD Then
            tslQueue.Text = "Record was successfully added."
        Else
            tslQueue.Text = "Record was successfully updated."
        End If

        ' _SaveClose is reset after CloseForm so a later plain Save does not also close the form.
        If _SaveClose = True Then
            CloseForm(Nothing)
            _SaveClose = False
        End If
    End Sub
    '---------------------------------------------------------------------------------------------------------------------
    Private Function GridValCheck() As Boolean
        Dim correct As Boolean = True
        Dim users As Integer = 0

        ' _NoQueues is recalculated on every call and set only when no row has a user id; that
        ' case still returns True if nothing failed.
        _NoQueues = False

        With qgUsers
            For i As Integer = 0 To .RowCount - 1
                ' Rows with no user id, including the empty new row at the bottom, are skipped and
                ' not counted.
                If Not .Item("UserID", i).Value Is Nothing AndAlso
                    .Item("UserID", i).Value.ToString <> "" Then

                    users = users + 1
                    'check list owner, notif and approval
                    Try
                        ' A missing or empty owner, notification or approval fails the row; errors
                        ' reading a cell are treated as the same failure.
                        If .Item("QueueOwner", i).Value Is Nothing OrElse
                            .Item("QueueOwner", i).Value.ToString = "" Then
                            tslQueue.Text = "Queue Owner is a required Users field."
                            correct = False
                            FormHolding(False)
                            .Focus()
                            Exit For
                        End If
                    Catch ex As Exception
                        tslQueue.Text = "Queue Owner is a required Users field."
                        correct = False
                        FormHolding(False)
                        .Focus()
                        Exit For
                    End Try

                    Try
                        If .Item("Notification", i).Value Is Nothing OrElse
                            .Item("Notification", i).Value.ToString = "" Then
                            tslQueue.Text = "Notification is a required Users field."
                            correct = False
                            FormHolding(False)
                            .Focus()
                            Exit For
                        End If
                    Catch ex As Exception
                        tslQueue.Text = "Notification is a required Users field."
                        correct = False
                        FormHolding(False)
                        .Focus()
                        Exit For
                    End Try

                    Try
                        If .Item("Approval", i).Value Is Nothing OrElse
                            .Item("Approval", i).Value.ToString = "" Then
                            tslQueue.Text = "Approval is a required Users field."
                            correct = False
                            FormHolding(False)
                            .Focus()
                            Exit For
                        End If
                    Catch ex As Exception
                        tslQueue.Text = "Approval is a required Users field."
                        correct = False
                        FormHolding(False)
                        .Focus()
                        Exit For
                    End Try

                    ' Reached only after all three fields passed, so both values are present. For
                    ' example owner "N" with approval "Y" fails, while owner "N" with approval "N"
                    ' passes.
                    If .Item("QueueOwner", i).Value.ToString = "N" AndAlso .Item("Approval", i).Value.ToString <> "N" Then
                        tslQueue.Text = "Approval must be 'N' when Queue Owner is 'N'."
                        correct = False
                        FormHolding(False)
                        .Focus()
                        Exit For
                    End If

                End If
            Next

            ' Counts only rows checked before any failure, since Exit For stops the count early.
            If users = 0 Then
                _NoQueues = True
            End If
        End With


        Return correct
    End Function

    ''' <summary>
    ''' Returns True only once both the field load and the grid load have finished, and resets both
    ''' load flags and both dirty flags so the next load starts fresh; otherwise it returns the
    ''' default False and changes nothing.
    ''' </summary>
    Private Function AllLoadsDone() As Boolean
        If _LoadDoneFields = True And _LoadDoneGrid = True Then
            _LoadDoneGrid = False
            _LoadDoneFields = False
            _DirtyFields = False
            _DirtyGrid = False
            Return True
        End If
    End Function

#End Region

End Class
