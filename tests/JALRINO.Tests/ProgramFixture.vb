Imports System.Reflection
Imports System.Threading

''' <summary>
''' Starts the program once for the test run as a user starts it: EntryPoint.main on its own STA
''' thread, signed on through the command line, with its settings in a fresh folder. Tests then act
''' on its windows through the UI thread and answer its message boxes.
''' </summary>
Public Class ProgramFixture
    Implements IDisposable
    Public Shared ReadOnly DataPath As String = Path.Combine(Path.GetTempPath(), "jalrino-tests-" & Process.GetCurrentProcess().Id)
    ''' <summary>The API stand-in's address: a port free on this machine, so test runs can go side by side.</summary>
    Public Shared ReadOnly ApiUrl As String = "http://127.0.0.1:" & FreePort()

    Private Shared Function FreePort() As Integer
        Dim probe As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        probe.Start()
        FreePort = CType(probe.LocalEndpoint, Net.IPEndPoint).Port
        probe.Stop()
    End Function

    Private ReadOnly _Api As Process

    Public Sub New()
        Directory.CreateDirectory(DataPath)
        _Api = Process.Start(New ProcessStartInfo("mono", "HrwfApi.exe Port=" & New Uri(ApiUrl).Port) With {
            .WorkingDirectory = AppDomain.CurrentDomain.BaseDirectory, .UseShellExecute = False, .RedirectStandardOutput = True})
        _Api.StandardOutput.ReadLine()
        Dim typeReady As New ManualResetEventSlim
        Dim uiThread As New Thread(Sub()
                                 Dim unused As Form = EntryPoint._mainForm
                                 Dim handle As IntPtr = _UiThreadControl.Handle
                                 typeReady.Set()
                                 EntryPoint.main({"WEBAPIURL=" & ApiUrl, "DataPath=" & DataPath, "USERSEC.HRWF=YYYNYYNNNY"})
                             End Sub)
        uiThread.SetApartmentState(ApartmentState.STA)
        uiThread.IsBackground = True
        uiThread.Start()
        typeReady.Wait()
        WaitFor(Function() EntryPoint._mainForm.IsHandleCreated AndAlso Ui(Function() EntryPoint._mainForm.Visible AndAlso EntryPoint._mainForm.Enabled), 120)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not _Api.HasExited Then _Api.Kill()
    End Sub

    Public Shared ReadOnly Property MainWindow As frmMain
        Get
            Return EntryPoint._mainForm
        End Get
    End Property

    ''' <summary>
    ''' Made on the program's UI thread; calls go through it (Mono runs an Invoke on the main window
    ''' on the caller's thread when that window does not know its thread).
    ''' </summary>
    Private Shared ReadOnly _UiThreadControl As New Control

    ''' <summary>Runs a function on the UI thread; fails, rather than waiting for ever, when it opens an unexpected dialog.</summary>
    Public Shared Function Ui(Of T)(f As Func(Of T)) As T
        Dim pending As IAsyncResult = _UiThreadControl.BeginInvoke(f)
        If Not pending.AsyncWaitHandle.WaitOne(TimeSpan.FromSeconds(60)) Then Throw New TimeoutException("the UI thread did not finish in 60 s (an unexpected dialog?)")
        Return CType(_UiThreadControl.EndInvoke(pending), T)
    End Function

    Public Shared Sub Ui(a As Action)
        Ui(Function()
               a()
               Return True
           End Function)
    End Sub

    ''' <summary>Starts an action that may open a modal dialog, without waiting for it.</summary>
    Public Shared Sub StartUi(a As Action)
        _UiThreadControl.BeginInvoke(a)
    End Sub

    Public Shared Sub WaitFor(condition As Func(Of Boolean), Optional seconds As Integer = 20)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Do Until condition()
            If sw.Elapsed.TotalSeconds > seconds Then Throw New TimeoutException("condition not met in " & seconds & " s")
            Thread.Sleep(50)
        Loop
    End Sub

    ''' <summary>
    ''' Waits until the program is back in its message loop, done with the handler it was running
    ''' (a message box's loop, or DoEvents inside a handler, also runs the tests' calls), or shows a
    ''' modal window for the test to answer.
    ''' </summary>
    Public Shared Sub Settle()
        WaitFor(Function() Ui(Function() Application.OpenForms.Cast(Of Form).Any(Function(f) f.Modal AndAlso f.Visible) OrElse
                                  New StackTrace().GetFrames().Count(Function(f) f.GetMethod()?.DeclaringType?.Assembly Is GetType(EntryPoint).Assembly) <= 1))
    End Sub

    Public Shared Function OpenForm(name As String) As Form
        Return Ui(Function() Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Name = name AndAlso f.Visible))
    End Function

    ''' <summary>Waits for a message box, presses the button with the given text, waits for the program to go on and returns the message.</summary>
    Public Shared Function AnswerMessageBox(buttonText As String) As String
        Dim box As Form = Nothing
        WaitFor(Function()
                    box = Ui(Function() Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.GetType().Name = "MessageBoxForm" AndAlso f.Visible))
                    Return box IsNot Nothing
                End Function)
        AnswerMessageBox = Ui(Function()
                                  Dim text As String = CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box))
                                  box.Controls.OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = buttonText).PerformClick()
                                  Return text
                              End Function)
        Settle()
    End Function

    ''' <summary>Clicks a toolbar button or menu item as the mouse does: its toolbar's ItemClicked, then its Click.</summary>
    Public Shared Sub ClickItem(item As ToolStripItem)
        If Not item.Enabled Then Return
        If item.Owner IsNot Nothing Then GetType(ToolStrip).GetMethod("OnItemClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(item.Owner, {New ToolStripItemClickedEventArgs(item)})
        GetType(ToolStripItem).GetMethod("HandleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(item, {1, EventArgs.Empty})
    End Sub

    ''' <summary>Clicks a node of the main window's tree.</summary>
    Public Shared Sub ClickNode(name As String)
        Ui(Sub()
               Dim node As TreeNode = MainWindow.treeMain.Nodes.Find(name, True).Single()
               MainWindow.treeMain.SelectedNode = node
               GetType(TreeView).GetMethod("OnNodeMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).
                   Invoke(MainWindow.treeMain, {New TreeNodeMouseClickEventArgs(node, MouseButtons.Left, 1, 0, 0)})
           End Sub)
    End Sub

    ''' <summary>Selects a row of the main grid, as a click on it does.</summary>
    Public Shared Sub SelectRow(row As Integer)
        Ui(Sub()
               MainWindow.qgResults.CurrentCell = MainWindow.qgResults(1, row)
               MainWindow.qgResults.Rows(row).Selected = True
           End Sub)
    End Sub

    Public Shared Function Xdo(ParamArray args() As String) As String
        Using p As Process = Process.Start(New ProcessStartInfo("xdotool", String.Join(" ", args.Select(Function(a) """" & a & """"))) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Dim text As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return text
        End Using
    End Function

    ''' <summary>Clicks a point of a control with the mouse, on the display, and waits for the program to go on.</summary>
    Public Shared Sub MouseClick(control As Control, point As Func(Of Point))
        Dim screen As Point = Ui(Function() control.PointToScreen(point()))
        Xdo("mousemove", screen.X.ToString(), screen.Y.ToString(), "click", "1")
        Thread.Sleep(500)
        Settle()
    End Sub

    ''' <summary>A master file's records as the API stand-in holds them.</summary>
    Public Shared Function ApiRecords(Of T)(path As String) As List(Of T)
        Dim list As List(Of T) = Nothing
        Assert.True(New TELTANORNetRestClients.WebApiSyncCalls(Of T)().GetListOfRecords(path, list, ""))
        Return list
    End Function

    ''' <summary>
    ''' Picks a value in a grid's drop-down cell as the user does: a click makes the cell current, a
    ''' second click edits it, and the value is chosen in its list; the edit is left open.
    ''' </summary>
    Public Shared Sub PickInCell(grid As DataGridView, column As Integer, row As Integer, value As String)
        Ui(Sub()
               grid.CurrentCell = grid(column, row)
               grid.BeginEdit(True)
               Dim box As ComboBox = CType(grid.EditingControl, ComboBox)
               box.SelectedValue = value
               GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(box, {EventArgs.Empty})
           End Sub)
    End Sub

    ''' <summary>Clicks a node of the tree, selects the record (none for Add New), clicks the main window's item and gives the data form it opens.</summary>
    Public Shared Function OpenDataForm(node As String, item As Func(Of ToolStripItem), id As String, formName As String) As Form
        ClickNode(node)
        If id IsNot Nothing Then SelectRecord(id)
        WaitFor(Function() Ui(Function() item().Enabled))
        StartUi(Sub() ClickItem(item()))
        WaitFor(Function()
                    OpenDataForm = OpenForm(formName)
                    Return OpenDataForm IsNot Nothing
                End Function)
        Settle()
    End Function

    ''' <summary>Selects the main grid's row whose id (column 1) is the given one.</summary>
    Public Shared Sub SelectRecord(id As String)
        SelectRow(Ui(Function() MainWindow.qgResults.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(1).Value).Trim() = id).Index))
    End Sub

    ''' <summary>Calls a member that is private to the program's class, as the class itself would.</summary>
    Public Shared Function CallPrivate(target As Object, name As String, ParamArray args() As Object) As Object
        Return Ui(Function() target.GetType().InvokeMember(name, BindingFlags.InvokeMethod Or BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.Static, Nothing, target, args))
    End Function
End Class

<CollectionDefinition("Program")>
Public Class ProgramCollection
    Implements ICollectionFixture(Of ProgramFixture)
End Class

''' <summary>Fails a test after which the running program logged an error it did not handle.</summary>
Public MustInherit Class ProgramTest
    Implements IDisposable

    Private ReadOnly _LogBefore As String = ProgramLog()

    Private Shared Function ProgramLog() As String
        Dim log As String = Path.Combine(ProgramFixture.DataPath, "HRCLERK", "exceptions.log")
        Return If(File.Exists(log), File.ReadAllText(log), "")
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Dim logged As String = ProgramLog().Substring(_LogBefore.Length)
        Assert.True(logged = "", "The program logged: " & logged)
    End Sub
End Class
