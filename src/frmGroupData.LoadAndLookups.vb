' Sets up and runs the group data form: it builds the lookup tables behind its combo boxes, fills
' them from web API list calls, sets control states for the current program mode, and guards moves
' between groups in cboPeers when edits are unsaved. BuildDatatables gives _DTQueueID1 a
' Value/Description schema with one blank row and copies it to the other tables. GetQueues,
' GetUsers, GetRoutes and GetFunctions then fill those tables, each for the logon district. The
' flags _CompletedLoad and _HandleSelection, with _oldGroupValue, let the selection handler skip
' events raised during load, during close, or when the code itself puts the old group back.
Imports System.Net.Http
Imports QSSNETControls
Imports JALRINO.modMain
Imports TELTANORNetRestClients
Imports TELTANORSystem.TELTANORNetBase.TELTANORGlobal
Imports TELTANORSystem.TELTANORNetShared
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.ConstantsAndStructures.TELTANORStructures
Imports TELTANORNetRestClients.DTO.HRSPay

Partial Friend Class frmGroupData
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows the mode name that SetFormMode writes: Inspect, Change or Add.
    ''' </summary>
    Private WithEvents tslMode As ToolStripStatusLabel

    ''' <summary>
    ''' Both binding sources are released when the form closes.
    ''' </summary>
    Private WithEvents __bindingSource As BindingSource
    Private WithEvents __updateBindingSource As BindingSource

    ' set ComboBox datatables here for HRWF

    Private Sub cboPeers_SelectedValueChanged(sender As Object, e As EventArgs) Handles cboPeers.SelectedValueChanged

        Dim mResp As DialogResult

        ' A False flag means this change came from the code, such as putting back _oldGroupValue.
        ' Turning the flag back on and leaving means only the next selection gets handled.
        If Not _HandleSelection Then
            ' new record detected
            _HandleSelection = True
            Exit Sub

        End If

        ' Selection events raised while the form is still loading and binding are ignored until
        ' frmGroupData_Load sets _CompletedLoad.
        If _CompletedLoad = False Then Exit Sub
        ' The chosen value is kept before any dialog, so it can be selected again after a save
        ' reloads the list.
        Dim picked As Object = cboPeers.SelectedValue

        ' Only modification mode asks about unsaved edits. In other modes the new group is taken
        ' without a prompt.
        If IsAnythingDirty() And _MyMode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.MODIFICATION_MODE Then

            ' ask user to save changes before changing data sources
            mResp = MessageBox.Show("You have unsaved changes in this form. Do you want to save them before moving to another record?", "Save Dialog", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)

            If mResp = DialogResult.No Then
                ' No throws the edits away by clearing the dirty flag. The new selection stands
                ' and becomes _oldGroupValue below.
                _DirtyFields = False
            ElseIf mResp = DialogResult.Cancel Then

                ' set back to initial values
                _IsBusy = False
                _HandleSelection = False
                ' Setting the value raises this handler again. That run stops at the first check
                ' and turns _HandleSelection back on.
                cboPeers.SelectedValue = _oldGroupValue
                Exit Sub
            ElseIf mResp = DialogResult.Yes Then

                ' validate form entries, then save changes; edits that fail either stay on the
                ' old group
                If Not ValidateFields() OrElse Not SaveData() Then
                    ' OrElse skips SaveData when ValidateFields fails, so invalid edits are never
                    ' saved and the old group comes back.
                    _HandleSelection = False
                    cboPeers.SelectedValue = _oldGroupValue
                    Exit Sub
                End If
                ' Queued window messages are processed after the save, before the new
                ' selection is recorded. The save reloaded the list under the combo, so the
                ' group picked is selected again.
                Application.DoEvents()
                cboPeers.SelectedValue = picked

            End If
        End If

        Try
            ' When SelectedValue is Nothing, ToString throws. The empty Catch then leaves the
            ' earlier _oldGroupValue in place.
            _oldGroupValue = cboPeers.SelectedValue.ToString
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Stops both timers and saves preferences before tearing down bindings. It then tells the main
    ''' form that the "Group" data form has closed.
    ''' </summary>
    Private Sub frmGroupData_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        tmrStatus.Enabled = False

        tmrRotate.Enabled = False

        ' save user preferences
        SaveSettings()

        ' Turned off before DataSource is cleared, so any selection event raised by the unbinding
        ' leaves the handler at its first check.
        _HandleSelection = False

        cboPeers.DataSource = Nothing

        __bindingSource = Nothing

        ' deactivate bindings
        __updateBindingSource = Nothing

        _mainForm.DataFormClosed("Group")

    End Sub

    Private Sub frmGroupData_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Settings come first, then status and toolbar setup. _CompletedLoad is set last, so
        ' selection handling starts only once the form is fully set up.
        ApplySettings()

        UpdateDateTimeInfo()

        tmrStatus.Enabled = True

        tmrRotate.Enabled = True

        SetupMenuIcons()

        SetupToolbar()

        _CompletedLoad = True
        ' Cleared so changes made during setup are not taken as user edits.
        _DirtyFields = False

    End Sub

    ''' <summary>
    ''' Maps the main form's ProgMode to _MyMode and sets save, clear, edit and grid controls to
    ''' match. In Inspect mode cboPeers stays usable, so groups can be browsed while every other
    ''' field stays read-only.
    ''' </summary>
    Private Sub SetFormMode()

        ' set form components for various modes
        Select Case _mainForm.ProgMode

            Case Program_Modes.Inspect

                _MyMode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.INSPECTION_MODE

                tsbSave.Enabled = False
                tsbSaveClose.Enabled = False
                tsmSave.Enabled = False
                tsmSaveClose.Enabled = False

                tslMode.Text = "Inspect"

                ToolStripSeparatorClearBar.Visible = False
                ToolStripSeparatorClearMenu.Visible = False
                tsmClear.Visible = False
                tsmClear.Enabled = False
                tsbClear.Visible = False
                tsbClear.Enabled = False

                ToggleDataControlEdit(False)

                ToolStripSeparatorClearBar.Visible = False
                ToolStripSeparatorClearMenu.Visible = False
                tsmClear.Visible = False
                tsmClear.Enabled = False
                tsbClear.Visible = False
                tsbClear.Enabled = False

                cboPeers.Editable = True

                tsGrid.Enabled = False
                tsGrid2.Enabled = False


            Case Program_Modes.Change

                _MyMode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.MODIFICATION_MODE

                ' Save buttons are turned on only with write access; without it their state is
                ' left as it was.
                If GlobalWriteAccess Then

                    tsbSave.Enabled = True
                    tsbSaveClose.Enabled = True
                    tsmSave.Enabled = True
                    tsmSaveClose.Enabled = True

                End If


                tslMode.Text = "Change"

                ToggleDataControlEdit(True)

                ' In Change mode every data control is editable except the group field.
                txtGroup.Editable = False

                qgUserGroup.AllowAddNew = True
                qgGrpRoutes.AllowAddNew = True

                tsGrid.Enabled = True
                tsGrid2.Enabled = True

                cboPeers.Editable = True

                txtName.Focus()

            Case Program_Modes.AddNew, Program_Modes.AddFrom

                _MyMode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.ADD_MODE

                tslMode.Text = "Add"

                If GlobalWriteAccess Then
                    tsbSave.Enabled = True
                    tsmSave.Enabled = True
                    tsbSaveClose.Enabled = True
                    tsmSaveClose.Enabled = True
                End If

                ToolStripSeparatorClearBar.Visible = True
                ToolStripSeparatorClearMenu.Visible = True
                tsmClear.Visible = True
                ' In Add mode the Clear commands are shown but start disabled.
                tsmClear.Enabled = False
                tsbClear.Visible = True
                tsbClear.Enabled = False

                ToggleDataControlEdit(True)

                ' In Add mode the peer combo can't be used to switch groups.
                cboPeers.Editable = False

                tsGrid.Enabled = True
                tsGrid2.Enabled = True

                txtGroup.Focus()


        End Select


    End Sub

    ''' <summary>
    ''' Must run only once: adding "Value" a second time to _DTQueueID1 throws a duplicate column
    ''' error. The function always returns False.
    ''' </summary>
    Private Function BuildDatatables() As Boolean
        Dim drow As DataRow

        With _DTQueueID1
            'create the datatable
            .Columns.Add("Value")
            .Columns.Add("Description")

            drow = .NewRow
            drow.Item("Value") = ""
            drow.Item("Description") = ""
            .Rows.Add(drow)

            ' Copy brings both the schema and the blank row, so every lookup table starts with an
            ' empty first choice. The copies are made before GetQueues adds any rows.
            _DTQueueID2 = .Copy
            _DTRoute = .Copy
            _DTUsers = .Copy
            _DTFunction = .Copy

            ' get queue list
            GetQueues()

            ' The default queue combo binds to _DTQueueID2, the only table that also holds the
            ' "$GROUP" entry.
            cboDeftQueue.DataSource = _DTQueueID2
            cboDeftQueue.DisplayMember = "Description"
            cboDeftQueue.ValueMember = "Value"

        End With

        ' get user list
        GetUsers()

        ' get route list
        GetRoutes()

        ' get function list
        GetFunctions()

        Return False

    End Function

    Function GetRoutes() As Boolean
        Dim fErrorMsg As String = ""

        Dim lstDTOs As List(Of HrwfRouteDto) = Nothing

        ' fErrorMsg and nRet are not checked here; the loop reads lstDTOs directly.
        Dim nRet = New WebApiSyncCalls(Of HrwfRouteDto)().GetListOfRecords(String.Format("/hrwfroutes/{0}", GetLogonDistrict), lstDTOs, fErrorMsg)

        For Each row In lstDTOs
            With _DTRoute
                Dim drow = .NewRow
                drow.Item("Value") = row.RouteId
                ' PadRight(8) lines up the ids. "R1  " becomes "R1" plus six spaces, then " -
                ' Name". Ids longer than eight characters are kept whole. Value keeps the
                ' untrimmed RouteId.
                drow.Item("Description") = row.RouteId.TrimEnd.PadRight(8) & " - " & row.Name.TrimEnd
                .Rows.Add(drow)
            End With
        Next
        ' Only the DefaultView is sorted, not the rows themselves. The blank row's empty
        ' Description sorts first.
        _DTRoute.DefaultView.Sort = "Description asc"

        Return True

    End Function

    Function GetFunctions() As Boolean
        Dim fErrorMsg As String = ""

        Dim lstDTOs As List(Of HrwfFunctionDto) = Nothing

        Dim nRet = New WebApiSyncCalls(Of HrwfFunctionDto)().GetListOfRecords(String.Format("/hrwffunctions/{0}", GetLogonDistrict), lstDTOs, fErrorMsg)

        For Each row In lstDTOs
            With _DTFunction
                Dim drow = .NewRow
                drow.Item("Value") = row.FunctionId
                drow.Item("Description") = row.FunctionId.TrimEnd.PadRight(8) & " - " & row.Name
                .Rows.Add(drow)
            End With
        Next
        _DTFunction.DefaultView.Sort = "Description asc"

        Return True

    End Function


    Function GetQueues() As Boolean

        Dim gErrorMsg As String
        Dim drow As DataRow


        ' "$GROUP" is added to _DTQueueID2 only, so _DTQueueID1 never offers it.
        With _DTQueueID2
            drow = .NewRow
            drow.Item("Value") = "$GROUP"
            drow.Item("Description") = "$GROUP"
            .Rows.Add(drow)
        End With

        gErrorMsg = ""
        Dim lstQueueDto As List(Of HrwfQueueDto) = Nothing

        Dim pRet = New WebApiSyncCalls(Of HrwfQueueDto)().GetListOfRecords(String.Format("/hrwfqueues/{0}", GetLogonDistrict), lstQueueDto, gErrorMsg)

        ' Each queue is added to both tables with the same Value and Description.
        For Each row In lstQueueDto

            With _DTQueueID1
                drow = .NewRow
                drow.Item("Value") = row.QueueId
                drow.Item("Description") = row.QueueId.TrimEnd.PadRight(8) & " - " & row.Name
                .Rows.Add(drow)
            End With
            With _DTQueueID2
                drow = .NewRow
                drow.Item("Value") = row.QueueId
                drow.Item("Description") = row.QueueId.TrimEnd.PadRight(8) & " - " & row.Name
                .Rows.Add(drow)
            End With
        Next

        _DTQueueID1.DefaultView.Sort = "Description asc"
        _DTQueueID2.DefaultView.Sort = "Description asc"

        Return True

    End Function

    Private Function GetUsers() As Boolean

        Dim gErrorMsg As String
        gErrorMsg = ""
        Dim lstHrwfUsers As List(Of HrwfUserDto) = Nothing

        Dim pRet = New WebApiSyncCalls(Of HrwfUserDto)().GetListOfRecords(String.Format("/hrwfusers/{0}", GetLogonDistrict), lstHrwfUsers, gErrorMsg)

        For Each row In lstHrwfUsers
            With _DTUsers
                Dim drow = .NewRow
                ' Unlike routes, functions and queues, user Value is stored trimmed, so it matches
                ' ids without trailing spaces.
                drow.Item("Value") = row.UserId.TrimEnd
                drow.Item("Description") = row.UserId.TrimEnd.PadRight(8) & " - " & row.Name
                .Rows.Add(drow)
            End With
        Next

        _DTUsers.DefaultView.Sort = "Description asc"

        Return True

    End Function

End Class
