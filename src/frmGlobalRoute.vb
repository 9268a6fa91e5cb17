#Region " Imports Statements "

Imports QSSSystem.Shared
Imports TELTANORSystem.GUI.Controls
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetBase.DataAccess

#End Region

Partial Friend Class frmGlobalRoute

    ''' <summary>
    ''' _oldFunctionValue holds the function whose routes are on screen, so a cancelled switch can
    ''' put the selection back.
    ''' </summary>
    Private _oldFunctionValue As String
    ''' <summary>
    ''' When False, the next SelectedValueChanged is swallowed and the flag returns to True.
    ''' </summary>
    Private _handlecombochange As Boolean = True
#Region " Class Level Variables "

    Dim _MyMode As TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE
    Dim _MyID As String
    Dim _Header As String
    'Since we do not want to run certain events while a form is still loading,
    'declare a variable at the classlevel that will let us know whether a form
    'has completed it's load event.
    Dim _CompletedLoad As Boolean = False
    'Instead of using the dirty property of the data source, we are creating 
    'our own property which lets us do one more step, door knocking before 
    'we run the update routine. We set both, one to see if the source
    'is dirty and one to see if the form is dirty. We also need to declare
    'global record IDs so that we can access whether one should move to
    'another record(s) before updating has completed.
    Dim _SaveClose As Boolean = False
    Dim _IsDirty As Boolean
    Dim _LastGrid As String
    Dim _LastGridRow As Integer

#End Region

#Region " Class Data Tables "
    Private _DTFunctions As New DataTable("_DTFunctions")
    Private _DTRoutesBeg As New DataTable("_DTRoutesBeg")
    Private _DTRoutesEnd As New DataTable("_DTRoutesEnd")
    Private _DTGridBegin As New DataTable("_DTGridBegin")
    Private _DTGridEnd As New DataTable("_DTGridEnd")

#End Region

#Region " Form Events "

    ''' <summary>
    ''' Every close passes here, including the window's own close box, which does not go through
    ''' DoClose's unsaved-changes question.
    ''' </summary>
    Private Sub frmGlobalRoute_FormClosing(ByVal sender As System.Object, _
        ByVal e As System.Windows.Forms.FormClosingEventArgs) _
        Handles Me.FormClosing

        tmrStatus.Enabled = False
        tmrRotate.Enabled = False

        SaveSettings()

        _mainForm.DataFormClosed("GlobalRoutes")

    End Sub

    Private Function SaveData() As Boolean

        Try
            ' Commits an open cell edit into the grid before its values are read. A failure here
            ' is ignored and the save goes ahead.
            ValidateChildren()

        Catch ex As Exception

        End Try

        tmrStatus.Enabled = False
        tmrRotate.Enabled = False

        'Will hold the linenumber of the grid that we are looking
        'at
        Dim Linenumber As Integer
        Dim Success As Boolean = False
        Dim strErrorMessage As String = ""
        Dim rec As TELTANORNetRestClients.DTO.HRSPay.HrwfGlobalRouteDto = Nothing
        Dim VALUES As TELTANORNetRestClients.DTO.HRSPay.HrwfGlobalRouteRecForCreationDto
        Dim beginCount As Integer = 1
        Dim endCount As Integer = 1

        VALUES = New TELTANORNetRestClients.DTO.HRSPay.HrwfGlobalRouteRecForCreationDto

        ' Blank cells are skipped, and that includes the new-row placeholder. SeqNo is renumbered
        ' from the grid's visual order: rows A, blank, B go out as A with SeqNo 1 and B with SeqNo
        ' 2. The Sequence column of the bound table is never read.
        For Linenumber = 0 To qgBegRoutes.RowCount - 1
            If qgBegRoutes(0, Linenumber).Value Is Nothing _
            OrElse qgBegRoutes(0, Linenumber).Value.ToString = "" Then

                Continue For

            End If

            VALUES.GlobalRoutes.Add(New TELTANORNetRestClients.DTO.HRSPay.HrwfGlobalRouteForCreationDto)

            ' The list starts empty here and each kept row is appended just above, so beginCount -
            ' 1 is the index of the item just added.
            With VALUES.GlobalRoutes(beginCount - 1)
                .SeqNo = beginCount.ToString
                .RouteId = qgBegRoutes(0, Linenumber).Value.ToString
                ' These GroupId strings must match the ones GetGlobalRoute switches on, or saved
                ' rows appear in neither grid on the next load.
                .GroupId = "$GLOBAL$BEG"
                .MiscFlag01 = " "
                .MiscFlag02 = " "
                .MiscFlag03 = " "
                .MiscFlag04 = " "
                .MiscFlag05 = " "
                .MiscFlag06 = " "
                .MiscFlag07 = " "
                .MiscFlag08 = " "
                .MiscFlag09 = " "
                .MiscFlag10 = " "
                .Rfu = " "

                beginCount += 1

            End With

        Next

        For Linenumber = 0 To qgEndRoutes.RowCount - 1
            If qgEndRoutes(0, Linenumber).Value Is Nothing _
            OrElse qgEndRoutes(0, Linenumber).Value.ToString = "" Then

                Continue For

            End If

            VALUES.GlobalRoutes.Add(New TELTANORNetRestClients.DTO.HRSPay.HrwfGlobalRouteForCreationDto)

            ' End rows are appended after every begin row, so this index is the begin-row count
            ' plus endCount - 1. After the first loop beginCount is one past the begin rows. With
            ' 3 begin rows it is 4, and the first end row lands at index 4 - 1 + 1 - 1 = 3.
            With VALUES.GlobalRoutes(beginCount - 1 + endCount - 1)
                ' End routes restart their numbering at 1; the GroupId keeps the two sets apart.
                .SeqNo = endCount.ToString
                .RouteId = qgEndRoutes(0, Linenumber).Value.ToString
                .GroupId = "$GLOBAL$END"
                .MiscFlag01 = " "
                .MiscFlag02 = " "
                .MiscFlag03 = " "
                .MiscFlag04 = " "
                .MiscFlag05 = " "
                .MiscFlag06 = " "
                .MiscFlag07 = " "
                .MiscFlag08 = " "
                .MiscFlag09 = " "
                .MiscFlag10 = " "
                .Rfu = " "

                endCount += 1

            End With

        Next

        ' The whole set goes in one call, to the function the grids were loaded and edited for,
        ' which on a function change is no longer the selected one.
        If (New TELTANORNetRestClients.WebApiSyncCalls(Of TELTANORNetRestClients.DTO.HRSPay.HrwfGlobalRouteDto)).AddSingleRecord(Of TELTANORNetRestClients.DTO.HRSPay.HrwfGlobalRouteRecForCreationDto)(
                String.Format("/hrwfglobalroutes/{0}/{1}", GetLogonDistrict, _oldFunctionValue),
                rec,
                strErrorMessage,
                VALUES) Then

            DisplayStatus("Update complete")
            ' _IsDirty is cleared only on success. On failure the service message goes to the
            ' status label and the edits stay marked unsaved.
            _IsDirty = False
            Success = True

        Else

            DisplayStatus(strErrorMessage)
            Success = False

        End If

        Return Success

    End Function

    Private Sub DisplayStatus(msg As String)

        tslRoute.Text = msg

    End Sub

    Private Sub frmGlobalRoute_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        BuildDatatables()

        SetupMenuIcons()

        SetupToolbar()

        ' SetupGrids must follow BuildDatatables. That step and GetRoutes replace _DTGridEnd,
        ' _DTRoutesBeg and _DTRoutesEnd with new tables, and binding earlier would leave the grids
        ' on the discarded ones.
        SetupGrids()

        ' Runs after SetupGrids so the RouteID column, which is added in code, exists when the
        ' saved grid layout is loaded.
        ApplySettings()

        _IsDirty = False

    End Sub

    Private Sub SetFormMode()

        'Configures the record mode that the form will be in. We
        'never allow for Add records to be set to true. Adds take place
        'within the change mode. We set the site usercontrol view
        'as a children into a panel defined on the layout of the
        'form.
        Select Case _MyMode
            Case TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.DFM_INSPECT
                tslMode.Text = "Inspect"
                tsbInspect.Visible = False
                tsmInspect.Visible = False

                tsbInspect.Enabled = False
                tsmInspect.Enabled = False
                ' Change is offered only with GlobalWriteAccess; without it the form stays in
                ' inspect mode.
                If TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GlobalWriteAccess Then
                    tsbChange.Enabled = True
                    tsmChange.Enabled = True
                End If

                tsmSave.Enabled = False
                tsmSaveClose.Enabled = False
                tsbSave.Visible = False
                tsbSaveClose.Visible = False

                tsbSave.Enabled = False
                tsbSaveClose.Visible = False
                tsbSaveClose.Enabled = False

                ToggleDataControlEdit(False)

                ' The row toolbars are off in inspect mode, so the move and remove handlers only
                ' run while editing.
                tsGrid.Enabled = False
                tsGrid2.Enabled = False

            Case TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.DFM_CHANGE

                tslMode.Text = "Change"

                tsbInspect.Enabled = False
                tsmInspect.Enabled = False
                tsbInspect.Visible = False
                tsmInspect.Visible = False
                tsbChange.Enabled = False
                tsmChange.Enabled = False

                If TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GlobalWriteAccess Then
                    tsmSave.Enabled = True
                    tsmSaveClose.Enabled = True
                    tsbSave.Visible = True
                    tsbSaveClose.Visible = True

                    tsbSave.Enabled = True
                    tsbSaveClose.Visible = True
                    tsbSaveClose.Enabled = True

                End If

                ToggleDataControlEdit(True)

                tsGrid.Enabled = True
                tsGrid2.Enabled = True

        End Select

    End Sub

    Private Sub ToggleDataControlEdit(ByVal booEditable As Boolean)

        qgBegRoutes.Editable = booEditable
        ' AllowUserToAddRows adds or drops the new-row placeholder. The move and remove handlers
        ' step around it, and SaveData skips it as blank.
        qgBegRoutes.AllowUserToAddRows = booEditable
        qgBegRoutes.AllowUserToDeleteRows = booEditable

        qgEndRoutes.Editable = booEditable
        qgEndRoutes.AllowUserToAddRows = booEditable
        qgEndRoutes.AllowUserToDeleteRows = booEditable


    End Sub

    Private Sub frmGlobalRoute_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        Me.Activate()
        SetFormMode()

    End Sub

    Private Sub tmrStatus_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrStatus.Tick

        UpdateDateTimeInfo()

    End Sub
    Private Sub tmrRotate_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrRotate.Tick

        tslRoute.Invalidate()

    End Sub
    Private Sub tsmClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmClose.Click

        DoClose()

    End Sub
    Private Sub tsbClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbClose.Click

        DoClose()
    End Sub
    Private Sub tsbSaveClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSaveClose.Click

        ' Set before the save so DoClose closes without asking, and cleared after it.
        _SaveClose = True
        If SaveData() = True Then
            DoClose()
        End If
        _SaveClose = False

    End Sub
    Private Sub tsmSaveClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmSaveClose.Click

        _SaveClose = True
        If SaveData() = True Then
            DoClose()
        End If
        _SaveClose = False

    End Sub
    Private Sub tsbSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSave.Click

        SaveData()

    End Sub
    Private Sub tsbPrintForm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPrintForm.Click

        PrintForm()

    End Sub
    Private Sub tsmPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmPrint.Click

        PrintForm()

    End Sub
    Private Sub tsmSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmSave.Click

        SaveData()

    End Sub

    Private Sub tsbPrintForm_MouseEnter(sender As Object, e As EventArgs) _
    Handles tsmFile.MouseEnter, tsbSave.MouseEnter, tsbSaveClose.MouseEnter, tsbClose.MouseEnter, tsbPrintForm.MouseEnter

        Me.Activate()

    End Sub

    Private Sub qgBegRoutes_CellValueChanged(ByVal sender As Object, _
               ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) _
               Handles qgBegRoutes.CellValueChanged

        ' Any cell change marks the form dirty, including the value swaps done by the move
        ' buttons.
        _IsDirty = True

    End Sub

    Private Sub qgEndRoutes_CellValueChanged(ByVal sender As Object, _
               ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) _
               Handles qgEndRoutes.CellValueChanged

        _IsDirty = True

    End Sub

    Private Sub tsbInspect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbInspect.Click

        cmdInspect()

    End Sub
    Private Sub tsbChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbChange.Click

        cmdChange()

    End Sub
    Private Sub tsmChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmChange.Click

        cmdChange()

    End Sub
    Private Sub tsmInspect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmInspect.Click

        cmdInspect()

    End Sub

    Private Sub ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem1.Click

        Me.PrintForm()

    End Sub

    Private Sub cmdGridRowUp_Click(sender As Object, e As EventArgs) Handles tsbMoveUp.Click

        Dim Counter As Integer
        Dim FromLine As Integer
        Dim ToLine As Integer
        Dim TempFrom As New Windows.Forms.DataGridViewRow
        Dim TempTo As New Windows.Forms.DataGridViewRow

        ' Row 0 has nothing above it. RowCount - 1 is the new-row placeholder while adding is
        ' allowed. Neither of them moves up.
        If qgBegRoutes.RowIndex <> 0 _
            AndAlso qgBegRoutes.RowIndex <> qgBegRoutes.RowCount - 1 Then

            FromLine = qgBegRoutes.RowIndex
            ToLine = qgBegRoutes.RowIndex - 1

            TempFrom = modMain.CloneGridRowWithValues(qgBegRoutes.Rows(FromLine))

            TempTo = modMain.CloneGridRowWithValues(qgBegRoutes.Rows(ToLine))

            ' The rows are bound to a DataTable, so they are swapped by cell values rather than by
            ' moving row objects. Both rows are cloned first so the second assignment still sees
            ' the original values. Only the grid order changes, and SaveData numbers routes by
            ' that order.
            For Counter = 0 To TempFrom.Cells.Count - 1

                qgBegRoutes.Rows(ToLine).Cells(Counter).Value = TempFrom.Cells(Counter).Value
                qgBegRoutes.Rows(FromLine).Cells(Counter).Value = TempTo.Cells(Counter).Value

            Next

            qgBegRoutes.GoToRow(ToLine)

        End If

    End Sub

    Private Sub cmdGridRowUp2_Click(sender As Object, e As EventArgs) Handles tsbMoveUp2.Click

        Dim Counter As Integer
        Dim FromLine As Integer
        Dim ToLine As Integer
        Dim TempFrom As New Windows.Forms.DataGridViewRow
        Dim TempTo As New Windows.Forms.DataGridViewRow

        ' Same bounds as the beginning-route grid: neither the top row nor the new-row placeholder
        ' moves up.
        If qgEndRoutes.RowIndex <> 0 _
            AndAlso qgEndRoutes.RowIndex <> qgEndRoutes.RowCount - 1 Then

            FromLine = qgEndRoutes.RowIndex
            ToLine = qgEndRoutes.RowIndex - 1

            TempFrom = modMain.CloneGridRowWithValues(qgEndRoutes.Rows(FromLine))

            TempTo = modMain.CloneGridRowWithValues(qgEndRoutes.Rows(ToLine))

            For Counter = 0 To TempFrom.Cells.Count - 1

                qgEndRoutes.Rows(ToLine).Cells(Counter).Value = TempFrom.Cells(Counter).Value
                qgEndRoutes.Rows(FromLine).Cells(Counter).Value = TempTo.Cells(Counter).Value

            Next

            qgEndRoutes.GoToRow(ToLine)

        End If

    End Sub

    Private Sub cmdGridRowDown_Click(sender As Object, e As EventArgs) Handles tsbMoveDown.Click

        Dim Counter As Integer
        Dim FromLine As Integer
        Dim ToLine As Integer
        Dim TempFrom As New Windows.Forms.DataGridViewRow
        Dim TempTo As New Windows.Forms.DataGridViewRow

        ' With 3 routes plus the placeholder, RowCount is 4. Index 3 is the placeholder and index
        ' 2 is the last route with nothing real below it, so only rows 0 and 1 can move down.
        If qgBegRoutes.RowIndex _
        <> qgBegRoutes.Rows.Count - 1 _
        AndAlso qgBegRoutes.RowIndex <> qgBegRoutes.RowCount - 2 Then

            FromLine = qgBegRoutes.RowIndex
            ToLine = qgBegRoutes.RowIndex + 1

            TempFrom = modMain.CloneGridRowWithValues(qgBegRoutes.Rows(FromLine))

            TempTo = modMain.CloneGridRowWithValues(qgBegRoutes.Rows(ToLine))

            For Counter = 0 To TempFrom.Cells.Count - 1

                qgBegRoutes.Rows(FromLine).Cells(Counter).Value = TempTo.Cells(Counter).Value
                qgBegRoutes.Rows(ToLine).Cells(Counter).Value = TempFrom.Cells(Counter).Value

            Next

            qgBegRoutes.GoToRow(ToLine)

        End If

    End Sub

    Private Sub cmdGridRowDown2_Click(sender As Object, e As EventArgs) Handles tsbMoveDown2.Click

        Dim Counter As Integer
        Dim FromLine As Integer
        Dim ToLine As Integer
        Dim TempFrom As New Windows.Forms.DataGridViewRow
        Dim TempTo As New Windows.Forms.DataGridViewRow

        ' Same bounds as the beginning-route grid: neither the placeholder nor the last real row
        ' moves down.
        If qgEndRoutes.RowIndex _
        <> qgEndRoutes.Rows.Count - 1 _
        AndAlso qgEndRoutes.RowIndex <> qgEndRoutes.RowCount - 2 Then

            FromLine = qgEndRoutes.RowIndex
            ToLine = qgEndRoutes.RowIndex + 1

            TempFrom = modMain.CloneGridRowWithValues(qgEndRoutes.Rows(FromLine))

            TempTo = modMain.CloneGridRowWithValues(qgEndRoutes.Rows(ToLine))

            For Counter = 0 To TempFrom.Cells.Count - 1

                qgEndRoutes.Rows(FromLine).Cells(Counter).Value = TempTo.Cells(Counter).Value
                qgEndRoutes.Rows(ToLine).Cells(Counter).Value = TempFrom.Cells(Counter).Value

            Next

            qgEndRoutes.GoToRow(ToLine)

        End If

    End Sub

    Private Sub cmdGridRowRemove_Click(sender As Object, e As EventArgs) Handles tsbDelete.Click

        'The new row can't be deleted, so skip it.
        If qgBegRoutes.Rows(qgBegRoutes.RowIndex).IsNewRow Then Exit Sub

        qgBegRoutes.RemoveRow(qgBegRoutes.RowIndex)
        _IsDirty = True

    End Sub

    Private Sub cmdGridRowRemove2_Click(sender As Object, e As EventArgs) Handles tsbDelete2.Click

        'The new row can't be deleted, so skip it.
        If qgEndRoutes.Rows(qgEndRoutes.RowIndex).IsNewRow Then Exit Sub

        qgEndRoutes.RemoveRow(qgEndRoutes.RowIndex)
        _IsDirty = True

    End Sub

#End Region

#Region " Procedures "

    Private Sub CloseForm()

        tmrStatus.Enabled = False
        tmrRotate.Enabled = False

        Me.Close()

    End Sub

    Private Sub PrintForm()

        TELTANORSystem.TELTANORNetBase.TELTANORFormPrinter.PrintForm(Me, True, True)

    End Sub

    Private Function BuildDatatables() As Boolean

        Dim newrow As DataRow

        With _DTGridBegin
            .Columns.Add("Route")
            .Columns.Add("Sequence", GetType(Integer))
            ' Copied after both columns exist so the end table gets the same Route/Sequence
            ' schema. This replaces the instance declared on the class.
            _DTGridEnd = .Copy

        End With

        With _DTFunctions
            .Columns.Add("Value")
            .Columns.Add("Description")

            ' Cloned before the "$GLOBAL" row is added, so the route lists get the
            ' Value/Description schema without that row.
            _DTRoutesBeg = .Clone
            _DTRoutesEnd = .Clone

            newrow = .NewRow
            newrow("Value") = "$GLOBAL"
            newrow("Description") = "$GLOBAL"
            .Rows.Add(newrow)

            ' GetFunctions binds cboFunction and sets SelectedValue, which raises
            ' SelectedValueChanged and so calls GetGlobalRoute. The grid tables therefore need
            ' their columns before this line. GetRoutes then replaces _DTRoutesBeg and
            ' _DTRoutesEnd.
            GetFunctions()
            GetRoutes()
            newrow = Nothing

        End With

        Return False

    End Function

    Public Function GetRoutes() As Boolean
        Dim ERRMSG As String = ""
        Dim RECS As List(Of TELTANORNetRestClients.DTO.HRSPay.HrwfRouteDto) = Nothing

        Call (New TELTANORNetRestClients.WebApiSyncCalls(Of TELTANORNetRestClients.DTO.HRSPay.HrwfRouteDto)).GetListOfRecords(
                                                                    String.Format("/hrwfroutes/{0}", GetLogonDistrict),
                                                                    RECS,
                                                                    ERRMSG)

        Dim newrow As DataRow = _DTRoutesBeg.NewRow
        ' The blank first entry lets a user clear a cell. SaveData skips empty routes, so a
        ' cleared cell drops that route from the saved set.
        newrow("Value") = ""
        newrow("Description") = ""
        _DTRoutesBeg.Rows.Add(newrow)

        For Each row In RECS
            With _DTRoutesBeg
                newrow = .NewRow
                ' TrimEnd with an empty array strips trailing white space. IDs are trimmed the
                ' same way here and in GetGlobalRoute, so a stored route matches a list item and
                ' the combo cell can display it.
                newrow("Value") = row.RouteId.TrimEnd({})
                newrow("Description") = row.RouteId.TrimEnd({}) & " - " & row.Name
                .Rows.Add(newrow)

            End With

        Next

        _DTRoutesBeg.DefaultView.Sort = "Description asc"

        ' The end grid gets its own copy, so the two combo columns do not share one list object.
        ' This replaces the instance made in BuildDatatables.
        _DTRoutesEnd = _DTRoutesBeg.Copy()

        Return True

    End Function

    Public Function GetFunctions() As Boolean
        Dim ERRMSG As String = ""
        Dim RECS As List(Of TELTANORNetRestClients.DTO.HRSPay.HrwfFunctionDto) = Nothing

        Call (New TELTANORNetRestClients.WebApiSyncCalls(Of TELTANORNetRestClients.DTO.HRSPay.HrwfFunctionDto)).GetListOfRecords(
                                                                    String.Format("/hrwffunctions/{0}", GetLogonDistrict),
                                                                    RECS,
                                                                    ERRMSG)


        For Each row In RECS
            With _DTFunctions
                Dim newrow As DataRow = .NewRow
                ' The Value keeps the function ID untrimmed; it goes as is into the service paths
                ' used by GetGlobalRoute and SaveData.
                newrow("Value") = row.FunctionId
                newrow("Description") = row.FunctionId.TrimEnd({}) & " - " & row.Name
                .Rows.Add(newrow)

            End With

        Next

        _DTFunctions.DefaultView.Sort = "Description asc"

        With cboFunction

            .DataSource = _DTFunctions
            .DisplayMember = "Description"
            .ValueMember = "Value"

            .SelectedValue = "$GLOBAL"

        End With
        ' Mono's combo, unlike .NET's, raises no SelectedValueChanged when ValueMember is set, so
        ' the handler loads "$GLOBAL"'s routes from here.
        If _oldFunctionValue <> "$GLOBAL" Then cboFunction_SelectedValueChanged(cboFunction, EventArgs.Empty)

        Return True

    End Function

    Public Function GetGlobalRoute() As Boolean

        Dim ERRMSG As String = ""
        Dim RECS As List(Of TELTANORNetRestClients.DTO.HRSPay.HrwfGlobalRouteDto) = Nothing

        Call (New TELTANORNetRestClients.WebApiSyncCalls(Of TELTANORNetRestClients.DTO.HRSPay.HrwfGlobalRouteDto)).GetListOfRecords(
                                                                    String.Format("/hrwfglobalroutes/{0}/{1}", GetLogonDistrict, cboFunction.SelectedValue.ToString),
                                                                    RECS,
                                                                    ERRMSG)

        _DTGridBegin.Rows.Clear()
        _DTGridEnd.Rows.Clear()

        For Each row In RECS

            ' Rows with any other GroupId are ignored here. SaveData rebuilds the set from the two
            ' grids only, so such rows are not sent back.
            Select Case row.GroupId.TrimEnd({})
                Case "$GLOBAL$BEG"
                    With _DTGridBegin
                        Dim newrow As DataRow = .NewRow
                        newrow("Route") = row.RouteId.TrimEnd({})
                        newrow("Sequence") = row.SeqNo
                        .Rows.Add(newrow)

                    End With
                Case "$GLOBAL$END"

                    With _DTGridEnd
                        Dim newrow As DataRow = .NewRow
                        newrow("Route") = row.RouteId.TrimEnd({})
                        newrow("Sequence") = row.SeqNo
                        .Rows.Add(newrow)

                    End With

            End Select

        Next row

        ' Sequence is an Integer column, so route 10 sorts after route 2.
        _DTGridBegin.DefaultView.Sort = "Sequence asc"
        _DTGridEnd.DefaultView.Sort = "Sequence asc"

        ' AcceptChanges marks the fetched rows as unchanged, and _IsDirty is cleared after the
        ' fill so loading a function does not count as an unsaved edit.
        _DTGridBegin.AcceptChanges()
        _DTGridEnd.AcceptChanges()

        _IsDirty = False

        Return True

    End Function


    Private Sub SetupMenuIcons()

        Me.Icon = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoTOOLS24")

        tsmSave.ToolTipText = "Save"
        tsmSave.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoDISJ24").ToBitmap

        tsmSaveClose.ToolTipText = "Save and Close"
        tsmSaveClose.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoFOLDERANDDISK24").ToBitmap

        tsmPrint.ToolTipText = "Print this Form"
        tsmPrint.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap

        tsmClose.ToolTipText = "Close this Form"
        tsmClose.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap

    End Sub

    Private Sub SetupToolbar()

        'Set the properties of our icons on the toolbar and also apply properties of the toolbar
        'to make them visually more appealing to the user.

        tsbSave.ToolTipText = "Save [F9]"
        tsbSave.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoDISJ24").ToBitmap

        tsbClose.ToolTipText = "Close [F12]"
        tsbClose.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoEXITS24").ToBitmap

        tsbSaveClose.ToolTipText = "Save and Close [Ctrl + F9]"
        tsbSaveClose.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoFOLDERANDDISK24").ToBitmap

        tsbPrintForm.ToolTipText = "Print this Form [F11]"
        tsbPrintForm.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap

        tsbDelete.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoERASE24").ToBitmap
        tsbMoveUp.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoMOVEROWUP24").ToBitmap
        tsbMoveDown.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoMOVEROWDOWN24").ToBitmap

        tsbDelete2.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoERASE24").ToBitmap
        tsbMoveUp2.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoMOVEROWUP24").ToBitmap
        tsbMoveDown2.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoMOVEROWDOWN24").ToBitmap
    End Sub

    Public Sub ShowForm(ByVal caller As Object)

        MyBase.Show()

        tsbInspect.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoSEARCH224").ToBitmap()
        tsbChange.Image = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.GetTELTANORIcon("icoUP24").ToBitmap()

        cmdInspect()

        ' Top-level controls stay disabled until FormHolding(False) runs, from InitialLoadDone or
        ' FinishedUpdating.
        FormHolding(True)
        InitialLoadDone()

    End Sub
    Private Sub cmdChange()

        'Set to change mode.
        _MyMode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.DFM_CHANGE
        SetFormMode()
        qgBegRoutes.Focus()

    End Sub
    Private Sub cmdInspect()

        _MyMode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.DFM_INSPECT
        SetFormMode()

    End Sub
    Private Sub UpdateDateTimeInfo()

        'Updates the toolbar with date, time and district information.

        Dim gstrDistrictInfo As String
        Dim objInfo As New System.Globalization.CultureInfo("en-US", False)
        Dim objDateFormat As System.Globalization.DateTimeFormatInfo = objInfo.DateTimeFormat

        tslDate.Text = Now().ToShortDateString
        tslTime.Text = Date.Now.ToString("T", objDateFormat)

        'place the date/time and district information in the toolstriplabel
        gstrDistrictInfo = "Yr: " & getFullYear(TELTANORSystem.TELTANORNetBase.TELTANORClass.UserYear) & " Dist: " & modMain.gstrActiveDiNo & " Site: " & ProcessSiteNumber(TELTANORSystem.TELTANORNetBase.TELTANORClass.UserSite)
        tslInfo.Text = gstrDistrictInfo

    End Sub
    Private Sub FormHolding(ByVal onhold As Boolean)

        'The purpose of this procedure is to use as a stall device when
        'a form is loading and we have control to be prevented for a 
        'small moment of time.

        'Loop through the entire collection of controls as placed on the form
        'with the purpose of disabling certain child controls. It's an easy
        'way to disable all child controls without trying to target specific
        'child controls all the time, plus no hiding of the dataform
        Dim tmpcontrol As Control
        For Each tmpcontrol In Me.Controls
            ' Only controls whose state differs from the target are touched. Me.Controls holds
            ' just the top-level controls, so the grids and combo inside GroupBox1 follow the
            ' group box's state.
            If tmpcontrol.Enabled = onhold Then
                Try
                    tmpcontrol.Enabled = Not onhold
                Catch

                End Try
            End If
        Next

        ' Re-enabling reapplies the mode, so the menu and toolbar items get back their
        ' mode-specific state.
        If onhold = False Then SetFormMode()

    End Sub

    Private Sub InitialLoadDone()

        'Since we disabled all controls on the form, and some forms take longer
        'to load than others with their load functionality and data source filling
        'process, we want the user to perceive a readiness of the data form
        '(so they understand that the form is ready to be used), therefore
        'we are going to enable all previously disabled controls after the form
        'fill is completed. Also, we visually want the user to understand that 
        'something has changed to the form that wasn't there before. In doing this
        'action we essentially give the visual cue that the form is done filling.
        tmrStatus.Enabled = True
        tmrRotate.Enabled = True

        FormHolding(False)
        UpdateDateTimeInfo()

        _CompletedLoad = True


    End Sub

    Private Sub SetupGrids()

        Try
            With qgBegRoutes

                .AutoGenerateColumns = False

                Dim col As System.Windows.Forms.DataGridViewComboBoxColumn
                col = New System.Windows.Forms.DataGridViewComboBoxColumn
                col.Name = "RouteID"
                col.HeaderText = "Route ID"
                col.DataSource = _DTRoutesBeg
                col.DisplayMember = "Description"
                col.ValueMember = "Value"
                .Columns.Add(col)

                .DataSource = _DTGridBegin
                .Columns("RouteID").DataPropertyName = "Route"

            End With
        Catch ex As Exception

        End Try

        Try
            With qgEndRoutes

                .AutoGenerateColumns = False

                Dim col As System.Windows.Forms.DataGridViewComboBoxColumn
                col = New System.Windows.Forms.DataGridViewComboBoxColumn
                col.Name = "RouteID"
                col.HeaderText = "Route ID"
                col.DataSource = _DTRoutesEnd
                col.DisplayMember = "Description"
                col.ValueMember = "Value"
                .Columns.Add(col)

                .DataSource = _DTGridEnd
                .Columns("RouteID").DataPropertyName = "Route"

            End With
        Catch ex As Exception

        End Try

    End Sub

    Private Sub DoClose()

        'Closes a form or not depending on if the form has data that
        'has been changed by the user but not yet been updated. It
        '"knocks" on the door for asking permission from the user
        'to close the form.
        'rules: 
        'Record close facility
        '1) Check to see if the dataform object has truly changed.
        '2) case would have happened. IF changes taken place then the user
        '       may skip around from record to record.
        '3) Data changes to the form may have taken place but no changes to
        '       to the data takes place. We want to ask the user if they want
        '       to save the changes first. This procedure does a check with
        '       asked for permission to move to the next case because changes 
        '       may be called
        '4) the bn_PositionChanged() event which is a default trapping 
        '       event needs to check for changes before letting the dataform
        '       close.

        If _SaveClose = True Then

            CloseForm()

        Else

            ' Only change mode can hold edits, so inspect mode closes without asking.
            If _IsDirty = True And _MyMode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.DFM_CHANGE Then

                Select Case MessageBox.Show("You have unsaved changes in this form. Do you want to save them before moving to another record?", "Save Dialog", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                    Case DialogResult.No
                        'Close
                        CloseForm()

                    Case DialogResult.Yes
                        'Save

                        _SaveClose = True
                        ' Yes closes the form when the save succeeds; Cancel leaves it open with
                        ' its edits.
                        If SaveData() Then CloseForm()
                        _SaveClose = False

                End Select

            Else

                CloseForm()

            End If

        End If

    End Sub
    Private Sub FinishedUpdating()
        'Our event states that when we finish updating we do the following activities

        tmrStatus.Enabled = True
        tmrRotate.Enabled = True

        _IsDirty = False

        FormHolding(False)

        MsgBox("Records were successfully updated.", MsgBoxStyle.Information, TELTANORGlobal.ApplicationFriendlyName & " - Update Succeeded")

        If _SaveClose Then
            CloseForm()

            _SaveClose = False

        End If

    End Sub
    Private Sub SaveSettings()

        SaveCustomSettings.SaveFormSettings(Me, "")

        SaveCustomSettings.SaveGridSettings(Me.qgBegRoutes, True, False, False, "frmGlobalRtqgBegRoutes")
        SaveCustomSettings.SaveGridSettings(Me.qgEndRoutes, True, False, False, "frmGlobalRtqgEndRoutes")

    End Sub
    Private Sub ApplySettings()

        SaveCustomSettings.LoadFormSettings(Me, 708, 552, "")

        ' These key strings must match those in SaveSettings, or the saved layouts are not found.
        SaveCustomSettings.LoadGridSettings(Me.qgBegRoutes, True, False, False, "frmGlobalRtqgBegRoutes")
        SaveCustomSettings.LoadGridSettings(Me.qgEndRoutes, True, False, False, "frmGlobalRtqgEndRoutes")

    End Sub

#End Region

#Region " Validation Procedures "

#End Region

    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Private Sub cboFunction_SelectedValueChanged(sender As Object, e As EventArgs) Handles cboFunction.SelectedValueChanged
        'Process logic to handle a change on the funciton
        'combobox

        If _handlecombochange = False Then

            ' A False flag consumes exactly one event. Setting SelectedValue back to
            ' _oldFunctionValue raises this handler again, and this branch swallows that echo so
            ' it neither prompts nor reloads.
            _handlecombochange = True

            Exit Sub

        End If

        If _IsDirty = True And _MyMode = TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations.DATA_FORM_MODE.DFM_CHANGE Then

        Select Case MessageBox.Show("You have unsaved changes in this form. Do you want to save them before moving to another record?", "Save Dialog", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            ' No falls through and reloads the newly chosen function's routes, discarding the
            ' edits.
            Case Windows.Forms.DialogResult.No
                'Close

            Case Windows.Forms.DialogResult.Yes
                'Save

                If Not SaveData() Then

                    _handlecombochange = False

                    cboFunction.SelectedValue = _oldFunctionValue

                    Exit Sub

                End If

            Case Windows.Forms.DialogResult.Cancel
                'Don't save and advance

                _handlecombochange = False

                ' Cancel puts the previous function back and keeps the unsaved edits in the grids.
                cboFunction.SelectedValue = _oldFunctionValue

                Exit Sub

            End Select

        End If

        ' While DataSource is bound before ValueMember is set, SelectedValue can be the
        ' DataRowView itself, whose ToString is its type name. Those interim values must not
        ' trigger a route fetch.
        If cboFunction.SelectedValue IsNot Nothing _
        AndAlso cboFunction.SelectedValue.ToString <> "" _
        AndAlso cboFunction.SelectedValue.ToString <> "System.Data.DataRowView" Then

            GetGlobalRoute()

        End If

        ' Remembered so a cancelled switch can restore the selection. SelectedValue must not be
        ' Nothing here.
        _oldFunctionValue = cboFunction.SelectedValue.ToString


    End Sub
End Class
