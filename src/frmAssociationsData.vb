' Edits one association at a time, where an association ties a function to a user, group, node,
' queue, route or rule and carries four flags. ShowForm creates the form, sets its mode from the
' main form's program mode, attaches the caller's BindingSource of association records, loads six
' Value/Description lookup tables and the function list from the REST API, and then shows it. The
' combos are not bound to the record: DisplayData copies the current record into them, and
' SaveData reads them back into a creation or update DTO and sends it. __isDirty is the shared
' unsaved-change flag. Change events set it, and a successful save or a record change outside add
' mode clears it. Closing, and in change mode navigating or switching peers, asks before
' discarding it.
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase

Partial Public Class frmAssociationsData
    ''' <summary>
    ''' Describes one entry of cboTypes. cboTypes_SelectedValueChanged casts the selected item to
    ''' this interface to read AssociationTypeDisplay, and the Type members let a caller work with
    ''' that type's record DTO through reflection.
    ''' </summary>
    Private Interface IAssociationTypeInfo
        Property AssociationTypeId As String
        Property AssociationTypeName As String
        Function GetData() As IEnumerable
        Property AssociationTypeValue As String
        Property AssociationTypeDisplay As String
        ReadOnly Property DomainType() As Type
        ReadOnly Property ReturnType() As Type
        ReadOnly Property SortKeyType() As Type
    End Interface

    ''' <summary>
    ''' One association type of cboTypes. AssociationTypeValue is what the record and the URLs
    ''' carry; AssociationTypeDisplay names the Id property of the records of that type.
    ''' </summary>
    Private Class AssociationTypeInfo
        Implements IAssociationTypeInfo
        Public Property AssociationTypeId As String Implements IAssociationTypeInfo.AssociationTypeId
        Public Property AssociationTypeName As String Implements IAssociationTypeInfo.AssociationTypeName
        ''' <summary>
        ''' AssociationTypeValue has three roles. It is the SelectedValue of cboTypes, the key
        ''' matched by the Select Case blocks that pick cboId's table, and the lower-cased segment
        ''' of the list URL in GetData. A value such as "RULE" must therefore stay in step with the
        ''' labels in those blocks.
        ''' </summary>
        Public Property AssociationTypeValue As String Implements IAssociationTypeInfo.AssociationTypeValue
        Public Property AssociationTypeDisplay As String Implements IAssociationTypeInfo.AssociationTypeDisplay

        ''' <summary>The records of this type in the logon district, from the API (Nothing when the call fails).</summary>
        Public Function GetData() As IEnumerable Implements IAssociationTypeInfo.GetData
            ' The array stands for the three parameters of GetListOfRecords: the path, a slot for
            ' the records and a slot for the error text. For "ROUTE" the path is "/hrwfroutes/"
            ' followed by the logon district. Reflection writes ByRef parameters back into this
            ' array, which is how args(1) receives the list.
            Dim args As Object() = {String.Format("/hrwf{0}s/{1}", AssociationTypeValue.ToLower(), GlobalAPICalls.GetLogonDistrict()), Nothing, ""}
            ' DomainType is known only as a Type at run time, so the generic WebApiSyncCalls is
            ' closed over it here and created with Activator. The instance is held as Object.
            Dim clsRestCalls As Object = Activator.CreateInstance(GetType(TELTANORNetRestClients.WebApiSyncCalls(Of )).MakeGenericType(DomainType))
            ' Looks up GetListOfRecords by name on the closed type and calls it with args; any
            ' return value is ignored.
            clsRestCalls.GetType().GetMethod("GetListOfRecords").Invoke(clsRestCalls, args)
            ' If the call leaves the record slot as Nothing, Nothing is returned.
            Return CType(args(1), IEnumerable)
        End Function

        Public ReadOnly Property DomainType As Type Implements IAssociationTypeInfo.DomainType
            Get
                ' Builds the DTO type name from the value. "QUEUE" becomes "Queue" through StrConv
                ' ProperCase, which gives HrwfQueueDto in the same namespace and assembly as
                ' HrwfUserDto. Assembly.GetType returns Nothing when no type has that name.
                Return GetType(TELTANORNetRestClients.DTO.HRSPay.HrwfUserDto).Assembly.GetType("TELTANORNetRestClients.DTO.HRSPay.Hrwf" & StrConv(AssociationTypeValue, VbStrConv.ProperCase) & "Dto")
            End Get
        End Property

        Public ReadOnly Property ReturnType As Type Implements IAssociationTypeInfo.ReturnType
            Get
                ' Gives List(Of DomainType), for example List(Of HrwfRuleDto) for "RULE".
                ' MakeGenericType throws if DomainType is Nothing.
                Return GetType(List(Of )).MakeGenericType(DomainType)
            End Get
        End Property

        ''' <summary>
        ''' Every association type is keyed by a string id.
        ''' </summary>
        Public ReadOnly Property SortKeyType As Type Implements IAssociationTypeInfo.SortKeyType
            Get
                Return GetType(String)
            End Get
        End Property
    End Class

#Region " Private Variables "
    ''' <summary>
    ''' Starts in inspect mode. ShowForm calls SetFormMode, which replaces this with the mode that
    ''' matches the main form's program mode.
    ''' </summary>
    Private __mode As DATA_FORM_MODE = DATA_FORM_MODE.DATAMODEINSPECT
    ''' <summary>
    ''' Created in SetUpStatusStrips during construction. DisplayStatus and SetFormMode call through
    ''' it, so neither may run before InitUI.
    ''' </summary>
    Private __ssManager As TELTANORSystem.TELTANORNetBase.TELTANORStatusStripManager

    ''' <summary>
    ''' Holds the association records handed to ShowForm. Because the field is WithEvents, assigning
    ''' it hooks the CurrentChanged and CurrentItemChanged handlers below. Navigation moves its
    ''' position, and outside add mode cboPeers uses it as its DataSource.
    ''' </summary>
    Private WithEvents __bindingSource As BindingSource
    Private WithEvents __updateBindingSource As BindingSource
    ''' <summary>
    ''' Unsaved-change flag shared by the event handlers. Item and flag changes set it, and a
    ''' successful SaveData or a record change outside add mode clears it. It is tested before
    ''' closing, navigating and switching peers.
    ''' </summary>
    Private __isDirty As Boolean

    ''' <summary>
    ''' Passed to the main form's DataFormClosed when the form closes.
    ''' </summary>
    Private __refreshMainGridOnClose As Boolean = False
    ''' <summary>
    ''' One lookup table per association type, each with Value and Description columns, which cboId
    ''' binds to. BuildDatatables replaces these instances with copies of the queue table before
    ''' filling them.
    ''' </summary>
    Private _dtUsers As New DataTable("_dtUsers")
    Private _dtGroups As New DataTable("_dtGroups")
    Private _dtNodes As New DataTable("_dtNodes")
    Private _dtQueues As New DataTable("_dtQueues")
    Private _dtRoutes As New DataTable("_dtRoutes")
    Private _dtRules As New DataTable("_dtRules")

    ''' <summary>
    ''' Holds the full user DTO list from GetUsers. GetSelectedUser reads a user's own flags from it
    ''' when a GLOBAL flag is resolved at save.
    ''' </summary>
    Private usersdto As List(Of TELTANORNetRestClients.DTO.HRSPay.HrwfUserDto)

    ''' <summary>
    ''' Set by ShowForm from its functionId and associationType arguments.
    ''' </summary>
    Private _functionIdForClone As String
    Private _associationTypeForClone As String

