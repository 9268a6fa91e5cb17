' Shows and edits function records from the main window's binding source, in inspect, change or
' add mode taken from the main window's program mode. ShowForm builds the form, sets the mode,
' binds the controls and shows it, and the mode must be set first because it decides which source
' each control binds to. In change mode the fields are bound to an update DTO copied from the
' current record, so edits stay off the list until SaveData sends them and the main grid is
' refreshed. In add mode the fields edit the creation DTO that the list source is expected to
' hold. Change events on the two sources set a dirty flag, which __ignoreDataChanges suppresses
' during saves and teardown; navigation, peer selection and closing offer to save while it is set.
Option Explicit On
Imports TELTANORSystem
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORNetRestClients.DTO.HRSPay
Imports TELTANORNetRestClients
Imports TELTANORNetRestClients.Base

''' <summary>
''' Data form collects entry of unique system names and codes from input. 
''' The data is used throughout the HRSPprogram to distinguish between the type 
''' of position and helps spell out the different types of functions available in various databases.
''' </summary>
Public Class frmFunctionData
    ''' <summary>
    ''' Stays Inspect until SetFormMode runs; BindData and most handlers branch on it, so
    ''' SetFormMode must run before BindData.
    ''' </summary>
    Private __mode As DATA_FORM_MODE = DATA_FORM_MODE.Inspect
    ''' <summary>
    ''' Created in InitUI from the constructor; SetFormMode and DisplayStatus use it, so both rely
    ''' on the constructor having reached SetUpStatusStrips.
    ''' </summary>
    Private __ssManager As TELTANORStatusStripManager


    ''' <summary>
    ''' The main window's list source, shared with cboPeers; in add mode its DataSource is expected
    ''' to be a creation DTO, which SaveData reads and the Clear command replaces.
    ''' </summary>
    Private WithEvents __bindingSource As BindingSource
    ''' <summary>
    ''' Set up only in change mode: holds an update DTO copied from the current record, so edits to
    ''' the bound fields do not touch the list record until saved.
    ''' </summary>
    Private WithEvents __updateBindingSource As BindingSource

    ''' <summary>
    ''' Set by the CurrentItemChanged handlers and cleared after a successful save or when a new
    ''' record is loaded; navigation, peer selection and closing prompt while it is True.
    ''' </summary>
    Private __isDirty As Boolean
    ''' <summary>
    ''' While True, binding change events do not set __isDirty; saving and closing set it so their
    ''' own binding updates are not taken as user edits.
    ''' </summary>
    Private __ignoreDataChanges As Boolean
    ''' <summary>
    ''' Passed to the main window when the form closes.
    ''' </summary>
    Private __refreshMainGridOnClose As Boolean = False

    '---------------------------
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Errors while setting up icons, toolbar, status strip or the type list are passed over so
        ' the form is still built; SetFormMode then depends on the status strip manager having
        ' been created.
        On Error Resume Next
        InitUI()
    End Sub


    ''' <summary>
    ''' The form keeps the caller's BindingSource object itself, not a copy, so navigating here
    ''' moves the main window's current record.
    ''' </summary>
    Public Shared Sub ShowForm(bindingSource As BindingSource)
        ' A failure before Show leaves the form unshown; it is reported and the main window is
        ' released.
        Dim frm As frmFunctionData = Nothing
        Try
            frm = New frmFunctionData()
            ' The mode is set before BindData because BindData chooses each control's binding
            ' target by __mode.
            frm.SetFormMode()
            frm.__bindingSource = bindingSource
            frm.BindData()
            frm.Show()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            ' The form that failed lets go of the main window's records and is released.
            If frm IsNot Nothing Then
                frm.__bindingSource = Nothing
                frm.Dispose()
            End If
            _mainForm.DataFormClosed("Functions", False)
        End Try
    End Sub


    ''' <summary>
    ''' Maps the main window's program mode to this form's mode and sets which commands and fields
    ''' are usable; save commands are switched on only with global write access.
    ''' </summary>
    Private Sub SetFormMode()
        Select Case _mainForm.ProgMode
            Case Program_Modes.Inspect
                __mode = DATA_FORM_MODE.Inspect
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
                ToggleDataControlEdit(editable:=False)
                cmbType.Editable = False
            Case Program_Modes.Change
                __mode = DATA_FORM_MODE.Change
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
                ToggleDataControlEdit(editable:=True)
                txtId.Editable = False
                cmbType.Editable = True
                cmbType.Focus()
            Case Program_Modes.AddNew, Program_Modes.AddFrom
                __mode = DATA_FORM_MODE.Add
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
                ToggleDataControlEdit(editable:=True)
                cmbType.Editable = True
                txtId.Focus()
        End Select

        ' cboPeers moves through the shared list, so it is switched off and dropped from the tab
        ' order while adding.
        cboPeers.Enabled = (__mode <> DATA_FORM_MODE.Add)
        cboPeers.TabStop = cboPeers.Enabled

        ' hasPeers is True only outside Inspect and Change, that is in add mode: then record
        ' navigation is off and Clear is on, and in Inspect and Change the reverse. This overrides
        ' the Clear settings made in the Add branch above.
        Dim hasPeers = (__mode <> DATA_FORM_MODE.Inspect AndAlso __mode <> DATA_FORM_MODE.Change)
        EnableDisableNavigation(Not hasPeers)
        tsbClear.Enabled = hasPeers
        tsmClear.Enabled = hasPeers

        ' A read-only Id box, as in inspect and change mode, is skipped when tabbing.
        txtId.TabStop = txtId.Editable

        ' __ssManager must already exist here; InitUI creates it in the constructor.
        __ssManager.setDataAccessMode(__mode)
    End Sub

    ''' <summary>
    ''' Switches the toolbar and menu copies of the four navigation commands together.
    ''' </summary>
    Private Sub EnableDisableNavigation(enable As Boolean)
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

    ''' <summary>
    ''' Affects only TELTANORTextBox controls placed directly in grpMain; cmbType and txtId are set
    ''' separately by SetFormMode.
    ''' </summary>
    Private Sub ToggleDataControlEdit(editable As Boolean)
        grpMain.Controls.OfType(Of TELTANORTextBox)().ToList().ForEach(
            Sub(t)
                t.Editable = editable
            End Sub)
    End Sub

    Private Sub BindData()
        Try
            ' Inspect and change modes fill the peer list from the same source, so picking an
            ' entry moves the current record that every other binding follows.
            If __mode <> DATA_FORM_MODE.Add Then
                With cboPeers
                    .DataSource = __bindingSource
                    .DisplayMember = "FunctionId"
                End With
            End If

            ' Inspect and add modes bind each field straight to the list source, so in add mode
            ' typing writes into the creation DTO it holds.
            If __mode <> DATA_FORM_MODE.Change Then
                txtId.DataBindings.Add(New Binding("Text", __bindingSource, "FunctionId", True))
                cmbType.DataBindings.Add(New Binding("SelectedValue", __bindingSource, "FunctionType", True))
                txtName.DataBindings.Add(New Binding("Text", __bindingSource, "Name", True))
                txtNameAbbr.DataBindings.Add(New Binding("Text", __bindingSource, "NameAbbr", True))

                txtFlag1.DataBindings.Add(New Binding("Text", __bindingSource, "MiscFlag01", True))
                txtFlag2.DataBindings.Add(New Binding("Text", __bindingSource, "MiscFlag02", True))
                txtFlag3.DataBindings.Add(New Binding("Text", __bindingSource, "MiscFlag03", True))
                txtFlag4.DataBindings.Add(New Binding("Text", __bindingSource, "MiscFlag04", True))
                txtFlag5.DataBindings.Add(New Binding("Text", __bindingSource, "MiscFlag05", True))
                txtFlag6.DataBindings.Add(New Binding("Text", __bindingSource, "MiscFlag06", True))
                txtFlag7.DataBindings.Add(New Binding("Text", __bindingSource, "MiscFlag07", True))
                txtFlag8.DataBindings.Add(New Binding("Text", __bindingSource, "MiscFlag08", True))
                txtFlag9.DataBindings.Add(New Binding("Text", __bindingSource, "MiscFlag09", True))
                txtFlag10.DataBindings.Add(New Binding("Text", __bindingSource, "MiscFlag10", True))
            Else
                ' Change mode keeps Id bound to the list record and binds the other fields to a
                ' copy, so an unsaved edit leaves the list record as it was;
                ' __bindingSource_CurrentChanged rebuilds this copy on each record change.
                Dim currentFunction As HrwfFunctionDto = __bindingSource.Current
                Dim updateData As New HrwfFunctionForUpdateDto With {
                        .FunctionType = currentFunction.FunctionType,
                        .Name = currentFunction.Name,
                        .NameAbbr = currentFunction.NameAbbr,
                        .MiscFlag01 = currentFunction.MiscFlag01,
                        .MiscFlag02 = currentFunction.MiscFlag02,
                        .MiscFlag03 = currentFunction.MiscFlag03,
                        .MiscFlag04 = currentFunction.MiscFlag04,
                        .MiscFlag05 = currentFunction.MiscFlag05,
                        .MiscFlag06 = currentFunction.MiscFlag06,
                        .MiscFlag07 = currentFunction.MiscFlag07,
                        .MiscFlag08 = currentFunction.MiscFlag08,
                        .MiscFlag09 = currentFunction.MiscFlag09,
                        .MiscFlag10 = currentFunction.MiscFlag10
                    }
                ' Assigning the WithEvents field attaches
                ' __updateBindingSource_CurrentItemChanged, which tracks edits made to the copy.
                __updateBindingSource = New BindingSource With {
                    .DataSource = updateData
                }
                txtId.DataBindings.Add(New Binding("Text", __bindingSource, "FunctionId", True))
                cmbType.DataBindings.Add(New Binding("SelectedValue", __updateBindingSource, "FunctionType", True))
                txtName.DataBindings.Add(New Binding("Text", __updateBindingSource, "Name", True))
                txtNameAbbr.DataBindings.Add(New Binding("Text", __updateBindingSource, "NameAbbr", True))
                txtFlag1.DataBindings.Add(New Binding("Text", __updateBindingSource, "MiscFlag01", True))
                txtFlag2.DataBindings.Add(New Binding("Text", __updateBindingSource, "MiscFlag02", True))
                txtFlag3.DataBindings.Add(New Binding("Text", __updateBindingSource, "MiscFlag03", True))
                txtFlag4.DataBindings.Add(New Binding("Text", __updateBindingSource, "MiscFlag04", True))
                txtFlag5.DataBindings.Add(New Binding("Text", __updateBindingSource, "MiscFlag05", True))
                txtFlag6.DataBindings.Add(New Binding("Text", __updateBindingSource, "MiscFlag06", True))
                txtFlag7.DataBindings.Add(New Binding("Text", __updateBindingSource, "MiscFlag07", True))
                txtFlag8.DataBindings.Add(New Binding("Text", __updateBindingSource, "MiscFlag08", True))
                txtFlag9.DataBindings.Add(New Binding("Text", __updateBindingSource, "MiscFlag09", True))
                txtFlag10.DataBindings.Add(New Binding("Text", __updateBindingSource, "MiscFlag10", True))
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Reads the whole function list for the logon district from the web API and checks the form
    ''' against it; returns False with a status message at the first broken rule or on any
    ''' exception.
    ''' </summary>
    Private Function ValidateData() As Boolean
        Dim isValid = False
        Try
            Dim errorMsg As String = ""
            Dim functions As List(Of HrwfFunctionDto) = Nothing
            Dim api As New WebApiSyncCalls(Of HrwfFunctionDto)
            api.GetListOfRecords($"/hrwffunctions/{GetLogonDistrict()}", functions, errorMsg)
            ' Without the list the uniqueness checks below cannot run, so a missing list blocks
            ' the save even when no error text came back.
            If functions Is Nothing Then
                DisplayStatus(If(String.IsNullOrWhiteSpace(errorMsg), "Error reading function list", errorMsg))
                Return False
            End If
            If String.IsNullOrWhiteSpace(txtId.Text) Then
                DisplayStatus("Id is required")
                txtId.Focus()
                Return False
            End If
            ' Ids are compared with trailing blanks removed on both sides, so "A1  " matches "A1",
            ' while leading blanks still count.
            Dim id As String = txtId.Text.TrimEnd()
            ' Only a new record needs a free Id; in change mode the record's own Id is already on
            ' file.
            If __mode = DATA_FORM_MODE.Add Then
                If (From c In functions
                    Where c.FunctionId.TrimEnd() = id).ToList().Count > 0 Then
                    DisplayStatus("Id already on file.")
                    cmbType.Focus()
                    Return False
                End If
            End If
            ' A type may belong to one record only, and the record with the same Id is skipped so
            ' it can keep its own type. With A of type T1 and B of type T2, saving A as T2 meets B
            ' and is rejected, while saving A as T1 passes. The blank type skips the check, and a
            ' missing SelectedValue raises an exception that the Catch reports.
            Dim ftype As String = cmbType.SelectedValue.ToString().TrimEnd()
            If ftype.Trim <> "" Then
                For Each c As HrwfFunctionDto In functions
                    If c.FunctionId.TrimEnd() = id.TrimEnd() Then
                        Continue For
                    End If
                    If c.FunctionType.TrimEnd() = ftype.TrimEnd() Then
                        DisplayStatus("A record already exist for this type")
                        cmbType.Focus()
                        Return False
                    End If
                Next
            End If
            isValid = True
        Catch ex As Exception
            DisplayStatus(ex.Message)
        End Try
        Return isValid
    End Function

    ''' <summary>
    ''' Saves by mode: add posts the creation DTO, change puts the update copy to the record's Id,
    ''' and inspect falls through and returns False. True comes back only after the web API call
    ''' succeeds, which also refreshes the main grid and clears __isDirty.
    ''' </summary>
    Private Function SaveData() As Boolean
        Dim isSuccessful = False
        ' Changes raised while saving are not counted as edits. The click handlers then set
        ' __ignoreDataChanges to False, so edit tracking resumes after the save.
        __ignoreDataChanges = True
        ' Validating the controls commits the value still held in the focused control;
        ' EndEdit below does not do that on every runtime.
        ValidateChildren()

        If __mode = DATA_FORM_MODE.Add Then
            ' EndEdit ends the edit of the record before validation and before the DTO is sent.
            __bindingSource.EndEdit()
            If Not ValidateData() Then
                Return isSuccessful
            End If

            'Creating
            Dim createData As HrwfFunctionForCreationDto = TryCast(__bindingSource.DataSource, HrwfFunctionForCreationDto)
            If createData Is Nothing Then
                DisplayStatus("Error setting up data to add")
                Return isSuccessful
            End If

            DisplayStatus("Saving...")

            Dim errorMsg As String = ""
            Dim createdEntry As HrwfFunctionDto = Nothing
            Dim api As New WebApiSyncCalls(Of HrwfFunctionDto)

            ' A successful call that returns no created record still counts as saved; only the
            ' status text differs.
            If api.AddSingleRecord($"/hrwffunctions/{GetLogonDistrict()}", createdEntry, errorMsg, createData) Then
                If createdEntry IsNot Nothing Then
                    DisplayStatus("Added record with Id: " & createdEntry.FunctionId)
                Else
                    DisplayStatus("Error adding record")
                End If
                booUpdateRefresh = True
                _mainForm.cmdRefreshGrid()
                __isDirty = False
                isSuccessful = True

            Else
                DisplayStatus(errorMsg)
                isSuccessful = False
            End If

        ElseIf __mode = DATA_FORM_MODE.Change Then
            ' Ends the edit on the copy rather than the list source, since in change mode the
            ' editable fields are bound to the copy.
            __updateBindingSource.EndEdit()
            If Not ValidateData() Then
                Return isSuccessful
            End If

            'Updating
            Dim updateData As HrwfFunctionForUpdateDto = TryCast(__updateBindingSource.DataSource, HrwfFunctionForUpdateDto)
            If updateData Is Nothing Then
                DisplayStatus("Error setting up data to update")
                Return isSuccessful
            End If
            DisplayStatus("Saving...")
            Dim errorMsg As String = ""
            Dim updatedRecord As HrwfFunctionDto = Nothing
            Dim api As New WebApiSyncCalls(Of HrwfFunctionDto)
            ' The Id, trimmed at both ends, goes in the route, while only the editable fields
            ' travel in the update DTO.
            If api.UpDateSingleRecord($"/hrwffunctions/{GetLogonDistrict()}/{Trim(txtId.Text)}", updatedRecord, errorMsg, updateData) Then
                booUpdateRefresh = True
                _mainForm.cmdRefreshGrid()
                DisplayStatus("Updated record with Id: " & updatedRecord.FunctionId)
                __ignoreDataChanges = True
                __isDirty = False
                isSuccessful = True
            Else
                DisplayStatus(errorMsg)
                isSuccessful = False
            End If
        End If

        Return isSuccessful
    End Function

    ''' <summary>
    ''' Decides whether a navigation command may move the record; only change mode can prompt here,
    ''' and every other mode returns True.
    ''' </summary>
    Private Function ShouldNavigate() As Boolean
        Dim shouldNav As Boolean = True
        If __mode = DATA_FORM_MODE.Change Then
            ' Pushes any pending edit on the copy through before __isDirty is read.
            __updateBindingSource.EndEdit()

            If __isDirty Then

                ' OkCancel (1) Or AbortRetryIgnore (2) gives 3, the YesNoCancel style, so the box
                ' offers Yes, No and Cancel: Yes moves only if the save succeeds, No drops the
                ' edits and moves, Cancel stays.
                Dim response = MsgBox("You have unsaved changes on this screen. Do you want to save them?", CType((MsgBoxStyle.OkCancel Or MsgBoxStyle.AbortRetryIgnore) Or MsgBoxStyle.Question, MsgBoxStyle), "Save Dialog")

                If response = MsgBoxResult.No Then
                    shouldNav = True
                ElseIf response = MsgBoxResult.Yes Then
                    shouldNav = SaveData()
                Else
                    shouldNav = False
                End If
            Else
                shouldNav = True
            End If
        End If
        Return shouldNav
    End Function

    Private Sub DisplayStatus(msg As String)
        __ssManager.setStatusMessage(msg)
    End Sub

    ''' <summary>
    ''' Runs from the constructor, before the mode is known; SetUpStatusStrips must run here because
    ''' SetFormMode later uses __ssManager.
    ''' </summary>
    Private Sub InitUI()
        SetupMenuIcons()
        SetupToolbar()
        SetUpStatusStrips()
        LoadHardcodedDropdowns()
    End Sub


    ''' <summary>
    ''' Fills cmbType from a fixed key and description table whose first row has an empty key, so
    ''' the box can start with no type, which ValidateData treats as nothing to check.
    ''' </summary>
    Private Sub LoadHardcodedDropdowns()
        Dim funcData = New DataTable
        With funcData
            .Clear()
            .Columns.Add("Key", Type.GetType("System.String"))
            .Columns.Add("Description", Type.GetType("System.String"))
            Dim row As DataRow
            row = funcData.NewRow
            row("Key") = ""
            row("Description") = ""
            funcData.Rows.Add(row)
            row = funcData.NewRow
            row("Key") = "001001"
            row("Description") = "HR Requisition Module/Request New Position (001-001)"
            funcData.Rows.Add(row)
            row = funcData.NewRow
            row("Key") = "001002"
            row("Description") = "HR Requisition Module/Replacement (001-002)"
            funcData.Rows.Add(row)
            row = funcData.NewRow
            row("Key") = "001003"
            row("Description") = "HR Requisition Module/Extra Time (001-003)"
            funcData.Rows.Add(row)
            row = funcData.NewRow
            row("Key") = "000001"
            row("Description") = "Document Delivery (000-001)"
            funcData.Rows.Add(row)
            row = funcData.NewRow
            row("Key") = "000002"
            row("Description") = "Notification (000-002)"
            funcData.Rows.Add(row)
            row = funcData.NewRow
            row("Key") = "000003"
            row("Description") = "Task Completion (000-003)"
            funcData.Rows.Add(row)
        End With
        With cmbType
            .Clear()
            .DataSource = funcData
            .ValueMember = "Key"
            .DisplayMember = "Description"
            Try
                .SelectedValue = ""
            Catch ex As Exception
            End Try

        End With
    End Sub


    ''' <summary>
    ''' Menu and toolbar copies of a command use the same icon name, so both show the same image.
    ''' </summary>
    Private Sub SetupMenuIcons()
        Icon = TELTANORGlobal.GetTELTANORIcon("icoTOOLS24")

        tsmSave.ToolTipText = "Save"
        tsmSave.Image = CType(TELTANORGlobal.GetTELTANORIcon("icoDISJ24").ToBitmap(), Image)

        tsmSaveClose.ToolTipText = "Save and Close"
        tsmSaveClose.Image = CType(TELTANORGlobal.GetTELTANORIcon("icoFOLDERANDDISK24").ToBitmap(), Image)

        tsmPrint.ToolTipText = "Print this Form"
        tsmPrint.Image = CType(TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap(), Image)

        tsmClose.ToolTipText = "Close this Form"
        tsmClose.Image = CType(TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap(), Image)

        tsmFirst.Image = CType(TELTANORGlobal.GetTELTANORIcon("icoSTART24").ToBitmap(), Image)
        tsmNext.Image = CType(TELTANORGlobal.GetTELTANORIcon("icoNEXT24").ToBitmap(), Image)
        tsmPrevious.Image = CType(TELTANORGlobal.GetTELTANORIcon("icoPREVIOUS24").ToBitmap(), Image)
        tsmLast.Image = CType(TELTANORGlobal.GetTELTANORIcon("icoLAST24").ToBitmap(), Image)

        tsmClear.ToolTipText = "Clear Fields [F4]"
        tsmClear.Image = CType(TELTANORGlobal.GetTELTANORIcon("icoERASE24").ToBitmap(), Image)
    End Sub

    Private Sub SetupToolbar()
        tsbSave.ToolTipText = "Save [F9]"
        tsbSave.Image = CType(TELTANORGlobal.GetTELTANORIcon("icoDISJ24").ToBitmap(), Image)

        tsbClose.ToolTipText = "Close [F12]"
        tsbClose.Image = CType(TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap(), Image)

        tsbSaveClose.ToolTipText = "Save and Close [Ctrl + F9]"
        tsbSaveClose.Image = CType(TELTANORGlobal.GetTELTANORIcon("icoFOLDERANDDISK24").ToBitmap(), Image)

        tsbPrintForm.ToolTipText = "Print this Form [F11]"
        tsbPrintForm.Image = CType(TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap(), Image)

        tsbFirst.ToolTipText = "First Route [Shift + F5]"
        tsbFirst.Image = CType(TELTANORGlobal.GetTELTANORIcon("icoSTART24").ToBitmap(), Image)

        tsbNext.ToolTipText = "Next Route [F6]"
        tsbNext.Image = CType(TELTANORGlobal.GetTELTANORIcon("icoNEXT24").ToBitmap(), Image)

        tsbPrevious.ToolTipText = "Previous Route [F5]"
        tsbPrevious.Image = CType(TELTANORGlobal.GetTELTANORIcon("icoPREVIOUS24").ToBitmap(), Image)

        tsbLast.ToolTipText = "Last Route [Shift + F6]"
        tsbLast.Image = CType(TELTANORGlobal.GetTELTANORIcon("icoLAST24").ToBitmap(), Image)

        tsbClear.ToolTipText = "Clear Fields [F4]"
        tsbClear.Image = CType(TELTANORGlobal.GetTELTANORIcon("icoERASE24").ToBitmap(), Image)
    End Sub

    ''' <summary>
    ''' The strip starts in Change access mode; SetFormMode later passes the form's actual mode to
    ''' setDataAccessMode.
    ''' </summary>
    Private Sub SetUpStatusStrips()
        __ssManager = New TELTANORStatusStripManager(Me)
        __ssManager.SetUpStatusStrips(
            True, True, True,
            False, True, True,
            True, True, True,
            TELTANORStatusStripMode.Value, DATA_FORM_MODE.Change)
    End Sub

