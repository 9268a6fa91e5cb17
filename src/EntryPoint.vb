' Starts the application and holds its shared state. main sets up exception handlers, reads the
' command line, registers the main form and callback objects, and opens server communication. It
' then makes three requests in a fixed order: settings, the district masterfile, and user
' security. Each reply comes back through an event handler in this module that sets _InfoReturned,
' while main polls that flag with Application.DoEvents so the reply can be handled on the UI
' thread. After that, main opens two more sockets and runs the main form, which later reads the
' district data and security strings kept here.
Imports System.Threading
Imports TELTANORSystem.TELTANORNetControls
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetBase.TELTANORGlobal
Imports TELTANORSystem.GUI.GlobalDialogs

Module EntryPoint

    ''' <summary>
    ''' Handshake flag between main and the reply handlers. main clears it before each request and
    ''' spins until DoneGettingSettings, DoneGettingMF or ProcUserSecurity sets it True. Clearing it
    ''' first matters, because it is still True from the previous reply.
    ''' </summary>
    Dim _InfoReturned As Boolean = False
    Friend _QStartup As New TELTANORSystem.TELTANORNetBase.TELTANORStartup
    Friend _mainForm As New frmMain
    Friend _TaskInformation As TELTANORSystem.ConstantsAndStructures.TELTANORDataStructures.ServerTaskInfo
    Friend _MySocketProxy As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy
    Friend _SockSecondary As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy
    Friend _SockTertiary As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy

    ''' <summary>
    ''' Each extra socket gets its own callback object, so replies on the secondary and tertiary
    ''' connections raise events on instances separate from _SocketCallBack.
    ''' </summary>
    Friend WithEvents _SCBSecondary As New MySocketCallBack
    Friend WithEvents _SCBTertiary As New MySocketCallBack

    Friend WithEvents _Resolver As New NameDescResolver
    Friend WithEvents _SocketCallBack As New MySocketCallBack
    Friend WithEvents _XDSCallBack As New MyXDSCallBack
    Friend WithEvents _ServerTimerCallBack As New MyServerTimerCallBack
    Friend WithEvents _ServerStatusCallBack As New MyServerStatusCallBack

    ''' <summary>
    ''' DoneGettingMF replaces this dictionary outright (it does not add to it) with the district
    ''' records selected for the user's year (the DISTRICT2 list).
    ''' </summary>
    Friend _DistrictDictionary As New Dictionary(Of String, TELTANORSystem.TELTANORNetBase.IMasterfileRetriever)

    Friend WithEvents _UserSecurity As New HRWFSecurity

    ''' <summary>
    ''' Holds the strings built by GetUserSecurity under RQR010 and CHGDI, plus IsDevel when the
    ''' package version is 0.0.0. Keys are added with Add, so running GetUserSecurity a second time
    ''' would throw on the duplicate key.
    ''' </summary>
    Friend _SecuritySettings As New Dictionary(Of String, String)

    ''' <summary>
    ''' Grid colors set once in main: fixed columns use Gainsboro, and editable rows alternate
    ''' between the system Info and Window colors.
    ''' </summary>
    Public Fixed_Column_Color As Color
    Public Editable_Column_Color_Odd As Color
    Public Editable_Column_Color_Even As Color

    Public MasterLists As New TELTANORDictionaryNET

    'Process set up of Exception Manager
    Private Sub ThreadExceptionHandler(ByVal sender As Object, ByVal e As Threading.ThreadExceptionEventArgs)
        Dim exc As Exception
        Dim excInfo As String
        Dim msg As String

        Try
            exc = e.Exception
            excInfo = TELTANORExceptionManager.GetExceptionDetail(exc)

            msg =
                "An exception has occurred in the program. " & vbNewLine & vbNewLine &
                "Would you like to let TELTANOR know about this?" & vbNewLine & vbNewLine
            TELTANORExceptionManager.LogException(exc)
            If MsgBox(msg, MsgBoxStyle.Critical Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                TELTANORExceptionManager.EmailException(exc)
                If MsgBox("Would you like to see the exception information?", MsgBoxStyle.Information Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    MsgBox("Exception Information:" & vbNewLine & vbNewLine & excInfo & vbNewLine, MsgBoxStyle.Information)
                End If
            End If

            If MsgBox("Would you like to close the program? (Recommended)", MsgBoxStyle.Information Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                End
            End If
        Catch ex As Exception

        End Try
    End Sub

    Friend Sub ShowAbout()
        Call TELTANORAbout.LaunchAbout()
    End Sub

    Public Sub main(ByVal cmdArgs() As String)
        'Set up error handling - let's try threading..

        AddHandler System.AppDomain.CurrentDomain.UnhandledException, AddressOf TELTANORExceptionManager.TELTANORUnhandledApplicationExceptionHandler
        AddHandler Application.ThreadException, AddressOf TELTANORExceptionManager.TELTANORThreadExceptionHandler

        myStopWatch.Start()

        'Set up common colors for dataprompters..
        Fixed_Column_Color = Color.Gainsboro
        Editable_Column_Color_Odd = SystemColors.Info
        Editable_Column_Color_Even = SystemColors.Window

        'Set up command line args
        If cmdArgs.Length > 0 Then
            ' Arguments are joined with spaces and parsed as one string; if parsing fails,
            ' CmdLineDictionary is left as it was. With no arguments, PORT and SID come from
            ' string resources instead.
            If TELTANORCommandLineParser.ParseCmdLineString(Join(cmdArgs)) Then
                CmdLineDictionary = TELTANORCommandLineParser.GetCmdLineKeyPairs
            End If
        Else
            CmdLineDictionary.Add("PORT", TELTANORGlobal.GetTELTANORStringRes("PORT"))
            CmdLineDictionary.Add("SID", TELTANORGlobal.GetTELTANORStringRes("SID"))
        End If

        ' Setup main form: has to be uh..My due to registration of mainform
        TELTANORClass.RegisterMainForm(DirectCast(_mainForm, Form))
        ' These registrations come before the requests below, whose replies arrive through the
        ' registered callback objects.
        RegisterTerminator(_mainForm)
        RegisterSocketCallBack(_SocketCallBack)
        RegisterXDSCallBack(_XDSCallBack)
        RegisterServerTimerCallBack(_ServerTimerCallBack)
        RegisterClientServerStatusCallBack(_ServerStatusCallBack)

        ApplicationFriendlyName = "HR Work Flow Master Files"

        UpdateProgressIcon(GetTELTANORIcon("icoTOOLS24"))

        'Setup registration/server..
        TELTANORStartup.TELTANORStartUp(False)
        TELTANORStartup.SetupQCC()


        ' Status is logged only when some form is already open.
        If Application.OpenForms.Count > 0 Then
            AddStatus(1, "Setup communication to TELTANORControlCenter")
        End If

        ' The task identity set here goes to SetupComms, is later copied onto the client socket,
        ' and is passed to both additional sockets.
        With _TaskInformation
            .Task_App = "GL01"
            .Task_Module = "GLRQCM"
            .Task_Task = "GENERAL"
        End With

        _QStartup.SetupComms(_TaskInformation, "QFINANCE", "RQR")

        Application.DoEvents()

        ShowProgress(ApplicationFriendlyName, "Requesting settings from XDS..", 10, bForce:=True)
        'Let's get settings from xds..
        _InfoReturned = False
        Call TELTANORStartup.GetSettings(TELTANORClass.UserName, "QFINANCE", "RQR", "GENERAL")

        ShowProgress(ApplicationFriendlyName, "Waiting for settings..", 20, bForce:=True)
        ' Busy-wait: DoEvents lets DoneGettingSettings run on this thread and set the flag.
        Do Until _InfoReturned
            Application.DoEvents()
        Loop

        ' The client socket is taken only after settings arrive; LoadUserSecurity and the
        ' masterfile handler (through ServerDataType) both depend on it.
        _MySocketProxy = TELTANORStartup.ClientSocket
        _MySocketProxy.TaskInfo = _TaskInformation

        Application.DoEvents()
        ' Retrieve active DiNo from user
        gstrActiveDiNo = TELTANORClass.UserDiNo

        ShowProgress(ApplicationFriendlyName, "Received Settings.. Requesting Masterfiles from XDS.", 23, bForce:=True)

        _InfoReturned = False
        LoadMasterfiles()
        Application.DoEvents()

        ShowProgress(ApplicationFriendlyName, "Waiting for Masterfiles..", 26, bForce:=True)
        Do Until _InfoReturned
            Application.DoEvents()
        Loop

        Application.DoEvents()

        ShowProgress(ApplicationFriendlyName, "Received Masterfiles.. Requesting User Security.", 30, bForce:=True)

        ' Builds the locally derived security strings before the server's security parameters are
        ' requested.
        GetUserSecurity()

        ' The user's rights come from the server's reply; ProcUserSecurity ends the wait.
        _InfoReturned = False
        LoadUserSecurity()
        Do Until _InfoReturned
            Application.DoEvents()
        Loop

        ShowProgress(ApplicationFriendlyName, "Finished Loading User Security.", 39, bForce:=True)

        Application.DoEvents()

        ShowProgress(ApplicationFriendlyName, "Received User Security. Starting additional sockets..", 40, bForce:=True)
        ' Blocks the UI thread for about 13 seconds in total because of two 6.5-second sleeps
        ' inside.
        SetupAddlSockets()
        Application.DoEvents()
        ShowProgress(ApplicationFriendlyName, "Additional sockets started.  Populating Name/Desc Hash Tables..", 70, bForce:=True)
        Application.DoEvents()
        ShowProgress(ApplicationFriendlyName, "Populating Name/Desc Hash Tables..", 80, bForce:=True)

        AddStatus(1, "Loading main form" & ShowStopWatch(myStopWatch, 4))
        AddStatus(1, "Loading main form")

        GlobalAPICalls.InitializeRestClientBaseUrl()
        Application.Run(_mainForm)

    End Sub

    Private Sub SetupAddlSockets()
        ' Server and port are looked up by module name, passing the primary connection's Port and
        ' Server values; both extra sockets connect to the same endpoint.
        Dim strPort As String = TELTANORClass.GetServerPortFromModuleName("QFINANCE", "RQR", TELTANORClass.Port)
        Dim strServer As String = TELTANORClass.GetServerIPFromModuleName("QFINANCE", "RQR", TELTANORClass.Server)

        Application.DoEvents()
        ' Sleep blocks this thread, so the DoEvents call just before it is the last chance to
        ' process pending messages for 6.5 seconds.
        Thread.Sleep(6500)
        _SockSecondary = TELTANORSocketProxy.GetAdditionalSocket("SECONDARY", _TaskInformation, strServer, strPort, _SCBSecondary)
        Application.DoEvents()
        Thread.Sleep(6500)
        ShowProgress(ApplicationFriendlyName, "Received User Security. Starting additional sockets..", 50, bForce:=True)
        _SockTertiary = TELTANORSocketProxy.GetAdditionalSocket("TERTIARY", _TaskInformation, strServer, strPort, _SCBTertiary)
        ShowProgress(ApplicationFriendlyName, "Received User Security. Starting additional sockets..", 60, bForce:=True)

    End Sub

    Friend Sub GetUserSecurity()

        ' IsDevel is added only for an unversioned package that reports 0.0.0.
        If GetVersionFromPackage() = "0.0.0" Then
            _SecuritySettings.Add("IsDevel", "1")
        End If

        ' RQR010 is padded to at least 60 characters, so the Substring(0, 1) check below works
        ' even when the reply is empty.
        Dim RQR010 As New System.Text.StringBuilder(CStr(TELTANORClass.ProcessRequestForUSERSEC("RQR010", 1, 70)).PadRight(60))

        'To get Change Division security
        Dim TempString0 As String = CStr(TELTANORClass.ProcessRequestForUSERSEC("CHGDIS0", 1, 70)).ToString & Space(60)
        Dim TempString1 As String = CStr(TELTANORClass.ProcessRequestForUSERSEC("CHGDIS1", 1, 70)).ToString & Space(60)

        ' Left on the space-padded strings always yields exactly 50 and 49 characters, giving a
        ' 99-character map with one character per division number. The active division is forced
        ' to Y at index DiNo minus 1; for example, DiNo 3 sets index 2. A DiNo of 0 or above 99
        ' would throw.
        Dim ChangeDiSecurity As New System.Text.StringBuilder(Left(TempString0, 50))
        ChangeDiSecurity.Append(Left(TempString1, 49))
        ChangeDiSecurity(gstrActiveDiNo - 1) = "Y"c

        With _SecuritySettings
            .Add("RQR010", RQR010.ToString)
            .Add("CHGDI", ChangeDiSecurity.ToString)
        End With

        ' Only a leading Y in RQR010 turns on forced upper case; anything else, including padding
        ' spaces, turns it off.
        If _SecuritySettings.Item("RQR010").Substring(0, 1).ToString = "Y" Then
            gbooForceUpper = True
        Else
            gbooForceUpper = False
        End If

    End Sub

    ''' <summary>
    ''' Queues the district masterfile and sends the request; completion arrives in
    ''' _XDSCallBack_DoneGettingMF, which sets _InfoReturned.
    ''' </summary>
    Public Sub LoadMasterFiles()
        QSSXDSProxy.ADDMF("GLDSYS.DISTRICT", " ")
        QSSXDSProxy.GetRequestedMF()
    End Sub

    Public Sub LoadUserSecurity()
        ' The handler is attached before the request is sent, so a quick reply is not missed.
        AddHandler _UserSecurity.SecurityUpdated, AddressOf ProcUserSecurity
        _UserSecurity.GetSecurityParms(_MySocketProxy)
    End Sub

    Public Sub ProcUserSecurity()
        ' Detached on first use, so a later SecurityUpdated event does not reach this handler
        ' again.
        RemoveHandler _UserSecurity.SecurityUpdated, AddressOf ProcUserSecurity
        _InfoReturned = True
    End Sub

    Public Sub DisplaySecurity()

    End Sub

    '' Wrapper function to encapsulate using GLDSYS DISTRICT
    Friend Function ReturnGLDSYSDistrictMF(ByVal district As String, ByVal year As String) As TELTANORSystem.Databases.GLDSYS.DISTRICT
        Dim tmpDictRet As New Dictionary(Of String, TELTANORSystem.TELTANORNetBase.IMasterfileRetriever)
        Dim retDistrictMF As New TELTANORSystem.Databases.GLDSYS.DISTRICT(Nothing)

        ' Linear search over the DISTRICT1 list built in DoneGettingMF. It returns the first
        ' record matching both district and year whose AcctclassLen and AcNoFields are both
        ' positive, otherwise Nothing. A matching record with a zero in either field is skipped
        ' and the search continues.
        tmpDictRet = TELTANORSystem.TELTANORNetBase.QSSXDSProxy.GetMasterfileObjectsDictionary("DISTRICT1")

        For Each strKey As String In tmpDictRet.Keys
            retDistrictMF = CType(tmpDictRet.Item(strKey), TELTANORSystem.Databases.GLDSYS.DISTRICT)
            If retDistrictMF.No = district And retDistrictMF.YrNo = year And retDistrictMF.AcctclassLen > 0 And retDistrictMF.AcNoFields > 0 Then
                Return retDistrictMF
            End If
        Next

        Return Nothing

    End Function

    Private Sub _XDSCallBack_DoneGettingMF(ByVal sender As Object) Handles _XDSCallBack.DoneGettingMF
        Dim tmpDict As New Dictionary(Of String, Object)
        ' Any error here jumps to End_Sub, where it is logged and _InfoReturned is still set, so
        ' the masterfile wait loop in main ends.
        On Error GoTo End_Sub
        ' SetupMF fills tmpDict with the list setup, which ReturnMFAsObjectDictionary turns into
        ' DISTRICT objects. DISTRICT1 holds all districts and goes into the proxy's masterfile
        ' dictionary, where ReturnGLDSYSDistrictMF reads it.
        tmpDict.Clear()
        TELTANORSystem.TELTANORNetBase.QSSXDSProxy.SetupMF("GLDSYS.DISTRICT", "DISTRICT1", tmpDict, "No", "No", "Yes", "NO VALUE!", "Yes", "Yes", "NO VALUE!", "Yes", "Yes", "NO VALUE!")
        TELTANORSystem.TELTANORNetBase.QSSXDSProxy.AddToMasterFileDictionary("DISTRICT1", TELTANORSystem.TELTANORNetBase.QSSXDSProxy.ReturnMFAsObjectDictionary(tmpDict, New TELTANORSystem.Databases.GLDSYS.DISTRICT(Nothing), _MySocketProxy.ServerDataType))

        '' Set up second list for quick lookup by district number and fiscal year..
        '' Setup for vdlDIST lookup/Get..
        tmpDict.Clear()
        ' tmpDict was cleared, so the DISTRICT2 setup holds only its own selection and key display
        ' entries; the selection keeps records whose YrNo matches the user's year.
        tmpDict.Add("SetSelectionNet01", TELTANORSystem.TELTANORNetBase.QSSXDSProxy.SetSelection("YrNo", TELTANORClass.UserYear, 1, 2, "00"))
        tmpDict.Add("KeyFieldsNET", TELTANORSystem.TELTANORNetBase.QSSXDSProxy.SetListDisplay("No", 1, 2, "", "00", "YrNo", 1, 2))
        TELTANORSystem.TELTANORNetBase.QSSXDSProxy.SetupMF("GLDSYS.DISTRICT", "DISTRICT2", tmpDict, "No", "No", "Yes", "YrNo")
        _DistrictDictionary = TELTANORSystem.TELTANORNetBase.QSSXDSProxy.ReturnMFAsObjectDictionary(tmpDict, New TELTANORSystem.Databases.GLDSYS.DISTRICT, _MySocketProxy.ServerDataType)

End_Sub:
        If Err.Number <> 0 Then TELTANORExceptionManager.LogException(Err.GetException())
        _InfoReturned = True
    End Sub

    Private Sub _XDSCallBack_DoneGettingSettings(ByVal sender As Object, ByVal settingsEntry() As TELTANORSystem.TELTANORNetBase.QSSXDSProxy.SettingsEntryNET) Handles _XDSCallBack.DoneGettingSettings
        ' The settings array is not read here; the event only ends main's first wait loop.
        _InfoReturned = True
    End Sub

    Private Sub _SocketCallBack_NotifyProcessCommand(ByVal sender As Object, ByRef MH As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy.ServerRequestStatus) Handles _SocketCallBack.NotifyProcessCommand
        ' Server commands on the primary socket go to the shared generic processor, with MH passed
        ' on by reference.
        ProcessGenericServerCmd(sender, MH, strInfo, ServerReqStatus)
    End Sub

End Module
