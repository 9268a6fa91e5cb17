' Adapts callback interfaces from the networking layer into .NET events that forms can handle.
' Server status and progress messages go to the global status list, and messages that lack a
' "(SW:" marker get a stopwatch reading appended first. The XDS and timer callbacks only re-raise
' each notification as an event. MySocketCallBack either passes each incoming command straight to
' its subscribers or, in caching mode, gathers a header and records keyed by the header's status
' code. It then raises a completion or status event, and subscribers can read the gathered data
' through its properties.
Option Explicit On

Imports TELTANORSystem.TELTANORNetBase

Public Class MyServerStatusCallBack : Implements IServerStatus
    Event StartProgress(ByVal sender As Object)
    Event Progress(ByVal sender As Object, ByVal percentage As Integer)
    Event CloseProgress(ByVal sender As Object)
    ''' <summary>
    ''' Messages are recorded only while at least one form is open and the message is non-empty, so
    ''' calls made before any form opens or after all forms close are dropped.
    ''' </summary>
    Public Sub NotifyClient(ByVal sender As Object, ByVal Msg As String) Implements IServerStatus.NotifyClient
        Dim strFullMsg As String
        If System.Windows.Forms.Application.OpenForms.Count > 0 And Msg.Length > 0 Then
            ' A message that already carries the "(SW:" marker is recorded unchanged, so the
            ' stopwatch text is not added twice.
            If Msg.Contains("(SW:") Then
                strFullMsg = Msg
                TELTANORGlobal.AddStatus(1, strFullMsg)
            Else
                strFullMsg = Msg + ShowStopWatch(myStopWatch, 4)
                TELTANORGlobal.AddStatus(1, strFullMsg)
            End If
        End If

    End Sub
    Public Sub NotifyCloseProgress(ByVal sender As Object) Implements IServerStatus.NotifyCloseProgress
        RaiseEvent CloseProgress(sender)
    End Sub

    Public Sub NotifyStartProgress(ByVal sender As Object) Implements IServerStatus.NotifyStartProgress
        RaiseEvent StartProgress(sender)
    End Sub

    ''' <summary>
    ''' Progress is raised before the form and message checks, so subscribers see the percentage
    ''' even when the message is empty or no form is open.
    ''' </summary>
    Public Sub NotifyProgress(sender As Object, percentage As Integer, msg As String) Implements IServerStatus.NotifyProgress
        Dim strFullMsg As String
        RaiseEvent Progress(sender, percentage)
        If System.Windows.Forms.Application.OpenForms.Count > 0 And msg.Length > 0 Then
            If msg.Contains("(SW:") Then
                strFullMsg = msg
                TELTANORGlobal.AddStatus(1, strFullMsg)
            Else
                strFullMsg = msg + ShowStopWatch(myStopWatch, 4)
                TELTANORGlobal.AddStatus(1, strFullMsg)
            End If

        End If
    End Sub
End Class

''' <summary>
''' Raised when the XDS service has returned the settings or the master files, or has saved the
''' settings.
''' </summary>
Public Class MyXDSCallBack : Implements IXDSCallBack
    Public Event DoneGettingSettings(ByVal sender As Object, ByVal settingsEntry() As QSSXDSProxy.SettingsEntryNET)
    Public Event DoneGettingMF(ByVal sender As Object)
    Public Event DoneUpdatingSettings(ByVal sender As Object)
    Public Sub SettingsReturned(ByVal sender As Object, ByVal settingsEntry() As QSSXDSProxy.SettingsEntryNET) Implements IXDSCallBack.SettingsReturned
        RaiseEvent DoneGettingSettings(sender, settingsEntry)
    End Sub
    Public Sub MasterFilesReturned(ByVal sender As Object) Implements IXDSCallBack.MasterFilesReturned
        RaiseEvent DoneGettingMF(sender)
    End Sub
    Public Sub SettingsUpdated(ByVal sender As Object) Implements IXDSCallBack.SettingsUpdated
        RaiseEvent DoneUpdatingSettings(sender)
    End Sub
End Class