#Region "Toolbar and Menu Handling"

    ''' <summary>
    ''' Save commands are switched off during the synchronous save so a second click cannot start
    ''' another, then switched back on whatever the result.
    ''' </summary>
    Private Sub tsbSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbSave.Click, tsmSave.Click
        tsbSave.Enabled = False
        tsmSave.Enabled = False
        tsmSaveClose.Enabled = False
        tsbSaveClose.Enabled = False

        SaveData()
        ' Edit tracking resumes here, whether or not the save succeeded.
        __ignoreDataChanges = False

        tsbSave.Enabled = True
        tsmSave.Enabled = True
        tsmSaveClose.Enabled = True
        tsbSaveClose.Enabled = True
    End Sub

    ''' <summary>
    ''' Closes only when __isDirty ends False, after a successful save or when there were no edits;
    ''' a failed save of changed data keeps the form open with its status message.
    ''' </summary>
    Private Sub tsbSaveClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbSaveClose.Click, tsmSaveClose.Click
        SaveData()
        __ignoreDataChanges = False
        If Not __isDirty Then _
            Close()
    End Sub

    ''' <summary>
    ''' Each navigation command passes through ShouldNavigate first; the move changes Current and so
    ''' raises __bindingSource_CurrentChanged.
    ''' </summary>
    Private Sub tsbFirst_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbFirst.Click, tsmFirst.Click
        If ShouldNavigate() Then
            __bindingSource.MoveFirst()
        End If
    End Sub

    Private Sub tsbPrevious_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbPrevious.Click, tsmPrevious.Click
        If ShouldNavigate() Then
            __bindingSource.MovePrevious()
        End If
    End Sub

    Private Sub tsbNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbNext.Click, tsmNext.Click
        If ShouldNavigate() Then
            __bindingSource.MoveNext()
        End If
    End Sub

    Private Sub tsbLast_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbLast.Click, tsmLast.Click
        If ShouldNavigate() Then
            __bindingSource.MoveLast()
        End If
    End Sub

    ''' <summary>
    ''' Printing errors are passed over.
    ''' </summary>
    Private Sub tsbPrintForm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbPrintForm.Click, tsmPrint.Click
        On Error Resume Next
        TELTANORFormPrinter.PrintForm(Me, True, True)
    End Sub

    Private Sub tsbClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbClose.Click, tsmClose.Click
        On Error Resume Next
        Close()
    End Sub

    ''' <summary>
    ''' Yes cancels this close and runs Save and Close, which calls Close again once the save clears
    ''' __isDirty; No lets the close go on without saving; Cancel keeps the form open.
    ''' </summary>
    Private Sub frmHrwfFunctionData_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If __isDirty Then
            Dim response = MsgBox("You have unsaved changes on this screen. Do you want to save them before closing?", CType((MsgBoxStyle.OkCancel Or MsgBoxStyle.AbortRetryIgnore) Or MsgBoxStyle.Question, MsgBoxStyle), "Save Dialog")
            e.Cancel = response <> MsgBoxResult.No
            If response = MsgBoxResult.Yes Then
                tsbSaveClose_Click(sender, EventArgs.Empty)
            End If
        End If
        ' Teardown runs with __ignoreDataChanges True so detaching the sources marks nothing
        ' dirty, and the main window is told only after the form is hidden.
        If Not e.Cancel Then
            Try
                __ignoreDataChanges = True
                __bindingSource = Nothing
                __updateBindingSource = Nothing
                cboPeers.DataSource = Nothing
            Catch ex As Exception
            End Try
            Me.Hide()
            _mainForm.DataFormClosed("Functions", __refreshMainGridOnClose)
        End If
    End Sub

    ''' <summary>
    ''' Add mode tracks edits on the list source because its fields are bound there; change mode
    ''' tracks the copy instead.
    ''' </summary>
    Private Sub __bindingSource_CurrentItemChanged(sender As Object, e As EventArgs) Handles __bindingSource.CurrentItemChanged
        If __mode = DATA_FORM_MODE.Add Then
            If Not __ignoreDataChanges Then _
                __isDirty = True
        End If
    End Sub

    Private Sub __bindingSource_CurrentChanged(sender As Object, e As EventArgs) Handles __bindingSource.CurrentChanged
        ' A list left empty, as by a refresh that failed, has no record to show.
        If __bindingSource.Current Is Nothing Then Exit Sub
        ' Each record change in change mode rebuilds the update copy from the new current record,
        ' so the fields show that record and earlier unsaved edits are dropped.
        If __mode = DATA_FORM_MODE.Change Then
            DisplayStatus(String.Empty)
            Dim updateData As HrwfFunctionForUpdateDto
            ' Only an item of exactly type HrwfFunctionDto is copied; any other type leaves the
            ' previous copy in place.
            If __bindingSource.Current.[GetType]() Is GetType(HrwfFunctionDto) Then
                Dim currentFunction As HrwfFunctionDto = __bindingSource.Current
                updateData = New HrwfFunctionForUpdateDto With {
                        .FunctionType = currentFunction.FunctionType,
                        .Name = currentFunction.Name,
                        .NameAbbr = currentFunction.NameAbbr,
                        .MiscFlag01 = currentFunction.MiscFlag01,
                        .MiscFlag02 = currentFunction.MiscFlag02,
                        .MiscFlag03 = currentFunction.MiscFlag03,
                        .MiscFlag04 = currentFunction.MiscFlag04,
                        .MiscFlag05 = currentFunction.MiscFlag05,
                        .MiscFlag06 = currentFunction.MiscFlag06,
                        .MiscFlag07 = currentFunction.MiscFlag07,
                        .MiscFlag08 = currentFunction.MiscFlag08,
                        .MiscFlag09 = currentFunction.MiscFlag09,
                        .MiscFlag10 = currentFunction.MiscFlag10
                    }
                ' Reusing the existing source keeps the controls' bindings, which were made
                ' against that object, and points them at the new copy.
                If __updateBindingSource Is Nothing Then
                    __updateBindingSource = New BindingSource With {
                    .DataSource = updateData
                }
                Else
                    __updateBindingSource.DataSource = updateData
                End If
                ' Cleared after the copy is loaded, so any mark set by swapping the DataSource is
                ' undone.
                __isDirty = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Passes the closing on to the base, and so to the FormClosing handler with its save prompt
    ''' and teardown, only when the user closes the form; other close reasons skip both.
    ''' </summary>
    Protected Overrides Sub OnFormClosing(e As FormClosingEventArgs)
        If e.CloseReason = CloseReason.UserClosing Then
            __ignoreDataChanges = True
            MyBase.OnFormClosing(e)
        End If
    End Sub

    ''' <summary>
    ''' Change-mode edits land on the update copy, so this is where they mark the form dirty.
    ''' </summary>
    Private Sub __updateBindingSource_CurrentItemChanged(sender As Object, e As EventArgs) Handles __updateBindingSource.CurrentItemChanged
        If __mode = DATA_FORM_MODE.Change Then
            If Not __ignoreDataChanges Then
                __isDirty = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' The index cboPeers showed before the latest choice, used to restore the selection when a
    ''' pending save is refused or fails.
    ''' </summary>
    Private __lastSelectedIdx As Integer

    ''' <summary>
    ''' Recorded on entering the box, before the user picks anything.
    ''' </summary>
    Private Sub cboPeers_Enter(sender As Object, e As EventArgs) Handles cboPeers.Enter
        If __mode = DATA_FORM_MODE.Change Then
            __lastSelectedIdx = cboPeers.SelectedIndex
        End If
    End Sub

    ''' <summary>
    ''' Turned off while the code restores the selection so that restore is not handled as a user
    ''' choice.
    ''' </summary>
    Private handleSelectionChange As Boolean = True
    Private Sub cboPeers_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cboPeers.SelectionChangeCommitted
        If handleSelectionChange Then
            If __mode = DATA_FORM_MODE.Change Then
                If __isDirty Then
                    Try
                        ' The same Yes, No and Cancel box as in ShouldNavigate: No or a successful
                        ' save keeps the new choice and records it, while Cancel or a failed save
                        ' restores the earlier index.
                        Dim response = MsgBox("You have unsaved changes on this screen. Do you want to save them?", CType((MsgBoxStyle.OkCancel Or MsgBoxStyle.AbortRetryIgnore) Or MsgBoxStyle.Question, MsgBoxStyle), "Save Dialog")
                        If response = MsgBoxResult.No Then
                            __lastSelectedIdx = cboPeers.SelectedIndex
                        ElseIf response = MsgBoxResult.Yes AndAlso SaveData() Then
                            __lastSelectedIdx = cboPeers.SelectedIndex
                        Else
                            handleSelectionChange = False
                            cboPeers.SelectedIndex = __lastSelectedIdx
                            handleSelectionChange = True

                        End If
                    Catch ex As Exception

                    End Try
                End If
            End If
        End If
    End Sub


#End Region

    ''' <summary>
    ''' Selecting all text on entry lets typing replace the whole value; a sender that is not a
    ''' TextBox is passed over.
    ''' </summary>
    Private Sub txtId_Enter(sender As Object, e As EventArgs) Handles txtId.Enter, txtName.Enter, txtNameAbbr.Enter, txtFlag1.Enter, txtFlag2.Enter, txtFlag3.Enter, txtFlag4.Enter, txtFlag5.Enter, txtFlag6.Enter, txtFlag7.Enter, txtFlag8.Enter, txtFlag9.Enter, txtFlag10.Enter
        On Error Resume Next
        DirectCast(sender, TextBox).SelectAll()

    End Sub

    ''' <summary>
    ''' Only add mode clears: the list source gets a fresh empty creation DTO, which SaveData will
    ''' then post, and ResetBindings(False) redraws the fields from it.
    ''' </summary>
    Private Sub tsbClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbClear.Click, tsmClear.Click
        On Error Resume Next
        If Not __mode = DATA_FORM_MODE.Add Then Return
        With __bindingSource
            .DataSource = New HrwfFunctionForCreationDto
            .ResetBindings(False)
        End With
        txtId.Focus()
    End Sub
End Class
