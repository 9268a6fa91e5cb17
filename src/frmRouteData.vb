Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORNetRestClients
Imports TELTANORNetRestClients.DTO.HRSPay
'-----------------------------------------------------------------------------------------------------------------
' File Name: frmRouteData.vb
' Description: Manage HR Work Flow Route
'-----------------------------------------------------------------------------------------------------------------
Friend Class frmRouteData
    Private _oldRouteValue As String
    Private _MyMode As DATA_FORM_MODE           ' Type of data entry session 
    Private _CompletedLoad As Boolean = False   ' Flag set when form is on screen
    Private _DataLoading As Boolean = False
    Private _SaveClose As Boolean = False       ' Flag set when form is to be closed after saving data 
    Private _IsBusy As Boolean = False          ' Flag set when form is doing anything but just waiting
    Private _HandleSelection As Boolean = True
    '------------------------------------------------------------------------------------------
    'Track load and updates
    'False if not done
    '------------------------------------------------------------------------------------------
    Private _DirtyFields As Boolean = False
    Private _LoadDoneFields As Boolean = False
    Private _LoadDoneGrid As Boolean = False
    Private _UpdateDoneFields As Boolean = False
    Private _UpdateDoneGrid As Boolean = False
    Private _LastGridRow As Integer
    Private _ReferredRow As Integer
    Private _ChangingPeer As Boolean
    Private _UserInGrid As Boolean

    'Define range number of rows to allow
    Private Const NUMBER_OF_ROWS_TO_ALLOW As Integer = 99
    Private WithEvents __bindingSource As BindingSource
    Private WithEvents __updateBindingSource As BindingSource

    Private _DTGridNode As New DataTable("_DTGridNode")
    Private _DTNodes As New DataTable("_DTNodes")
    Private _DTGroups As New DataTable("_DTGroups")
    Private _DTReferred As New DataTable("_DTReferred")
#Region " FORM EVENT PROCEDURES "
    Private Sub frmRouteData_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Me.tmrStatus.Enabled = False
        Me.tmrRotate.Enabled = False
        SaveSettings()
        ' Selection handling is turned off first. Clearing the selector's data source would
        ' otherwise raise the save prompt during close.
        _HandleSelection = False
        Me.cboPeers.DataSource = Nothing
        __bindingSource = Nothing
        __updateBindingSource = Nothing
        EntryPoint._mainForm.DataFormClosed("Route")

    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub frmRouteData_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Saved form and grid settings are applied before the timers start and the icons are set.
        ApplySettings()
        UpdateDateTimeInfo()
        Me.tmrStatus.Enabled = True
        Me.tmrRotate.Enabled = True

        SetupMenuIcons()
        SetupToolbar()
        _DirtyFields = False
        _CompletedLoad = True
    End Sub

    Private Sub SetFormMode()
        Select Case EntryPoint._mainForm.ProgMode

            Case Program_Modes.Inspect
                _MyMode = DATA_FORM_MODE.View_Mode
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
                tsbMoveDown.Enabled = False
                tsbMoveUp.Enabled = False
                tsbDelete.Enabled = False
                ' View mode makes all data fields read-only but keeps the route selector usable
                ' for browsing.
                ToggleDataControlEdit(False)
                Me.cboPeers.Editable = True
            Case Program_Modes.Change
                _MyMode = DATA_FORM_MODE.Edit_Mode
                ' Save buttons are switched on only with write access. Without it they keep
                ' whatever state they already had.
                If TELTANORGlobal.GlobalWriteAccess Then
                    tsbSave.Enabled = True
                    tsbSaveClose.Enabled = True
                    tsmSave.Enabled = True
                    tsmSaveClose.Enabled = True
                End If
                tslMode.Text = "Change"
                ToolStripSeparatorClearBar.Visible = False
                ToolStripSeparatorClearMenu.Visible = False
                tsmClear.Visible = False
                tsmClear.Enabled = False
                tsbClear.Visible = False
                tsbClear.Enabled = False
                ToggleDataControlEdit(True)
                ' The route ID is read-only in change mode because the loaded ID is the key of the
                ' update call.
                Me.txtRoute.Editable = False
                Me.qgRoutes.AllowAddNew = True
                Me.cboPeers.Editable = True

                Me.txtName.Focus()
            Case Program_Modes.AddFrom, Program_Modes.AddNew
                _MyMode = DATA_FORM_MODE.Add_Mode
                tslMode.Text = "Add"
                If TELTANORGlobal.GlobalWriteAccess Then
                    tsbSave.Enabled = True
                    tsmSave.Enabled = True
                    tsbSaveClose.Enabled = True
                    tsmSaveClose.Enabled = True
                End If
                Me.ToolStripSeparatorClearBar.Visible = True
                Me.ToolStripSeparatorClearMenu.Visible = True
                Me.tsmClear.Visible = True
                Me.tsmClear.Enabled = False
                Me.tsbClear.Visible = True
                Me.tsbClear.Enabled = False
                Me.ToggleDataControlEdit(True)
                ' Add mode locks the route selector; there is no existing record to move to.
                Me.cboPeers.Editable = False

                Me.txtRoute.Focus()
        End Select

    End Sub
