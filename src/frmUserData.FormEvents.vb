' Opens, sets up and closes the user data form. The ShowForm overload that takes a BindingSource
' builds a new instance, sets its mode, binds it, builds its grids and shows it; Load starts the
' timers and applies settings, and Shown sets the mode again once the form is visible. SetFormMode
' reads the main form's program mode and sets the save and clear controls and field editability
' through ToggleDataControlEdit. Closing stops the timers, calls DoClose when something is dirty,
' saves settings, drops the bindings and reports the close to the main form.
#Region " Imports "

Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations
Imports TELTANORSystem.ConstantsAndStructures

#End Region ' Imports

Partial Friend Class frmUserData
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows the current mode name, as set by SetFormMode.
    ''' </summary>
    Private WithEvents tslMode As System.Windows.Forms.ToolStripStatusLabel

#Region " Properties "

    ''' <summary>
    ''' The caller's records given to ShowForm; it is cleared both on close and when setup fails.
    ''' </summary>
    Private WithEvents __bindingSource As BindingSource
    ''' <summary>
    ''' Released together with __bindingSource when the form closes.
    ''' </summary>
    Private WithEvents __updateBindingSource As BindingSource

#End Region ' Properties

#Region " Form Events "

    Private Sub frmUserData_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

    End Sub
    ''' <summary>
    ''' The timers stop first so they cannot tick during teardown, and the dirty check runs before
    ''' SaveSettings and before any binding is dropped.
    ''' </summary>
    Private Sub frmUserData_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        tmrStatus.Enabled = False
        tmrRotate.Enabled = False

        If IsAnythingDirty() Then
            DoClose(sender)
        End If
        SaveSettings()
        ' Cleared before cboPeers loses its DataSource, so the flag is already off when that list
        ' is emptied.
        _HandleSelection = False
        cboPeers.DataSource = Nothing
        __bindingSource = Nothing
        __updateBindingSource = Nothing
        ' Tells the main form which data form closed, using the key "User".
        _mainForm.DataFormClosed("User")
    End Sub

    Private Sub frmUserData_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        UpdateDateTimeInfo()
        tmrStatus.Enabled = True
        tmrRotate.Enabled = True
        SetupMenuIcons()
        SetupToolbar()

        ApplySettings()

        ' Reset after every setup step, so the form starts clean whatever those steps changed.
        _DirtyFields = False
        _CompletedLoad = True
    End Sub

    ''' <summary>
    ''' Inspect maps to INSPECT and makes everything read-only, Change maps to EDIT, and AddNew or
    ''' AddFrom map to ADD. The save buttons are enabled only with global write access, and in
    ''' Change the mode label is also set only then. Any other program mode leaves the form as it
    ''' is.
    ''' </summary>
    Private Sub SetFormMode()

        Select Case _mainForm.ProgMode
            Case Program_Modes.Inspect
                _MyMode = DATA_FORM_MODE.INSPECT
                tsbSave.Enabled = False
                tsbSaveClose.Enabled = False
                tsmSave.Enabled = False
                tsmSaveClose.Enabled = False
                tslMode.Text = "Inspect"
                Me.ToolStripSeparatorClearBar.Visible = True
                Me.ToolStripSeparatorClearMenu.Visible = True
                Me.tsmClear.Visible = False
                Me.tsmClear.Enabled = False
                Me.tsbClear.Visible = False
                Me.tsbClear.Enabled = False
                ToggleDataControlEdit(False)
                ' set Grid to read only
                tsGrid.Enabled = False
                tsGrid2.Enabled = False

                cboPeers.Editable = True
            Case Program_Modes.Change
                _MyMode = DATA_FORM_MODE.EDIT
                If TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GlobalWriteAccess Then
                    tsbSave.Enabled = True
                    tsbSaveClose.Enabled = True
                    tsmSave.Enabled = True
                    tsmSaveClose.Enabled = True
                    tslMode.Text = "Change"
                End If
                Me.ToolStripSeparatorClearBar.Visible = True
                Me.ToolStripSeparatorClearMenu.Visible = True
                Me.tsmClear.Visible = False
                Me.tsmClear.Enabled = False
                Me.tsbClear.Visible = False
                Me.tsbClear.Enabled = False
                ToggleDataControlEdit(True)
                ' In edit mode the user key stays locked even though ToggleDataControlEdit(True)
                ' has just made it editable.
                Me.cboUser.Editable = False
                Me.qgGroups.AllowAddNew = True
                Me.qgQueues.AllowAddNew = True
                cboPeers.Editable = True
                tsGrid.Enabled = True
                tsGrid2.Enabled = True
                Me.cboNotifyMethod.Focus()
            Case Program_Modes.AddNew, Program_Modes.AddFrom
                _MyMode = DATA_FORM_MODE.ADD
                tslMode.Text = "Add"
                If TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GlobalWriteAccess Then
                    tsbSave.Enabled = True
                    tsmSave.Enabled = True
                    tsbSaveClose.Enabled = True
                    tsmSaveClose.Enabled = True
                End If
                Me.ToolStripSeparatorClearBar.Visible = True
                Me.ToolStripSeparatorClearMenu.Visible = True
                ' Clear is shown only in Add mode, and it starts disabled there.
                Me.tsmClear.Visible = True
                Me.tsmClear.Enabled = False
                Me.tsbClear.Visible = True
                Me.tsbClear.Enabled = False
                ToggleDataControlEdit(True)
                cboPeers.Editable = False
                tsGrid.Enabled = True
                tsGrid2.Enabled = True
                Me.cboUser.Focus()
        End Select

    End Sub
    Private Sub ToggleDataControlEdit(ByVal booEditable As Boolean)

        qdatAbsenceEndDate.Editable = booEditable
        qdatAbsenceEndDate.Enabled = booEditable
        txtNotifyAddress.Editable = booEditable
        chkAbsent.Editable = booEditable
        chkAbsentNotify.Editable = booEditable
        chkChangeReq.Editable = booEditable
        chkChgLog.Editable = booEditable
        chkDeleteReq.Editable = booEditable
        cboNotifyMethod.Editable = booEditable
        ' The super-user box is toggled only for a super user; for anyone else it keeps its
        ' earlier state.
        If _UserSecurity.SuperUser Then
            chkSuperUser.Editable = booEditable
        End If
        cboUser.Editable = booEditable
        chkMaintGroups.Editable = booEditable
        chkMaintNodes.Editable = booEditable
        chkMaintQueues.Editable = booEditable
        chkMaintRoutes.Editable = booEditable
        chkMaintRules.Editable = booEditable
        chkMaintUsers.Editable = booEditable
        Me.qgQueues.Editable = booEditable
        Me.qgGroups.Editable = booEditable
    End Sub
    ''' <summary>
    ''' SetFormMode runs again here because ShowForm called it before the form was visible, when the
    ''' Focus calls it makes could not take effect.
    ''' </summary>
    Private Sub frmUserData_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        Activate()
        SetFormMode()
    End Sub

    ''' <summary>
    ''' The order matters: the mode is set, then the binding source, then the tables, the grid
    ''' formats and the data binding, and only then is the form shown. On any error the partly built
    ''' form releases the records, is disposed, and the main form is told with False.
    ''' </summary>
    Public Sub ShowForm(ByVal bindingSource As BindingSource)
        Dim newForm As frmUserData = Nothing
        Try
            newForm = New frmUserData

            newForm.SetFormMode()
            newForm.__bindingSource = bindingSource
            newForm.BuildDatatables()
            newForm.FormatGrids()
            newForm.BindData()

            newForm.Show()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            ' The form that failed lets go of the main window's records and is released.
            If newForm IsNot Nothing Then
                newForm.__bindingSource = Nothing
                newForm.Dispose()
            End If
            _mainForm.DataFormClosed("User", False)
        End Try
    End Sub

    ''' <summary>
    ''' AddNew clears the user label, disables navigation and the peers list, and shows the form.
    ''' AddFrom also disables navigation and peers but does not call ShowForm here. Every other mode
    ''' only calls FormHolding(True).
    ''' </summary>
    Public Sub ShowForm(ByVal caller As Object, ByVal recordid As String)

        If _mainForm.ProgMode = Program_Modes.AddNew Then
            tslUser.Text = ""
            tslUser.Invalidate()
            tsmNavigation.Enabled = False
            tsbFirst.Enabled = False
            tsbPrevious.Enabled = False
            tsbNext.Enabled = False
            tsbLast.Enabled = False
            cboPeers.Enabled = False
            FormHolding(False)
            ShowForm(caller)
        ElseIf _mainForm.ProgMode = Program_Modes.AddFrom Then
            FormHolding(True)
            tsmNavigation.Enabled = False
            tsbFirst.Enabled = False
            tsbPrevious.Enabled = False
            tsbNext.Enabled = False
            tsbLast.Enabled = False
            cboPeers.Enabled = False

        Else
            FormHolding(True)
        End If
    End Sub

    Public Sub ShowForm(ByVal caller As Object)
        MyBase.Show()
        ' Lets pending window messages run before the load is marked complete.
        System.Windows.Forms.Application.DoEvents()
        _CompletedLoad = True

    End Sub

#End Region ' Form Events

#Region " Object Events "

    ''' <summary>
    ''' Records the last grid and row entered for use elsewhere in the form; in Inspect mode nothing
    ''' is recorded.
    ''' </summary>
    Private Sub qgGroups_RowEnter(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles qgGroups.RowEnter
        If _MyMode = DATA_FORM_MODE.INSPECT Then
            Exit Sub
        End If

        _LastGrid = "qgGroups"
        _LastGridRow = e.RowIndex
    End Sub

#End Region ' Object Events

End Class
