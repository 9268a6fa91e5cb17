' Runs the user-maintenance form's data binding, grid setup, toolbar setup and closing logic.
' FormatGrids defines the two grids' columns by hand. BindData later fills the DataTables behind
' those grids, and each grid column's DataPropertyName must equal a DataTable column name there.
' BindData ties the edit controls either to __bindingSource (add mode) or to a second
' BindingSource holding an update DTO built from the current record. FormHolding, DoClose and the
' settings methods share the _MyMode, _DirtyFields, _SaveClose and _IsBusy fields with the rest of
' the form.
Imports System.ComponentModel
Imports System.Globalization
Imports System.Text
Imports TELTANORNetRestClients
Imports TELTANORNetRestClients.DTO.HRSPay
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.Databases
Imports TELTANORSystem.Databases.GLDSYS
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase

Partial Friend Class frmUserData
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' Builds every column of qgGroups and qgQueues. Combo columns store the "Value" field of their
  ''' lookup table and show its "Description". Each column is found again by the Name just given to
  ''' it and linked to a data column through DataPropertyName.
  ''' </summary>
  Private Sub FormatGrids()

    With qgGroups
      ' With auto-generation off, binding _DTGridGroup adds no columns of its own, so its Sequence
      ' column never appears in the grid.
      .AutoGenerateColumns = False
      'cbo box
      Dim GroupId As New DataGridViewComboBoxColumn
      GroupId.Name = "GroupID"
      GroupId.HeaderText = "Group ID"
      GroupId.DataSource = _DTGroupID
      GroupId.ValueMember = "Value"
      GroupId.DisplayMember = "Description"
      .Columns.Add(GroupId)
      ' The lookup string must match GroupId.Name above, or Columns() finds nothing and this line
      ' throws.
      .Columns("GroupID").DataPropertyName = "GroupId"

      'chk box
      Dim Primary As New DataGridViewCheckBoxColumn
      Primary.Name = "Primary"
      Primary.HeaderText = "Primary Flag"
      .Columns.Add(Primary)
      ' The check box reads MiscFlag01, which BindData creates as a Boolean column so the box gets
      ' true or false values.
      .Columns("Primary").DataPropertyName = "MiscFlag01"

      'cbo box
      Dim QueueId As New DataGridViewComboBoxColumn
      ' The grid column is named QueueID1, while the data column it reads stays QueueId; any code
      ' that looks the column up by name must use QueueID1.
      QueueId.Name = "QueueID1"
      QueueId.HeaderText = "Queue ID"
      QueueId.DataSource = _DTQueueID1
      QueueId.ValueMember = "Value"
      QueueId.DisplayMember = "Description"
      .Columns.Add(QueueId)
      .Columns("QueueID1").DataPropertyName = "QueueId"

      'chk box
      Dim ImpliedQueue As New DataGridViewCheckBoxColumn
      ImpliedQueue.Name = "ImpliedQueue"
      ImpliedQueue.HeaderText = "Implied Queue Flag"
      .Columns.Add(ImpliedQueue)
      .Columns("ImpliedQueue").DataPropertyName = "MiscFlag02"

      'chk box
      Dim ChangeAuthority As New DataGridViewCheckBoxColumn
      ChangeAuthority.Name = "ChangeAuthority"
      ChangeAuthority.HeaderText = "Change Authority"
      .Columns.Add(ChangeAuthority)
      .Columns("ChangeAuthority").DataPropertyName = "MiscFlag03"

      'chk box
      Dim DeleteAuthority As New DataGridViewCheckBoxColumn
      DeleteAuthority.Name = "DeleteAuthority"
      DeleteAuthority.HeaderText = "Delete Authority"
      .Columns.Add(DeleteAuthority)
      .Columns("DeleteAuthority").DataPropertyName = "MiscFlag04"
    End With

    ' Every qgQueues column is a combo box. BindData adds the queue DataTable columns untyped, so
    ' each stored flag is a string that must equal an entry in the lookup's Value column. A value
    ' not found there raises the grid's DataError event.
    With qgQueues
      .AutoGenerateColumns = False
      'cbo box
      Dim QueueId As New DataGridViewComboBoxColumn
      QueueId.Name = "QueueID2"
      QueueId.HeaderText = "Queue ID"
      QueueId.DataSource = _DTQueueID2
      QueueId.ValueMember = "Value"
      QueueId.DisplayMember = "Description"
      .Columns.Add(QueueId)
      .Columns("QueueID2").DataPropertyName = "QueueId"

      'cbo box
      Dim queueownder As New DataGridViewComboBoxColumn
      queueownder.Name = "queueownder"
      queueownder.HeaderText = "Queue Owner"
      queueownder.DataSource = _DTQueueOwner
      queueownder.ValueMember = "Value"
      queueownder.DisplayMember = "Description"
      .Columns.Add(queueownder)
      ' The queue owner choice is kept in MiscFlag01 of the queue row.
      .Columns("queueownder").DataPropertyName = "MiscFlag01"

      'cbo box
      Dim Notification As New DataGridViewComboBoxColumn
      Notification.Name = "QueueNotification"
      Notification.HeaderText = "Notification"
      Notification.DataSource = _DTQueueNotification
      Notification.ValueMember = "Value"
      Notification.DisplayMember = "Description"
      .Columns.Add(Notification)
      .Columns("QueueNotification").DataPropertyName = "MiscFlag02"

      'cbo box
      Dim Approval As New DataGridViewComboBoxColumn
      Approval.Name = "Approval"
      Approval.HeaderText = "Approval"
      Approval.DataSource = _DTApproval
      Approval.ValueMember = "Value"
      Approval.DisplayMember = "Description"
      .Columns.Add(Approval)
      .Columns("Approval").DataPropertyName = "MiscFlag03"

      'cbo box
      Dim Replace As New DataGridViewComboBoxColumn
      Replace.Name = "Replace"
      Replace.HeaderText = "Replace"
      Replace.DataSource = _DTReplace
      Replace.ValueMember = "Value"
      Replace.DisplayMember = "Description"
      .Columns.Add(Replace)
      .Columns("Replace").DataPropertyName = "MiscFlag04"

    End With
  End Sub

  ''' <summary>
  ''' Binds the form to the record in __bindingSource and fills the two grid tables from the
  ''' record's group and queue collections. Add mode binds straight to a creation DTO. Every other
  ''' mode binds to an update DTO in __updateBindingSource. Any exception stops the binding where it
  ''' happened and is reported through the outer Catch.
  ''' </summary>
  Private Sub BindData()
    Try
      If _MyMode <> DATA_FORM_MODE.DFM_ADD Then
        With Me.cboPeers
          .DataSource = __bindingSource
          .DisplayMember = "UserId"
          .ValueMember = "UserId"
          ' SelectedValue is read right after binding the peer list. With an empty list it is
          ' Nothing, ToString throws, and the outer Catch reports it before any other control is
          ' bound.
          _oldUserValue = .SelectedValue.ToString()
        End With
      End If
      'Bind update value
      If _MyMode = DATA_FORM_MODE.DFM_ADD Then
        ' In add mode every control binds to __bindingSource, whose Current item is expected to be
        ' an HrwfUserForCreationDto. The True argument turns on formatting for each binding.
        Me.cboUser.DataBindings.Add(New System.Windows.Forms.Binding("SelectedValue", __bindingSource, "UserId", True))
        Me.cboNotifyMethod.DataBindings.Add(New System.Windows.Forms.Binding("SelectedValue", __bindingSource, "MiscFlag02", True))
        Me.txtNotifyAddress.DataBindings.Add(New System.Windows.Forms.Binding("Text", __bindingSource, "Email", True))
        Me.chkAbsent.DataBindings.Add(New System.Windows.Forms.Binding("Checked", __bindingSource, "MiscFlag04", True))
        Me.chkAbsentNotify.DataBindings.Add(New System.Windows.Forms.Binding("Checked", __bindingSource, "MiscFlag05", True))
        Me.qdatAbsenceEndDate.DataBindings.Add(New System.Windows.Forms.Binding("DateOnScreen", __bindingSource, "AbsentEndDate", True))
        Me.chkSuperUser.DataBindings.Add(New System.Windows.Forms.Binding("Checked", __bindingSource, "SecurityFlag10", True))
        Me.chkChgLog.DataBindings.Add(New System.Windows.Forms.Binding("Checked", __bindingSource, "MiscFlag07", True))
        Me.chkChangeReq.DataBindings.Add(New System.Windows.Forms.Binding("Checked", __bindingSource, "MiscFlag08", True))
        Me.chkDeleteReq.DataBindings.Add(New System.Windows.Forms.Binding("Checked", __bindingSource, "MiscFlag09", True))
        Me.chkMaintUsers.DataBindings.Add(New System.Windows.Forms.Binding("Checked", __bindingSource, "SecurityFlag01", True))
        Me.chkMaintGroups.DataBindings.Add(New System.Windows.Forms.Binding("Checked", __bindingSource, "SecurityFlag02", True))
        Me.chkMaintQueues.DataBindings.Add(New System.Windows.Forms.Binding("Checked", __bindingSource, "SecurityFlag03", True))
        Me.chkMaintNodes.DataBindings.Add(New System.Windows.Forms.Binding("Checked", __bindingSource, "SecurityFlag04", True))
        Me.chkMaintRules.DataBindings.Add(New System.Windows.Forms.Binding("Checked", __bindingSource, "SecurityFlag05", True))
        Me.chkMaintRoutes.DataBindings.Add(New System.Windows.Forms.Binding("Checked", __bindingSource, "SecurityFlag06", True))
        Me.chkMaintAssociations.DataBindings.Add(New System.Windows.Forms.Binding("Checked", __bindingSource, "SecurityFlag08", True))


        ' The column check keeps a second call from adding the schema twice. The rows below are
        ' appended to whatever the table already holds.
        If _DTGridGroup.Columns.Count = 0 Then
          _DTGridGroup.Columns.Add("GroupId")
          _DTGridGroup.Columns.Add("MiscFlag01", GetType(Boolean))
          _DTGridGroup.Columns.Add("QueueId")
          _DTGridGroup.Columns.Add("MiscFlag02", GetType(Boolean))
          _DTGridGroup.Columns.Add("MiscFlag03", GetType(Boolean))
          _DTGridGroup.Columns.Add("MiscFlag04", GetType(Boolean))
          ' Sequence exists only in the add-mode table; it drives the sort below and has no grid
          ' column.
          _DTGridGroup.Columns.Add("Sequence")
        End If
        Dim newrow As DataRow
        ' If Current is not a creation DTO, TryCast gives Nothing, the For Each throws, and the
        ' outer Catch shows the message.
        Dim newUser = TryCast(__bindingSource.Current, TELTANORNetRestClients.DTO.HRSPay.HrwfUserForCreationDto)
        For Each rule As TELTANORNetRestClients.DTO.HRSPay.HrwfUserGroupForCreationDto In newUser.HrwfUserGroup
          newrow = _DTGridGroup.NewRow()
          newrow("GroupId") = rule.GroupId
          newrow("MiscFlag01") = rule.MiscFlag01
          newrow("QueueId") = rule.QueueId
          newrow("MiscFlag02") = rule.MiscFlag02
          newrow("MiscFlag03") = rule.MiscFlag03
          newrow("MiscFlag04") = rule.MiscFlag04
          newrow("Sequence") = rule.SeqNo
          _DTGridGroup.Rows.Add(newrow)
        Next
        ' The grid shows DefaultView, so this sort sets the display order. Sequence is an untyped
        ' string column, so the order is textual: SeqNo values 2 and 10 show as "10" before "2".
        _DTGridGroup.DefaultView.Sort = "Sequence asc"
        qgGroups.DataSource = _DTGridGroup
        ' Drops the first displayed row when its GroupID cell is blank and there is more than one
        ' row. For example, a blank entry plus one real group leaves only the real group. A lone
        ' row is kept even when it is blank.
        If qgGroups.RowCount > 1 AndAlso (qgGroups(0, 0).Value Is Nothing OrElse qgGroups(0, 0).Value.ToString() = "") Then qgGroups.RemoveRow(0)


        If _DTGridQueue.Columns.Count = 0 Then
          _DTGridQueue.Columns.Add("QueueId")
          _DTGridQueue.Columns.Add("MiscFlag01")
          _DTGridQueue.Columns.Add("MiscFlag02")
          _DTGridQueue.Columns.Add("MiscFlag03")
          _DTGridQueue.Columns.Add("MiscFlag04")
        End If
        ' Queue flags go into untyped columns, which is what the combo columns in qgQueues match
        ' against.
        For Each rule As TELTANORNetRestClients.DTO.HRSPay.HrwfQueueUserUForCreationDto In newUser.HrwfQueueUser
          newrow = _DTGridQueue.NewRow()
          newrow("QueueId") = rule.QueueId
          newrow("MiscFlag01") = rule.MiscFlag01
          newrow("MiscFlag02") = rule.MiscFlag02
          newrow("MiscFlag03") = rule.MiscFlag03
          newrow("MiscFlag04") = rule.MiscFlag04
          _DTGridQueue.Rows.Add(newrow)
        Next
        qgQueues.DataSource = _DTGridQueue
        If qgQueues.RowCount > 1 AndAlso (qgQueues(0, 0).Value Is Nothing OrElse qgQueues(0, 0).Value.ToString() = "") Then qgQueues.RemoveRow(0)
      Else
        ' In change and other non-add modes, the current HrwfUserDto is mapped to an update DTO
        ' held in its own BindingSource. Edits to the controls below land on that update DTO, not
        ' on the record in __bindingSource. CType throws if Current is not an HrwfUserDto.
        __updateBindingSource = New BindingSource With {.DataSource = MapRecordToUpdateDTO(CType(__bindingSource.Current, TELTANORNetRestClients.DTO.HRSPay.HrwfUserDto))}

        ' cboUser alone stays on __bindingSource. The user id follows the navigated record, while
        ' every other field follows the update DTO.
        Me.cboUser.DataBindings.Add(New System.Windows.Forms.Binding("SelectedValue", __bindingSource, "UserId", True))
        Me.cboNotifyMethod.DataBindings.Add(New System.Windows.Forms.Binding("SelectedValue", __updateBindingSource, "MiscFlag02", True))
        Me.txtNotifyAddress.DataBindings.Add(New System.Windows.Forms.Binding("Text", __updateBindingSource, "Email", True))
        Me.chkAbsent.DataBindings.Add(New System.Windows.Forms.Binding("Checked", __updateBindingSource, "MiscFlag04", True))
        Me.chkAbsentNotify.DataBindings.Add(New System.Windows.Forms.Binding("Checked", __updateBindingSource, "MiscFlag05", True))
        Me.qdatAbsenceEndDate.DataBindings.Add(New System.Windows.Forms.Binding("DateOnScreen", __updateBindingSource, "AbsentEndDate", True))
        Me.chkSuperUser.DataBindings.Add(New System.Windows.Forms.Binding("Checked", __updateBindingSource, "SecurityFlag10", True))
        Me.chkChgLog.DataBindings.Add(New System.Windows.Forms.Binding("Checked", __updateBindingSource, "MiscFlag07", True))
        Me.chkChangeReq.DataBindings.Add(New System.Windows.Forms.Binding("Checked", __updateBindingSource, "MiscFlag08", True))
        Me.chkDeleteReq.DataBindings.Add(New System.Windows.Forms.Binding("Checked", __updateBindingSource, "MiscFlag09", True))
        Me.chkMaintUsers.DataBindings.Add(New System.Windows.Forms.Binding("Checked", __updateBindingSource, "SecurityFlag01", True))
        Me.chkMaintGroups.DataBindings.Add(New System.Windows.Forms.Binding("Checked", __updateBindingSource, "SecurityFlag02", True))
        Me.chkMaintQueues.DataBindings.Add(New System.Windows.Forms.Binding("Checked", __updateBindingSource, "SecurityFlag03", True))
        Me.chkMaintNodes.DataBindings.Add(New System.Windows.Forms.Binding("Checked", __updateBindingSource, "SecurityFlag04", True))
        Me.chkMaintRules.DataBindings.Add(New System.Windows.Forms.Binding("Checked", __updateBindingSource, "SecurityFlag05", True))
        Me.chkMaintRoutes.DataBindings.Add(New System.Windows.Forms.Binding("Checked", __updateBindingSource, "SecurityFlag06", True))
        Me.chkMaintAssociations.DataBindings.Add(New System.Windows.Forms.Binding("Checked", __updateBindingSource, "SecurityFlag08", True))


        ' This table gets no Sequence column and no sort, so rows appear in the order of the DTO
        ' collection.
        If _DTGridGroup.Columns.Count = 0 Then
          _DTGridGroup.Columns.Add("GroupId")
          _DTGridGroup.Columns.Add("MiscFlag01", GetType(Boolean))
          _DTGridGroup.Columns.Add("QueueId")
          _DTGridGroup.Columns.Add("MiscFlag02", GetType(Boolean))
          _DTGridGroup.Columns.Add("MiscFlag03", GetType(Boolean))
          _DTGridGroup.Columns.Add("MiscFlag04", GetType(Boolean))
        End If
        Dim newrow As DataRow
        ' If the update DTO is not of this type, TryCast gives Nothing and the loop throws into
        ' the outer Catch.
        Dim updateUser = TryCast(__updateBindingSource.Current, TELTANORNetRestClients.DTO.HRSPay.HrwfUserForUpdateDto)
        For Each rule As TELTANORNetRestClients.DTO.HRSPay.HrwfUserGroupForUpdateDto In updateUser.HrwfUserGroup
          newrow = _DTGridGroup.NewRow()
          newrow("GroupId") = rule.GroupId
          newrow("MiscFlag01") = rule.MiscFlag01
          newrow("QueueId") = rule.QueueId
          newrow("MiscFlag02") = rule.MiscFlag02
          newrow("MiscFlag03") = rule.MiscFlag03
          newrow("MiscFlag04") = rule.MiscFlag04
          _DTGridGroup.Rows.Add(newrow)
        Next

        qgGroups.DataSource = _DTGridGroup
        ' Errors here are swallowed, for example reading cell (0, 0) of an empty grid, so an empty
        ' group list does not stop the queue grid from binding. Unlike add mode, a blank first row
        ' is removed even when it is the only row.
        Try
          If qgGroups.Item(0, 0).Value Is Nothing OrElse qgGroups.Item(0, 0).Value.ToString = "" Then
            qgGroups.RemoveRow(0)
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
        For Each rule As TELTANORNetRestClients.DTO.HRSPay.HrwfQueueUserUForUpdateDto In updateUser.HrwfQueueUser
          newrow = _DTGridQueue.NewRow()
          newrow("QueueId") = rule.QueueId
          newrow("MiscFlag01") = rule.MiscFlag01
          newrow("MiscFlag02") = rule.MiscFlag02
          newrow("MiscFlag03") = rule.MiscFlag03
          newrow("MiscFlag04") = rule.MiscFlag04
          _DTGridQueue.Rows.Add(newrow)
        Next
        ' Same blank-first-row removal as for groups, again with errors swallowed.
        qgQueues.DataSource = _DTGridQueue
        Try
          If qgQueues.Item(0, 0).Value Is Nothing OrElse qgQueues.Item(0, 0).Value.ToString = "" Then
            qgQueues.RemoveRow(0)
          End If
        Catch ex As Exception
        End Try
      End If
    Catch ex As Exception
      ' The record is only partly shown; the status says why.
      DisplayStatus(ex.Message)
    End Try
  End Sub

  ''' <summary>
  ''' Hands the whole form to the shared form printer, passing True for both of its options.
  ''' </summary>
  Private Sub PrintForm()
    TELTANORFormPrinter.PrintForm(CType(Me, Form), True, True)
  End Sub

  ''' <summary>
  ''' Loads each menu image from TELTANORGlobal by its icon key and converts it to a bitmap. The
  ''' four navigation items get images but no tooltip text.
  ''' </summary>
  Private Sub SetupMenuIcons()

    Me.Icon = TELTANORGlobal.GetTELTANORIcon("icoTOOLS24")

    tsmSave.ToolTipText = "Save"
    tsmSave.Image = TELTANORGlobal.GetTELTANORIcon("icoDISJ24").ToBitmap()

    tsmSaveClose.ToolTipText = "Save and Close"
    tsmSaveClose.Image = TELTANORGlobal.GetTELTANORIcon("icoFOLDERANDDISK24").ToBitmap()

    tsmClear.ToolTipText = "Clear Fields [F4]"
    tsmClear.Image = TELTANORGlobal.GetTELTANORIcon("icoERASE24").ToBitmap()

    tsmPrint.ToolTipText = "Print this Form"
    tsmPrint.Image = TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap()

    tsmClose.ToolTipText = "Close this Form"
    tsmClose.Image = TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap()

    tsmFirst.Image = TELTANORGlobal.GetTELTANORIcon("icoSTART24").ToBitmap()
    tsmNext.Image = TELTANORGlobal.GetTELTANORIcon("icoNEXT24").ToBitmap()
    tsmPrevious.Image = TELTANORGlobal.GetTELTANORIcon("icoPREVIOUS24").ToBitmap()
    tsmLast.Image = TELTANORGlobal.GetTELTANORIcon("icoLAST24").ToBitmap()

  End Sub

  ''' <summary>
  ''' The tooltips name shortcut keys, but this method only sets labels and images and wires up no
  ''' keys.
  ''' </summary>
  Private Sub SetupToolbar()

    tsbSave.ToolTipText = "Save [F9]"
    tsbSave.Image = TELTANORGlobal.GetTELTANORIcon("icoDISJ24").ToBitmap()

    tsbClose.ToolTipText = "Close [F12]"
    tsbClose.Image = TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap()

    tsbSaveClose.ToolTipText = "Save and Close [Ctrl + F9]"
    tsbSaveClose.Image = TELTANORGlobal.GetTELTANORIcon("icoFOLDERANDDISK24").ToBitmap()

    tsbClear.ToolTipText = "Clear Fields [F4]"
    tsbClear.Image = TELTANORGlobal.GetTELTANORIcon("icoERASE24").ToBitmap()

    tsbPrintForm.ToolTipText = "Print this Form [F11]"
    tsbPrintForm.Image = TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap()

    tsbFirst.ToolTipText = "First User [Shift + F5]"
    tsbFirst.Image = TELTANORGlobal.GetTELTANORIcon("icoSTART24").ToBitmap()

    tsbNext.ToolTipText = "Next User [F6]"
    tsbNext.Image = TELTANORGlobal.GetTELTANORIcon("icoNEXT24").ToBitmap()

    tsbPrevious.ToolTipText = "Previous User [F5]"
    tsbPrevious.Image = TELTANORGlobal.GetTELTANORIcon("icoPREVIOUS24").ToBitmap()

    tsbLast.ToolTipText = "Last User [Shift + F6]"
    tsbLast.Image = TELTANORGlobal.GetTELTANORIcon("icoLAST24").ToBitmap()
    ' The delete and move buttons, including their "2" variants, get images only and keep their
    ' existing tooltip text.
    tsbDelete.Image = TELTANORGlobal.GetTELTANORIcon("icoERASE24").ToBitmap()

    tsbMoveUp.Image = TELTANORGlobal.GetTELTANORIcon("icoMOVEROWUP24").ToBitmap()
    tsbMoveDown.Image = TELTANORGlobal.GetTELTANORIcon("icoMOVEROWDOWN24").ToBitmap()
    tsbDelete2.Image = TELTANORGlobal.GetTELTANORIcon("icoERASE24").ToBitmap()
    tsbMoveUp2.Image = TELTANORGlobal.GetTELTANORIcon("icoMOVEROWUP24").ToBitmap()
    tsbMoveDown2.Image = TELTANORGlobal.GetTELTANORIcon("icoMOVEROWDOWN24").ToBitmap()
  End Sub

  ''' <summary>
  ''' Builds a display label from a request-user record. For example, RqusUser "U01 ", RqusName "
  ''' Payroll " and RqusDiUser 3 give "U01, Payroll - District 3". When the trimmed name is blank,
  ''' only the trimmed user id is returned and the district is left out.
  ''' </summary>
  Private Function getDisplayedUser(usr As M_REQ_USER) As String
    Dim sBuff As New StringBuilder

    sBuff.Append(Trim(usr.RqusUser))

    If Trim(usr.RqusName) <> "" Then
      sBuff.Append(",")
      sBuff.Append(Space(1))
      sBuff.Append(Trim(usr.RqusName))
      sBuff.Append(" - District " & usr.RqusDiUser)
    End If

    Return sBuff.ToString


  End Function

  ''' <summary>
  ''' The date uses the current culture's short pattern. The time always uses the en-US long-time
  ''' pattern "T", for example "2:05:09 PM". The info label combines the full year, the active
  ''' district and the processed site number.
  ''' </summary>
  Private Sub UpdateDateTimeInfo()
    Dim info As DateTimeFormatInfo = (New CultureInfo("en-US", False)).DateTimeFormat
    tslDate.Text = Now.ToShortDateString()
    tslTime.Text = DateTime.Now.ToString("T", info)

    Dim infoS As String = "Yr: " & getFullYear(TELTANORClass.UserYear) & " Dist: " & gstrActiveDiNo & " Site: " & ProcessSiteNumber(TELTANORClass.UserSite)
    tslInfo.Text = infoS
  End Sub

  ''' <summary>
  ''' Passing True disables the navigation menu and the four navigation buttons; passing False
  ''' enables them again.
  ''' </summary>
  Private Sub EnableDisableUserNavigation(ByVal disable As Boolean)

    Me.tsmNavigation.Enabled = Not disable
    Me.tsbFirst.Enabled = Not disable
    Me.tsbPrevious.Enabled = Not disable
    Me.tsbNext.Enabled = Not disable
    Me.tsbLast.Enabled = Not disable


  End Sub

  ''' <summary>
  ''' Form Holding Method:  
  ''' Enables/Disables all controls
  ''' This allows you to perform necessary code without the 
  ''' sudden unwanted change due to user input on the form
  ''' </summary>
  ''' <param name="onhold">pass true to put the form on hold</param>
  Private Sub FormHolding(onhold As Boolean)
    ' Only top-level controls in Me.Controls are switched. Controls nested inside them follow
    ' their parent's Enabled state in WinForms.
    Dim thisControl As Control

    For Each thisControl In Me.Controls
      'We do this because sometimes bound controls become disabled and were 
      'tripping the changes to disabled (messaging the user and reseting the mode).
      If thisControl.Enabled = onhold Then
        ' Setting Enabled can run handlers tied to bound controls; any error is ignored so the
        ' loop still reaches the remaining controls.
        Try
          thisControl.Enabled = Not onhold
        Catch
        End Try
      End If
    Next
    ' Both timers pause while the form is on hold and restart when it is released.
    Me.tmrStatus.Enabled = Not onhold
    Me.tmrRotate.Enabled = Not onhold

    ' Releasing the hold enables every top-level control first, so SetFormMode then has to restore
    ' the states that fit the current mode.
    If onhold = False Then
      SetFormMode()
    End If
  End Sub

  ''' <summary>
  ''' Returns _DirtyFields; grid or control changes count only if other code has set that flag.
  ''' </summary>
  Private Function IsAnythingDirty() As Boolean
    Dim returnVal As Boolean = False

    If _DirtyFields = True Then
      returnVal = True
    End If

    Return returnVal
  End Function

  ''' <summary>
  ''' Closes the form, asking first when there are unsaved changes outside inquiry mode. If
  ''' _SaveClose is already set, the form closes without a prompt. Yes validates and saves, and
  ''' closes only if the save succeeds. No drops the changes and closes. Cancel clears _IsBusy and
  ''' leaves the form open.
  ''' </summary>
  Private Sub DoClose(ByVal sender As Object)
    If _SaveClose = True Then
      Me.CloseForm(Nothing)
    Else
      If IsAnythingDirty() And _MyMode <> DATA_FORM_MODE.DFM_INQ Then
        Dim dlgResult As System.Windows.Forms.DialogResult
        dlgResult = MessageBox.Show("You have unsaved changes in this form. " &
                        "Do you want to save them before moving to another record?",
                        "Save Dialog", System.Windows.Forms.MessageBoxButtons.YesNoCancel,
                        System.Windows.Forms.MessageBoxIcon.Question)
        If dlgResult = System.Windows.Forms.DialogResult.No Then
          ' Clearing the flag first keeps the discard choice from being treated as unsaved work
          ' again during the close.
          _DirtyFields = False
          Me.CloseForm(sender)
        ElseIf dlgResult = System.Windows.Forms.DialogResult.Cancel Then
          ' Clears the busy flag so the form accepts further actions after the close is abandoned.
          _IsBusy = False
          Exit Sub
        ElseIf dlgResult = System.Windows.Forms.DialogResult.Yes Then
          If ValidateFields() = True Then
            ' _SaveClose is set while SaveData runs; the form closes only when the save succeeds,
            ' and the flag is cleared after, so a later close prompts again.
            _SaveClose = True
            If SaveData() = True Then
              _DirtyFields = False
              Me.CloseForm(sender)
            End If
            _SaveClose = False
          Else
            ' A validation failure leaves the form open with its changes and nothing saved.
            _SaveClose = False
            Exit Sub
          End If
        End If
      Else
        Me.CloseForm(sender)
      End If
    End If
  End Sub

  ''' <summary>
  ''' Saves each grid's layout under a fixed key and then the form's own settings. ApplySettings
  ''' reads the same keys, so a key changed here must change there too.
  ''' </summary>
  Private Sub SaveSettings()

    SaveCustomSettings.SaveGridSettings(qgGroups, True, False, False, "frmUserqgGroups")
    SaveCustomSettings.SaveGridSettings(qgQueues, True, False, False, "frmUserqgQueues")

    With Me
      SaveCustomSettings.SaveFormSettings(CType(Me, Form), "")
    End With
  End Sub

  Private Sub ApplySettings()
    With Me
      ' Loads the saved form settings with the two fixed numbers given here, then the grid layouts
      ' saved by SaveSettings.
      SaveCustomSettings.LoadFormSettings(CType(Me, Form), 716, 711, "")
    End With

    SaveCustomSettings.LoadGridSettings(qgGroups, True, False, False, "frmUserqgGroups")
    SaveCustomSettings.LoadGridSettings(qgQueues, True, False, False, "frmUserqgQueues")
  End Sub

  ''' <summary>
  ''' Maps the form mode to a one-letter tag: "C" for change, "A" for add, and "I" for every other
  ''' mode, inquiry included.
  ''' </summary>
  Private Function ModeTag() As String
    Dim returnVal As String = "I"

    Select Case _MyMode
      Case DATA_FORM_MODE.DFM_CHG
        returnVal = "C"
      Case DATA_FORM_MODE.DFM_ADD
        returnVal = "A"
      Case Else
        returnVal = "I"
    End Select
    Return returnVal
  End Function

End Class