#End Region
#Region "FORM BUILD PROCEDURES"
    Private Function BuildDatatables() As Boolean
        Dim dtbToAdd As DataTable
        Dim dtrToAdd As DataRow
        ' Build datatable of nodes
        With _DTNodes
            ' A blank first row gives every combo an empty choice. The table is copied before it
            ' is filled, so groups and referred codes start from the same columns with only that
            ' blank row.
            .Columns.Add("Value")
            .Columns.Add("Description")
            dtrToAdd = .NewRow()
            dtrToAdd("Value") = ""
            dtrToAdd("Description") = ""
            .Rows.Add(dtrToAdd)
        End With
        ' Copy takes both schema and rows, so each copy starts with the blank row and then gets
        ' its own list.
        _DTGroups = _DTNodes.Copy
        _DTReferred = _DTNodes.Copy
        ' Fill datasource
        Call GetNodes()
        Call GetGroups()
        Me.cboGroup.DataSource = _DTGroups
        Me.cboGroup.DisplayMember = "Description"
        Me.cboGroup.ValueMember = "Value"
        dtbToAdd = Nothing
        ' The referred codes are appended after the blank row, in the order O, P, R, S.
        With _DTReferred
            dtrToAdd = .NewRow()
            dtrToAdd("Value") = "O"
            dtrToAdd("Description") = "O"
            .Rows.Add(dtrToAdd)
            dtrToAdd = .NewRow()
            dtrToAdd("Value") = "P"
            dtrToAdd("Description") = "P"
            .Rows.Add(dtrToAdd)
            dtrToAdd = .NewRow()
            dtrToAdd("Value") = "R"
            dtrToAdd("Description") = "R"
            .Rows.Add(dtrToAdd)
            dtrToAdd = .NewRow()
            dtrToAdd("Value") = "S"
            dtrToAdd("Description") = "S"
            .Rows.Add(dtrToAdd)
        End With


        Return False

    End Function
    Public Function GetNodes() As Boolean
        Dim strError As String = ""
        Dim nodelist As List(Of HrwfNodeDto) = Nothing
        Dim dtrToAdd As DataRow
        Dim hrwfcalls As New WebApiSyncCalls(Of HrwfNodeDto)

        hrwfcalls.GetListOfRecords($"/hrwfnodes/{GetLogonDistrict()}", nodelist, strError)

        For Each loopNode In nodelist
            With _DTNodes
                ' Add new row
                dtrToAdd = .NewRow()
                dtrToAdd("Value") = loopNode.NodeId
                ' The ID is padded to 8 characters so descriptions line up and sort by ID.
                ' Example: ID "AB1 " with name "Review " gives "AB1      - Review". IDs longer
                ' than 8 characters are not cut.
                dtrToAdd("Description") = loopNode.NodeId.TrimEnd().PadRight(8, " "c) + " - " + loopNode.Name.TrimEnd()
                .Rows.Add(dtrToAdd)
            End With
        Next
        ' The view's sort decides the order shown in the node combo column.
        _DTNodes.DefaultView.Sort = "Description asc"
        Return True
    End Function
    Public Function GetGroups() As Boolean
        Dim strError As String = ""
        Dim nodelist As List(Of HrwfGroupDto) = Nothing
        Dim dtrToAdd As DataRow
        Dim Hrwfcalls As New WebApiSyncCalls(Of HrwfGroupDto)

        Hrwfcalls.GetListOfRecords($"/hrwfgroups/{GetLogonDistrict()}", nodelist, strError)


        For Each loopGroup In nodelist
            With _DTGroups
                ' Add new row
                dtrToAdd = .NewRow()
                dtrToAdd("Value") = loopGroup.GroupId
                ' This uses the same padded "ID - name" layout as nodes, for the group combo.
                dtrToAdd("Description") = loopGroup.GroupId.TrimEnd().PadRight(8, " "c) + " - " + loopGroup.Name.TrimEnd()
                .Rows.Add(dtrToAdd)
            End With
        Next
        _DTGroups.DefaultView.Sort = "Description asc"
        Return True
    End Function

    Private Sub BindData()
        Dim dtrToAdd As DataRow

        Try

            If _MyMode <> DATA_FORM_MODE.Add_Mode Then
                With cboPeers
                    .DataSource = __bindingSource
                    .DisplayMember = "RouteId"
                    .ValueMember = "RouteId"
                    ' This remembers the route shown when binding starts. SaveData uses it as the
                    ' key in the update URL, and cboPeers_SelectedValueChanged uses it to jump
                    ' back after a failed save.
                    _oldRouteValue = .SelectedValue.ToString()

                End With
            End If

            If _MyMode = DATA_FORM_MODE.Edit_Mode OrElse _MyMode = DATA_FORM_MODE.View_Mode Then
                ' Data currently retrieved so has to map to the HrwfRouteDto
                Dim holdRecord As HrwfRouteDto = DirectCast(__bindingSource.Current, HrwfRouteDto)

                ' Edit and view modes edit a separate update DTO, not the listed HrwfRouteDto.
                ' Changes stay off the list's record until SaveData sends them.
                Dim updateRecord = MapRecordToUpdateDTO(holdRecord)

                __updateBindingSource = New BindingSource()
                __updateBindingSource.DataSource = updateRecord

                ' Only the route ID stays bound to the list's binding source. The update DTO has
                ' no route field; the ID travels in the URL instead.
                txtRoute.DataBindings.Add(New Binding("Text", __bindingSource, "RouteID", True))
                txtName.DataBindings.Add(New Binding("Text", __updateBindingSource, "Name", True))
                txtNameAbbr.DataBindings.Add(New Binding("Text", __updateBindingSource, "NameAbbr", True))
                cboGroup.DataBindings.Add(New Binding("SelectedValue", __updateBindingSource, "GroupId", True))

                Dim rtb As HrwfRouteForUpdateDto = TryCast(__updateBindingSource.Current, HrwfRouteForUpdateDto)
                ' Add to Grid
                If _DTGridNode.Columns.Count = 0 Then
                    _DTGridNode.Columns.Add("NodeID")
                    _DTGridNode.Columns.Add("MiscFlag01")
                    _DTGridNode.Columns.Add("Sequence")
                End If


                For Each routePath In rtb.HrwfRoutePath

                    ' Add new row
                    dtrToAdd = _DTGridNode.NewRow()
                    dtrToAdd("NodeID") = routePath.NodeId.TrimEnd()
                    dtrToAdd("MiscFlag01") = routePath.MiscFlag01  'Referred

                    dtrToAdd("Sequence") = routePath.SeqNo
                    _DTGridNode.Rows.Add(dtrToAdd)
                Next

                Me.qgRoutes.DataSource = _DTGridNode
            Else
                ' because we are in add mode the HrwfRouteDto cant be mapped to the CreateDto
                ' the binding data source must be the createDto

                txtRoute.DataBindings.Add(New Binding("Text", __bindingSource, "RouteId", True))
                txtName.DataBindings.Add(New Binding("Text", __bindingSource, "Name", True))
                txtNameAbbr.DataBindings.Add(New Binding("Text", __bindingSource, "NameAbbr", True))
                cboGroup.DataBindings.Add(New Binding("SelectedValue", __bindingSource, "GroupId", True))

                Dim rtc As HrwfRouteForCreationDto = TryCast(__bindingSource.Current, HrwfRouteForCreationDto)
                ' Add to Grid
                If _DTGridNode.Columns.Count = 0 Then
                    _DTGridNode.Columns.Add("NodeID")
                    _DTGridNode.Columns.Add("MiscFlag01")
                    _DTGridNode.Columns.Add("Sequence")
                End If


                For Each routePath In rtc.HrwfRoutePath

                    ' Add new row
                    dtrToAdd = _DTGridNode.NewRow()
                    dtrToAdd("NodeID") = routePath.NodeId.TrimEnd()
                    dtrToAdd("MiscFlag01") = routePath.MiscFlag01  'Referred

                    dtrToAdd("Sequence") = routePath.SeqNo
                    _DTGridNode.Rows.Add(dtrToAdd)
                Next
                ' The view is ordered by Sequence so the grid shows nodes in path order.
                _DTGridNode.DefaultView.Sort = "Sequence asc"
                Me.qgRoutes.DataSource = _DTGridNode
                ' An empty path in add mode removes the first grid row.
                If _DTGridNode.Rows.Count = 0 Then
                    qgRoutes.RemoveRow(0)
                End If
            End If


        Catch ex As Exception

        End Try
        _DirtyFields = False
    End Sub
    Private Sub FormatGrid()
        With qgRoutes
            ' Auto Generate columns indicator has to be set the False otherwise the grid generates extra bindings

            .AutoGenerateColumns = False

            Dim Nodes As New System.Windows.Forms.DataGridViewComboBoxColumn
            Nodes.Name = "NodeID"
            Nodes.HeaderText = "Node ID"
            Nodes.DataSource = _DTNodes
            Nodes.DisplayMember = "Description"
            Nodes.ValueMember = "Value"
            .Columns.Add(Nodes)

            ' The node column binds to the table's NodeID column and shows the description for the
            ' stored ID.
            .Columns("NodeID").DataPropertyName = "NodeID"

            ' Set up Combo for referred
            Dim Referred As New System.Windows.Forms.DataGridViewComboBoxColumn
            Referred.Name = "Referred"
            Referred.HeaderText = "Referred"
            Referred.DataSource = _DTReferred
            Referred.DisplayMember = "Description"
            Referred.ValueMember = "Value"
            .Columns.Add(Referred)

            ' The Referred column stores its value in MiscFlag01. The table has no Referred
            ' column.
            .Columns("Referred").DataPropertyName = "MiscFlag01"

        End With

    End Sub
    Private Sub SetGridForMod()
        Dim cboid As System.Windows.Forms.DataGridViewComboBoxColumn
        Dim cboRef As System.Windows.Forms.DataGridViewComboBoxColumn

        Try
            With qgRoutes

                cboid = New System.Windows.Forms.DataGridViewComboBoxColumn
                cboid.Name = "NodeID"
                cboid.HeaderText = "Node ID"
                cboid.Sorted = True
                .Columns.Add(cboid)

                cboRef = New System.Windows.Forms.DataGridViewComboBoxColumn
                cboRef.Name = "Referred"
                cboRef.Items.Clear()
                cboRef.Items.Add("")
                cboRef.Items.Add("O")
                cboRef.Items.Add("P")
                cboRef.Items.Add("R")
                cboRef.Items.Add("S")
                .Columns.Add(cboRef)

                ' This is an unbound, read-only description column beside the node ID.
                .Columns.Add("NodeName", "Node Description")
                ' Add columns

                .Columns("NodeID").DisplayIndex = 0
                .Columns("NodeID").Width = 100

                .Columns("NodeName").DisplayIndex = 1
                .Columns("NodeName").Width = 200
                .Columns("NodeName").ReadOnly = True

                .Columns("Referred").DisplayIndex = 2
                .Columns("Referred").Width = 65

            End With
        Catch
        End Try
        ' Customize display
        SaveCustomSettings.LoadGridSettings(qgRoutes, True, True, False, "frmRouteData")

        qgRoutes.AllowAddNew = True
    End Sub
