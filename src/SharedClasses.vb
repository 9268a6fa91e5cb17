' Shared helpers for the rules forms: a dropdown item whose shown text and value come from
' replaceable formatter delegates, static helpers for the logon district and for setting up the
' REST client, and two socket-driven loaders. HRWFSecurity requests the user's permission flags
' and NameDescResolver requests name/description pairs for one record type. Both loaders follow
' the same order: set the shared callback to cache records, clear its cache, attach the receive
' and timeout handlers, then send commands. The receive handler detaches both handlers, cuts the
' cached strings into fixed-width records, fills its table and raises its event. The timeout
' handler only detaches, resets the flags and shows a status message.
Imports QSSNETControls
Imports TELTANORSystem
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.GUI.Controls
Imports TELTANORNetRestClients.DTO
Imports TELTANORNetRestClients.DTO.HRSPay
Imports TELTANORNetRestClients.DTO.HRSPay.Hrrq

Partial Public Class frmRulesData
    Inherits System.Windows.Forms.Form

End Class

#Region " Generic dropdown "
''' <summary>
''' Contract for dropdown entries: raw value and display text, plus formatted forms for binding that
''' may differ from the raw members.
''' </summary>
Public Interface IGenericDropdownItem
    Property ValueMember As String
    Property DisplayMember As String
    ReadOnly Property FormattedDisplayMember As String
    ReadOnly Property FormattedValueMember As String
End Interface

''' <summary>
''' Dropdown entry whose formatted members are computed on each read by calling the stored delegates
''' with the item itself, so a formatter sees the current ValueMember and DisplayMember.
''' </summary>
Public Class GenericDropdownItem
    Implements IGenericDropdownItem, ICloneable
    ''' <summary>
    ''' By default the formatters return the raw members unchanged, so FormattedValueMember equals
    ''' ValueMember until a formatter is assigned.
    ''' </summary>
    Private _valueMemberFormatter As Func(Of IGenericDropdownItem, String) = Function(o) o.ValueMember
    Private _displayMemberFormatter As Func(Of IGenericDropdownItem, String) = Function(o) o.DisplayMember

    Public Property ValueMember As String Implements IGenericDropdownItem.ValueMember
    Public Property DisplayMember As String Implements IGenericDropdownItem.DisplayMember
    Public Property ValueMemberFormatter As Func(Of IGenericDropdownItem, String)
        Set(value As Func(Of IGenericDropdownItem, String))
            ' Assigning Nothing is ignored and the previous formatter stays, so
            ' FormattedValueMember never calls a null delegate.
            If Not IsNothing(value) Then _valueMemberFormatter = value
        End Set
        Get
            Return _valueMemberFormatter
        End Get
    End Property
    Public Property DisplayMemberFormatter As Func(Of IGenericDropdownItem, String)
        Set(value As Func(Of IGenericDropdownItem, String))
            If Not IsNothing(value) Then _displayMemberFormatter = value
        End Set
        Get
            Return _displayMemberFormatter
        End Get
    End Property

    Public ReadOnly Property FormattedDisplayMember As String Implements IGenericDropdownItem.FormattedDisplayMember
        Get
            ' Example: with DisplayMemberFormatter = Function(o) o.ValueMember & " - " &
            ' o.DisplayMember, ValueMember "01" and DisplayMember "Main", this returns "01 -
            ' Main".
            Return _displayMemberFormatter(Me)
        End Get
    End Property
    Public ReadOnly Property FormattedValueMember As String Implements IGenericDropdownItem.FormattedValueMember
        Get
            Return _valueMemberFormatter(Me)
        End Get
    End Property

    ''' <summary>
    ''' Both members start as empty strings, so the default formatters return "" and not Nothing for
    ''' a new item.
    ''' </summary>
    Public Sub New()
        Me.ValueMember = String.Empty
        Me.DisplayMember = String.Empty
    End Sub

    ''' <summary>
    ''' MemberwiseClone is a shallow copy: the clone refers to the same formatter delegates and has
    ''' its own copies of the two string members.
    ''' </summary>
    Public Function Clone() As Object Implements ICloneable.Clone
        Return MemberwiseClone()
    End Function