#End Region

#Region " Custom Form Logic "

    ''' <summary>
    ''' Field initializers such as AssociationTypeList run before this body, so InitUI can bind
    ''' them. Under On Error Resume Next, an error raised anywhere inside InitUI resumes at the
    ''' statement after the InitUI call. The remaining setup steps are then skipped, but
    ''' construction still completes.
    ''' </summary>
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        On Error Resume Next
        InitUI()
    End Sub

    ''' <summary>
    ''' Runs for every close, including the Close from Save and Close. After a successful save
    ''' __isDirty is already False, so no prompt appears.
    ''' </summary>
    Private Sub frmHrwfAssociationsData_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If __isDirty Then
            ' The style adds Question (32), AbortRetryIgnore (2) and OkCancel (1) for a total of
            ' 35. The button bits 2 + 1 make 3, which is YesNoCancel, so the box offers Yes, No
            ' and Cancel.
            Dim result As MsgBoxResult = MsgBox("You have unsaved changes on this screen. Do you want to save them before closing?", _
                MsgBoxStyle.Question + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel, "Save Dialog")

            ' Cancel cancels this close, and so does Yes when the save fails. On Cancel the form
            ' stays open with its edits.
            e.Cancel = Not (result = MsgBoxResult.No)

            If result = MsgBoxResult.Yes Then
                e.Cancel = Not SaveData()
            End If
        End If

        ' A cancelled close must not detach the data sources below, or the form that stays open
        ' would lose its records.
        If e.Cancel Then Exit Sub

        On Error Resume Next
        ' Dropping these references and cboPeers' DataSource detaches the form from the caller's
        ' BindingSource. The On Error Resume Next above lets the remaining steps run if one of
        ' them fails.
        __bindingSource = Nothing
        __updateBindingSource = Nothing
        cboPeers.DataSource = Nothing
        Me.Hide()
        ' The form is hidden first. The main form is then told that the "Associations" data form
        ' closed and whether its grid should be refreshed.
        EntryPoint._mainForm.DataFormClosed("Associations", __refreshMainGridOnClose)
    End Sub

    Private Sub __bindingSource_CurrentItemChanged(sender As Object, e As EventArgs) Handles __bindingSource.CurrentItemChanged
        If __mode = DATA_FORM_MODE.DATAMODEADD Then
            'handles the case where the __updateBindingSource has changed data but no write completed
            '      so we'll be in the AddMode still but the data is dirty
            __isDirty = True
        End If
    End Sub

    ''' <summary>
    ''' Outside add mode, a new current record replaces the combo contents and clears the dirty
    ''' state, since the shown data now matches the stored record. In add mode the fields being
    ''' entered are left alone.
    ''' </summary>
    Private Sub __bindingSource_CurrentChanged(sender As Object, e As EventArgs) Handles __bindingSource.CurrentChanged
        If __mode <> DATA_FORM_MODE.DATAMODEADD Then
            DisplayStatus(String.Empty)
            DisplayData()
            __isDirty = False
        End If
    End Sub

    Private Sub __updateBindingSource_CurrentItemChanged(sender As Object, e As EventArgs) Handles __updateBindingSource.CurrentItemChanged
        If __mode = DATA_FORM_MODE.DATAMODECHANGE Then
            __isDirty = True
        End If
    End Sub

    Private Sub cmbFlags_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cmbSuperUser.SelectionChangeCommitted, cmbDisplayChangeLog.SelectionChangeCommitted, cmbChangeAuthority.SelectionChangeCommitted, cmbDeleteAuthority.SelectionChangeCommitted
        ' The flag combos are not bound, so a flag the user picks in change mode marks the form dirty here.
        If __mode = DATA_FORM_MODE.DATAMODECHANGE Then __isDirty = True
    End Sub

    ''' <summary>
    ''' cboPeers lists the HrwfAssociationDto records of __bindingSource. This handler sets each
    ''' item's text from GetDisplayName, overriding the AssociationId DisplayMember set in BindData.
    ''' </summary>
    Private Sub cboPeers_Format(sender As Object, e As ListControlConvertEventArgs) Handles cboPeers.Format
        Dim curRec As TELTANORNetRestClients.DTO.HRSPay.HrwfAssociationDto = CType(e.ListItem, TELTANORNetRestClients.DTO.HRSPay.HrwfAssociationDto)
        e.Value = curRec.GetDisplayName()
    End Sub

    ''' <summary>
    ''' Cleared around the revert in cboPeers_SelectionChangeCommitted so the handler does not
    ''' prompt for its own change of SelectedIndex.
    ''' </summary>
    Private handleSelectionChange As Boolean = True

    ''' <summary>
    ''' In change mode, remembers the index on entry. This gives the commit handler a position to
    ''' return to if the user cancels.
    ''' </summary>
    Private Sub cboPeers_Enter(sender As Object, e As EventArgs) Handles cboPeers.Enter
        If __mode = DATA_FORM_MODE.DATAMODECHANGE Then
            __lastSelectedIdx = cboPeers.SelectedIndex
        End If
    End Sub

    ''' <summary>
    ''' Acts only in change mode with unsaved changes. No keeps the new selection, and Yes keeps it
    ''' after a successful save. Cancel or a failed save falls through to restore the previous
    ''' selection. Any exception is swallowed.
    ''' </summary>
    Private Sub cboPeers_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cboPeers.SelectionChangeCommitted
        If handleSelectionChange AndAlso __mode = DATA_FORM_MODE.DATAMODECHANGE AndAlso __isDirty Then
            Try
                Dim result As MsgBoxResult = MsgBox("You have unsaved changes on this screen. Do you want to save them?",
                   MsgBoxStyle.Question + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel, "Save Dialog")

                If result = MsgBoxResult.No Then
                    __lastSelectedIdx = cboPeers.SelectedIndex
                    Return
                End If

                If result = MsgBoxResult.Yes AndAlso SaveData() Then
                    __lastSelectedIdx = cboPeers.SelectedIndex
                    Return
                End If

                handleSelectionChange = False
                cboPeers.SelectedIndex = __lastSelectedIdx
                handleSelectionChange = True
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Last accepted cboPeers index, updated on Enter and whenever a new selection is kept.
    ''' </summary>
    Dim __lastSelectedIdx As Integer

#End Region

#Region " Form Supporting Procedures "

    ''' <summary>
    ''' Gives _dtQueues its two columns and one blank row, then copies it into the five other tables
    ''' before any data is loaded. Each lookup list therefore starts with an empty entry and shares
    ''' the same schema. The copies must come before GetQueues, or every table would also receive
    ''' the queue rows.
    ''' </summary>
    Private Function BuildDatatables() As Boolean

        Dim dr As DataRow
        With _dtQueues
            ' Value holds the key that is saved with the association; Description is the text
            ' cboId shows.
            .Columns.Add("Value")
            .Columns.Add("Description")

            dr = .NewRow()

            dr.Item("Value") = ""
            dr.Item("Description") = ""
            .Rows.Add(dr)
        End With

        ' DataTable.Copy copies both schema and rows, and at this point the only row is the blank
        ' one. The table objects created with the field declarations are discarded here.
        _dtRoutes = _dtQueues.Copy
        _dtGroups = _dtQueues.Copy
        _dtNodes = _dtQueues.Copy
        _dtRules = _dtQueues.Copy
        _dtUsers = _dtQueues.Copy

        ' Any exception here, such as a list call that leaves records as Nothing, propagates out
        ' to ShowForm. ShowForm reports it, and the form is never shown.
        GetQueues()
        ' After the copies the load order no longer matters, since each Get method fills only its
        ' own table.
        GetUsers()
        GetRoutes()
        GetGroups()
        GetNodes()
        GetRules()

    End Function

    ''' <summary>
    ''' Loads all rules from the DB into internal dataTable structure used for binding
    ''' </summary>
    ''' <remarks></remarks>
    Public Function GetRules() As Boolean
        ' Fetches the rules of the logon district and appends one row per rule. If the call leaves
        ' records as Nothing, the For Each throws and BuildDatatables passes the error on. An
        ' empty list leaves only the blank row. Returns True whenever it completes.
        Dim dr As DataRow
        Dim errMsg As String = ""
        Dim records As List(Of TELTANORNetRestClients.DTO.HRSPay.HrwfRuleDto) = Nothing
        Dim clsRestCalls As New TELTANORNetRestClients.WebApiSyncCalls(Of TELTANORNetRestClients.DTO.HRSPay.HrwfRuleDto)
        clsRestCalls.GetListOfRecords(String.Format("/hrwfrules/{0}", GlobalAPICalls.GetLogonDistrict()), records, errMsg)

        'Add all rules to the _dtRules datatable
        For Each rule As TELTANORNetRestClients.DTO.HRSPay.HrwfRuleDto In records
            With _dtRules
                dr = .NewRow
                dr.Item("Value") = rule.RuleId
                ' Unlike the other lookups, the rule id is neither trimmed nor padded here. A rule
                ' "R1" named "Base" therefore shows as "R1 - Base".
                dr.Item("Description") = rule.RuleId & " - " & rule.Name
                .Rows.Add(dr)
            End With
        Next
        ' cboId binds to the table, which presents its DefaultView, so this sort orders the
        ' drop-down. The blank row's empty Description sorts first.
        _dtRules.DefaultView.Sort = "Description asc"
        Return True
    End Function

    ''' <summary>
    ''' Loads all nodes from the DB into internal dataTable structure used for binding
    ''' </summary>
    ''' <remarks></remarks>
    Public Function GetNodes() As Boolean
        ' Same pattern as GetRules, for the nodes of the logon district.
        Dim dr As DataRow
        Dim errMsg As String = ""
        Dim records As List(Of TELTANORNetRestClients.DTO.HRSPay.HrwfNodeDto) = Nothing
        Dim clsRestCalls As New TELTANORNetRestClients.WebApiSyncCalls(Of TELTANORNetRestClients.DTO.HRSPay.HrwfNodeDto)
        clsRestCalls.GetListOfRecords(String.Format("/hrwfnodes/{0}", GlobalAPICalls.GetLogonDistrict()), records, errMsg)

        'Add all nodes to the _dtNodes datatable
        For Each node As TELTANORNetRestClients.DTO.HRSPay.HrwfNodeDto In records
            With _dtNodes
                dr = .NewRow
                dr.Item("Value") = node.NodeId
                ' The id is trimmed, then padded to eight characters so the names line up. Node
                ' "N1" named "Main" gives "N1" plus six spaces, then " - Main".
                dr.Item("Description") = node.NodeId.TrimEnd.PadRight(8, " ") + " - " + node.Name.TrimEnd
                .Rows.Add(dr)
            End With
        Next
        _dtNodes.DefaultView.Sort = "Description asc"
        Return True
    End Function

    ''' <summary>
    ''' Loads all groups from the DB into internal dataTable structure used for binding
    ''' </summary>
    ''' <remarks></remarks>
    Public Function GetGroups() As Boolean
        ' Same pattern as GetNodes, for groups.
        Dim dr As DataRow
        Dim errMsg As String = ""
        Dim records As List(Of TELTANORNetRestClients.DTO.HRSPay.HrwfGroupDto) = Nothing
        Dim clsRestCalls As New TELTANORNetRestClients.WebApiSyncCalls(Of TELTANORNetRestClients.DTO.HRSPay.HrwfGroupDto)
        clsRestCalls.GetListOfRecords(String.Format("/hrwfgroups/{0}", GlobalAPICalls.GetLogonDistrict()), records, errMsg)

        'Add all groups to the _dtGroups datatable
        For Each group As TELTANORNetRestClients.DTO.HRSPay.HrwfGroupDto In records
            With _dtGroups
                dr = .NewRow
                dr.Item("Value") = group.GroupId
                dr.Item("Description") = group.GroupId.TrimEnd.PadRight(8, " ") + " - " + group.Name.TrimEnd
                .Rows.Add(dr)
            End With
        Next
        _dtGroups.DefaultView.Sort = "Description asc"
        Return True
    End Function

    ''' <summary>
    ''' Loads all routes from the DB into internal dataTable structure used for binding
    ''' </summary>
    ''' <remarks></remarks>
    Public Function GetRoutes() As Boolean
        ' Same pattern as GetNodes, for routes.
        Dim dr As DataRow
        Dim errMsg As String = ""
        Dim records As List(Of TELTANORNetRestClients.DTO.HRSPay.HrwfRouteDto) = Nothing
        Dim clsRestCalls As New TELTANORNetRestClients.WebApiSyncCalls(Of TELTANORNetRestClients.DTO.HRSPay.HrwfRouteDto)
        clsRestCalls.GetListOfRecords(String.Format("/hrwfroutes/{0}", GlobalAPICalls.GetLogonDistrict()), records, errMsg)

        'Add all routes to the _dtRoutes datatable
        For Each route As TELTANORNetRestClients.DTO.HRSPay.HrwfRouteDto In records
            With _dtRoutes
                dr = .NewRow
                dr.Item("Value") = route.RouteId
                dr.Item("Description") = route.RouteId.TrimEnd.PadRight(8, " ") + " - " + route.Name.TrimEnd
                .Rows.Add(dr)
            End With
        Next
        _dtRoutes.DefaultView.Sort = "Description asc"
        Return True
    End Function


    ''' <summary>
    ''' Loads all queues from the DB into internal dataTable structure used for binding
    ''' </summary>
    ''' <remarks></remarks>
    Public Function GetQueues() As Boolean
        ' Fills the queue table, which BuildDatatables has already used as the template. Its rows
        ' therefore stay out of the other five tables.
        Dim dr As DataRow
        Dim errMsg As String = ""
        Dim records As List(Of TELTANORNetRestClients.DTO.HRSPay.HrwfQueueDto) = Nothing
        Dim clsRestCalls As New TELTANORNetRestClients.WebApiSyncCalls(Of TELTANORNetRestClients.DTO.HRSPay.HrwfQueueDto)
        clsRestCalls.GetListOfRecords(String.Format("/hrwfqueues/{0}", GlobalAPICalls.GetLogonDistrict()), records, errMsg)

        'Add all queues to the _dtQueues datatable
        For Each queue As TELTANORNetRestClients.DTO.HRSPay.HrwfQueueDto In records
            With _dtQueues
                dr = .NewRow
                dr.Item("Value") = queue.QueueId
                ' The queue name is appended without TrimEnd, unlike the node, group and route
                ' names.
                dr.Item("Description") = queue.QueueId.TrimEnd.PadRight(8, " ") + " - " + queue.Name
                .Rows.Add(dr)
            End With
        Next
        _dtQueues.DefaultView.Sort = "Description asc"
        Return True
    End Function

    ''' <summary>
    ''' Reads all users from database based on the logged on district
    ''' </summary>
    ''' <returns>Boolean true if no errors were encountered</returns>
    ''' <remarks></remarks>
    Private Function GetUsers() As Boolean
        Dim errMsg As String = ""
        Dim records As List(Of TELTANORNetRestClients.DTO.HRSPay.HrwfUserDto) = Nothing
        Dim clsRestCalls As New TELTANORNetRestClients.WebApiSyncCalls(Of TELTANORNetRestClients.DTO.HRSPay.HrwfUserDto)
        clsRestCalls.GetListOfRecords(String.Format("/hrwfusers/{0}", GlobalAPICalls.GetLogonDistrict()), records, errMsg)
        ' The same list is kept for GetSelectedUser.
        usersdto = records

        'Add all users to the _dtUsers datatable
        For Each user As TELTANORNetRestClients.DTO.HRSPay.HrwfUserDto In records
            With _dtUsers
                Dim dr As DataRow = .NewRow
                ' The user's Value is the trimmed UserId, so cboId.SelectedValue for users has no
                ' trailing spaces. SaveData sends that value as the association id.
                dr.Item("Value") = user.UserId.TrimEnd
                dr.Item("Description") = user.UserId.TrimEnd.PadRight(8, " ") + " - " + user.Name
                .Rows.Add(dr)
            End With
        Next
        _dtUsers.DefaultView.Sort = "Description asc"
        Return True
    End Function

    ''' <summary>
    ''' Translates the main form's ProgMode into __mode and sets the save, clear and navigation
    ''' items and the field editability to match. A ProgMode that matches no case leaves __mode
    ''' unchanged and skips the per-mode settings. The shared steps after End Select still run.
    ''' </summary>
    Private Sub SetFormMode()
        Select Case EntryPoint._mainForm.ProgMode
            Case modMain.Program_Modes.Inspect
                __mode = DATA_FORM_MODE.DATAMODEINSPECT
                ' In inspect mode nothing can be saved or cleared, and every field is read-only.
                tsbSave.Enabled = False
                tsbSaveClose.Enabled = False
                tsmSave.Enabled = False
                tsmSaveClose.Enabled = False

                ToolStripSeparatorClearBar.Visible = False
                ToolStripSeparatorClearMenu.Visible = False
                tsmClear.Visible = False
                tsmClear.Enabled = False
                tsbClear.Visible = False
                tsbClear.Enabled = False

                ToggleDataControlEdit(False)

            Case modMain.Program_Modes.Change

                __mode = DATA_FORM_MODE.DATAMODECHANGE
                ' Save and Save and Close are enabled only with global write access; otherwise
                ' they keep their prior state.
                If TELTANORGlobal.GlobalWriteAccess Then
                    tsbSave.Enabled = True
                    tsbSaveClose.Enabled = True
                    tsmSave.Enabled = True
                    tsmSaveClose.Enabled = True
                End If
                ToolStripSeparatorClearBar.Visible = False
                ToolStripSeparatorClearMenu.Visible = False
                tsmClear.Visible = False
                tsmClear.Enabled = False
                tsbClear.Visible = False
                tsbClear.Enabled = False
                ToggleDataControlEdit(True)
                'Make Function, Type and Id not editable when we're changing
                cboFunctions.Editable = False
                cboTypes.Editable = False
                cboId.Editable = False
                ' Focus goes to the first flag only when the flags are visible, because a hidden
                ' control cannot take focus.
                If cmbSuperUser.Visible Then cmbSuperUser.Focus()


            ' AddNew and AddFrom share add mode. Clear is shown here and enabled further down.
            Case modMain.Program_Modes.AddNew, modMain.Program_Modes.AddFrom
                __mode = DATA_FORM_MODE.DATAMODEADD
                If TELTANORGlobal.GlobalWriteAccess Then
                    tsbSave.Enabled = True
                    tsmSave.Enabled = True
                    tsbSaveClose.Enabled = True
                    tsmSaveClose.Enabled = True
                End If
                ToolStripSeparatorClearBar.Visible = True
                ToolStripSeparatorClearMenu.Visible = True
                tsmClear.Visible = True
                tsmClear.Enabled = False
                tsbClear.Visible = True
                tsbClear.Enabled = False

                ToggleDataControlEdit(True)

                cboFunctions.Focus()
        End Select
        With cboPeers
            ' Choosing a peer moves the shared BindingSource, so peer switching is off while a new
            ' record is being entered.
            .Enabled = (__mode <> DATA_FORM_MODE.DATAMODEADD)
            .TabStop = .Enabled
        End With
        ' Tab order follows Editable, so in change mode the locked key combos are skipped by Tab.
        cboFunctions.TabStop = cboFunctions.Editable
        cboTypes.TabStop = cboTypes.Editable
        cboId.TabStop = cboId.Editable

        ' isNavigationState is True only in add mode. Navigation gets its negation and Clear gets
        ' the value itself. In change mode, for example, it is False, so First, Previous, Next and
        ' Last are enabled and Clear is disabled.
        Dim isNavigationState As Boolean = (__mode <> DATA_FORM_MODE.DATAMODEINSPECT AndAlso __mode <> DATA_FORM_MODE.DATAMODECHANGE)
        EnableDisableNavigation(Not isNavigationState)
        tsbClear.Enabled = isNavigationState
        tsmClear.Enabled = isNavigationState

        ' Lets the status strip manager reflect the chosen mode.
        __ssManager.setDataAccessMode(__mode)
    End Sub

    Private Sub EnableDisableNavigation(enable As Boolean)
        ' Each item is still set if an earlier assignment raises an error.
        On Error Resume Next
        tsbFirst.Enabled = enable
        tsbNext.Enabled = enable
        tsbPrevious.Enabled = enable
        tsbLast.Enabled = enable
        tsmFirst.Enabled = enable
        tsmNext.Enabled = enable
        tsmPrevious.Enabled = enable
        tsmLast.Enabled = enable
    End Sub

    Private Sub ToggleDataControlEdit(editable As Boolean)
        ' Affects only the custom text boxes directly inside grpMain, because Controls holds
        ' direct children. The combos are set one by one below.
        grpMain.Controls.OfType(Of TELTANORTextBox)().ToList().ForEach(Sub(t) t.Editable = editable)
        cboFunctions.Editable = editable
        cboTypes.Editable = editable
        cboId.Editable = editable
        cmbSuperUser.Editable = editable
        cmbDisplayChangeLog.Editable = editable
        cmbChangeAuthority.Editable = editable
        cmbDeleteAuthority.Editable = editable
    End Sub

    Private Sub LoadHardcodedDropdowns()
        ' Each flag combo gets its own BindingSource over the shared UserFlagList. Binding the
        ' same list directly to several controls would give them one shared currency position, so
        ' choosing a flag in one combo would change all four.
        cmbSuperUser.DataSource = New BindingSource() With {.DataSource = UserFlagList}
        cmbSuperUser.ValueMember = "ValueMember"
        cmbSuperUser.DisplayMember = "FormattedDisplayMember"

        cmbDisplayChangeLog.DataSource = New BindingSource() With {.DataSource = UserFlagList}
        cmbDisplayChangeLog.ValueMember = "ValueMember"
        cmbDisplayChangeLog.DisplayMember = "FormattedDisplayMember"

        cmbChangeAuthority.DataSource = New BindingSource() With {.DataSource = UserFlagList}
        cmbChangeAuthority.ValueMember = "ValueMember"
        cmbChangeAuthority.DisplayMember = "FormattedDisplayMember"

        cmbDeleteAuthority.DataSource = New BindingSource() With {.DataSource = UserFlagList}
        cmbDeleteAuthority.ValueMember = "ValueMember"
        cmbDeleteAuthority.DisplayMember = "FormattedDisplayMember"

        ' ValueMember makes SelectedValue the type code, such as "USER", which the Select Case
        ' blocks and the URLs use. The user sees AssociationTypeName.
        cboTypes.DataSource = AssociationTypeList
        cboTypes.ValueMember = "AssociationTypeValue"
        cboTypes.DisplayMember = "AssociationTypeName"
        ' No type is chosen until a record or the user picks one; that choice fills the Id list.
        cboTypes.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' The six supported association types. Only the "User" entry has an AssociationTypeDisplay
    ''' containing "UserId", and that is what shows the four user flags.
    ''' </summary>
    Private ReadOnly AssociationTypeList As New List(Of AssociationTypeInfo) From {
     New AssociationTypeInfo With {.AssociationTypeId = "1", .AssociationTypeName = "User", .AssociationTypeValue = "USER", .AssociationTypeDisplay = "UserId"},
     New AssociationTypeInfo With {.AssociationTypeId = "2", .AssociationTypeName = "Group", .AssociationTypeValue = "GROUP", .AssociationTypeDisplay = "GroupId"},
     New AssociationTypeInfo With {.AssociationTypeId = "3", .AssociationTypeName = "Node", .AssociationTypeValue = "NODE", .AssociationTypeDisplay = "NodeId"},
     New AssociationTypeInfo With {.AssociationTypeId = "4", .AssociationTypeName = "Queue", .AssociationTypeValue = "QUEUE", .AssociationTypeDisplay = "QueueId"},
     New AssociationTypeInfo With {.AssociationTypeId = "5", .AssociationTypeName = "Route", .AssociationTypeValue = "ROUTE", .AssociationTypeDisplay = "RouteId"},
     New AssociationTypeInfo With {.AssociationTypeId = "6", .AssociationTypeName = "Rule", .AssociationTypeValue = "RULE", .AssociationTypeDisplay = "RuleId"}}

    ''' <summary>
    ''' Flag choices shared by the four flag combos. A single space means GLOBAL, which SaveData
    ''' replaces with the selected user's own setting when a user is found. Index 0 is GLOBAL, and
    ''' the Clear handler relies on that.
    ''' </summary>
    Private ReadOnly UserFlagList As New List(Of GenericDropdownItem) From {New GenericDropdownItem() With {.ValueMember = " ", .DisplayMember = "GLOBAL"},
     New GenericDropdownItem() With {.ValueMember = "Y", .DisplayMember = "Yes"},
     New GenericDropdownItem() With {.ValueMember = "N", .DisplayMember = "No"}}

    ''' <summary>
    ''' Finds the user in usersdto whose UserId equals cboId.SelectedValue. Returns Nothing when
    ''' nothing is selected, when no user matches, or when any exception occurs, for example when
    ''' usersdto is Nothing. The lookup uses the id alone, whichever association type is chosen.
    ''' </summary>
    Private Function GetSelectedUser() As TELTANORNetRestClients.DTO.HRSPay.HrwfUserDto
        Dim noUser As TELTANORNetRestClients.DTO.HRSPay.HrwfUserDto = Nothing
        If cboId.SelectedValue Is Nothing Then Return noUser
        Try
            Dim foundUser As TELTANORNetRestClients.DTO.HRSPay.HrwfUserDto = usersdto.Find(Function(p) p.UserId = cboId.SelectedValue.ToString())
            If foundUser Is Nothing Then Return noUser
            Return foundUser
        Catch ex As Exception
            Return noUser
        End Try
    End Function

    ''' <summary>
    ''' Outside add mode, points cboPeers at the same BindingSource, so choosing a peer moves the
    ''' current record. It then loads the function list and shows the current record. Any failure is
    ''' swallowed after the status text is set.
    ''' </summary>
    Private Sub BindData()
        Try
            DisplayStatus("Retrieving related records..")
            If __mode <> DATA_FORM_MODE.DATAMODEADD Then
                ' Disable change of associations while in add mode since it needs to be based on clone attribute
                With cboPeers
                    .DataSource = __bindingSource
                    .DisplayMember = "AssociationId"
                End With
            End If

            Dim errMsg As String = ""
            Dim records As List(Of TELTANORNetRestClients.DTO.HRSPay.HrwfFunctionDto) = Nothing
            Dim clsRestCalls As New TELTANORNetRestClients.WebApiSyncCalls(Of TELTANORNetRestClients.DTO.HRSPay.HrwfFunctionDto)
            clsRestCalls.GetListOfRecords(String.Format("/hrwffunctions/{0}", GlobalAPICalls.GetLogonDistrict()), records, errMsg)
            With cboFunctions
                ' FunctionId is both the text and the value, so DisplayData can select a function
                ' by the record's FunctionId.
                .DataSource = records
                .DisplayMember = "FunctionId"
                .ValueMember = "FunctionId"
            End With

            ' Called directly so the first record shows without waiting for a position change. In
            ' add mode, CurrentChanged would skip it in any case.
            DisplayData()
        Catch ex As Exception
        End Try
    End Sub