#End Region
#Region " MISCELLANEOUS FUNCTIONS AND EVENT PROCEDURES "
    Private Sub ToggleDataControlEdit(ByVal booEditable As Boolean)
        Me.txtRoute.Editable = booEditable
        Me.txtName.Editable = booEditable
        Me.txtNameAbbr.Editable = booEditable
        Me.cboGroup.Editable = booEditable
        Me.qgRoutes.Editable = booEditable
    End Sub
    Private Sub frmRouteData_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Me.Activate()
        ' The mode is applied again once the form is visible, so the Focus calls in SetFormMode
        ' reach a shown control.
        SetFormMode()
    End Sub
#End Region
#Region " DATA ENTRY FIELD PROCEDURES "
#Region "TEXTBOX EVENT PROCEDURES"
    Private Sub txtRoute_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRoute.TextChanged
        _DirtyFields = True
    End Sub
    Private Sub txtName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtName.TextChanged
        _DirtyFields = True
    End Sub
    Private Sub txtNameAbbr_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNameAbbr.TextChanged
        _DirtyFields = True
    End Sub

#End Region
#Region "QSSGRIDND EVENT PROCEDURES"
    Private Sub qgRoutes_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles qgRoutes.CellClick
        _UserInGrid = True

    End Sub

    Private Sub qgRoutes_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles qgRoutes.CellContentClick
        _UserInGrid = True
    End Sub

    Private Sub qgRoutes_Click(sender As Object, e As EventArgs) Handles qgRoutes.Click
        _UserInGrid = True
    End Sub
    Private Sub qgRoutes_UserEntryControlGotFocus(MaxLength As Integer) Handles qgRoutes.UserEntryControlGotFocus
        _UserInGrid = True
    End Sub
    Private Sub qgRoutes_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles qgRoutes.CellBeginEdit
        _UserInGrid = True
    End Sub
    Private Sub qgRoutes_KeyPress(sender As Object, e As KeyPressEventArgs) Handles qgRoutes.KeyPress
        _UserInGrid = True
    End Sub
    Private Sub qgRoutes_GotFocus(sender As Object, e As EventArgs) Handles qgRoutes.GotFocus
        _UserInGrid = True
    End Sub
    Private Sub qgRoutes_UserAddedRow(sender As Object, e As DataGridViewRowEventArgs) Handles qgRoutes.UserAddedRow
        ' End of Trans - after event has happened
        _UserInGrid = True
        ' RowCount includes the blank new row while adding is on. With 99 entered rows plus the
        ' new row, RowCount is 100 and adding is switched off. Deleting a row brings it back under
        ' the limit.
        qgRoutes.AllowUserToAddRows = (qgRoutes.RowCount <= NUMBER_OF_ROWS_TO_ALLOW)
    End Sub
    Private Sub qgRoutes_UserDeletedRow(sender As Object, e As DataGridViewRowEventArgs) Handles qgRoutes.UserDeletedRow
        _UserInGrid = True
        qgRoutes.AllowUserToAddRows = (qgRoutes.RowCount <= NUMBER_OF_ROWS_TO_ALLOW)
    End Sub

    Private Sub tsbClear_Click(sender As Object, e As EventArgs) Handles tsbClear.Click
        ClearForm()
    End Sub
    Private Sub tsmClear_Click(sender As Object, e As EventArgs) Handles tsmClear.Click
        ClearForm()
    End Sub
    Private Sub qgRoutes_LostFocus(sender As Object, e As EventArgs) Handles qgRoutes.LostFocus
        ' Leaving the grid commits the cell being edited so its value is in place for validation
        ' and save.
        qgRoutes.EndEdit()
    End Sub
    Private Sub qgRoutes_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles qgRoutes.CellValueChanged
        _DirtyFields = True
    End Sub
    Private Sub qgRoutes_RowEnter(sender As Object, e As DataGridViewCellEventArgs) Handles qgRoutes.RowEnter
        If _MyMode <> DATA_FORM_MODE.View_Mode Then
            ' View mode does not update the row used by move and remove.
            _LastGridRow = e.RowIndex
        End If
    End Sub
    Private Sub cmdGridRowUp_Click(sender As Object, e As EventArgs) Handles tsbMoveUp.Click
        ' Moves a row up one

        Dim intCurrentRow As Integer
        Dim intPeerRow As Integer
        Dim intCell As Integer
        Dim gridrowcurrent As DataGridViewRow
        Dim gridrowpeer As DataGridViewRow

        ' Row 0 has nothing above it. The last row is the new-row placeholder while adding is
        ' allowed, so it is never moved.
        If _LastGridRow = 0 OrElse _LastGridRow = qgRoutes.Rows.Count - 1 Then Exit Sub
        intCell = 0
        intCurrentRow = _LastGridRow
        intPeerRow = _LastGridRow - 1

        ' Both rows are cloned with their values before the swap. Writing into the peer row first
        ' would otherwise lose its original values.
        gridrowcurrent = CloneGridRowWithValues(qgRoutes.Rows(intCurrentRow))
        gridrowpeer = CloneGridRowWithValues(qgRoutes.Rows(intPeerRow))

        With qgRoutes
            For intCell = 0 To gridrowcurrent.Cells.Count - 1
                ' Exchange content of cells in each row

                .Rows(intPeerRow).Cells(intCell).Value = gridrowcurrent.Cells(intCell).Value
                .Rows(intCurrentRow).Cells(intCell).Value = gridrowpeer.Cells(intCell).Value
            Next
        End With
        ' Move cell pointer to new row
        qgRoutes.GoToRow(intPeerRow)
        _LastGridRow = intPeerRow


    End Sub
    Private Sub cmdGridRowDown_Click(sender As Object, e As EventArgs) Handles tsbMoveDown.Click
        ' Moves row down one
        Dim intCell As Integer
        Dim intCurrentRow As Integer
        Dim intPeerRow As Integer
        Dim gridrowcurrent As New DataGridViewRow
        Dim gridrowpeer As New DataGridViewRow

        ' The last row is the placeholder, and the row before it would swap with the placeholder,
        ' so neither moves down.
        If _LastGridRow = qgRoutes.Rows.Count - 1 OrElse
            _LastGridRow = qgRoutes.Rows.Count - 2 Then Exit Sub

        intCurrentRow = _LastGridRow
        intPeerRow = _LastGridRow + 1
        gridrowcurrent = CloneGridRowWithValues(Me.qgRoutes.Rows(intCurrentRow))
        gridrowpeer = CloneGridRowWithValues(Me.qgRoutes.Rows(intPeerRow))
        With qgRoutes
            For intCell = 0 To gridrowcurrent.Cells.Count - 1
                ' Exchange content of cells in each row
                .Rows(intCurrentRow).Cells(intCell).Value = gridrowpeer.Cells(intCell).Value
                .Rows(intPeerRow).Cells(intCell).Value = gridrowcurrent.Cells(intCell).Value
            Next
        End With

        ' Move cell pointer to new row
        qgRoutes.GoToRow(intPeerRow)
        _LastGridRow = intPeerRow
    End Sub
    Private Sub cmdGridRowRemove_Click(sender As Object, e As EventArgs) Handles tsbDelete.Click
        ' Removes row from grid
        If qgRoutes.Rows(_LastGridRow).IsNewRow Then
            ' Do nothing - don't allow removal of a row until it has committed values and is no longer in an add mode
            Exit Sub
        End If
        ' Remove row
        qgRoutes.RemoveRow(_LastGridRow)
        _DirtyFields = True
    End Sub
    ''' <summary>
    ''' This keeps the row targeted by move and remove in step with the grid's current row. RowEnter
    ''' tracks it only outside view mode.
    ''' </summary>
    Private Sub qgRoutes_SelectionChanged(sender As Object, e As EventArgs) Handles qgRoutes.SelectionChanged
        ' Keep track of last row in grid in case of row manipulation
        _LastGridRow = qgRoutes.GetCurrentRow
    End Sub
#End Region

    Private Sub tmrStatus_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrStatus.Tick
        UpdateDateTimeInfo()
    End Sub

    Private Sub tmrRotate_Tick(sender As Object, e As EventArgs) Handles tmrRotate.Tick
        ' Every 500 ms the route label is redrawn.
        tslRoute.Invalidate()
    End Sub
