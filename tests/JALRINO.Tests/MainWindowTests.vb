Imports System.Reflection
Imports System.Threading
Imports JALRINO.Tests.ProgramFixture
Imports TELTANORNetRestClients
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORNetRestClients.DTO.HRSPay

''' <summary>The main window's own jobs, against the HR workflow API stand-in.</summary>
<Collection("Program")>
Public Class MainWindowTests
    Inherits ProgramTest

    ''' <summary>
    ''' Walks every category node and checks that its list fills the grid, that the status bar
    ''' counts the rows, and that the expected headers are visible; the root node then clears the
    ''' grid.
    ''' </summary>
    <Fact>
    Public Sub TreeListsEachCategoryWithItsHeadersAndTheRootClearsIt()
        ' Each entry holds the tree node's name, the header expected right after "Di No", and one
        ' more header expected anywhere among the visible columns.
        For Each category As String() In {({"NodeUsers", "User ID", "Notify"}), ({"NodeQueues", "Queue ID", "Default Notify"}), ({"NodeRules", "Rule ID", "Evaluate"}),
                                          ({"NodeNodes", "Node ID", "Queue ID"}), ({"NodeRoutes", "Route ID", "Group"}), ({"NodeGroups", "Group ID", "Default Queue"}),
                                          ({"NodeAssociations", "Function ID", "Association Type"})}
            ClickNode(category(0))
            Dim rows As Integer = Ui(Function() MainWindow.qgResults.Rows.Count)
            Assert.True(rows > 0, category(0))
            ' The count comes from the grid itself, so 4 rows must read "4 record(s) found."
            Assert.Equal(rows & " record(s) found.", Ui(Function() MainWindow.tslStatus.Text))
            Dim headers As String() = Ui(Function() MainWindow.qgResults.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).Select(Function(c) c.HeaderText).ToArray())
            Assert.Equal("Di No", headers(0))
            Assert.Equal(category(1), headers(1))
            Assert.Contains(category(2), headers)
        Next
        ' The grid still shows the last category here; the MiscFlag01 column must be hidden.
        Assert.DoesNotContain("MiscFlag01", Ui(Function() MainWindow.qgResults.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).Select(Function(c) c.HeaderText).ToArray()))

        ClickNode("NodeRoot")
        Assert.Equal(0, Ui(Function() MainWindow.qgResults.Rows.Count))
        ' With no row to act on, the record actions are off; Add New is not part of this check.
        Assert.False(Ui(Function() MainWindow.tsbInspect.Enabled OrElse MainWindow.tsbChange.Enabled OrElse MainWindow.tsbDelete.Enabled OrElse MainWindow.tsbAddFrom.Enabled))
        ' Every test in the "Program" collection shares one running program, so the test leaves it
        ' on the Users list for the next one.
        ClickNode("NodeUsers")
    End Sub

    <Fact>
    Public Sub ListSaysWhenItIsEmptyOrTheApiCannotBeReached()
        Try
            ' The "2" value makes the Queues list come back empty, as the next check expects.
            TELTANORClass.UserDiNo = "2"
            ClickNode("NodeQueues")
            Assert.Equal("No records found.", Ui(Function() MainWindow.tslStatus.Text))
            TELTANORClass.UserDiNo = "1"
            ' Nothing answers at this address, so the check below relies on the connection being
            ' refused.
            TELTANORNetRestClients.Globals.GlobalAPICalls.SetBaseUrl("http://127.0.0.1:9", "TESTER")
            ClickNode("NodeQueues")
            Assert.Contains("refused", Ui(Function() MainWindow.tslStatus.Text), StringComparison.OrdinalIgnoreCase)
            Assert.Equal(0, Ui(Function() MainWindow.qgResults.Rows.Count))
        Finally
            ' These are process-wide settings, so they are put back even when a check fails;
            ' otherwise later tests would hit the wrong address.
            TELTANORClass.UserDiNo = "1"
            TELTANORNetRestClients.Globals.GlobalAPICalls.SetBaseUrl(ApiUrl, "HRCLERK")
            ClickNode("NodeUsers")
        End Try
    End Sub

    <Fact>
    Public Sub SelectingARowTurnsTheRecordActionsOn()
        ClickNode("NodeRoot")
        ClickNode("NodeQueues")
        SelectRow(1)
        ' Add New is included here because it must stay on once a row is selected.
        Assert.True(Ui(Function() MainWindow.tsbInspect.Enabled AndAlso MainWindow.tsbChange.Enabled AndAlso MainWindow.tsbDelete.Enabled AndAlso MainWindow.tsbAddFrom.Enabled AndAlso MainWindow.tsbAddNew.Enabled))
        Assert.True(Ui(Function() MainWindow.tsmInspect.Enabled AndAlso MainWindow.tsmDelete.Enabled))
    End Sub

    <Fact>
    Public Sub DeleteAsksFirstDeletesThroughTheApiAndShowsARefusal()
        ' AddSingleRecord writes the created record into this variable; the test does not read it.
        Dim added As HrwfNodeDto = Nothing
        For Each id As String In {"NDEL1", "NDEL2"}
            ' The records are added straight through the API, so they reach the window only when
            ' the next list is loaded.
            Assert.True(New WebApiSyncCalls(Of HrwfNodeDto)().AddSingleRecord("/hrwfnodes/1", added, "", New HrwfNodeDto With {.NodeId = id, .Name = "To delete"}))
        Next
        ClickNode("NodeNodes")
        SelectRecord("NDEL1")
        ' Delete opens a modal confirmation, and Ui would wait for a call that cannot end; StartUi
        ' returns at once so the box can be answered.
        StartUi(Sub() ClickItem(MainWindow.tsbDelete))
        Assert.Equal("Do you really wish to delete NDEL1 ?", AnswerMessageBox("No"))
        ' Answering No must leave the record in the grid.
        Assert.Contains("NDEL1", NodeIds())

        SelectRecord("NDEL1")
        ' The context menu's Delete must work the same way as the toolbar button.
        StartUi(Sub() ClickItem(MainWindow.tsmDelete))
        AnswerMessageBox("Yes")
        ' The delete finishes after the box closes, so the test polls the status bar.
        WaitFor(Function() Ui(Function() MainWindow.tslStatus.Text) = "Record deleted.")
        Assert.DoesNotContain("NDEL1", NodeIds())

        ' Another user deletes NDEL2 first: the API refuses, and the window stays usable.
        Assert.True(New WebApiSyncCalls(Of HrwfNodeDto)().DeleteSingleRecord("/hrwfnodes/1/NDEL2", ""))
        SelectRecord("NDEL2")
        StartUi(Sub() ClickItem(MainWindow.tsbDelete))
        AnswerMessageBox("Yes")
        ' The refusal comes back in a second box, and answering it lets the handler finish.
        Assert.Equal("No record for NDEL2", AnswerMessageBox("OK"))
        ' After a failed delete the window must take input again.
        WaitFor(Function() Ui(Function() MainWindow.treeMain.Enabled AndAlso MainWindow.tsbDelete.Enabled))
    End Sub

    <Fact>
    Public Sub RefreshKeepsTheRowAndOutputAndPrintWriteFiles()
        ClickNode("NodeUsers")
        SelectRow(2)
        ' Refresh opens no dialog, so the blocking Ui call is enough.
        Ui(Sub() ClickItem(MainWindow.tsbGridRefresh))
        ' The selected row survives the reload.
        Assert.Equal(2, Ui(Function() MainWindow.qgResults.RowIndex))
        Assert.Equal("4 record(s) found.", Ui(Function() MainWindow.tslStatus.Text))

        ' The program keeps the signed-on user's files under the data folder, in a subfolder named
        ' after that user.
        Dim folder As String = Path.Combine(DataPath, "HRCLERK")
        Ui(Sub() ClickItem(MainWindow.tsbGridOutput))
        ' Single also proves that exactly one output file was written.
        Dim output As String = Directory.GetFiles(Path.Combine(folder, "temp"), "qgResults-*.txt").Single()
        Dim lines As String() = File.ReadAllLines(output)
        Assert.StartsWith("Di No" & vbTab & "User ID" & vbTab & "Name" & vbTab & "Notify", lines(0))
        ' 5 lines are the header line plus the 4 users.
        Assert.Equal(5, lines.Length)

        Ui(Sub() ClickItem(MainWindow.tsbPrint))
        Assert.Equal("Screen print has been routed to local printer", Ui(Function() MainWindow.tslStatus.Text))
        ' The screen print is saved as a PNG under Prints.
        Assert.Single(Directory.GetFiles(Path.Combine(folder, "Prints"), "frmMain-*.png"))
    End Sub

    <Fact>
    Public Sub ShowStatusListsTheStartAndAboutNamesTheProgram()
        Ui(Sub() ClickItem(MainWindow.mnuShowStatus))
        Dim status As Form = OpenForm("frmTELTANORStatus")
        ' The status window has one list box, and one of its lines must end with the start-up
        ' message.
        Assert.Contains(Ui(Function() status.Controls.OfType(Of ListBox).Single().Items.Cast(Of String).ToArray()), Function(l) l.EndsWith("Requesting settings from XDS.."))
        Ui(Sub() status.Close())

        ' About is modal, so it is started without waiting, and the form is polled for until it is
        ' shown.
        StartUi(Sub() ClickItem(MainWindow.AboutToolStripMenuItem))
        Dim about As Form = Nothing
        WaitFor(Function()
                    about = OpenForm("frmTELTANORAbout")
                    Return about IsNot Nothing
                End Function)
        Assert.Equal("HR Work Flow Master Files", Ui(Function() about.Controls("lblProduct").Text))
        ' OK closes the modal form, which frees the UI thread for later calls.
        Ui(Sub() CType(about.Controls("btnOK"), Button).PerformClick())
    End Sub

    ''' <summary>
    ''' A second program process is used because exiting the shared one would end it for every other
    ''' test.
    ''' </summary>
    <Fact>
    Public Sub ExitSavesTheWindowWhichTheNextStartApplies()
        ' A fresh folder means the run starts with no saved settings.
        Dim folder As String = Path.Combine(Path.GetTempPath(), "jalrino-exit-" & Guid.NewGuid().ToString("N"))
        Dim settings As String = Path.Combine(folder, "HRCLERK", "QFINANCE.RQR.settings")
        Dim window As String = StartChild(folder)
        Xdo("windowsize", window, "900", "640")
        ' This gives the resize time to reach the program before it exits.
        Thread.Sleep(500)
        ExitChild(window)
        ' Entries are saved tab-separated under GENERAL.
        Assert.Contains("GENERAL" & vbTab & "FRMMAIN-WIDTH" & vbTab, File.ReadAllText(settings))

        window = StartChild(folder)
        Assert.Contains("Geometry: 900x640", Xdo("getwindowgeometry", window))
        ' The menu opened by its Alt key is stepped down one item and that item is chosen; the
        ' check after exit expects no FRMMAIN entry left.
        Xdo("key", "alt+f", "Down", "Return")
        ExitChild(window)
        Assert.DoesNotContain("FRMMAIN", File.ReadAllText(settings))
    End Sub

    ''' <summary>
    ''' Holds the last process started by StartChild, which ExitChild waits on.
    ''' </summary>
    Private Shared _Child As Process

    ''' <summary>Starts the program in a process of its own and gives its main window.</summary>
    Private Shared Function StartChild(dataFolder As String) As String
        ' Windows that are already open, such as the shared program's own window with the same
        ' title, are noted so the new one is found by difference.
        Dim before As String() = MainWindows()
        _Child = Process.Start(New ProcessStartInfo("mono", "JALRINO.exe WEBAPIURL=" & ApiUrl & " DataPath=" & dataFolder) With {
            .WorkingDirectory = AppDomain.CurrentDomain.BaseDirectory, .UseShellExecute = False})
        Dim window As String = Nothing
        WaitFor(Function()
                    window = MainWindows().Except(before).FirstOrDefault()
                    Return window IsNot Nothing
                End Function, 90)
        ' Gives the new program time to finish starting before keys or resizes reach it.
        Thread.Sleep(3000)
        Return window
    End Function

    ''' <summary>The program's windows on the display that are as wide as a main window.</summary>
    Private Shared Function MainWindows() As String()
        ' Window ids come one per line; a window whose geometry gives no width reads as 0 and is
        ' dropped, while a 900-wide window is kept.
        Return Xdo("search", "--name", "^HR Work Flow Master Files$").Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).
            Where(Function(w) Val(Text.RegularExpressions.Regex.Match(Xdo("getwindowgeometry", w), "Geometry: (\d+)x").Groups(1).Value) >= 600).ToArray()
    End Function

    ''' <summary>Clicks into the window and presses Exit's key, F12.</summary>
    Private Shared Sub ExitChild(window As String)
        Xdo("windowraise", window)
        ' The click gives the window focus, so F12 goes to it.
        Xdo("mousemove", "--window", window, "400", "300", "click", "1")
        Xdo("key", "F12")
        ' The test fails if the process is still running after 20 s.
        Assert.True(_Child.WaitForExit(20000))
    End Sub

    Private Shared Function NodeIds() As String()
        ' Column 1 holds the record id, as in SelectRecord.
        Return Ui(Function() MainWindow.qgResults.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(1).Value)).ToArray())
    End Function
End Class
