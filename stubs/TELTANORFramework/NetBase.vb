' Stand-in for the outside TELTANOR framework (TELTANORSystem.TELTANORNetBase). It is not the
' framework: sign-on, the control center, the XDS settings and master-file service and the socket
' server are not here. Sign-on data comes from Data\signon.txt beside the program and the command
' line's KEY=VALUE pairs; settings live in a per-user file; master files are read from Data\.
Imports System.Text
Imports System.Threading
Imports TELTANORSystem.ConstantsAndStructures

Namespace TELTANORSystem.TELTANORNetBase

    Public Interface ITerminator
        Sub TerminateApplication(sender As Object, reason As String)
        Sub PrintForm()
    End Interface

    Public Interface ISocketCallback
        Sub SCK_CB_ErrorInfo(sender As Object, ByRef lngErrorNum As Integer, strErrorInformation As String)
        Sub SCK_CB_ProcessCommand(sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, strInfo As String, ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
        Sub SCK_CB_ServerTimedOut(sender As Object)
    End Interface

    Public Interface IServerStatus
        Sub NotifyClient(sender As Object, Msg As String)
        Sub NotifyCloseProgress(sender As Object)
        Sub NotifyStartProgress(sender As Object)
        Sub NotifyProgress(sender As Object, percentage As Integer, msg As String)
    End Interface

    Public Interface IServerTimerCallBack
        Sub Tick()
    End Interface

    ''' <summary>What the XDS service calls back when settings or master files are ready.</summary>
    Public Interface IXDSCallBack
        Sub SettingsReturned(sender As Object, settingsEntry() As QSSXDSProxy.SettingsEntryNET)
        Sub MasterFilesReturned(sender As Object)
        Sub SettingsUpdated(sender As Object)
    End Interface

    ''' <summary>A master-file record type that can build itself from a raw record.</summary>
    Public Interface IMasterfileRetriever
        Function FromRecord(record As IDictionary(Of String, String)) As IMasterfileRetriever
    End Interface

    Public Module TELTANORGlobal
        Public ApplicationFriendlyName As String = ""
        Public GlobalWriteAccess As Boolean
        Public CmdLineDictionary As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Public ReadOnly TELTANORPathEXE As String = AppDomain.CurrentDomain.BaseDirectory.TrimEnd(Path.DirectorySeparatorChar)

        Friend Terminator As ITerminator
        Friend SocketCallBack As ISocketCallback
        Friend XDSCallBack As IXDSCallBack
        Friend ServerTimerCallBack As IServerTimerCallBack
        Friend ServerStatusCallBack As IServerStatus

        Private ReadOnly _StatusLines As New List(Of String)
        Private _ProgressForm As Form
        Private _ProgressIcon As Icon

        ''' <summary>The signed-on user's data folder (settings, logs, output, prints).</summary>
        Public ReadOnly Property TELTANORPathDataQCCUser As String
            Get
                Dim root As String = TELTANORClass.SignonValue("DataPath")
                If root = "" Then root = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "TELTANOR")
                Dim folder As String = Path.Combine(root, If(TELTANORClass.UserName = "", "default", TELTANORClass.UserName))
                Directory.CreateDirectory(folder)
                Return folder
            End Get
        End Property

        Public Sub RegisterTerminator(terminator As ITerminator)
            TELTANORGlobal.Terminator = terminator
        End Sub
        Public Sub RegisterSocketCallBack(callBack As ISocketCallback)
            SocketCallBack = callBack
        End Sub
        Public Sub RegisterXDSCallBack(callBack As IXDSCallBack)
            XDSCallBack = callBack
        End Sub
        Public Sub RegisterServerTimerCallBack(callBack As IServerTimerCallBack)
            ServerTimerCallBack = callBack
        End Sub
        Public Sub RegisterClientServerStatusCallBack(callBack As IServerStatus)
            ServerStatusCallBack = callBack
        End Sub

        Public Sub AddStatus(level As Integer, msg As String)
            _StatusLines.Add(Now.ToString("HH:mm:ss") & "  " & msg)
        End Sub

        ''' <summary>The status lines added so far.</summary>
        Public ReadOnly Property StatusLines As IList(Of String)
            Get
                Return _StatusLines.AsReadOnly()
            End Get
        End Property

        ''' <summary>Shows a window that lists the status lines added so far.</summary>
        Public Sub ShowStatus()
            Dim f As New Form With {.Text = ApplicationFriendlyName & " - Status", .Name = "frmTELTANORStatus", .Width = 560, .Height = 360, .StartPosition = FormStartPosition.CenterScreen}
            Dim lst As New ListBox With {.Dock = DockStyle.Fill, .Name = "lstStatus", .HorizontalScrollbar = True}
            lst.Items.AddRange(_StatusLines.ToArray())
            f.Controls.Add(lst)
            f.Show()
        End Sub

        Public Sub UpdateProgressIcon(icon As Icon)
            _ProgressIcon = icon
            If _ProgressForm IsNot Nothing Then _ProgressForm.Icon = icon
        End Sub

        Public Sub ShowProgress(title As String, msg As String, percentage As Integer, Optional bForce As Boolean = False)
            AddStatus(1, msg)
            If _ProgressForm Is Nothing OrElse _ProgressForm.IsDisposed Then
                _ProgressForm = New Form With {.Name = "frmTELTANORProgress", .Width = 420, .Height = 110, .FormBorderStyle = FormBorderStyle.FixedDialog,
                                               .StartPosition = FormStartPosition.CenterScreen, .ControlBox = False, .ShowInTaskbar = True}
                If _ProgressIcon IsNot Nothing Then _ProgressForm.Icon = _ProgressIcon
                _ProgressForm.Controls.Add(New Label With {.Name = "lblMessage", .Dock = DockStyle.Top, .Height = 30})
                _ProgressForm.Controls.Add(New ProgressBar With {.Name = "pbProgress", .Dock = DockStyle.Bottom, .Height = 24})
                _ProgressForm.Show()
            End If
            _ProgressForm.Text = title
            _ProgressForm.Controls("lblMessage").Text = msg
            CType(_ProgressForm.Controls("pbProgress"), ProgressBar).Value = Math.Max(0, Math.Min(100, percentage))
            _ProgressForm.Refresh()
        End Sub

        Public Sub CloseProgress()
            If _ProgressForm IsNot Nothing AndAlso Not _ProgressForm.IsDisposed Then _ProgressForm.Close()
            _ProgressForm = Nothing
        End Sub

        ''' <summary>Blank placeholder icons, 16 or 24 pixels as the name's ending asks.</summary>
        Public Function GetTELTANORIcon(name As String) As Icon
            Dim size As Integer = If(name.EndsWith("16"), 16, 24)
            Dim maskRow As Integer = ((size + 31) \ 32) * 4
            Dim imageBytes As Integer = 40 + size * size * 4 + maskRow * size
            Using ms As New MemoryStream(), w As New BinaryWriter(ms)
                w.Write(CShort(0)) : w.Write(CShort(1)) : w.Write(CShort(1))
                w.Write(CByte(size)) : w.Write(CByte(size)) : w.Write(CByte(0)) : w.Write(CByte(0))
                w.Write(CShort(1)) : w.Write(CShort(32)) : w.Write(imageBytes) : w.Write(22)
                w.Write(40) : w.Write(size) : w.Write(size * 2) : w.Write(CShort(1)) : w.Write(CShort(32))
                w.Write(0) : w.Write(size * size * 4 + maskRow * size) : w.Write(0) : w.Write(0) : w.Write(0) : w.Write(0)
                w.Write(New Byte(size * size * 4 - 1) {})
                w.Write(Enumerable.Repeat(CByte(&HFF), maskRow * size).ToArray())
                w.Flush()
                ms.Position = 0
                Return New Icon(ms)
            End Using
        End Function

        ''' <summary>String resources: the values of the sign-on file (PORT, SID, ...).</summary>
        Public Function GetTELTANORStringRes(name As String) As String
            Return TELTANORClass.SignonValue(name)
        End Function
    End Module

    ''' <summary>The signed-on user and the servers, from the sign-on file and the command line.</summary>
    Public NotInheritable Class TELTANORClass
        Private Shared _Signon As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Private Shared _MainForm As Form

        Public Shared Property UserName As String = ""
        Public Shared Property UserDiNo As String = ""
        Public Shared Property UserYear As String = ""
        Public Shared Property UserSite As String = ""
        Public Shared Property UserDiName As String = ""
        Public Shared Property Server As String = ""
        Public Shared Property Port As String = ""
        Public Shared Property WEBAPIURL As String = ""

        Private Sub New()
        End Sub

        Friend Shared Function SignonValue(key As String) As String
            Dim value As String = Nothing
            If CmdLineDictionary.TryGetValue(key, value) Then Return value
            If _Signon.TryGetValue(key, value) Then Return value
            Return ""
        End Function

        ''' <summary>Reads Data\signon.txt (KEY=VALUE lines), then takes the command line's pairs over it.</summary>
        Friend Shared Sub SignOn()
            _Signon.Clear()
            Dim file As String = Path.Combine(TELTANORPathEXE, "Data", "signon.txt")
            If IO.File.Exists(file) Then
                For Each line As String In IO.File.ReadAllLines(file)
                    Dim eq As Integer = line.IndexOf("="c)
                    If line.Trim().StartsWith("#") OrElse eq < 1 Then Continue For
                    _Signon(line.Substring(0, eq).Trim()) = line.Substring(eq + 1).Trim()
                Next
            End If
            UserName = SignonValue("UserName")
            UserDiNo = SignonValue("UserDiNo")
            UserYear = SignonValue("UserYear")
            UserSite = SignonValue("UserSite")
            UserDiName = SignonValue("UserDiName")
            Server = SignonValue("Server")
            Port = SignonValue("Port")
            WEBAPIURL = SignonValue("WEBAPIURL")
            GlobalWriteAccess = SignonValue("WriteAccess").ToUpper() <> "N"
        End Sub

        Public Shared Sub RegisterMainForm(mainForm As Form)
            _MainForm = mainForm
        End Sub

        Public Shared Function GetServerPortFromModuleName(systemName As String, moduleName As String, defaultPort As String) As String
            Return defaultPort
        End Function

        Public Shared Function GetServerIPFromModuleName(systemName As String, moduleName As String, defaultServer As String) As String
            Return defaultServer
        End Function

        ''' <summary>The user's security string for a code (sign-on key USERSEC.code), from a 1-based start.</summary>
        Public Shared Function ProcessRequestForUSERSEC(code As String, start As Integer, length As Integer) As Object
            Return Mid(SignonValue("USERSEC." & code).PadRight(start + length - 1), start, length)
        End Function

        ''' <summary>Closes the connection to the control center; the stand-in has none.</summary>
        Public Shared Sub TELTANORCloseQCC()
            AddStatus(1, "Control center connection closed")
        End Sub
    End Class

    Public Class TELTANORStartup
        Public Shared ReadOnly Property ClientSocket As TELTANORSocketProxy

        ''' <summary>Registration: signs the user on from the sign-on file and the command line.</summary>
        Public Shared Sub TELTANORStartUp(showSplash As Boolean)
            TELTANORClass.SignOn()
        End Sub

        ''' <summary>The control center is not here; nothing to set up.</summary>
        Public Shared Sub SetupQCC()
        End Sub

        Public Sub SetupComms(taskInfo As TELTANORDataStructures.ServerTaskInfo, systemName As String, moduleName As String)
            _ClientSocket = New TELTANORSocketProxy With {.TaskInfo = taskInfo}
        End Sub

        ''' <summary>Loads the user's settings and answers through the registered XDS callback.</summary>
        Public Shared Sub GetSettings(userName As String, systemName As String, moduleName As String, section As String,
                                      Optional key As String = "", Optional refresh As Boolean = False, Optional wait As Boolean = False)
            QSSXDSProxy.LoadSettings(systemName, moduleName)
            If XDSCallBack IsNot Nothing Then XDSCallBack.SettingsReturned(Nothing, QSSXDSProxy.Entries(section))
        End Sub
    End Class

    ''' <summary>
    ''' A socket to the application server. No server is here: the user's workflow security request
    ''' (command 15/02) is answered from the sign-on key USERSEC.HRWF, one 10-character record (none
    ''' when the key is blank); other commands go nowhere.
    ''' </summary>
    Public Class TELTANORSocketProxy
        Public Property TaskInfo As TELTANORDataStructures.ServerTaskInfo
        Public ReadOnly Property ServerDataType As String = "ASCII"

        Public Structure MessageHeaderNET
            Public strCmd As String
            Public strStatus As String
        End Structure

        Public Enum ServerRequestStatus
            Complete
            Failed
        End Enum

        Public Sub SendCommand(command As TELTANORDataStructures.ServerCommandInfo)
            If command.Command <> "15" OrElse command.SubCommand <> "02" Then Return
            Dim record As String = TELTANORClass.SignonValue("USERSEC.HRWF")
            ' The reply comes later, from the sender's message loop, as a server's reply does.
            Dim answer As New System.Windows.Forms.Timer With {.Interval = 1}
            AddHandler answer.Tick, Sub()
                                        answer.Dispose()
                                        Reply("01", "")
                                        If record <> "" Then Reply("02", record)
                                        Reply(If(record <> "", "03", "04"), "")
                                    End Sub
            answer.Start()
        End Sub

        Private Sub Reply(status As String, info As String)
            Dim header As New MessageHeaderNET With {.strCmd = "15", .strStatus = status}
            SocketCallBack.SCK_CB_ProcessCommand(Me, header, info, ServerRequestStatus.Complete)
        End Sub

        Public Shared Function GetAdditionalSocket(name As String, taskInfo As TELTANORDataStructures.ServerTaskInfo, server As String, port As String, callBack As ISocketCallback) As TELTANORSocketProxy
            Return New TELTANORSocketProxy With {.TaskInfo = taskInfo}
        End Function
    End Class

    ''' <summary>
    ''' The XDS service: user settings (section, key, value) kept in a per-user file, and master files
    ''' read from Data\{name}.txt (a header line of field names, then one record a line, fields split
    ''' by "|", array fields by ",").
    ''' </summary>
    Public NotInheritable Class QSSXDSProxy
        Public Class SettingsEntryNET
            Public Property Section As String
            Public Property Key As String
            Public Property Value As String
            Public Property Description As String
        End Class

        Private Class Selection
            Public Field As String
            Public Value As String
            Public Start As Integer
            Public Length As Integer
            Public Format As String
        End Class

        Private Class KeySpec
            Public Parts As New List(Of Selection)
            Public Separator As String
        End Class

        Private Shared _SettingsFile As String
        Private Shared ReadOnly _Settings As New Dictionary(Of String, SettingsEntryNET)(StringComparer.OrdinalIgnoreCase)
        Private Shared ReadOnly _Pending As New List(Of SettingsEntryNET)
        Private Shared ReadOnly _Requested As New List(Of String)
        Private Shared ReadOnly _MasterFiles As New Dictionary(Of String, List(Of Dictionary(Of String, String)))(StringComparer.OrdinalIgnoreCase)
        Private Shared ReadOnly _ObjectLists As New Dictionary(Of String, Dictionary(Of String, IMasterfileRetriever))(StringComparer.OrdinalIgnoreCase)

        Private Sub New()
        End Sub

        Private Shared ReadOnly Property SettingsFile As String
            Get
                If _SettingsFile Is Nothing Then LoadSettings("QFINANCE", "RQR")
                Return _SettingsFile
            End Get
        End Property

        Friend Shared Sub LoadSettings(systemName As String, moduleName As String)
            _SettingsFile = Path.Combine(TELTANORPathDataQCCUser, systemName & "." & moduleName & ".settings")
            _Settings.Clear()
            If Not File.Exists(_SettingsFile) Then Return
            For Each line As String In File.ReadAllLines(_SettingsFile)
                Dim parts() As String = line.Split(ControlChars.Tab)
                If parts.Length < 3 Then Continue For
                Dim entry As New SettingsEntryNET With {.Section = parts(0), .Key = parts(1), .Value = parts(2), .Description = If(parts.Length > 3, parts(3), "")}
                _Settings(entry.Section & ControlChars.Tab & entry.Key) = entry
            Next
        End Sub

        Friend Shared Function Entries(section As String) As SettingsEntryNET()
            Dim unused As String = SettingsFile
            Return _Settings.Values.Where(Function(s) section = "" OrElse String.Equals(s.Section, section, StringComparison.OrdinalIgnoreCase)).ToArray()
        End Function

        Public Shared Function SettingValue(section As String, key As String, defaultValue As String) As String
            Dim entry As SettingsEntryNET = Nothing
            Dim unused As String = SettingsFile
            If _Settings.TryGetValue(section & ControlChars.Tab & key, entry) Then Return entry.Value
            Return defaultValue
        End Function

        ''' <summary>Queues a setting; an entry with no section and no key, described "True", clears them all.</summary>
        Public Shared Sub AddSettingsUpdate(section As String, key As String, value As String, description As String, isDefault As Boolean)
            _Pending.Add(New SettingsEntryNET With {.Section = section, .Key = key, .Value = value, .Description = description})
        End Sub

        ''' <summary>Writes the queued settings to the user's file and tells the XDS callback.</summary>
        Public Shared Sub UpdateSettings()
            Dim file As String = SettingsFile
            For Each entry As SettingsEntryNET In _Pending
                If entry.Section = "" AndAlso entry.Key = "" Then
                    If String.Equals(entry.Description, "True", StringComparison.OrdinalIgnoreCase) Then _Settings.Clear()
                Else
                    _Settings(entry.Section & ControlChars.Tab & entry.Key) = entry
                End If
            Next
            _Pending.Clear()
            IO.File.WriteAllLines(file, _Settings.Values.Select(Function(s) String.Join(ControlChars.Tab, s.Section, s.Key, s.Value, s.Description)))
            If XDSCallBack IsNot Nothing Then XDSCallBack.SettingsUpdated(Nothing)
        End Sub

        Public Shared Sub ADDMF(masterFile As String, selection As String)
            If Not _Requested.Contains(masterFile) Then _Requested.Add(masterFile)
        End Sub

        ''' <summary>Loads every requested master file and tells the XDS callback.</summary>
        Public Shared Sub GetRequestedMF()
            For Each name As String In _Requested
                Dim records As New List(Of Dictionary(Of String, String))
                Dim lines() As String = File.ReadAllLines(Path.Combine(TELTANORPathEXE, "Data", name & ".txt")).
                    Where(Function(l) l.Trim() <> "" AndAlso Not l.StartsWith("#")).ToArray()
                Dim fields() As String = lines(0).Split("|"c)
                For Each line As String In lines.Skip(1)
                    Dim values() As String = line.Split("|"c)
                    Dim record As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                    For i As Integer = 0 To fields.Length - 1
                        record(fields(i).Trim()) = If(i < values.Length, values(i), "")
                    Next
                    records.Add(record)
                Next
                _MasterFiles(name) = records
            Next
            _Requested.Clear()
            If XDSCallBack IsNot Nothing Then XDSCallBack.MasterFilesReturned(Nothing)
        End Sub

        Public Shared Function SetSelection(field As String, value As String, start As Integer, length As Integer, format As String) As Object
            Return New Selection With {.Field = field, .Value = value, .Start = start, .Length = length, .Format = format}
        End Function

        Public Shared Function SetListDisplay(field1 As String, start1 As Integer, length1 As Integer, separator As String, format As String,
                                              field2 As String, start2 As Integer, length2 As Integer) As Object
            Dim spec As New KeySpec With {.Separator = separator}
            spec.Parts.Add(New Selection With {.Field = field1, .Start = start1, .Length = length1, .Format = format})
            spec.Parts.Add(New Selection With {.Field = field2, .Start = start2, .Length = length2, .Format = format})
            Return spec
        End Function

        Private Shared Function Part(record As IDictionary(Of String, String), s As Selection) As String
            Dim raw As String = Nothing
            If Not record.TryGetValue(s.Field, raw) Then raw = ""
            raw = raw.Trim()
            If s.Format <> "" AndAlso IsNumeric(raw) Then raw = CInt(raw).ToString(s.Format)
            Return Mid(raw, s.Start, s.Length)
        End Function

        ''' <summary>
        ''' Fills list with the master file's records that pass the selections in it, keyed by its
        ''' key spec ("KeyFieldsNET"), else by their place in the file.
        ''' </summary>
        Public Shared Sub SetupMF(masterFile As String, listName As String, list As Dictionary(Of String, Object), ParamArray options() As String)
            Dim selections As List(Of Selection) = list.Values.OfType(Of Selection).ToList()
            Dim spec As KeySpec = list.Values.OfType(Of KeySpec).FirstOrDefault()
            list.Clear()
            Dim n As Integer = 0
            For Each record As Dictionary(Of String, String) In _MasterFiles(masterFile)
                n += 1
                If Not selections.All(Function(s) Part(record, s) = Mid(If(s.Format <> "" AndAlso IsNumeric(s.Value), CInt(s.Value).ToString(s.Format), s.Value), 1, s.Length)) Then Continue For
                Dim key As String = If(spec Is Nothing, n.ToString("000000"), String.Join(spec.Separator, spec.Parts.Select(Function(p) Part(record, p))))
                list(key) = record
            Next
        End Sub

        Public Shared Function ReturnMFAsObjectDictionary(list As Dictionary(Of String, Object), template As IMasterfileRetriever, serverDataType As Object) As Dictionary(Of String, IMasterfileRetriever)
            Dim result As New Dictionary(Of String, IMasterfileRetriever)
            For Each entry As KeyValuePair(Of String, Object) In list
                result(entry.Key) = template.FromRecord(CType(entry.Value, IDictionary(Of String, String)))
            Next
            Return result
        End Function

        Public Shared Sub AddToMasterFileDictionary(listName As String, objects As Dictionary(Of String, IMasterfileRetriever))
            _ObjectLists(listName) = objects
        End Sub

        Public Shared Function GetMasterfileObjectsDictionary(listName As String) As Dictionary(Of String, IMasterfileRetriever)
            Dim objects As Dictionary(Of String, IMasterfileRetriever) = Nothing
            If _ObjectLists.TryGetValue(listName, objects) Then Return objects
            Return New Dictionary(Of String, IMasterfileRetriever)
        End Function
    End Class

    ''' <summary>Window size and place, and grid column widths, kept in the user's settings.</summary>
    Public NotInheritable Class SaveCustomSettings
        Private Sub New()
        End Sub

        Private Shared Function FormKey(form As Form, key As String) As String
            Return UCase(If(key = "", form.Name, key))
        End Function

        Public Shared Sub SaveFormSettings(form As Form, key As String)
            Dim k As String = FormKey(form, key)
            Dim bounds As Rectangle = If(form.WindowState = FormWindowState.Normal, form.Bounds, form.RestoreBounds)
            QSSXDSProxy.AddSettingsUpdate("GENERAL", k & "-HEIGHT", bounds.Height.ToString, form.Text & " - Height", False)
            QSSXDSProxy.AddSettingsUpdate("GENERAL", k & "-WIDTH", bounds.Width.ToString, form.Text & " - Width", False)
            QSSXDSProxy.AddSettingsUpdate("GENERAL", k & "-TOP", bounds.Top.ToString, form.Text & " - Top", False)
            QSSXDSProxy.AddSettingsUpdate("GENERAL", k & "-LEFT", bounds.Left.ToString, form.Text & " - Left", False)
            QSSXDSProxy.UpdateSettings()
        End Sub

        Public Shared Sub LoadFormSettings(form As Form, defaultWidth As Integer, defaultHeight As Integer, key As String)
            Dim k As String = FormKey(form, key)
            form.Width = CInt(QSSXDSProxy.SettingValue("GENERAL", k & "-WIDTH", defaultWidth.ToString))
            form.Height = CInt(QSSXDSProxy.SettingValue("GENERAL", k & "-HEIGHT", defaultHeight.ToString))
            Dim top As String = QSSXDSProxy.SettingValue("GENERAL", k & "-TOP", "")
            Dim left As String = QSSXDSProxy.SettingValue("GENERAL", k & "-LEFT", "")
            If top <> "" AndAlso left <> "" Then
                form.StartPosition = FormStartPosition.Manual
                form.Location = New Point(CInt(left), CInt(top))
            End If
        End Sub

        Public Shared Sub SaveGridSettings(grid As DataGridView, widths As Boolean, order As Boolean, visibility As Boolean, key As String)
            If Not widths Then Return
            For Each col As DataGridViewColumn In grid.Columns
                QSSXDSProxy.AddSettingsUpdate("GENERAL", UCase(key) & "-COLW" & col.Index, col.Width.ToString, grid.Name & " - Column " & col.Index & " Width", False)
            Next
            QSSXDSProxy.UpdateSettings()
        End Sub

        Public Shared Sub LoadGridSettings(grid As DataGridView, widths As Boolean, order As Boolean, visibility As Boolean, key As String)
            If Not widths Then Return
            For Each col As DataGridViewColumn In grid.Columns
                col.Width = CInt(QSSXDSProxy.SettingValue("GENERAL", UCase(key) & "-COLW" & col.Index, col.Width.ToString))
            Next
        End Sub
    End Class

    Public NotInheritable Class CoreRoutines
        Private Sub New()
        End Sub

        ''' <summary>True when the program runs (not in a designer).</summary>
        Public Shared ReadOnly Property IsRunMode As Boolean = True

        ''' <summary>"24" gives "2024"; a four-digit year stays as it is.</summary>
        Public Shared Function getFullYear(value As String) As String
            If value.Trim().Length = 4 Then Return value.Trim()
            Return (2000 + CInt(value)).ToString()
        End Function

        Public Shared Sub SetupFormCaption(form As Form, applicationName As String, districtInfo As String, siteName As String)
            form.Text = applicationName & " - " & districtInfo & " - " & siteName
        End Sub
    End Class

    ''' <summary>Logs exceptions to the user's exceptions.log; "e-mail" is written there too (no mail service).</summary>
    Public NotInheritable Class TELTANORExceptionManager
        Private Sub New()
        End Sub

        Private Shared Sub WriteLog(header As String, ex As Exception)
            File.AppendAllText(Path.Combine(TELTANORPathDataQCCUser, "exceptions.log"),
                               Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & header & Environment.NewLine & GetExceptionDetail(ex) & Environment.NewLine)
        End Sub

        Public Shared Function GetExceptionDetail(ex As Exception) As String
            Return ex.ToString()
        End Function

        Public Shared Sub LogException(ex As Exception)
            WriteLog("Exception", ex)
        End Sub

        Public Shared Sub EmailException(ex As Exception)
            WriteLog("E-mail to support (not sent: no mail service)", ex)
        End Sub

        Public Shared Sub TELTANORUnhandledApplicationExceptionHandler(sender As Object, e As UnhandledExceptionEventArgs)
            WriteLog("Unhandled exception", CType(e.ExceptionObject, Exception))
        End Sub

        Public Shared Sub TELTANORThreadExceptionHandler(sender As Object, e As ThreadExceptionEventArgs)
            WriteLog("Thread exception", e.Exception)
            MessageBox.Show(e.Exception.Message, ApplicationFriendlyName & " - Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Sub
    End Class

    ''' <summary>Command lines of KEY=VALUE pairs split by spaces.</summary>
    Public NotInheritable Class TELTANORCommandLineParser
        Private Shared _Pairs As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

        Private Sub New()
        End Sub

        Public Shared Function ParseCmdLineString(commandLine As String) As Boolean
            Dim pairs As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            For Each token As String In commandLine.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
                Dim eq As Integer = token.IndexOf("="c)
                If eq < 1 Then Return False
                pairs(token.Substring(0, eq)) = token.Substring(eq + 1)
            Next
            _Pairs = pairs
            Return True
        End Function

        Public Shared Function GetCmdLineKeyPairs() As Dictionary(Of String, String)
            Return _Pairs
        End Function
    End Class

    ''' <summary>A printer is a device: the stand-in saves an image of the form under the user's Prints folder.</summary>
    Public NotInheritable Class TELTANORFormPrinter
        Private Sub New()
        End Sub

        Public Shared Function PrintForm(form As Form, fitToPage As Boolean, landscape As Boolean) As String
            Dim folder As String = Path.Combine(TELTANORPathDataQCCUser, "Prints")
            Directory.CreateDirectory(folder)
            Dim file As String = Path.Combine(folder, form.Name & "-" & Now.ToString("yyyyMMdd-HHmmss-fff") & ".png")
            ' The image is taken from the screen: Mono's DrawToBitmap draws no child controls.
            form.Refresh()
            Using bmp As New Bitmap(Math.Max(1, form.ClientSize.Width), Math.Max(1, form.ClientSize.Height)), g As Graphics = Graphics.FromImage(bmp)
                g.CopyFromScreen(form.PointToScreen(Point.Empty), Point.Empty, bmp.Size)
                bmp.Save(file, Imaging.ImageFormat.Png)
            End Using
            Return file
        End Function
    End Class

    ''' <summary>A status strip for a data form: message, mode, date and time, year / district / site.</summary>
    Public Class TELTANORStatusStripManager
        Private ReadOnly _Form As Form
        Private ReadOnly _Strip As New StatusStrip With {.Name = "ssTELTANORStatus"}
        Private ReadOnly _Message As New ToolStripStatusLabel With {.Name = "tslMessage", .Spring = True, .TextAlign = ContentAlignment.MiddleLeft}
        Private ReadOnly _Mode As New ToolStripStatusLabel With {.Name = "tslMode", .BorderSides = ToolStripStatusLabelBorderSides.All}
        Private ReadOnly _Date As New ToolStripStatusLabel With {.Name = "tslDate"}
        Private ReadOnly _Time As New ToolStripStatusLabel With {.Name = "tslTime"}
        Private ReadOnly _Info As New ToolStripStatusLabel With {.Name = "tslInfo"}
        Private WithEvents _Timer As New System.Windows.Forms.Timer With {.Interval = 1000}

        Public Sub New(form As Form)
            _Form = form
        End Sub

        Public Sub SetUpStatusStrips(showMessage As Boolean, showMode As Boolean, showDate As Boolean, showProgress As Boolean, showTime As Boolean,
                                     showYear As Boolean, showDistrict As Boolean, showSite As Boolean, showBorders As Boolean,
                                     stripMode As TELTANOREnumerations.TELTANORStatusStripMode, mode As TELTANOREnumerations.DATA_FORM_MODE)
            _Message.Visible = showMessage
            _Mode.Visible = showMode
            _Date.Visible = showDate
            _Time.Visible = showTime
            _Info.Visible = showYear OrElse showDistrict OrElse showSite
            _Strip.Items.AddRange(New ToolStripItem() {_Message, _Mode, _Date, _Time, _Info})
            _Form.Controls.Add(_Strip)
            setDataAccessMode(mode)
            Tick()
            _Timer.Start()
        End Sub

        Public Sub setDataAccessMode(mode As TELTANOREnumerations.DATA_FORM_MODE)
            Select Case mode
                Case TELTANOREnumerations.DATA_FORM_MODE.Inspect : _Mode.Text = "Inspect"
                Case TELTANOREnumerations.DATA_FORM_MODE.Change : _Mode.Text = "Change"
                Case TELTANOREnumerations.DATA_FORM_MODE.Add : _Mode.Text = "Add"
                Case Else : _Mode.Text = "Delete"
            End Select
        End Sub

        Public Sub setStatusMessage(msg As String)
            _Message.Text = msg
        End Sub

        Private Sub Tick() Handles _Timer.Tick
            If _Form.IsDisposed Then
                _Timer.Stop()
                Return
            End If
            _Date.Text = Now.ToShortDateString()
            _Time.Text = Now.ToLongTimeString()
            _Info.Text = "Yr: " & TELTANORClass.UserYear & " Dist: " & TELTANORClass.UserDiNo & " Site: " & TELTANORClass.UserSite
        End Sub
    End Class

    Public Class TELTANORDictionaryNET
        Inherits Dictionary(Of String, Object)
    End Class
End Namespace