#End Region
#Region " MENU AND TOOLBAR EVENTS " ' --------------------------------------------------------
    Private Sub tsmClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmClose.Click, tsbClose.Click
        DoClose(sender)
    End Sub
    ''' <summary>
    ''' All four navigation handlers follow the same pattern. Only edit mode prompts for unsaved
    ''' changes. "And" evaluates both sides, so IsAnythingDirty's focus change and DoEvents run in
    ''' every mode. _IsBusy blocks a second navigation while the dialog is open.
    ''' </summary>
    Private Sub tsbLast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmLast.Click, tsbLast.Click
        ' Show Last Record
        If _IsBusy Then
            Exit Sub
        Else
            _IsBusy = True
        End If

        ' Trigger validation until when the form is closing or switching forms
        Try
            Me.ValidateChildren()
        Catch exc As Exception
            ' Do nothing
        End Try

        ' First check if data has changed. If it has, ask the user if he
        ' would like to save the changes.
        If IsAnythingDirty() And _MyMode = DATA_FORM_MODE.Edit_Mode Then
            ' Prompt user to save changed data
            Dim reply As New DialogResult
            reply = MessageBox.Show("You have unsaved changes in this form. Do you want to save them before moving to " _
                                    & "another record?", "Save Dialog", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            If reply = DialogResult.No Then
                Me.__bindingSource.MoveLast()
                _DirtyFields = False
            ElseIf reply = DialogResult.Cancel Then
                _IsBusy = False
                Exit Sub
            ElseIf reply = DialogResult.Yes Then
                ' Validate the fields and save data
                If ValidateFields() Then
                    ' It is necesary to change the state of IsBuzy because SaveData() checks for this condition and rejects the call if busy
                    _IsBusy = False
                    If Me.SaveData() = False Then
                        ' Saving the data has failed so return and do not proceed with the requested operation.
                        _IsBusy = False
                        Return
                    End If
                    Me.__bindingSource.MoveLast()
                    _DirtyFields = False
                End If
            End If
        Else
            ' Data has not changed so its safe to move
            Me.__bindingSource.MoveLast()
            _DirtyFields = False
        End If

        _IsBusy = False
    End Sub
    Private Sub tsbFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmFirst.Click, tsbFirst.Click
        ' Show first record
        If _IsBusy Then
            Exit Sub
        Else
            _IsBusy = True
        End If
        ' Trigger validation until when the form is closing or switching forms
        Try
            Me.ValidateChildren()
        Catch exc As Exception
            ' Do nothing
        End Try

        ' First check if data has changed. If it has, ask the user if he
        ' would like to save the changes.
        If IsAnythingDirty() And _MyMode = DATA_FORM_MODE.Edit_Mode Then
            ' Prompt user to save changed data
            Dim reply As New DialogResult
            reply = MessageBox.Show("You have unsaved changes in this form. Do you want to save them before moving to " _
                                    & "another record?", "Save Dialog", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            If reply = DialogResult.No Then
                Me.__bindingSource.MoveFirst()
                _DirtyFields = False
            ElseIf reply = DialogResult.Cancel Then
                _IsBusy = False
                Exit Sub
            ElseIf reply = DialogResult.Yes Then
                ' Validate the fields and save data
                If ValidateFields() Then
                    ' It is necesary to change the state of IsBuzy because SaveData() checks for this condition and rejects the call if busy
                    _IsBusy = False
                    If Me.SaveData() = False Then
                        ' Saving the data has failed so return and do not proceed with the requested operation.
                        _IsBusy = False
                        Return
                    End If
                    Me.__bindingSource.MoveFirst()
                    _DirtyFields = False
                End If
            End If
        Else
            ' Data has not changed so its safe to move
            Me.__bindingSource.MoveFirst()
            _DirtyFields = False
        End If

        _IsBusy = False
    End Sub
    Private Sub tsbNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmNext.Click, tsbNext.Click
        ' Show next record

        If _IsBusy Then
            Exit Sub
        Else
            _IsBusy = True
        End If

        ' Trigger validation until when the form is closing or switching forms
        Try
            Me.ValidateChildren()
        Catch exc As Exception
            ' Do nothing
        End Try

        ' First check if data has changed. If it has, ask the user if he
        ' would like to save the changes.
        If IsAnythingDirty() And _MyMode = DATA_FORM_MODE.Edit_Mode Then
            ' Prompt user to save changed data
            Dim reply As New DialogResult
            reply = MessageBox.Show("You have unsaved changes in this form. Do you want to save them before moving to " _
                                    & "another record?", "Save Dialog", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            If reply = DialogResult.No Then
                Me.__bindingSource.MoveNext()
                _DirtyFields = False
            ElseIf reply = DialogResult.Cancel Then
                _IsBusy = False
                Exit Sub
            ElseIf reply = DialogResult.Yes Then
                ' Validate the fields and save data
                If ValidateFields() Then
                    ' It is necesary to change the state of IsBuzy because SaveData() checks for this condition and rejects the call if busy
                    _IsBusy = False
                    If Me.SaveData() = False Then
                        ' Saving the data has failed so return and do not proceed with the requested operation.
                        _IsBusy = False
                        Return
                    End If
                    Me.__bindingSource.MoveNext()
                    _DirtyFields = False
                End If
            End If
        Else
            ' Data has not changed so its safe to move
            Me.__bindingSource.MoveNext()
            _DirtyFields = False
        End If

        _IsBusy = False
    End Sub
    Private Sub tsbPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmPrevious.Click, tsbPrevious.Click
        ' Show previous record
        If _IsBusy Then
            Exit Sub
        Else
            _IsBusy = True
        End If

        ' Trigger validation until when the form is closing or switching forms
        Try
            Me.ValidateChildren()
        Catch exc As Exception
            ' Do nothing
        End Try


        ' First check if data has changed. If it has, ask the user if he
        ' would like to save the changes.
        If IsAnythingDirty() And _MyMode = DATA_FORM_MODE.Edit_Mode Then
            ' Prompt user to save changed data

            Dim reply As New DialogResult
            reply = MessageBox.Show("You have unsaved changes in this form. Do you want to save them before moving to " _
                                    & "another record?", "Save Dialog", MessageBoxButtons.YesNoCancel,
                                                                   MessageBoxIcon.Question)
            If reply = DialogResult.No Then
                Me.__bindingSource.MovePrevious()
                _DirtyFields = False
            ElseIf reply = DialogResult.Cancel Then
                _IsBusy = False
                Exit Sub
            ElseIf reply = DialogResult.Yes Then
                ' Validate the fields and save data
                If ValidateFields() Then
                    ' It is necesary to change the state of IsBuzy because SaveData() checks for this condition and rejects the call if busy
                    _IsBusy = False
                    If Me.SaveData() = False Then
                        ' Saving the data has failed so return and do not proceed with the requested operation.
                        _IsBusy = False
                        Return
                    End If
                    Me.__bindingSource.MovePrevious()
                    _DirtyFields = False
                End If
            End If
        Else
            ' Data has not changed so its safe to move
            Me.__bindingSource.MovePrevious()
            _DirtyFields = False
        End If
        _IsBusy = False
    End Sub
    Private Sub tsbSaveClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSaveClose.Click
        _SaveClose = True
        ' If validation is done and save is successful, form will close by data method
        If Not ValidateFields() Then
            _SaveClose = False
            Exit Sub
        End If
        If SaveData() Then Me.Close()
        _SaveClose = False

    End Sub
    Private Sub tsmSaveClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmSaveClose.Click
        _SaveClose = True

        ' If validation is done and save is successful, form will close by data method
        If Not ValidateFields() Then
            _SaveClose = False
            Exit Sub
        End If
        If SaveData() Then Me.Close()
        _SaveClose = False
    End Sub
    Private Sub tsbSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSave.Click

        ' If validation is done
        If ValidateFields() Then
            SaveData()

        End If
    End Sub
    Private Sub tsbPrintForm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPrintForm.Click
        Me.PrintForm()

    End Sub

    Private Sub qgRoutes_Dirty(Reason As String) Handles qgRoutes.Dirty
    End Sub

    Private Sub tsmPrint_Click(sender As Object, e As EventArgs) Handles tsmPrint.Click
        PrintForm()

    End Sub

    Private Sub tsmSave_Click(sender As Object, e As EventArgs) Handles tsmSave.Click
        If ValidateFields() Then
            SaveData()
        End If

    End Sub
    Private Sub tsbPrintForm_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles tsbClose.MouseEnter, tsbFirst.MouseEnter, tsbNext.MouseEnter, tsbPrevious.MouseEnter, tsbLast.MouseEnter, tsbPrintForm.MouseEnter, tsbSave.MouseEnter, tsbSaveClose.MouseEnter, tsmFile.MouseEnter, tsmNavigation.MouseEnter

        Me.Activate()
    End Sub
#End Region
#Region " MISCELLANEOUS DATA ENTRY PROCEDURES "
    Private Sub cboGroup_SelectedValueChanged(sender As Object, e As EventArgs) Handles cboGroup.SelectedValueChanged
        _DirtyFields = True
    End Sub

    Private Sub ClearForm()
        Try
            cboGroup.Text = ""
            qgRoutes.ClearGrid()

            _DirtyFields = False
        Catch ex As Exception

        End Try
    End Sub
    Private Function SaveData() As Boolean
        ' This guards against a second save starting while one is running. Callers that hold
        ' _IsBusy themselves must clear it before calling, or the save is refused.
        If _IsBusy Then Return False
        _IsBusy = True
        Dim flagresult As Boolean = False
        ' Trigger validation until when the form is closing or switching forms
        Try
            Me.ValidateChildren()
        Catch exc As Exception
            ' Do nothing
        End Try
        If Not ValidateFields() Then Return flagresult

        If _MyMode = DATA_FORM_MODE.Add_Mode Then

            '---------------------------------------------------------------------------
            'Obtaining information for the DB entry for Logon District - ADD MODE
            '---------------------------------------------------------------------------
            __bindingSource.EndEdit()

            ' In add mode the binding source's DataSource itself is the creation DTO, not a list
            ' of records.
            Dim recToAdd As HrwfRouteForCreationDto = TryCast(__bindingSource.DataSource, HrwfRouteForCreationDto)


            With recToAdd
                .Rfu = " "
                Try
                    ' The creation DTO's path list is replaced on every save, so a repeated save
                    ' does not append the same rows twice.
                    .HrwfRoutePath = New List(Of HrwfRoutePathForCreationDto)
                Catch e As Exception

                End Try


                ' Add to Path 
                ' At this point the existing grid data is transferred into a new datasource
                ' for the API which does the update

                Dim indexR As Integer = 0
                ' The path is rebuilt from the grid's display order. Rows with a blank node are
                ' skipped, and SeqNo is renumbered from 1 with no gaps. Example: rows "A", blank,
                ' "B" become SeqNo "1" and "2".
                For indexRow As Integer = 0 To Me.qgRoutes.RowCount - 1
                    ' Cells are read by position. Column 0 is the node and column 1 the referred
                    ' code, which is the order FormatGrid adds them.
                    If Not Me.qgRoutes(0, indexRow).Value Is Nothing AndAlso Me.qgRoutes(0, indexRow).Value.ToString.Trim <> "" Then

                        .HrwfRoutePath.Add(New HrwfRoutePathForCreationDto)
                        .HrwfRoutePath(indexR).NodeId = Me.qgRoutes(0, indexRow).Value.ToString
                        .HrwfRoutePath(indexR).MiscFlag01 = Me.qgRoutes(1, indexRow).Value.ToString
                        ' Flags 02 to 10 and Rfu on every path entry are sent as a single space.
                        ' They are never copied from the grid or the loaded record.
                        .HrwfRoutePath(indexR).MiscFlag02 = " "
                        .HrwfRoutePath(indexR).MiscFlag03 = " "
                        .HrwfRoutePath(indexR).MiscFlag04 = " "
                        .HrwfRoutePath(indexR).MiscFlag05 = " "
                        .HrwfRoutePath(indexR).MiscFlag06 = " "
                        .HrwfRoutePath(indexR).MiscFlag07 = " "
                        .HrwfRoutePath(indexR).MiscFlag08 = " "
                        .HrwfRoutePath(indexR).MiscFlag09 = " "
                        .HrwfRoutePath(indexR).MiscFlag10 = " "
                        .HrwfRoutePath(indexR).SeqNo = (indexR + 1).ToString
                        .HrwfRoutePath(indexR).Rfu = " "
                        indexR = indexR + 1
                    End If
                Next 'indexRow
            End With
            Dim recAdded As HrwfRouteDto
            If recToAdd Is Nothing Then
                DisplayStatus("Error setting up data to add")
                Return flagresult

            End If

            DisplayStatus("Saving...")
            Dim strError As String = ""
            recAdded = Nothing

            Dim hrwfcalls As New WebApiSyncCalls(Of HrwfRouteDto)

            If hrwfcalls.AddSingleRecord(Of HrwfRouteForCreationDto)($"/hrwfroutes/{GetLogonDistrict()}", recAdded, strError, recToAdd) = True Then
                If recAdded IsNot Nothing Then
                    DisplayStatus("Added record with Id: " + recAdded.RouteId)
                Else
                    DisplayStatus("Error adding record")
                End If
                'Adding successful 
                modMain.booUpdateRefresh = True
                EntryPoint._mainForm.cmdRefreshGrid()
                _DirtyFields = False
                flagresult = True
            Else
                DisplayStatus(strError)
                flagresult = False
            End If

        ElseIf _MyMode = DATA_FORM_MODE.Edit_Mode Then
            '---------------------------------------------------------------------------
            'Obtaining information for the DB entry for Logon District - EDIT MODE
            '---------------------------------------------------------------------------
            __updateBindingSource.EndEdit()
            Dim recToUpdate As HrwfRouteForUpdateDto = TryCast(__updateBindingSource.DataSource, HrwfRouteForUpdateDto)

            With recToUpdate
                Try
                    ' The whole path list is replaced. In edit mode this discards the entries
                    ' MapRecordToUpdateDTO copied, including their flag values, so only grid rows
                    ' are sent.
                    .HrwfRoutePath = New List(Of HrwfRoutePathForUpdateDto)
                Catch e As Exception

                End Try


                ' Add to Path 
                ' At this point the existing grid data is transferred into a new datasource
                ' for the API which does the update

                Dim indexR As Integer = 0
                For indexRow As Integer = 0 To Me.qgRoutes.RowCount - 1
                    If Not Me.qgRoutes(0, indexRow).Value Is Nothing AndAlso Me.qgRoutes(0, indexRow).Value.ToString.Trim <> "" Then

                        .HrwfRoutePath.Add(New HrwfRoutePathForUpdateDto)
                        .HrwfRoutePath(indexR).NodeId = Me.qgRoutes(0, indexRow).Value.ToString
                        .HrwfRoutePath(indexR).MiscFlag01 = Me.qgRoutes(1, indexRow).Value.ToString
                        .HrwfRoutePath(indexR).MiscFlag02 = " "
                        .HrwfRoutePath(indexR).MiscFlag03 = " "
                        .HrwfRoutePath(indexR).MiscFlag04 = " "
                        .HrwfRoutePath(indexR).MiscFlag05 = " "
                        .HrwfRoutePath(indexR).MiscFlag06 = " "
                        .HrwfRoutePath(indexR).MiscFlag07 = " "
                        .HrwfRoutePath(indexR).MiscFlag08 = " "
                        .HrwfRoutePath(indexR).MiscFlag09 = " "
                        .HrwfRoutePath(indexR).MiscFlag10 = " "
                        .HrwfRoutePath(indexR).SeqNo = (indexR + 1).ToString
                        .HrwfRoutePath(indexR).Rfu = " "
                        indexR += 1
                    End If
                Next 'indexRow
            End With


            If recToUpdate Is Nothing Then
                DisplayStatus("Error setting up data to update")
                _IsBusy = False
                Return flagresult
            End If

            DisplayStatus("Saving...")

            ' Call post API
            'Old value is used as part of the primary key and is passed programatically

            If _oldRouteValue Is Nothing Then _oldRouteValue = Me.txtRoute.Text
            ' The update URL is keyed by the route ID captured when the record was selected
            ' (_oldRouteValue), not by the text box. The text box is only a fallback when nothing
            ' was captured. The value is trimmed before it goes into
            ' "/hrwfroutes/{district}/{route}".
            Dim strvalue = Trim(_oldRouteValue)
            Dim strError As String = ""
            Dim recUpdated As HrwfRouteDto = Nothing

            Dim Hrwfcalls As New WebApiSyncCalls(Of HrwfRouteDto)

            If Hrwfcalls.UpDateSingleRecord(Of HrwfRouteForUpdateDto)($"/hrwfroutes/{GetLogonDistrict()}/{strvalue}", recUpdated, strError, recToUpdate) Then
                'Updating successful 
                modMain.booUpdateRefresh = True
                EntryPoint._mainForm.cmdRefreshGrid()
                DisplayStatus("Update Successful")
                _DirtyFields = False
                flagresult = True

            Else
                DisplayStatus(strError)
                flagresult = False
            End If


        End If


        _IsBusy = False
        Return flagresult
    End Function
    Private Sub SaveDataold()

        '-------------------------------------------------------------------------------------{
        '   Put form on hold 
        '-------------------------------------------------------------------------------------}
        FormHolding(True)

    End Sub
    Private Sub CloseForm()
        Me.Close()
    End Sub
#End Region
#Region " VALIDATION AND ERROR HANDLING PROCEDURES "
    Private Function ValidateFields() As Boolean
        ' Give focus to any unleaving cell so that validation will occur
        Try
            Me.GroupBox1.Focus()
            Application.DoEvents()
        Catch ex As Exception

        End Try

        '------------------------------------------------------------------------------------------
        'Validation Check for Blank Entries in fields and required fields for data entry.
        'Operations will not be completed unless all required data entry fields are filled
        '------------------------------------------------------------------------------------------
        ValidateFields = True

        ' Checks run in order: route ID, then name, then grid. The first failure sets the status
        ' text and moves focus to the failing field.
        If Trim(Me.txtRoute.Text) = "" Then
            tslRoute.Text = "Route ID is Blank"
            ValidateFields = False
            FormHolding(False)
            Me.txtRoute.Focus()
        ElseIf Trim(Me.txtName.Text) = "" Then
            tslRoute.Text = "Route Name is Blank"
            ValidateFields = False
            FormHolding(False)
            Me.txtName.Focus()
        Else
            If Not GridValCheck() Then

                ValidateFields = False

            Else
                tslRoute.Text = getDisplayedRoute()
            End If
        End If

        ' The message box repeats the status text set by the check that failed.
        If ValidateFields = False Then MsgBox("Validation failed on one or more required fields." & vbNewLine & _
                                              tslRoute.Text, MsgBoxStyle.Exclamation,
                                              TELTANORSystem.TELTANORNetBase.TELTANORGlobal.ApplicationFriendlyName)

    End Function
    Private Function GridValCheck() As Boolean
        ' Run cross validation checks on grid
        GridValCheck = True
        Dim bytFruitsLoop As Integer = 0
        For Each row As DataGridViewRow In qgRoutes.Rows

            Try
                ' Checking stops at the first row with a blank node, and rows after it are not
                ' checked. A cell with no value throws, which also ends the loop.
                If Trim(row.Cells("NodeID").Value.ToString) = "" Then Exit For
                bytFruitsLoop = bytFruitsLoop + 1
                ' Only a missing value fails this check. The blank first entry of the referred
                ' list is a value and passes.
                If row.Cells("Referred").Value Is Nothing Then
                    tslRoute.Text = "Referred value is required for Node entries."
                    GridValCheck = False
                    FormHolding(False)
                    qgRoutes.Focus()
                    Exit Function
                End If
            Catch ex As Exception
                Exit For

            End Try

        Next
        ' This fails when no leading row has a node. A grid starting with a blank row fails even
        ' if later rows are filled.
        If bytFruitsLoop = 0 Then
            tslRoute.Text = "At least one entry is required for Nodes."
            GridValCheck = False
            FormHolding(False)
            qgRoutes.Focus()
        End If
    End Function
    Private Sub FinishedUpdating()
        '---------------------------------------------------------------------------------------------------
        'This procedure occurs only if adding data is successful through the Add Data API Calls. 
        '   - If OK is selected in the success dialog box, the form will completely close
        '   - It will also clear all fields for each inspection and mode change
        '   The previous data is already saved through add API calls
        '---------------------------------------------------------------------------------------------------

        If _MyMode = DATA_FORM_MODE.Add_Mode Then
            Me.txtRoute.Text = ""
            Me.txtName.Text = ""
            Me.txtNameAbbr.Text = ""

        End If
        _DirtyFields = False

        If _MyMode = DATA_FORM_MODE.Edit_Mode Then
            '-------------------------------------------------------------------{
            '   Flag that update was done and force a form reload of web
            '-------------------------------------------------------------------{
            modMain.booUpdateRefresh = True
        End If

        EntryPoint._mainForm.cmdRefreshGrid()

        ' The main form is put on hold before this form's own controls are released.
        EntryPoint._mainForm.FormHolding(True)

        FormHolding(False)

        Me.tsmClear.Enabled = True
        Me.tsbClear.Enabled = True

        If _MyMode = DATA_FORM_MODE.Add_Mode Then
            tslRoute.Text = "Record was successfully added."
        Else
            tslRoute.Text = "Record was successfully added."

        End If
        If _SaveClose Then
            CloseForm()
            _SaveClose = False
        End If
    End Sub
#End Region
#Region " PRINT DOCUMENT SUPPORT AND EVENT PROCEDURES "
    Private Sub PrintForm()
        TELTANORSystem.TELTANORNetBase.TELTANORFormPrinter.PrintForm(Me, True, True)
    End Sub
#End Region
#Region " MISCELLANEOUS FORM FUNCTIONS "
    Private Sub SetupMenuIcons()
        Me.Icon = TELTANORGlobal.GetTELTANORIcon("icoTOOLS24")
        Me.tsmSave.ToolTipText = "Save"
        Me.tsmSave.Image = TELTANORGlobal.GetTELTANORIcon("icoDISJ24").ToBitmap
        Me.tsmSaveClose.ToolTipText = "Save and Close"
        Me.tsmSaveClose.Image = TELTANORGlobal.GetTELTANORIcon("icoFOLDERANDDISK24").ToBitmap
        Me.tsmPrint.ToolTipText = "Print this Form"
        Me.tsmPrint.Image = TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap
        Me.tsmClose.ToolTipText = "Close this Form"
        Me.tsmClose.Image = TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap
        Me.tsmFirst.Image = TELTANORGlobal.GetTELTANORIcon("icoSTART24").ToBitmap
        Me.tsmNext.Image = TELTANORGlobal.GetTELTANORIcon("icoNEXT24").ToBitmap
        Me.tsmPrevious.Image = TELTANORGlobal.GetTELTANORIcon("icoPREVIOUS24").ToBitmap
        Me.tsmLast.Image = TELTANORGlobal.GetTELTANORIcon("icoLAST24").ToBitmap
        Me.tsmClear.ToolTipText = "Clear Fields [F4]"
        Me.tsmClear.Image = TELTANORGlobal.GetTELTANORIcon("icoERASE24").ToBitmap
        Me.tsbDelete.Image = TELTANORGlobal.GetTELTANORIcon("icoERASE24").ToBitmap
        Me.tsbMoveUp.Image = TELTANORGlobal.GetTELTANORIcon("icoMOVEROWUP24").ToBitmap
        Me.tsbMoveDown.Image = TELTANORGlobal.GetTELTANORIcon("icoMOVEROWDOWN24").ToBitmap
    End Sub
    ''' <summary>
    ''' These replace the designer tooltips and images at load, including the designer's "Close this
    ''' Form" tooltip on Save.
    ''' </summary>
    Private Sub SetupToolbar()
        Me.tsbSave.ToolTipText = "Save [F9]"
        Me.tsbSave.Image = TELTANORGlobal.GetTELTANORIcon("icoDISJ24").ToBitmap
        Me.tsbClose.ToolTipText = "Close [F12]"
        Me.tsbClose.Image = TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap
        Me.tsbSaveClose.ToolTipText = "Save and Close [Ctrl + F9]"
        Me.tsbSaveClose.Image = TELTANORGlobal.GetTELTANORIcon("icoFOLDERANDDISK24").ToBitmap
        Me.tsbPrintForm.ToolTipText = "Print this Form [F11]"
        Me.tsbPrintForm.Image = TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap
        Me.tsbFirst.ToolTipText = "First Route [Shift + F5]"
        Me.tsbFirst.Image = TELTANORGlobal.GetTELTANORIcon("icoSTART24").ToBitmap
        Me.tsbNext.ToolTipText = "Next Route [F6]"
        Me.tsbNext.Image = TELTANORGlobal.GetTELTANORIcon("icoNEXT24").ToBitmap
        Me.tsbPrevious.ToolTipText = "Previous Route [F5]"
        Me.tsbPrevious.Image = TELTANORGlobal.GetTELTANORIcon("icoPREVIOUS24").ToBitmap
        Me.tsbLast.ToolTipText = "Last Route [Shift + F6]"
        Me.tsbLast.Image = TELTANORGlobal.GetTELTANORIcon("icoLAST24").ToBitmap
        Me.tsbClear.ToolTipText = "Clear Fields [F4]"
        Me.tsbClear.Image = TELTANORGlobal.GetTELTANORIcon("icoERASE24").ToBitmap
        Me.tsbDelete.Image = TELTANORGlobal.GetTELTANORIcon("icoERASE24").ToBitmap
        Me.tsbMoveUp.Image = TELTANORGlobal.GetTELTANORIcon("icoMOVEROWUP24").ToBitmap
        Me.tsbMoveDown.Image = TELTANORGlobal.GetTELTANORIcon("icoMOVEROWDOWN24").ToBitmap
    End Sub
    Public Sub ShowForm(ByVal bindingSource As BindingSource)
        Dim frmNewForm As frmRouteData = Nothing
        Try
            frmNewForm = New frmRouteData

            ' The mode must be set before BindData, which branches on _MyMode to pick the edit or
            ' creation DTO.
            frmNewForm.SetFormMode()


            frmNewForm.__bindingSource = bindingSource

            ' The lookup tables are built before FormatGrid because the combo columns take them as
            ' data sources.
            frmNewForm.BuildDatatables()

            frmNewForm.FormatGrid()

            ' Binding needs the binding source assigned above and the grid columns from
            ' FormatGrid.
            frmNewForm.BindData()

            frmNewForm.Show()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            ' The form that failed lets go of the main window's records and is released.
            If frmNewForm IsNot Nothing Then
                frmNewForm.__bindingSource = Nothing
                frmNewForm.Dispose()
            End If
            EntryPoint._mainForm.DataFormClosed("Route", False)
        End Try

    End Sub
    Public Sub ShowForm(ByVal caller As Object)
        ' Display data form
        Me.Show()

        ' DoEvents lets the form finish showing and raise its startup events before _CompletedLoad
        ' is set. Selection changes during startup therefore do not prompt.
        Application.DoEvents()
        ' Flag completed loading of form
        _CompletedLoad = True


    End Sub
    Public Sub ShowForm(ByVal caller As Object, recordid As String)
        ' Display data form
        If EntryPoint._mainForm.ProgMode = Program_Modes.AddNew Then
            ' Add-new starts with navigation off and the form released. The other modes leave it
            ' on hold here.
            Me.tslRoute.Text = ""        'set to Add/Change 
            Me.tslRoute.Invalidate()   'redraw status bar  
            'Disable inspection routes
            Me.tsmNavigation.Enabled = False
            Me.tsbFirst.Enabled = False
            Me.tsbPrevious.Enabled = False
            Me.tsbNext.Enabled = False
            Me.tsbLast.Enabled = False
            Me.cboPeers.Enabled = False
            Me.SetGridForMod()
            FormHolding(False)
            ShowForm(caller)
        Else
            ' Add-from keeps the form on hold and turns off navigation before the grid columns are
            ' set up.
            If EntryPoint._mainForm.ProgMode = Program_Modes.AddFrom Then
                ' Form needs some information to be of any use
                FormHolding(True)
                'Disable inspection routes
                Me.tsmNavigation.Enabled = False
                Me.tsbFirst.Enabled = False
                Me.tsbPrevious.Enabled = False
                Me.tsbNext.Enabled = False
                Me.tsbLast.Enabled = False
                Me.cboPeers.Enabled = False
                Me.SetGridForMod()
            Else
                FormHolding(True)
                If EntryPoint._mainForm.ProgMode = Program_Modes.Change Then
                    SetGridForMod()
                End If
            End If
        End If

    End Sub
    Private Function getDisplayedRoute() As String
        Dim strTemp1 As String
        Dim strTemp As New System.Text.StringBuilder
        strTemp.Append(Trim(Me.txtRoute.Text))
        ' With a blank name only the route ID is shown. Example: route "R01" and name "Main" give
        ' "R01, Main - District " followed by UserDiNo.
        If Trim(Me.txtName.Text) <> "" Then
            strTemp.Append(",")
            strTemp.Append(Space(1))
            strTemp.Append(Trim(Me.txtName.Text))
            strTemp.Append(" - District " & TELTANORClass.UserDiNo)

        End If

        strTemp1 = strTemp.ToString
        Return strTemp1
    End Function
    Private Sub UpdateDateTimeInfo()
        Dim clsUS As System.Globalization.CultureInfo = New System.Globalization.CultureInfo("en-US", False)
        Dim dtfi As System.Globalization.DateTimeFormatInfo = clsUS.DateTimeFormat
        Dim strYearDistSite As String
        Me.tslDate.Text = Now.ToShortDateString
        Me.tslTime.Text = System.DateTime.Now.ToString("T", dtfi)
        strYearDistSite = "Yr: " & getFullYear(TELTANORClass.UserYear) & " Dist: " & gstrActiveDiNo & " Site: " & ProcessSiteNumber(TELTANORClass.UserSite)
        Me.tslInfo.Text = strYearDistSite
    End Sub
    Private Sub EnableDisableRouteNavigation(ByVal disable As Boolean)
        Me.tsmNavigation.Enabled = Not disable
        Me.tsbFirst.Enabled = Not disable
        Me.tsbPrevious.Enabled = Not disable
        Me.tsbNext.Enabled = Not disable
        Me.tsbLast.Enabled = Not disable

    End Sub
    Private Sub FormHolding(ByVal onhold As Boolean)
        ' Disables all child controls of form.
        ' Used for form reload
        ' Form level code is also adjusted 

        Dim ctlChild As System.Windows.Forms.Control

        ' Holding the form clears the grid-activity flag. It is raised again only by user actions
        ' in the grid.
        If onhold Then
            _UserInGrid = False
        End If

        For Each ctlChild In Me.Controls

            ' Only controls whose state differs are touched, and only direct children of the form.
            ' Controls inside GroupBox1 follow the group box, and the toolstrips are enabled or
            ' disabled as whole strips.
            If ctlChild.Enabled = onhold Then
                Try
                    ctlChild.Enabled = Not onhold
                Catch
                    ' Some controls aren't enabled - oh well
                End Try
            End If

        Next ctlChild

        ' Turn off form timers
        tmrStatus.Enabled = Not onhold
        tmrRotate.Enabled = Not onhold
        ' Releasing the hold reruns SetFormMode so the save, clear and row buttons get their
        ' per-mode states back.
        If Not onhold Then
            SetFormMode()
        End If
    End Sub
    ''' <summary>
    ''' Both the fields and the grid must report loaded. Both flags are then reset, so the next load
    ''' must set them again.
    ''' </summary>
    Private Function AllLoadsDone() As Boolean
        If _LoadDoneFields And _LoadDoneGrid Then
            _LoadDoneGrid = False
            _LoadDoneFields = False
            _DirtyFields = False  '(inspects and changes set everything to dirty)
            AllLoadsDone = True
        Else
            AllLoadsDone = False
        End If


    End Function
    ''' <summary>
    ''' Focus moves off the grid and messages are pumped before the flag is read. Pending edits can
    ''' then raise TextChanged or CellValueChanged and mark the form dirty.
    ''' </summary>
    Private Function IsAnythingDirty() As Boolean
        Dim booTemp As Boolean

        ' Give focus to any unleaving cell so that validation will occur
        Try
            Me.GroupBox1.Focus()
            Application.DoEvents()
        Catch ex As Exception

        End Try

        booTemp = False
        If _DirtyFields Then
            booTemp = True
        End If


        Return booTemp
    End Function

    Private Sub DoClose(ByVal sender As Object)
        '-----------------------------------------------------
        'Determine whether saving needs to be done based on whether or not any data has changed before closing
        '-----------------------------------------------------
        ' First check if data has changed. If it has, ask the user if he
        ' would like to save the changes.
        If _SaveClose Then
            CloseForm()
            Exit Sub
        End If
        ' View mode never asks to save, even when fields changed while bound.
        If IsAnythingDirty() And _MyMode <> DATA_FORM_MODE.View_Mode Then

            ' Prompt user to save changed data
            Dim reply As New DialogResult
            reply = MessageBox.Show("You have unsaved changes in this form. Do you want to save them before moving to " _
                                    & "another record?", "Save Dialog", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            If reply = DialogResult.No Then
                ' User doesn't want to save
                CloseForm()
                Exit Sub
            ElseIf reply = DialogResult.Yes Then
                ' User wants to save data
                If ValidateFields() Then
                    ' Flag that the form is going to be closing after saving; it closes when the
                    ' save succeeds, and the flag is cleared so a later close asks again.
                    _SaveClose = True
                    If SaveData() Then CloseForm()
                    _SaveClose = False
                    Exit Sub
                Else
                    ' Invalid data so cancel close
                    _SaveClose = False
                    Exit Sub
                End If

            End If
        Else
            CloseForm()
        End If

    End Sub

    Private Sub SaveSettings()
        SaveCustomSettings.SaveFormSettings(Me, "")

        SaveCustomSettings.SaveGridSettings(Me.qgRoutes, True, True, True, "frmRouteData")


    End Sub
    Private Sub ApplySettings()
        SaveCustomSettings.LoadFormSettings(Me, 567, 475, "")
        SaveCustomSettings.LoadGridSettings(Me.qgRoutes, True, True, False, "frmRouteData")

    End Sub
    Private Sub DisplayStatus(ByVal msg As String)

        tslRoute.Text = msg
    End Sub
    Private Function ModeTag() As String
        ' This is a one-letter code for the mode: "C" change, "A" add, "I" for anything else.
        ModeTag = "I"
        Select Case _MyMode
            Case DATA_FORM_MODE.Edit_Mode
                ModeTag = "C"

            Case DATA_FORM_MODE.Add_Mode
                ModeTag = "A"
            Case Else
                ModeTag = "I"
        End Select
    End Function


#End Region
    ''' <summary>
    ''' Provides reaction to the change of binding of selected record in the form.
    ''' </summary>
    ''' <param name="sender">Sender object which informed about event.</param>
    ''' <param name="e">Arguments from the event.</param>
    ''' <remarks>Binding has changed by changing of selected record.</remarks>
    Private Sub __bindingSource_CurrentChanged(ByVal sender As Object, ByVal e As EventArgs) Handles __bindingSource.CurrentChanged
        ' A list left empty, as by a refresh that failed, has no record to show.
        If __bindingSource.Current Is Nothing Then Exit Sub
        ' Columns are created only on first use. BindData and this handler both fill the same
        ' table.
        If _DTGridNode.Columns.Count = 0 Then
            _DTGridNode.Columns.Add("NodeID")
            _DTGridNode.Columns.Add("Referred")
            _DTGridNode.Columns.Add("Sequence")
        End If

        Dim rowToAdd As DataRow

        ' Each change of current route gets a fresh update DTO. Edits made to the previous
        ' record's DTO are dropped here unless they were saved first.
        Dim recToUpdate = MapRecordToUpdateDTO(DirectCast(__bindingSource.Current, HrwfRouteDto))

        ' The existing binding source is reused and only its DataSource is swapped. txtName,
        ' txtNameAbbr and cboGroup were bound to this instance in BindData. A new BindingSource
        ' would leave those bindings on the previous record.
        If __updateBindingSource Is Nothing Then
            __updateBindingSource = New BindingSource()
            __updateBindingSource.DataSource = recToUpdate
        Else
            __updateBindingSource.DataSource = recToUpdate
        End If

        ' The table and its columns are reused; only the rows are replaced for the new record.
        _DTGridNode.Rows.Clear()


        For Each routePath In recToUpdate.HrwfRoutePath

            ' Add new row
            rowToAdd = _DTGridNode.NewRow()
            rowToAdd("NodeID") = routePath.NodeId.TrimEnd()
            rowToAdd("MiscFlag01") = routePath.MiscFlag01  'Referred

            rowToAdd("Sequence") = routePath.SeqNo
            _DTGridNode.Rows.Add(rowToAdd)
        Next

        _DTGridNode.DefaultView.Sort = "Sequence asc"
        Me.qgRoutes.DataSource = _DTGridNode

        Try
            ' With more than one row, a first row with no node is removed. This does not apply
            ' when that row is the only one.
            If qgRoutes.RowCount > 1 Then
                If qgRoutes(0, 0).Value Is Nothing OrElse qgRoutes(0, 0).Value.ToString = "" Then
                    qgRoutes.RemoveRow(0)
                End If
            End If
        Catch ex As Exception

        End Try

        ' Rebinding raises TextChanged and CellValueChanged, so the dirty flag is cleared after
        ' the reload.
        _DirtyFields = False
    End Sub
    Private Sub cboPeers_SelectedValueChanged(sender As Object, e As EventArgs) Handles cboPeers.SelectedValueChanged
        ' A False flag skips exactly one selection event and then re-arms. The revert below and
        ' FormClosing set it, so their programmatic changes do not prompt to save.
        If Not _HandleSelection Then
            _HandleSelection = True
            Return
        End If

        ' Selection changes are ignored until _CompletedLoad is set, which the form's Load does.
        ' Binding and initial selection therefore never prompt.
        If _CompletedLoad Then

            Dim picked As Object = Me.cboPeers.SelectedValue
            If (IsAnythingDirty() And _MyMode = DATA_FORM_MODE.Edit_Mode) Then
                Dim reply As DialogResult = MessageBox.Show("You have unsaved changes in this form. Do you want to save them before moving to " _
                                                            & "another record?", "Save Dialog", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                If reply = DialogResult.No Then
                ElseIf reply = DialogResult.Cancel Then
                    ' The selector goes back to the route being edited, which keeps its edits.
                    _HandleSelection = False
                    Me.cboPeers.SelectedValue = _oldRouteValue
                    Return
                ElseIf reply = DialogResult.Yes AndAlso ValidateFields() Then
                    If Not SaveData() Then
                        ' Something went wrong with save from the navigation menu.
                        _HandleSelection = False
                        ' After a failed save the selector jumps back to the route that was being
                        ' edited. The flag set just above stops this change from prompting again.
                        Me.cboPeers.SelectedValue = _oldRouteValue

                        Return
                    End If

                    Application.DoEvents()
                    ' The save reloaded the list under the selector; the route picked is shown again.
                    Me.cboPeers.SelectedValue = picked
                End If
            End If
            ' The newly selected route becomes the key for the next update and the target of the
            ' next revert.
            _oldRouteValue = Me.cboPeers.SelectedValue.ToString()
        End If
    End Sub

    '----------------------------------------------------
    ' Map record to appropriate Update DTO
    '----------------------------------------------------
    Private Function MapRecordToUpdateDTO(ByVal holdRec As HrwfRouteDto) As HrwfRouteForUpdateDto
        Dim rtb As New HrwfRouteForUpdateDto
        With rtb
            .Name = holdRec.Name
            .NameAbbr = holdRec.NameAbbr
            .GroupId = holdRec.GroupId
            .Rfu = holdRec.Rfu
            .HrwfRoutePath = New List(Of HrwfRoutePathForUpdateDto)
            For Each imet In holdRec.HrwfRoutePath
                Dim routePath As New HrwfRoutePathForUpdateDto
                routePath.SeqNo = imet.SeqNo
                routePath.NodeId = imet.NodeId
                routePath.MiscFlag01 = imet.MiscFlag01
                routePath.MiscFlag02 = imet.MiscFlag02
                routePath.MiscFlag03 = imet.MiscFlag03
                routePath.MiscFlag04 = imet.MiscFlag04
                routePath.MiscFlag05 = imet.MiscFlag05
                routePath.MiscFlag06 = imet.MiscFlag06
                routePath.MiscFlag07 = imet.MiscFlag07
                routePath.MiscFlag08 = imet.MiscFlag08
                routePath.MiscFlag09 = imet.MiscFlag09
                routePath.MiscFlag10 = imet.MiscFlag10
                routePath.Rfu = imet.Rfu

                rtb.HrwfRoutePath.Add(routePath)
            Next


        End With
        Return rtb
    End Function

End Class