#Region " Utility functions "

    ''' <summary>
    ''' Opens the form with no clone function or type.
    ''' </summary>
    Public Shared Sub ShowForm(bindingSource As BindingSource)
        ShowForm(bindingSource, String.Empty, String.Empty)
    End Sub

    ''' <summary>
    ''' The order matters. SetFormMode sets __mode before BindData decides whether to bind cboPeers.
    ''' BuildDatatables fills the lookup tables before DisplayData binds cboId to one of them. The
    ''' form is shown only after all of this succeeds; any exception is reported in a message box
    ''' instead.
    ''' </summary>
    Public Shared Sub ShowForm(bindingSource As BindingSource, functionId As String, associationType As String)
        Dim dataForm As frmAssociationsData = Nothing
        Try
            dataForm = New frmAssociationsData()

            dataForm.SetFormMode()
            ' Assigning the WithEvents field hooks this form's handlers to the caller's
            ' BindingSource.
            dataForm.__bindingSource = bindingSource

            'set up a clone in case it's needed
            dataForm._functionIdForClone = functionId
            dataForm._associationTypeForClone = associationType

            dataForm.BuildDatatables()

            dataForm.BindData()
            dataForm.Show()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            ' The form that failed lets go of the main window's records and is released.
            If dataForm IsNot Nothing Then
                dataForm.__bindingSource = Nothing
                dataForm.Dispose()
            End If
            ' The main form is told that the data form closed, without a grid refresh, as if the
            ' user had closed it.
            EntryPoint._mainForm.DataFormClosed("Associations", False)
        End Try
    End Sub

    ''' <summary>
    ''' Only add mode checks fields, in the order function, type, id. The first empty one gets a
    ''' status message and the focus, and a selected blank row counts as empty. In change mode those
    ''' keys are locked, so the function returns True.
    ''' </summary>
    Private Function ValidateData() As Boolean
        If __mode = DATA_FORM_MODE.DATAMODEADD Then
            If String.IsNullOrWhiteSpace(cboFunctions.Text) Then
                DisplayStatus("Function is required")
                cboFunctions.Focus()
                Return False
            End If

            If String.IsNullOrWhiteSpace(cboTypes.Text) Then
                DisplayStatus("Association Type is required")
                cboTypes.Focus()
                Return False
            End If

            If String.IsNullOrWhiteSpace(cboId.Text) Then
                DisplayStatus("Id is required")
                cboId.Focus()
                Return False
            End If
        End If
        Return True
    End Function

    Private Function SaveData() As Boolean
        Dim savedOK As Boolean = False
        Try
            ' Runs the child controls' validation so pending edits are committed before values are
            ' read. A failure there is ignored.
            ValidateChildren()
        Catch ex As Exception
        End Try

        ' Looked up before branching because both modes resolve GLOBAL flags from this user.
        Dim userDto As TELTANORNetRestClients.DTO.HRSPay.HrwfUserDto = GetSelectedUser()
        'Add mode
        If __mode = DATA_FORM_MODE.DATAMODEADD Then
            If Not ValidateData() Then Return savedOK
            __bindingSource.EndEdit()

            'add record to database
            Dim db As New TELTANORNetRestClients.DTO.HRSPay.HrwfAssociationForCreationDto
            ' The id comes from the Value column of the selected lookup row, for example the
            ' trimmed UserId for users.
            db.AssociationId = cboId.SelectedValue.ToString()
            db.MiscFlag01 = cmbSuperUser.SelectedValue.ToString()
            db.MiscFlag02 = cmbDisplayChangeLog.SelectedValue.ToString()
            db.MiscFlag03 = cmbChangeAuthority.SelectedValue.ToString()
            db.MiscFlag04 = cmbDeleteAuthority.SelectedValue.ToString()
            ' The flags and reserve field that the form does not show are sent as empty strings.
            db.MiscFlag05 = ""
            db.MiscFlag06 = ""
            db.MiscFlag07 = ""
            db.MiscFlag08 = ""
            db.MiscFlag09 = ""
            db.MiscFlag10 = ""
            db.Rfu = ""

            If db Is Nothing Then
                DisplayStatus("Error setting up data to add")
                Return savedOK
            End If
            'display user values if any blank fields are set to global
            If userDto IsNot Nothing Then
                With db
                    If .MiscFlag01 = " " Then .MiscFlag01 = BooleanToHPYesNo(userDto.SecurityFlag10)
                    If .MiscFlag02 = " " Then .MiscFlag02 = BooleanToHPYesNo(userDto.MiscFlag07)
                    If .MiscFlag03 = " " Then .MiscFlag03 = BooleanToHPYesNo(userDto.MiscFlag08)
                    If .MiscFlag04 = " " Then .MiscFlag04 = BooleanToHPYesNo(userDto.MiscFlag09)
                End With
            End If

            DisplayStatus("Saving...")
            Dim errMsg As String = ""
            Dim addedDto As TELTANORNetRestClients.DTO.HRSPay.HrwfAssociationDto = Nothing
            Dim clsRestCalls As New TELTANORNetRestClients.WebApiSyncCalls(Of TELTANORNetRestClients.DTO.HRSPay.HrwfAssociationDto)
            ' District, trimmed function text and type code go into the path as
            ' "/hrwfassociations/district/function/type". The body carries the id and the flags.
            Dim success As Boolean = clsRestCalls.AddSingleRecord(Of TELTANORNetRestClients.DTO.HRSPay.HrwfAssociationForCreationDto)(
                String.Format("/hrwfassociations/{0}/{1}/{2}", GlobalAPICalls.GetLogonDistrict(), Trim(cboFunctions.Text), cboTypes.SelectedValue.ToString()),
                addedDto, errMsg, db)

            If success Then
                ' A successful call counts as saved even when no record comes back; only the
                ' status message differs.
                If addedDto IsNot Nothing Then
                    DisplayStatus("Added record with Id: " + addedDto.AssociationId)
                Else
                    DisplayStatus("Error adding record")
                End If
                booUpdateRefresh = True
                ' Refreshes the main grid so it shows the added record.
                EntryPoint._mainForm.cmdRefreshGrid()
                savedOK = True
            Else
                DisplayStatus(errMsg)
                savedOK = False
            End If

        ElseIf __mode = DATA_FORM_MODE.DATAMODECHANGE Then
            If Not ValidateData() Then Return savedOK

            'update database
            ' The flags and reserve field this form does not show keep their stored values.
            Dim db As TELTANORNetRestClients.DTO.HRSPay.HrwfAssociationForUpdateDto = MapRecordToUpdateDTO(CType(__bindingSource.Current, TELTANORNetRestClients.DTO.HRSPay.HrwfAssociationDto))

            ' The combo values replace flags 01 to 04 copied from the current record. GLOBAL is
            ' then resolved below, as in add mode.
            db.MiscFlag01 = cmbSuperUser.SelectedValue.ToString()
            db.MiscFlag02 = cmbDisplayChangeLog.SelectedValue.ToString()
            db.MiscFlag03 = cmbChangeAuthority.SelectedValue.ToString()
            db.MiscFlag04 = cmbDeleteAuthority.SelectedValue.ToString()

            If db Is Nothing Then
                DisplayStatus("Error setting up data to update")
                Return savedOK
            End If
            'display user values if any blank fields are set to global
            If userDto IsNot Nothing Then
                With db
                    If .MiscFlag01 = " " Then .MiscFlag01 = BooleanToHPYesNo(userDto.SecurityFlag10)
                    If .MiscFlag02 = " " Then .MiscFlag02 = BooleanToHPYesNo(userDto.MiscFlag07)
                    If .MiscFlag03 = " " Then .MiscFlag03 = BooleanToHPYesNo(userDto.MiscFlag08)
                    If .MiscFlag04 = " " Then .MiscFlag04 = BooleanToHPYesNo(userDto.MiscFlag09)
                End With
            End If

            DisplayStatus("Saving...")
            ' The trimmed id becomes the last path segment of the update call, after district,
            ' function and type.
            Dim id As String = Trim(cboId.SelectedValue.ToString)
            Dim errMsg As String = ""
            Dim updatedDto As TELTANORNetRestClients.DTO.HRSPay.HrwfAssociationDto = Nothing
            Dim clsRestCalls As New TELTANORNetRestClients.WebApiSyncCalls(Of TELTANORNetRestClients.DTO.HRSPay.HrwfAssociationDto)
            Dim success As Boolean = clsRestCalls.UpDateSingleRecord(Of TELTANORNetRestClients.DTO.HRSPay.HrwfAssociationForUpdateDto)(
                String.Format("/hrwfassociations/{0}/{1}/{2}/{3}", GlobalAPICalls.GetLogonDistrict(), Trim(cboFunctions.Text), cboTypes.SelectedValue.ToString(), id),
                updatedDto, errMsg, db)
            If success Then
                booUpdateRefresh = True
                ' Refreshes the main grid so it shows the changed flags.
                EntryPoint._mainForm.cmdRefreshGrid()
                DisplayStatus("Update Successful")
                savedOK = True
            Else
                DisplayStatus(errMsg)
                savedOK = False
            End If
        End If
        ' What was saved is no longer an unsaved change.
        If savedOK Then __isDirty = False
        ' Returns False when validation or the call fails. It also returns False in inspect mode,
        ' where neither branch runs.
        Return savedOK
    End Function

    ''' <summary>
    ''' Gates the four navigation commands, and only change mode asks anything. ValidateChildren
    ''' runs first so a pending edit can set __isDirty before it is tested. Then No allows the move,
    ''' Yes allows it only if the save succeeds, and Cancel blocks it. Other modes return True.
    ''' </summary>
    Private Function ShouldNavigate() As Boolean
        Dim result As Boolean = True

        Select Case __mode
            Case DATA_FORM_MODE.DATAMODECHANGE
                Me.ValidateChildren()
                If __isDirty Then
                    Dim result2 As MsgBoxResult = MsgBox("You have unsaved changes on this screen. Do you want to save them?",
                       MsgBoxStyle.Question + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel, "Save Dialog")

                    If result2 = MsgBoxResult.No Then
                        Return True
                    ElseIf result2 = MsgBoxResult.Yes Then
                        Return SaveData()
                    Else
                        Return False
                    End If
                End If
        End Select
        Return result
    End Function

    ''' <summary>
    ''' The labels and combos are toggled together. They are shown only for the User type and hidden
    ''' for the others.
    ''' </summary>
    Private Sub ShowHideUserFlags(show As Boolean)
        lblSuperUser.Visible = show
        lblDisplayChangeLog.Visible = show
        lblChangeAuthority.Visible = show
        lblDeleteAuthority.Visible = show

        cmbSuperUser.Visible = show
        cmbDisplayChangeLog.Visible = show
        cmbChangeAuthority.Visible = show
        cmbDeleteAuthority.Visible = show
    End Sub

#End Region

#Region " User Interface Support "

    Private Sub DisplayStatus(msg As String)
        ' Requires __ssManager, which SetUpStatusStrips creates during construction.
        __ssManager.setStatusMessage(msg)
    End Sub

#End Region

#End Region

#Region " Toolstrip and Main Menu Events "

    'Standard U/I Routines
    Private Sub SetupMenuIcons()
        ' Sets the form icon and the menu tooltips and images from named icons.
        Me.Icon = TELTANORGlobal.GetTELTANORIcon("icoTOOLS24")
        tsmSave.ToolTipText = "Save"
        tsmSave.Image = TELTANORGlobal.GetTELTANORIcon("icoDISJ24").ToBitmap
        tsmSaveClose.ToolTipText = "Save and Close"
        tsmSaveClose.Image = TELTANORGlobal.GetTELTANORIcon("icoFOLDERANDDISK24").ToBitmap
        tsmPrint.ToolTipText = "Print this Form"
        tsmPrint.Image = TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap
        tsmClose.ToolTipText = "Close this Form"
        tsmClose.Image = TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap
        tsmFirst.Image = TELTANORGlobal.GetTELTANORIcon("icoSTART24").ToBitmap
        tsmNext.Image = TELTANORGlobal.GetTELTANORIcon("icoNEXT24").ToBitmap
        tsmPrevious.Image = TELTANORGlobal.GetTELTANORIcon("icoPREVIOUS24").ToBitmap
        tsmLast.Image = TELTANORGlobal.GetTELTANORIcon("icoLAST24").ToBitmap
        tsmClear.ToolTipText = "Clear Fields [F4]"
        tsmClear.Image = TELTANORGlobal.GetTELTANORIcon("icoERASE24").ToBitmap
    End Sub

    Private Sub SetupToolbar()
        ' The toolbar tooltips list each command's keyboard shortcut.
        tsbSave.ToolTipText = "Save [F9]"
        tsbSave.Image = TELTANORGlobal.GetTELTANORIcon("icoDISJ24").ToBitmap
        tsbClose.ToolTipText = "Close [F12]"
        tsbClose.Image = TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap
        tsbSaveClose.ToolTipText = "Save and Close [Ctrl + F9]"
        tsbSaveClose.Image = TELTANORGlobal.GetTELTANORIcon("icoFOLDERANDDISK24").ToBitmap
        tsbPrintForm.ToolTipText = "Print this Form [F11]"
        tsbPrintForm.Image = TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap
        tsbFirst.ToolTipText = "First Route [Shift + F5]"
        tsbFirst.Image = TELTANORGlobal.GetTELTANORIcon("icoSTART24").ToBitmap
        tsbNext.ToolTipText = "Next Route [F6]"
        tsbNext.Image = TELTANORGlobal.GetTELTANORIcon("icoNEXT24").ToBitmap
        tsbPrevious.ToolTipText = "Previous Route [F5]"
        tsbPrevious.Image = TELTANORGlobal.GetTELTANORIcon("icoPREVIOUS24").ToBitmap
        tsbLast.ToolTipText = "Last Route [Shift + F6]"
        tsbLast.Image = TELTANORGlobal.GetTELTANORIcon("icoLAST24").ToBitmap
        tsbClear.ToolTipText = "Clear Fields [F4]"
        tsbClear.Image = TELTANORGlobal.GetTELTANORIcon("icoERASE24").ToBitmap
    End Sub

    Private Sub SetUpStatusStrips()
        ' Creates the status strip manager for this form as an MDI form, starting in change mode.
        ' SetFormMode later sets the real mode.
        __ssManager = New TELTANORSystem.TELTANORNetBase.TELTANORStatusStripManager(Me)
        __ssManager.SetUpStatusStrips(True, True, True, False, True, True, True, True, True, TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.TELTANORStatusStripMode.SSMODE_MDIFORM, DATA_FORM_MODE.DATAMODECHANGE)
    End Sub

    Private Sub InitUI()
        ' Runs once from the constructor. LoadHardcodedDropdowns comes last and binds the flag and
        ' type combos.
        SetupMenuIcons()
        'Code to initialize the user interface for this form
        SetupToolbar()
        SetUpStatusStrips()
        LoadHardcodedDropdowns()
    End Sub

    'Toolbar and Menu Processing
    Private Sub tsbSave_Click(sender As Object, e As EventArgs) Handles tsbSave.Click, tsmSave.Click
        ' All four save entries are disabled during the call so a second click cannot start
        ' another save. They are re-enabled afterwards, whatever the result.
        tsbSave.Enabled = False
        tsmSave.Enabled = False
        tsmSaveClose.Enabled = False
        tsbSaveClose.Enabled = False

        SaveData()

        tsbSave.Enabled = True
        tsmSave.Enabled = True
        tsmSaveClose.Enabled = True
        tsbSaveClose.Enabled = True
    End Sub

    Private Sub tsbSaveClose_Click(sender As Object, e As EventArgs) Handles tsbSaveClose.Click, tsmSaveClose.Click
        ' Closes only after a successful save. The save has cleared __isDirty, so FormClosing does
        ' not prompt again.
        If SaveData() Then Close()
    End Sub

    Private Sub tsbFirst_Click(sender As Object, e As EventArgs) Handles tsbFirst.Click, tsmFirst.Click
        If (ShouldNavigate()) Then
            ' Moving the position raises CurrentChanged, which redraws the fields through
            ' DisplayData.
            __bindingSource.MoveFirst()
        End If
    End Sub

    Private Sub tsbPrevious_Click(sender As Object, e As EventArgs) Handles tsbPrevious.Click, tsmPrevious.Click
        ' ShouldNavigate runs before the bounds test. At the first record a dirty change therefore
        ' still prompts and may save, even though no move follows.
        If (ShouldNavigate() AndAlso __bindingSource.Position > 0) Then
            __bindingSource.MovePrevious()
        End If
    End Sub

    Private Sub tsbNext_Click(sender As Object, e As EventArgs) Handles tsbNext.Click, tsmNext.Click
        ' Example: with 5 records at position 4, 4 < 4 is False, so nothing moves.
        If (ShouldNavigate() AndAlso __bindingSource.Position < __bindingSource.Count - 1) Then
            __bindingSource.MoveNext()
        End If
    End Sub

    Private Sub tsbLast_Click(sender As Object, e As EventArgs) Handles tsbLast.Click, tsmLast.Click
        If (ShouldNavigate()) Then
            __bindingSource.MoveLast()
        End If
    End Sub

    Private Sub tsbPrintForm_Click(sender As Object, e As EventArgs) Handles tsbPrintForm.Click, tsmPrint.Click
        On Error Resume Next
        ' Printing errors are ignored.
        TELTANORSystem.TELTANORNetBase.TELTANORFormPrinter.PrintForm(Me, True, True)
    End Sub

    Private Sub tsbClose_Click(sender As Object, e As EventArgs) Handles tsbClose.Click, tsmClose.Click
        On Error Resume Next
        ' Close raises FormClosing, which handles any unsaved changes.
        Me.Close()
    End Sub

#Region " Clear Button Processing "

    Private Sub tsbClear_Click(sender As Object, e As EventArgs) Handles tsbClear.Click, tsmClear.Click
        On Error Resume Next
        If __mode <> DATA_FORM_MODE.DATAMODEADD Then Exit Sub
        With __bindingSource
            ' Replaces the data of the BindingSource handed to ShowForm with a new creation DTO.
            ' ResetBindings(False) makes bound controls reread their values without a schema
            ' change.
            .DataSource = New TELTANORNetRestClients.DTO.HRSPay.HrwfAssociationForCreationDto
            .ResetBindings(False)
        End With
        ' The fields are not bound to the record, so they are set back here as a new form shows
        ' them: the first function, no type or id, and GLOBAL flags.
        cboFunctions.SelectedIndex = 0
        cboTypes.SelectedIndex = -1
        cboId.DataSource = Nothing
        cmbSuperUser.SelectedIndex = 0
        cmbDisplayChangeLog.SelectedIndex = 0
        cmbChangeAuthority.SelectedIndex = 0
        cmbDeleteAuthority.SelectedIndex = 0
        cboFunctions.Focus()
    End Sub

    ''' <summary>
    ''' Rebinds cboId to the lookup table for the selected type, whether the user picked it or
    ''' DisplayData set it. It then tries to reselect the current record's id and shows the user
    ''' flags only for the User type. Nothing happens while no type is selected, and any error is
    ''' swallowed.
    ''' </summary>
    Private Sub cboTypes_SelectedValueChanged(sender As Object, e As EventArgs) Handles cboTypes.SelectedValueChanged
        With cboTypes
            If Not .SelectedValue Is Nothing Then
                Try
                    Dim associationTypeInfo As IAssociationTypeInfo

                    'reset datasource to force the reload of the datasource and the refresh of the combobox
                    With cboId
                        .DataSource = Nothing
                        ' A code outside the six cases leaves cboId with no DataSource.
                        Select Case cboTypes.SelectedValue.ToString
                            Case "USER"
                                .DataSource = _dtUsers
                            Case "GROUP"
                                .DataSource = _dtGroups
                            Case "NODE"
                                .DataSource = _dtNodes
                            Case "QUEUE"
                                .DataSource = _dtQueues
                            Case "ROUTE"
                                .DataSource = _dtRoutes
                            Case "RULE"
                                .DataSource = _dtRules
                        End Select

                        .DisplayMember = "Description"
                        .ValueMember = "Value"

                        Try
                            ' If Current cannot be cast to HrwfAssociationDto, the cast throws.
                            ' The inner Catch then skips the reselect without stopping the rest of
                            ' the handler.
                            Dim hold As TELTANORNetRestClients.DTO.HRSPay.HrwfAssociationDto = CType(__bindingSource.Current, TELTANORNetRestClients.DTO.HRSPay.HrwfAssociationDto)
                            If hold.AssociationId IsNot Nothing Then
                                .SelectedValue = hold.AssociationId
                            End If
                        Catch ex As Exception
                        End Try
                    End With

                    ' SelectedItem is an AssociationTypeInfo entry, because cboTypes is bound to
                    ' AssociationTypeList.
                    associationTypeInfo = CType(.SelectedItem, IAssociationTypeInfo)
                    ShowHideUserFlags(associationTypeInfo.AssociationTypeDisplay.Contains("UserId"))
                Catch ex As Exception
                End Try
            End If
        End With
    End Sub

    ''' <summary>
    ''' Copies the current record into the unbound combos. Setting cboTypes.SelectedValue raises
    ''' SelectedValueChanged only when the type differs, so cboId is rebound here as well to cover
    ''' an unchanged type. Any exception ends the method at that point, leaving the later combos as
    ''' they were.
    ''' </summary>
    Private Sub DisplayData()
        Try
            Dim hold As TELTANORNetRestClients.DTO.HRSPay.HrwfAssociationDto = CType(__bindingSource.Current, TELTANORNetRestClients.DTO.HRSPay.HrwfAssociationDto)

            If Not hold.FunctionId Is Nothing Then
                cboFunctions.SelectedValue = hold.FunctionId
            End If

            cboTypes.SelectedValue = hold.AssociationType

            'reset datasource to force the reload of the datasource and the refresh of the combobox
            With cboId
                .DataSource = Nothing
                Select Case cboTypes.SelectedValue.ToString
                    Case "USER"
                        .DataSource = _dtUsers
                    Case "GROUP"
                        .DataSource = _dtGroups
                    Case "NODE"
                        .DataSource = _dtNodes
                    Case "QUEUE"
                        .DataSource = _dtQueues
                    Case "ROUTE"
                        .DataSource = _dtRoutes
                    Case "RULE"
                        .DataSource = _dtRules
                End Select

                .DisplayMember = "Description"
                .ValueMember = "Value"

                ' Selects the row whose Value equals the stored id.
                .SelectedValue = hold.AssociationId
            End With

            ' Stored flag values map directly onto UserFlagList: " " selects GLOBAL, "Y" selects
            ' Yes and "N" selects No.
            cmbSuperUser.SelectedValue = hold.MiscFlag01
            cmbDisplayChangeLog.SelectedValue = hold.MiscFlag02
            cmbChangeAuthority.SelectedValue = hold.MiscFlag03
            cmbDeleteAuthority.SelectedValue = hold.MiscFlag04

        Catch ex As Exception
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' No key fields are set on the update DTO; SaveData sends function, type and id in the request
    ''' path.
    ''' </summary>
    Private Function MapRecordToUpdateDTO(holdRec As TELTANORNetRestClients.DTO.HRSPay.HrwfAssociationDto) As TELTANORNetRestClients.DTO.HRSPay.HrwfAssociationForUpdateDto
        ' Copies all ten flags and Rfu unchanged. SaveData then sets flags 01 to 04 from the combos.
        Return New TELTANORNetRestClients.DTO.HRSPay.HrwfAssociationForUpdateDto With {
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
            .Rfu = holdRec.Rfu
        }
    End Function

#End Region

End Class