End Class
#End Region


#Region " Global Rest GetCall RestClient tenant based Update "
''' <summary>
''' Static-only helper class; the private constructor stops it from being instantiated.
''' </summary>
Public Class GlobalAPICalls
    Public Const LocalWebApiUrl = "https://localhost:5443/api"
    Private Sub New()
    End Sub

    Public Shared Function GetLogonDistrict() As String
        Return TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo
    End Function
    Public Shared Function GetLogonDistrictAsInteger() As Int32
        Return Convert.ToInt32(TELTANORSystem.TELTANORNetBase.TELTANORClass.UserDiNo)
    End Function

    Public Shared Function GetDistrictAsInteger(diNo As String) As Int32
        ' Convert.ToInt32 on a string returns 0 for Nothing, parses "007" as 7 and throws
        ' FormatException for non-numeric text.
        Return Convert.ToInt32(diNo)
    End Function

    Public Shared Sub InitializeRestClientBaseUrl()
        ' VB Trim returns an empty string for Nothing, so the checks below never run on a null
        ' value. The comparisons use ToLower, so the placeholder URL and "not set" match in any
        ' letter case.
        Dim baseUrl As String = Trim(TELTANORSystem.TELTANORNetBase.TELTANORClass.WEBAPIURL)
        ' see the solution file for Program.WEBAPIURL setting
        If baseUrl.Length < 1 Or
           baseUrl.ToLower = "https://webapi-ms.example/api" Or
           baseUrl.ToLower = "not set" Then
            ' don't try to login if no WebAPI exists to login to
            Return
        End If

        ' Only when a debugger is attached is the developer asked whether to use LocalWebApiUrl in
        ' place of the configured URL.
        If Diagnostics.Debugger.IsAttached Then
            ' for debug purposes, see if they want to connect to their local instance
            If MessageBox.Show("Connect to local WebAPI instance?", "Web API", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                baseUrl = LocalWebApiUrl
            End If
        End If

        Try
            ' Passes the chosen URL and the logged-on user name to the REST client library, which
            ' holds the base URL for later calls.
            TELTANORNetRestClients.Globals.GlobalAPICalls.SetBaseUrl(baseUrl, TELTANORSystem.TELTANORNetBase.TELTANORClass.UserName)

        Catch ex As Exception
            ' hacky way to exclude invalid sql connection errors. epl logon handles these message boxes
            If {":0", ":1", ":2", ":3", ":4",
            ":5", ":6", ":7", ":8", ":9"}.Any(Function(s) baseUrl.Contains(s)) Then
                ' The error is shown only when the URL contains a colon followed by a digit, such
                ' as an explicit port. LocalWebApiUrl contains ":5", so failures against it are
                ' shown. A failure on a URL with no such port is swallowed without any message.
                MessageBox.Show("Failed login to the API, Please contact your IT staff if you feel this is an error. " & vbCrLf & vbCrLf & "Exception: " & ex.Message)
            End If
        End Try
    End Sub

End Class
#End Region

#Region "Regions from SMFMainWork.vb"

#Region " Security Class "
''' <summary>
''' Loads permission flags for the active district over the primary socket and exposes them as
''' read-only Boolean properties.
''' </summary>
Public Class HRWFSecurity
#Region " Private Members "
    Private _IsProcessing As Boolean = False
    ''' <summary>
    ''' Filled only by ProcessSecurityData through Dictionary.Add, which throws if a key is already
    ''' present. Until a response arrives the properties below throw KeyNotFoundException.
    ''' </summary>
    Friend _Security_Parms As New Dictionary(Of String, Boolean)
    Private _IsGettingSecurity As Boolean = False
#End Region

    Public Event SecurityUpdated()

    ''' <summary>
    ''' Each property reads its key directly, so it must not be read before SecurityUpdated has been
    ''' raised. The "AllDists" key that is also stored has no property.
    ''' </summary>
    Public ReadOnly Property Users() As Boolean
        Get
            Return _Security_Parms("Users")
        End Get
    End Property
    Public ReadOnly Property Groups() As Boolean
        Get
            Return _Security_Parms("Groups")
        End Get
    End Property
    Public ReadOnly Property Queues() As Boolean
        Get
            Return _Security_Parms("Queues")
        End Get
    End Property
    Public ReadOnly Property Nodes() As Boolean
        Get
            Return _Security_Parms("Nodes")
        End Get
    End Property
    Public ReadOnly Property Rules() As Boolean
        Get
            Return _Security_Parms("Rules")
        End Get
    End Property
    Public ReadOnly Property Routes() As Boolean
        Get
            Return _Security_Parms("Routes")
        End Get
    End Property
    Public ReadOnly Property SuperUser() As Boolean
        Get
            Return _Security_Parms("SuperUser")
        End Get
    End Property
    Public ReadOnly Property NoPerms() As Boolean
        Get
            Return _Security_Parms("NoPerms")
        End Get
    End Property

    ''' <summary>
    ''' Cuts every cached string into chunks of L characters and puts all chunks, in order, into one
    ''' array. The chunk count per string is CInt(Length / L), and CInt rounds halves to even. With
    ''' L = 10, a 25-character string gives 2 chunks and its last 5 characters are dropped, while a
    ''' 35-character string gives 4 chunks, the last only 5 characters long. If no chunks are
    ''' produced, Nothing is returned.
    ''' </summary>
    Private Function SplitRecords(ByVal A() As String, ByVal L As Integer) As String()
        Dim II As Integer = 0
        Dim E() As String = Nothing
        For I As Integer = LBound(A) To UBound(A)
            Dim K As Integer = 1
            For J As Integer = 0 To CInt(A(I).Length / L) - 1

                II = II + 1
                ' The array grows by one element for each chunk, keeping the chunks already
                ' stored.
                ReDim Preserve E(II - 1)
                E(II - 1) = Mid$(A(I), K, L)
                K = K + L
            Next J
        Next I
        Return E
    End Function

    ''' <summary>
    ''' On timeout both handlers are detached, each inside its own Try so a failed removal is
    ''' ignored. The flags are reset, but SecurityUpdated is not raised and the dictionary stays
    ''' empty.
    ''' </summary>
    Private Sub HandleTimeout(ByVal sender As Object)
        Try
            RemoveHandler EntryPoint._SocketCallBack.NotifyReceiveComplete, AddressOf ProcessSecurityData
        Catch ex As Exception
        End Try
        Try
            RemoveHandler EntryPoint._SocketCallBack.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception
        End Try
        _IsGettingSecurity = False
        _IsProcessing = False

        EntryPoint._mainForm.DisplayStatus("Server timed out")
    End Sub

    ''' <summary>
    ''' The order matters: caching mode and an empty cache must be in place, and the handlers
    ''' attached, before the command is sent, or the reply could be missed or mixed with old
    ''' records. The payload is the active district number followed by 16 spaces.
    ''' </summary>
    Protected Friend Sub GetSecurityParms(ByRef GetSocket As TELTANORNetBase.TELTANORSocketProxy)
        EntryPoint._SocketCallBack.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
        EntryPoint._SocketCallBack.ResetRecords()
        AddHandler EntryPoint._SocketCallBack.NotifyReceiveComplete, AddressOf ProcessSecurityData
        AddHandler EntryPoint._SocketCallBack.NotifyServerTimeout, AddressOf HandleTimeout
        _IsGettingSecurity = True

        GetSocket.SendCommand(New TELTANORDataStructures.ServerCommandInfo(GetSocket.TaskInfo, "15", "02", "00", "Y", modMain.gstrActiveDiNo & Space(16)))
    End Sub

    Protected Friend Sub ProcessSecurityData(ByVal sender As Object, ByRef MH As TELTANORNetBase.TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORNetBase.TELTANORSocketProxy.ServerRequestStatus)
        ' Detaching first means later receive-complete events on the shared callback, meant for
        ' other requests, do not re-enter this handler.
        RemoveHandler EntryPoint._SocketCallBack.NotifyReceiveComplete, AddressOf ProcessSecurityData
        RemoveHandler EntryPoint._SocketCallBack.NotifyServerTimeout, AddressOf HandleTimeout
        _IsGettingSecurity = False
        _IsProcessing = True

        Dim RecSize As Integer = 10
        Dim SB() As String = EntryPoint._SocketCallBack.Records
        Dim HasPerms As Boolean = False
        Dim SuperFlag As String

        ' Only the first cached entry is tested. If it is Nothing, the Else branch marks every
        ' permission False and sets NoPerms.
        If SB(LBound(SB)) IsNot Nothing Then
            ' Only the first 10-character chunk is used. Positions 1 to 6 are the Y/N flags for
            ' Users, Groups, Queues, Nodes, Rules and Routes, and position 10 is the super-user
            ' flag. Example: "YNNNNN   D" gives Users True, the other five False, SuperUser and
            ' AllDists True, and NoPerms False.
            Dim Rec() As String = SplitRecords(SB, RecSize)

            If Mid(Rec(0), 1, 1) = "Y" Then
                _Security_Parms.Add("Users", True)
                HasPerms = True
            Else
                _Security_Parms.Add("Users", False)
            End If
            If Mid(Rec(0), 2, 1) = "Y" Then
                _Security_Parms.Add("Groups", True)
                HasPerms = True
            Else
                _Security_Parms.Add("Groups", False)
            End If
            If Mid(Rec(0), 3, 1) = "Y" Then
                _Security_Parms.Add("Queues", True)
                HasPerms = True
            Else
                _Security_Parms.Add("Queues", False)
            End If
            If Mid(Rec(0), 4, 1) = "Y" Then
                _Security_Parms.Add("Nodes", True)
                HasPerms = True
            Else
                _Security_Parms.Add("Nodes", False)
            End If
            If Mid(Rec(0), 5, 1) = "Y" Then
                _Security_Parms.Add("Rules", True)
                HasPerms = True
            Else
                _Security_Parms.Add("Rules", False)
            End If
            If Mid(Rec(0), 6, 1) = "Y" Then
                _Security_Parms.Add("Routes", True)
                HasPerms = True
            Else
                _Security_Parms.Add("Routes", False)
            End If

            ' "Y" grants SuperUser without AllDists and clears modMain.gbooChangeDist. "D" grants
            ' both and sets gbooChangeDist True. Any other character grants neither.
            SuperFlag = Mid(Rec(0), 10, 1)
            Select Case SuperFlag
                Case "Y"
                    _Security_Parms.Add("SuperUser", True)
                    HasPerms = True
                    _Security_Parms.Add("AllDists", False)
                    modMain.gbooChangeDist = False
                Case "D"
                    _Security_Parms.Add("SuperUser", True)
                    HasPerms = True
                    _Security_Parms.Add("AllDists", True)
                    modMain.gbooChangeDist = True
                Case Else
                    _Security_Parms.Add("SuperUser", False)
                    _Security_Parms.Add("AllDists", False)
                    modMain.gbooChangeDist = False
            End Select

            ' NoPerms is True only when none of the six flags and no super-user flag was granted.
            If Not HasPerms Then
                _Security_Parms.Add("NoPerms", True)
            Else
                _Security_Parms.Add("NoPerms", False)
            End If
        Else
            ' In this branch AllDists is not added and modMain.gbooChangeDist is left unchanged.
            _Security_Parms.Add("Users", False)
            _Security_Parms.Add("Groups", False)
            _Security_Parms.Add("Queues", False)
            _Security_Parms.Add("Nodes", False)
            _Security_Parms.Add("Rules", False)
            _Security_Parms.Add("Routes", False)
            _Security_Parms.Add("SuperUser", False)
            _Security_Parms.Add("NoPerms", True)
        End If

        ' SecurityUpdated handlers run synchronously here, while _IsProcessing is still True.
        RaiseEvent SecurityUpdated()
        _IsProcessing = False
    End Sub

