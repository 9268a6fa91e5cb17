Imports JALRINO.Tests.ProgramFixture
Imports TELTANORNetRestClients
Imports TELTANORNetRestClients.DTO.HRSPay

''' <summary>frmGlobalRoute's jobs, opened from the main window's Global Routes button, against the API stand-in.</summary>
<Collection("Program")>
Public Class GlobalRouteTests
    Inherits ProgramTest
    ''' <summary>
    ''' The global route form asks this same full question whether the user is closing or choosing
    ''' another function.
    ''' </summary>
    Private Const UnsavedQuestion As String = "You have unsaved changes in this form. Do you want to save them before moving to another record?"

    ''' <summary>
    ''' The form opens in Inspect mode on $GLOBAL, with one beginning and one end route. The main
    ''' window's tree stays disabled until Close, and both the tree and the Global Routes button
    ''' come back afterwards.
    ''' </summary>
    <Fact>
    Public Sub OpensOnGlobalWithItsRoutesReadOnlyAndHoldsTheMainWindow()
        Dim form As frmGlobalRoute = OpenGlobalRoutes()
        Try
            Assert.Equal("$GLOBAL", Ui(Function() CStr(form.cboFunction.SelectedValue)))
            ' The function combo lists $GLOBAL first, then each function as "id - name".
            Assert.Equal({"$GLOBAL", "DOCDEL - Document Delivery", "EXTRA - Extra Time", "REPL - Replacement", "REQNEW - Request New Position"},
                         Ui(Function() form.cboFunction.Items.Cast(Of DataRowView).Select(Function(r) CStr(r("Description"))).ToArray()))
            Assert.Equal({"RTHR"}, Routes(form.qgBegRoutes))
            Assert.Equal({"RTPAY"}, Routes(form.qgEndRoutes))
            Assert.Equal("Inspect", Ui(Function() form.ssMessage.Items("tslMode").Text))
            ' In Inspect mode both grids are read-only, the beginning grid has no new row, and the
            ' grid toolbar is off.
            Assert.True(Ui(Function() form.qgBegRoutes.ReadOnly AndAlso form.qgEndRoutes.ReadOnly AndAlso Not form.qgBegRoutes.AllowUserToAddRows AndAlso Not form.tsGrid.Enabled))
            Assert.True(Ui(Function() form.GroupBox1.Enabled AndAlso form.cboFunction.Enabled AndAlso form.mnuMain.Enabled AndAlso form.tsbChange.Enabled AndAlso form.tsbClose.Enabled))
            ' The status strip shows today's short date, a time that parses, the year, district
            ' and site line, and a running status timer.
            Assert.Equal(Now.ToShortDateString(), Ui(Function() form.tslDate.Text))
            Assert.True(Date.TryParse(Ui(Function() form.tslTime.Text), Nothing))
            Assert.Equal("Yr: 2025 Dist: 1 Site: 1", Ui(Function() form.tslInfo.Text))
            Assert.True(Ui(Function() form.tmrStatus.Enabled))
            Assert.False(Ui(Function() MainWindow.treeMain.Enabled))
        Finally
            Ui(Sub() ClickItem(form.tsbClose))
        End Try
        Assert.True(Ui(Function() MainWindow.treeMain.Enabled AndAlso MainWindow.tsbGlobalRoutes.Enabled))
    End Sub

    ''' <summary>
    ''' Edits both grids in Change mode, saves, then reopens to prove the routes were stored. The
    ''' Finally restores $GLOBAL to one beginning and one end route.
    ''' </summary>
    <Fact>
    Public Sub ChangeAddsMovesAndRemovesRoutesAndSaveSendsBothListsRenumbered()
        Try
            Dim form As frmGlobalRoute = OpenGlobalRoutes()
            Ui(Sub() ClickItem(form.tsbChange))
            Assert.Equal("Change", Ui(Function() form.ssMessage.Items("tslMode").Text))
            ' The route column's list is a blank entry followed by each route id.
            Assert.Equal({"", "RTHR", "RTPAY"}, Ui(Function() CType(CType(form.qgBegRoutes.Columns(0), DataGridViewComboBoxColumn).DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Value"))).ToArray()))
            AddRoute(form.qgBegRoutes, "RTPAY")
            ' The route picked in the new row shows above the existing RTHR, so moving row 0 down
            ' gives RTHR then RTPAY.
            Assert.Equal({"RTPAY", "RTHR"}, Routes(form.qgBegRoutes))
            ClickOnRow(form.qgBegRoutes, 0, form.tsbMoveDown)
            Assert.Equal({"RTHR", "RTPAY"}, Routes(form.qgBegRoutes))
            AddRoute(form.qgEndRoutes, "RTHR")
            ' The end grid likewise reads RTHR, RTPAY after the add; moving row 1 up turns it into
            ' RTPAY, RTHR, and deleting row 0 leaves RTHR.
            ClickOnRow(form.qgEndRoutes, 1, form.tsbMoveUp2)
            Assert.Equal({"RTPAY", "RTHR"}, Routes(form.qgEndRoutes))
            ClickOnRow(form.qgEndRoutes, 0, form.tsbDelete2)
            Assert.Equal({"RTHR"}, Routes(form.qgEndRoutes))

            Ui(Sub() ClickItem(form.tsbSave))
            Assert.Equal("Update complete", Ui(Function() form.tslRoute.Text))
            ' The save numbers each grid from 1 by position: two beginning routes get 1 and 2, and
            ' the single end route gets 1.
            Assert.Equal({"$GLOBAL$BEG 1 RTHR", "$GLOBAL$BEG 2 RTPAY", "$GLOBAL$END 1 RTHR"}, ApiRoutes("$GLOBAL"))
            Ui(Sub() ClickItem(form.tsbClose))
            ' Close after a save asks nothing, and the form is gone.
            Assert.Null(OpenForm("frmGlobalRoute"))

            form = OpenGlobalRoutes()
            Assert.Equal({"RTHR", "RTPAY"}, Routes(form.qgBegRoutes))
            Assert.Equal({"RTHR"}, Routes(form.qgEndRoutes))
            Ui(Sub() ClickItem(form.tsbChange))
            ClickOnRow(form.qgBegRoutes, 0, form.tsbDelete)
            Ui(Sub() ClickItem(form.tsbSaveClose))
            Assert.Null(OpenForm("frmGlobalRoute"))
            ' Deleting RTHR renumbers the remaining beginning route to 1.
            Assert.Equal({"$GLOBAL$BEG 1 RTPAY", "$GLOBAL$END 1 RTHR"}, ApiRoutes("$GLOBAL"))
        Finally
            SetApiRoutes("$GLOBAL", "$GLOBAL$BEG RTHR", "$GLOBAL$END RTPAY")
        End Try
    End Sub

    ''' <summary>
    ''' Choosing a function with unsaved edits asks first. Cancel keeps the function and its edits,
    ''' No loads the new function without saving, and Yes saves and then loads. The Finally empties
    ''' REPL's routes again.
    ''' </summary>
    <Fact>
    Public Sub ChoosingAnotherFunctionLoadsItsRoutesAndAsksFirstAboutEdits()
        Dim form As frmGlobalRoute = OpenGlobalRoutes()
        Try
            ChooseFunction(form, "REQNEW")
            Assert.Equal({"RTPAY"}, Routes(form.qgBegRoutes))
            Assert.Empty(Routes(form.qgEndRoutes))
            Ui(Sub() ClickItem(form.tsmChange))
            ' Added here because the form was switched to Change through its menu item.
            AddRoute(form.qgBegRoutes, "RTHR")

            StartUi(Sub() form.cboFunction.SelectedValue = "REPL")
            Assert.Equal(UnsavedQuestion, AnswerMessageBox("Cancel"))
            Assert.Equal("REQNEW", Ui(Function() CStr(form.cboFunction.SelectedValue)))
            Assert.Equal({"RTHR", "RTPAY"}, Routes(form.qgBegRoutes))

            StartUi(Sub() form.cboFunction.SelectedValue = "REPL")
            Assert.Equal(UnsavedQuestion, AnswerMessageBox("No"))
            WaitFor(Function() Ui(Function() CStr(form.cboFunction.SelectedValue)) = "REPL")
            ' No left REQNEW's stored routes as they were. Routes of every function carry the
            ' group ids $GLOBAL$BEG and $GLOBAL$END.
            Assert.Equal({"$GLOBAL$BEG 1 RTPAY"}, ApiRoutes("REQNEW"))

            AddRoute(form.qgEndRoutes, "RTHR")
            StartUi(Sub() form.cboFunction.SelectedValue = "EXTRA")
            Assert.Equal(UnsavedQuestion, AnswerMessageBox("Yes"))
            WaitFor(Function() Ui(Function() CStr(form.cboFunction.SelectedValue)) = "EXTRA")
            Assert.Equal({"$GLOBAL$END 1 RTHR"}, ApiRoutes("REPL"))
            Assert.Empty(ApiRoutes("EXTRA"))
            ' Yes stored REPL's new end route and then loaded EXTRA, which has none.
            Assert.Empty(Routes(form.qgEndRoutes))

            ' Choosing again without edits asks nothing.
            ChooseFunction(form, "REPL")
            ' REPL now shows the end route saved by the Yes.
            Assert.Equal({"RTHR"}, Routes(form.qgEndRoutes))
        Finally
            Ui(Sub() ClickItem(form.tsbClose))
            ' Called with no routes, this sends REPL an empty list.
            SetApiRoutes("REPL")
        End Try
    End Sub

    <Fact>
    Public Sub TenOrMoreRoutesShowInTheirSequenceOrder()
        Dim body As New HrwfGlobalRouteRecForCreationDto
        ' Ten beginning routes with sequences 1 to 10, RTPAY at 2. Ordered as text, 10 would sort
        ' between 1 and 2 and give RTHR, RTHR, RTPAY; ordered as numbers, the first three are
        ' RTHR, RTPAY, RTHR.
        For seq As Integer = 1 To 10
            body.GlobalRoutes.Add(New HrwfGlobalRouteForCreationDto With {.GroupId = "$GLOBAL$BEG", .RouteId = If(seq = 2, "RTPAY", "RTHR"), .SeqNo = CStr(seq)})
        Next
        Assert.True(New WebApiSyncCalls(Of HrwfGlobalRouteDto)().AddSingleRecord("/hrwfglobalroutes/1/DOCDEL", Nothing, "", body))
        Dim form As frmGlobalRoute = OpenGlobalRoutes()
        Try
            ChooseFunction(form, "DOCDEL")
            Assert.Equal({"RTHR", "RTPAY", "RTHR"}, Routes(form.qgBegRoutes).Take(3))
        Finally
            Ui(Sub() ClickItem(form.tsbClose))
            SetApiRoutes("DOCDEL")
        End Try
    End Sub

    ''' <summary>
    ''' A Yes whose save fails keeps the combo on $GLOBAL with the unsaved end route. Once the
    ''' address is restored, the next choice asks again, and No drops the edit, so $GLOBAL's stored
    ''' routes are unchanged.
    ''' </summary>
    <Fact>
    Public Sub AFailedSaveOnAFunctionChangeKeepsTheEditsOnTheirFunction()
        Dim form As frmGlobalRoute = OpenGlobalRoutes()
        Try
            Ui(Sub() ClickItem(form.tsbChange))
            AddRoute(form.qgEndRoutes, "RTHR")
            TELTANORNetRestClients.Globals.GlobalAPICalls.SetBaseUrl("http://127.0.0.1:9", "TESTER")
            StartUi(Sub() form.cboFunction.SelectedValue = "REQNEW")
            AnswerMessageBox("Yes")
            ' Waits for the route status to report the refused call before checking what the form
            ' kept.
            WaitFor(Function() Ui(Function() form.tslRoute.Text).IndexOf("refused", StringComparison.OrdinalIgnoreCase) >= 0)
            Assert.Equal("$GLOBAL", Ui(Function() CStr(form.cboFunction.SelectedValue)))
            ' The added RTHR still shows above the stored RTPAY.
            Assert.Equal({"RTHR", "RTPAY"}, Routes(form.qgEndRoutes))
        Finally
            TELTANORNetRestClients.Globals.GlobalAPICalls.SetBaseUrl(ApiUrl, "HRCLERK")
        End Try
        ' The combo still answers: the next choice asks again.
        StartUi(Sub() form.cboFunction.SelectedValue = "REQNEW")
        Assert.Equal(UnsavedQuestion, AnswerMessageBox("No"))
        WaitFor(Function() Routes(form.qgBegRoutes).SequenceEqual({"RTPAY"}))
        Ui(Sub() ClickItem(form.tsbClose))
        Assert.Equal({"$GLOBAL$BEG 1 RTHR", "$GLOBAL$END 1 RTPAY"}, ApiRoutes("$GLOBAL"))
    End Sub

    ''' <summary>
    ''' Cancel keeps the form open. The menu Close with No then discards the added route, reads the
    ''' settings once, and writes the width and both grids' column widths to the user's settings
    ''' file; the reopened form reads the width back.
    ''' </summary>
    <Fact>
    Public Sub CloseAsksAboutEditsThenSavesTheLayoutAndGivesTheMainWindowBack()
        Dim form As frmGlobalRoute = OpenGlobalRoutes()
        Ui(Sub()
               form.Width = 720
               ClickItem(form.tsbChange)
           End Sub)
        AddRoute(form.qgBegRoutes, "RTPAY")
        StartUi(Sub() ClickItem(form.tsbClose))
        Assert.Equal(UnsavedQuestion, AnswerMessageBox("Cancel"))
        Assert.Same(form, OpenForm("frmGlobalRoute"))

        Dim reads As Integer = 0
        ' Counts DoneGettingSettings events raised while the form closes; exactly one is expected.
        Dim counter As MyXDSCallBack.DoneGettingSettingsEventHandler = Sub(s, entries) reads += 1
        AddHandler EntryPoint._XDSCallBack.DoneGettingSettings, counter
        Try
            StartUi(Sub() ClickItem(form.tsmClose))
            AnswerMessageBox("No")
            WaitFor(Function() OpenForm("frmGlobalRoute") Is Nothing)
            ' Lets pending UI work finish so a late event is still counted before the handler is
            ' removed.
            Settle()
        Finally
            RemoveHandler EntryPoint._XDSCallBack.DoneGettingSettings, counter
        End Try
        Assert.Equal(1, reads)
        ' Each settings line is tab-separated: section, key, value. The column-width lines are
        ' checked for their key only.
        Dim settings As String = File.ReadAllText(Path.Combine(DataPath, "HRCLERK", "QFINANCE.RQR.settings"))
        Assert.Contains("GENERAL" & vbTab & "FRMGLOBALROUTE-WIDTH" & vbTab & "720", settings)
        Assert.Contains("GENERAL" & vbTab & "FRMGLOBALRTQGBEGROUTES-COLW0" & vbTab, settings)
        Assert.Contains("GENERAL" & vbTab & "FRMGLOBALRTQGENDROUTES-COLW0" & vbTab, settings)
        Assert.True(Ui(Function() MainWindow.treeMain.Enabled AndAlso MainWindow.ProgMode = modMain.Program_Modes.Lookup))
        Assert.Equal({"$GLOBAL$BEG 1 RTHR", "$GLOBAL$END 1 RTPAY"}, ApiRoutes("$GLOBAL"))

        form = OpenGlobalRoutes()
        Assert.Equal(720, Ui(Function() form.Width))
        Ui(Sub() ClickItem(form.tsbClose))
    End Sub

    ''' <summary>
    ''' Picks made in cells and not yet committed are still moved and saved. In the beginning grid,
    ''' RTHR in row 0 and RTPAY in row 1; Move Up then puts RTPAY first, so RTPAY gets sequence 1
    ''' and RTHR sequence 2.
    ''' </summary>
    <Fact>
    Public Sub RoutesPickedAndStillBeingEditedAreMovedAndSaved()
        Dim form As frmGlobalRoute = OpenGlobalRoutes()
        Try
            ChooseFunction(form, "EXTRA")
            Ui(Sub() ClickItem(form.tsbChange))
            PickInCell(form.qgBegRoutes, 0, 0, "RTHR")
            PickInCell(form.qgBegRoutes, 0, 1, "RTPAY")
            Ui(Sub() ClickItem(form.tsbMoveUp))
            PickInCell(form.qgEndRoutes, 0, 0, "RTHR")
            Ui(Sub() ClickItem(form.tsbSave))
            Assert.Equal({"$GLOBAL$BEG 1 RTPAY", "$GLOBAL$BEG 2 RTHR", "$GLOBAL$END 1 RTHR"}, ApiRoutes("EXTRA"))
        Finally
            Ui(Sub() ClickItem(form.tsbClose))
            SetApiRoutes("EXTRA")
        End Try
    End Sub

    <Fact>
    Public Sub PrintWritesAnImageOfTheForm()
        Dim prints As String = Path.Combine(DataPath, "HRCLERK", "Prints")
        Dim form As frmGlobalRoute = OpenGlobalRoutes()
        Ui(Sub() ClickItem(form.tsbPrintForm))
        Ui(Sub() ClickItem(form.tsbClose))
        ' Exactly one image of this form may be in the user's Prints folder after the print.
        Assert.Single(Directory.GetFiles(prints, "frmGlobalRoute-*.png"))
    End Sub

    ''' <summary>Clicks the main window's Global Routes button and gives the window it opens.</summary>
    Friend Shared Function OpenGlobalRoutes() As frmGlobalRoute
        Ui(Sub() ClickItem(MainWindow.tsbGlobalRoutes))
        ' Gives Nothing if the button opened no frmGlobalRoute.
        Return CType(OpenForm("frmGlobalRoute"), frmGlobalRoute)
    End Function

    ''' <summary>The route ids a grid shows, top to bottom, without blank rows.</summary>
    Friend Shared Function Routes(grid As DataGridView) As String()
        ' Convert.ToString turns empty or DBNull cells into "", which the filter drops, so the new
        ' row never counts.
        Return Ui(Function() grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) Convert.ToString(r.Cells(0).Value)).Where(Function(v) v <> "").ToArray())
    End Function

    ''' <summary>Enters the grid's new row and picks a route in its combo, as the user does.</summary>
    Private Shared Sub AddRoute(grid As DataGridView, route As String)
        Ui(Sub()
               ' Column 0 of the new row is made current, edited with its text selected, and its
               ' combo editor set; EndEdit commits the value to the row.
               grid.CurrentCell = grid(0, grid.NewRowIndex)
               grid.BeginEdit(True)
               CType(grid.EditingControl, ComboBox).SelectedValue = route
               grid.EndEdit()
           End Sub)
    End Sub

    ''' <summary>Clicks a row's cell, which makes it current and edits it, then clicks a row toolbar button.</summary>
    Friend Shared Sub ClickOnRow(grid As DataGridView, row As Integer, button As ToolStripItem)
        Ui(Sub()
               grid.CurrentCell = grid(0, row)
               ' Puts the cell into edit mode so the toolbar button acts on a row whose cell is
               ' still being edited, all in one UI call.
               grid.BeginEdit(True)
               ClickItem(button)
           End Sub)
    End Sub

    Private Shared Sub ChooseFunction(form As frmGlobalRoute, functionId As String)
        ' Waits for the change, so it is used only where no question is expected.
        Ui(Sub() form.cboFunction.SelectedValue = functionId)
    End Sub

    ''' <summary>A function's global routes in the API, as "group seq route".</summary>
    Friend Shared Function ApiRoutes(functionId As String) As String()
        Return ApiRecords(Of HrwfGlobalRouteDto)("/hrwfglobalroutes/1/" & functionId).Select(Function(r) r.GroupId & " " & r.SeqNo & " " & r.RouteId).ToArray()
    End Function

    ''' <summary>Puts a function's global routes back, each given as "group route".</summary>
    Friend Shared Sub SetApiRoutes(functionId As String, ParamArray routes As String())
        Dim body As New HrwfGlobalRouteRecForCreationDto
        For Each r As String In routes
            ' Every route is sent with sequence 1. For example, "$GLOBAL$BEG RTHR" splits on the
            ' space into group $GLOBAL$BEG and route RTHR.
            body.GlobalRoutes.Add(New HrwfGlobalRouteForCreationDto With {.GroupId = r.Split(" "c)(0), .RouteId = r.Split(" "c)(1), .SeqNo = "1"})
        Next
        Dim added As HrwfGlobalRouteDto = Nothing
        ' The test fails here if the API refuses the replacement.
        Assert.True(New WebApiSyncCalls(Of HrwfGlobalRouteDto)().AddSingleRecord("/hrwfglobalroutes/1/" & functionId, added, "", body))
    End Sub
End Class