''' <summary>
''' Relays each server timer tick as the parameterless ServerTimerTick event.
''' </summary>
Public Class MyServerTimerCallBack : Implements IServerTimerCallBack
    Public Event ServerTimerTick()
    Public Sub Tick() Implements IServerTimerCallBack.Tick
        RaiseEvent ServerTimerTick()
    End Sub
End Class

Public Class MySocketCallBack : Implements ISocketCallback

    Public Event NotifyProcessCommand(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
    Public Event NotifyErrorInfo(ByVal sender As Object, ByRef lngErrorNum As Integer, ByVal strErrorInformation As String)
    Public Event NotifyReceiveComplete(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
    Public Event NotifyReceiveStatus(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus)
    Public Event NotifyServerTimeout(ByVal sender As Object)

    Protected Friend Enum CACHING_MODE
        CACHE_RECORDS
        NO_CACHING
    End Enum

    Private _RecordsReceived As Integer = 0
    ''' <summary>
    ''' The parameterless constructor keeps this default, so such an instance relays every command
    ''' through NotifyProcessCommand and caches nothing.
    ''' </summary>
    Private _Caching As CACHING_MODE = CACHING_MODE.NO_CACHING
    ''' <summary>
    ''' Holds exactly _RecordsReceived entries once a "02" record has arrived. It is Nothing until
    ''' ResetRecords runs or a "01" header arrives.
    ''' </summary>
    Private _Records() As String
    Private _RecordHeader As String

    Public Sub New()
        MyBase.New()
    End Sub
    Protected Friend Sub New(ByVal pcaching As CACHING_MODE)
        MyBase.New()
        _Caching = pcaching
    End Sub

    ''' <summary>
    ''' Counts only "02" records, so a header alone, or a fresh reset, leaves this False.
    ''' </summary>
    Public ReadOnly Property Have_Records() As Boolean
        Get
            Return (_RecordsReceived > 0)
        End Get
    End Property
    Public ReadOnly Property Records() As String()
        Get
            Return _Records
        End Get
    End Property
    Protected Friend Property Caching() As CACHING_MODE
        Get
            Return _Caching
        End Get
        Set(ByVal Value As CACHING_MODE)
            _Caching = Value
        End Set
    End Property
    ''' <summary>
    ''' Leaves a one-slot array holding Nothing, so Records is non-Nothing after a reset while
    ''' Have_Records is False.
    ''' </summary>
    Public Sub ResetRecords()
        ReDim _Records(0)
        _Records(0) = Nothing
        _RecordsReceived = 0
        _RecordHeader = ""
    End Sub
    Public ReadOnly Property RecordHeader() As String
        Get
            Return _RecordHeader
        End Get
    End Property
    Sub SCK_CB_ErrorInfo(ByVal sender As Object, ByRef lngErrorNum As Integer, ByVal strErrorInformation As String) Implements ISocketCallback.SCK_CB_ErrorInfo
        _mainForm.DisplayStatus("Error occurred. Notifying Delegate..")
        ' Because lngErrorNum is passed ByRef, a handler's change to the error number reaches the
        ' caller of this callback.
        RaiseEvent NotifyErrorInfo(sender, lngErrorNum, strErrorInformation)

    End Sub

    Private _CommandCount As Integer = 0

    Sub SCK_CB_ProcessCommand(ByVal sender As Object, ByRef MH As TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORSocketProxy.ServerRequestStatus) Implements ISocketCallback.SCK_CB_ProcessCommand
        _CommandCount += 1
        If _Caching = CACHING_MODE.NO_CACHING Then
            RaiseEvent NotifyProcessCommand(sender, MH, strInfo, ServerReqStatus)
            Exit Sub
        End If
        ' Status codes other than "01" to "06" fall through every case and are silently ignored in
        ' caching mode.
        Select Case MH.strStatus
            Case "01"
                ' A header starts a new batch: the count goes to zero, the array becomes a single
                ' empty slot, and strInfo is kept as the header.
                _RecordsReceived = 0
                ReDim _Records(_RecordsReceived)
                _RecordHeader = strInfo
            Case "02"
                ' The array grows by one slot per record. For the third record the count becomes
                ' 3, the array is resized to indices 0..2, and strInfo lands at index 2.
                _RecordsReceived += 1
                ReDim Preserve _Records(_RecordsReceived - 1)
                _Records(_RecordsReceived - 1) = strInfo
                For i As Integer = 1 To strInfo.Length Step 100
                Next
                ' Reports progress only on every hundredth record, for example at 100 and 200, to
                ' limit status updates.
                If (_RecordsReceived Mod 100) = 0 Then
                    _mainForm.DisplayStatus("Receiving records.. Record Count:" + _RecordsReceived.ToString)
                End If
            ' Codes "03", "04" and "05" all end the batch with NotifyReceiveComplete. The event
            ' carries only the final message, so the cached records are read through Records and
            ' RecordHeader.
            Case "03"
                RaiseEvent NotifyReceiveComplete(sender, MH, strInfo, ServerReqStatus)
            Case "04"
                _mainForm.DisplayStatus("Error or No records found. Informing Delegate..")
                RaiseEvent NotifyReceiveComplete(sender, MH, strInfo, ServerReqStatus)
            Case "05"
                _mainForm.DisplayStatus("Warnings. Informing Delegate..")
                RaiseEvent NotifyReceiveComplete(sender, MH, strInfo, ServerReqStatus)
            ' Status messages raise NotifyReceiveStatus and leave the cached batch untouched.
            Case "06"
                _mainForm.DisplayStatus("Status. Informing Delegate..")
                RaiseEvent NotifyReceiveStatus(sender, MH, strInfo, ServerReqStatus)
        End Select

    End Sub


    Public Sub SCK_CB_ServerTimedOut(ByVal sender As Object) Implements ISocketCallback.SCK_CB_ServerTimedOut
        RaiseEvent NotifyServerTimeout(sender)
    End Sub
End Class 'MySocketCallBack