End Class
#End Region

#Region " Name / Desc Resolver Class "
''' <summary>
''' Fetches name/description pairs over the secondary socket. The caller sets MFType, NameDescQuery
''' and NumRecs, calls Resolve, and reads NameDescTable after NotifyResolveDone.
''' </summary>
Public Class NameDescResolver
#Region " Private Members "
    Private _NameDescHash As New Hashtable
    Private _NameDescQuery As String
    Private _IsResolving As Boolean = False
    Private _IsProcessing As Boolean = False
    Private _MFType As String
    Private _MFTypeCode As String
    Private _IDLength As Integer
    Private _NumRecs As Integer
    Private _RecSize As Integer
#End Region


    Public Event NotifyResolveDone()

    Public Property NumRecs() As Integer
        Get
            Return _NumRecs
        End Get
        Set(ByVal Value As Integer)
            _NumRecs = Value
        End Set
    End Property
    Public Property NameDescQuery() As String
        Get
            Return _NameDescQuery
        End Get
        Set(ByVal Value As String)
            _NameDescQuery = Value
        End Set
    End Property
    Public Property MFType() As String
        Get
            Return _MFType
        End Get
        Set(ByVal Value As String)
            _MFType = Value
            ' Matching uses LCase, so it ignores letter case. An unknown type leaves the previous
            ' code and ID length in place. _RecSize is the ID length plus 2: 18 for "user" and 14
            ' for the others.
            Select Case LCase(_MFType)
                Case "user"
                    _MFTypeCode = "02"
                    _IDLength = 16
                Case "queue"
                    _MFTypeCode = "03"
                    _IDLength = 12
                Case "rule"
                    _MFTypeCode = "04"
                    _IDLength = 12
                Case "node"
                    _MFTypeCode = "05"
                    _IDLength = 12
                Case "route"
                    _MFTypeCode = "06"
                    _IDLength = 12
                Case "group"
                    _MFTypeCode = "07"
                    _IDLength = 12
            End Select
            _RecSize = _IDLength + 2
        End Set
    End Property
    ''' <summary>
    ''' Returns the live Hashtable, not a copy, so Reset and later resolves change what callers
    ''' already hold.
    ''' </summary>
    Public ReadOnly Property NameDescTable() As Hashtable
        Get
            Return _NameDescHash
        End Get
    End Property
    Protected Friend Sub Reset()
        '-----------------------------------------------------------------------------------------------------
        '       Function        :       Reset(name/desc hash table)
        '       DateTime        :       5/7/2007  1:05PM
        '       Purpose         :      Clear the material master file
        '       Inputs          :       none
        '       Return Value    :       none
        '-----------------------------------------------------------------------------------------------------
        _NameDescHash.Clear()
    End Sub

    Protected Friend Sub Resolve()
        '-----------------------------------------------------------------------------------------------------
        '	    Function		:	Resolve()
        '	    DateTime		:	5/7/2007  10:22AM
        '	    Purpose			:	Resolve names from descriptions, by requesting material master
        '	    Inputs			:	none
        '	    Return Value	:	none
        '-----------------------------------------------------------------------------------------------------

        EntryPoint._SCBSecondary.Caching = MySocketCallBack.CACHING_MODE.CACHE_RECORDS
        ' Same order as the security request: caching mode, empty cache and handlers must be set
        ' before the commands go out.
        EntryPoint._SCBSecondary.ResetRecords()
        AddHandler EntryPoint._SCBSecondary.NotifyReceiveComplete, AddressOf ProcessData
        AddHandler EntryPoint._SCBSecondary.NotifyServerTimeout, AddressOf HandleTimeout
        _IsResolving = True


        ' Three commands go out for the same type code with subcodes "01", "02" and "03". Only the
        ' second carries the query text, _RecSize and _NumRecs.
        EntryPoint._SockSecondary.SendCommand(New TELTANORDataStructures.ServerCommandInfo(EntryPoint._TaskInformation, _MFTypeCode, "06", "01", "N", Nothing))
        EntryPoint._SockSecondary.SendCommand(New TELTANORDataStructures.ServerCommandInfo(EntryPoint._TaskInformation, _MFTypeCode, "06", "02", "N", _NameDescQuery, "", "", _RecSize, _NumRecs))
        EntryPoint._SockSecondary.SendCommand(New TELTANORDataStructures.ServerCommandInfo(EntryPoint._TaskInformation, _MFTypeCode, "06", "03", "N", Nothing))
    End Sub

    Protected Friend Sub ProcessData(ByVal sender As Object, ByRef MH As TELTANORNetBase.TELTANORSocketProxy.MessageHeaderNET, ByVal strInfo As String, ByVal ServerReqStatus As TELTANORNetBase.TELTANORSocketProxy.ServerRequestStatus)
        '-----------------------------------------------------------------------------------------------------
        '       Function        :       ProcessData(name/desc resolver response)
        '       DateTime        :       5/7/2007  1:23PM
        '       Purpose         :       Handle the receive complete event following the Resolve() function
        '       Inputs          :       the event words
        '       Return Value    :       none
        '-----------------------------------------------------------------------------------------------------
        RemoveHandler EntryPoint._SCBSecondary.NotifyReceiveComplete, AddressOf ProcessData
        RemoveHandler EntryPoint._SCBSecondary.NotifyServerTimeout, AddressOf HandleTimeout
        _IsResolving = False
        _IsProcessing = True

        ' Each response record is 2 leading characters, the ID (_IDLength) and a 30-character
        ' description. For "user" that is 2 + 16 + 30 = 48, and for the other types 44.
        Dim RecSize As Integer = 32 + _IDLength
        Dim Name As String
        Dim Desc As String
        Dim Rec() As String

        Dim SB() As String = EntryPoint._SCBSecondary.Records
        If SB(LBound(SB)) IsNot Nothing Then
            Rec = SplitRecords(SB, RecSize)
            For I As Integer = LBound(Rec) To UBound(Rec)
                Try
                    ' DoEvents lets the form repaint while a long response is parsed.
                    Application.DoEvents()
                    Name = Trim(Mid(Rec(I), 3, _IDLength))
                    Desc = Trim(Mid(Rec(I), _IDLength + 3, 30))
                    ' Hashtable.Add throws on a duplicate name, and the empty Catch skips it, so
                    ' the first description for a name is kept. The same Catch also skips any
                    ' record that fails to parse.
                    _NameDescHash.Add(Trim(Name), Trim(Desc))
                Catch
                End Try
            Next
        End If

        ' NotifyResolveDone is raised even when no records came back; the table then holds only
        ' what an earlier resolve left.
        RaiseEvent NotifyResolveDone()
        _IsProcessing = False
    End Sub

    ''' <summary>
    ''' On timeout the table is left as it was and NotifyResolveDone is not raised, so waiting
    ''' callers get only the status message.
    ''' </summary>
    Private Sub HandleTimeout(ByVal sender As Object)
        Try
            RemoveHandler EntryPoint._SCBSecondary.NotifyReceiveComplete, AddressOf ProcessData
        Catch ex As Exception
        End Try
        Try
            RemoveHandler EntryPoint._SCBSecondary.NotifyServerTimeout, AddressOf HandleTimeout
        Catch ex As Exception
        End Try
        _IsResolving = False
        _IsProcessing = False

        EntryPoint._mainForm.DisplayStatus("Server timed out")
    End Sub

    ''' <summary>
    ''' Same chunking as HRWFSecurity.SplitRecords: the count per string is CInt(Length / L), with
    ''' halves rounded to even, and Nothing is returned when no chunks are produced.
    ''' </summary>
    Private Function SplitRecords(ByVal A() As String, ByVal L As Integer) As String()
        Dim II As Integer = 0
        Dim E() As String = Nothing
        For I As Integer = LBound(A) To UBound(A)
            Dim K As Integer = 1
            For J As Integer = 0 To CInt(A(I).Length / L) - 1

                II = II + 1
                ReDim Preserve E(II - 1)
                E(II - 1) = Mid$(A(I), K, L)
                K = K + L
            Next J
        Next I
        Return E
    End Function

End Class
#End Region

#End Region
