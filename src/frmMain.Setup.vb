' Sets up the main form's shell: icons, the status-bar date, info and progress display, toolbar
' and menu enablement by mode and permission, and saving and restoring window size and position.
' The progress handlers swap each other in and out: StartProgressInStatusBar detaches itself and
' attaches the Progress and CloseProgress handlers, and CloseProgressInStatusBar reverses that.
' SetMode_ToolBarandStatus first disables every toolbar and options item and then re-enables by
' rule. It calls CheckSelection to refresh _ValidSelection from the grid before the mode switch
' reads it. ApplySettings reads stored values with defaults and clamps them, and SaveSettings
' either clears them or writes the form's settings.
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.TELTANORNetBase.TELTANORGlobal
Imports TELTANORSystem.GUI.Controls

Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Threading

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form
    Implements ITerminator

#Region "Declarations and Definitions"

    Private client As New HttpClient
    Private cncs As New CancellationTokenSource
    ''' <summary>
    ''' Taken from cncs once, when the field is initialised, so replacing cncs later would leave
    ''' this token tied to the old source.
    ''' </summary>
    Private cnc As CancellationToken = cncs.Token
    Private callcancel As Boolean = False

    Private _ReadyToProcessData As Boolean = False
    Private _Force_TextChange As Boolean = False
    Private _MainMode As Program_Modes = Program_Modes.Lookup
    ''' <summary>
    ''' Written only by CheckSelection and read by SetMode_ToolBarandStatus to gate Inspect, Change
    ''' and Delete.
    ''' </summary>
    Private _ValidSelection As Boolean = False

    Private _GlobalRouteForm As New frmGlobalRoute
    Private _ChangeDistForm As New frmChangeDist
    Private _IsProgWidthChange As Boolean = False
    ''' <summary>
    ''' When True, SetMode_ToolBarandStatus shows the change-district item but keeps it and its
    ''' separator disabled.
    ''' </summary>
    Private _Holding As Boolean = False

    ''' <summary>
    ''' The flag is set before Close so code run during closing can read it; End then stops the
    ''' process outright after Application.Exit, and sender and reason are not used.
    ''' </summary>
    Public Sub TerminateApplication(ByVal sender As Object, ByVal reason As String) Implements TELTANORSystem.TELTANORNetBase.ITerminator.TerminateApplication
        _IsForcedTermination = True
        Me.Close()
        Application.[Exit]()
        End
    End Sub

    Friend Property ProgMode() As Program_Modes
        Get
            Return _MainMode
        End Get
        Set(value As Program_Modes)
            _MainMode = value
        End Set
    End Property

#End Region

#Region "Class and Form Initialization"
    Public Sub New()
        InitializeComponent()
        Application.EnableVisualStyles()

    End Sub

    ''' <summary>
    ''' The handler removes itself first, so one subscription to DoneUpdatingSettings triggers at
    ''' most one settings reload; DoEvents lets pending window messages run before the fetch.
    ''' </summary>
    Private Sub SettingsUpdated(sender As Object)
        RemoveHandler EntryPoint._XDSCallBack.DoneUpdatingSettings, AddressOf SettingsUpdated

        Application.DoEvents()

        TELTANORStartup.GetSettings(TELTANORClass.UserName, "QFINANCE", "RQR", "GENERAL", "", False, False)

    End Sub

    Private Sub UpdateDateTimeInfo()

        tslDate.Text = Now.ToShortDateString
        tslTime.Text = DateTime.Now.ToLongTimeString()

        ' Builds text of the form "Yr: <full year> Dist: <district> Site: <site>" from the user's
        ' year, the active district and the processed site number.
        Dim sTmp As String = "Yr: " & getFullYear(TELTANORClass.UserYear) & " Dist: " & gstrActiveDiNo & " Site: " & ProcessSiteNumber(TELTANORClass.UserSite)

        tslInfo.Text = sTmp

    End Sub

    ''' <summary>
    ''' Only StartProgress is attached here; the Progress and CloseProgress handlers are attached
    ''' later, when a progress run starts.
    ''' </summary>
    Private Sub RegisterEventDelegates()
        AddHandler EntryPoint._ServerStatusCallBack.StartProgress, AddressOf StartProgressInStatusBar
    End Sub

    Private Sub UpdateProgressinStatusBar(sender As Object, progress As Integer)
        tspStatus.Value = progress
    End Sub

    Private Sub StartProgressInStatusBar(sender As Object)
        ' Detaching first stops a second StartProgress from adding the Progress and CloseProgress
        ' handlers twice while a run is already showing.
        RemoveHandler EntryPoint._ServerStatusCallBack.StartProgress, AddressOf StartProgressInStatusBar

        AddHandler EntryPoint._ServerStatusCallBack.CloseProgress, AddressOf CloseProgressInStatusBar
        AddHandler EntryPoint._ServerStatusCallBack.Progress, AddressOf UpdateProgressinStatusBar

        tspStatus.Visible = True

    End Sub

    Private Sub CloseProgressInStatusBar(sender As Object)
        RemoveHandler EntryPoint._ServerStatusCallBack.CloseProgress, AddressOf CloseProgressInStatusBar

        RemoveHandler EntryPoint._ServerStatusCallBack.Progress, AddressOf UpdateProgressinStatusBar

        ' Re-arming StartProgress here lets the next server progress run show the bar again.
        AddHandler EntryPoint._ServerStatusCallBack.StartProgress, AddressOf StartProgressInStatusBar

        ' Any exception from hiding the bar is swallowed, so the handler swap above still stands.
        Try
            tspStatus.Visible = False
        Catch
        End Try

    End Sub

    Private Sub SetupIcons()

        Icon = GetTELTANORIcon("icoTOOLS24")

        mnuClearSettings.Image = GetTELTANORIcon("icoTRASH24").ToBitmap()
        mnuShowStatus.Image = GetTELTANORIcon("icoQSSSTUDENTINFO24").ToBitmap()

        mnuExit.Image = GetTELTANORIcon("icoEXITS24").ToBitmap()

        tsmGridOutput.Image = GetTELTANORIcon("icoTABLE24").ToBitmap()

        tsbAddFrom.Image = GetTELTANORIcon("icoCREATE24").ToBitmap()
        tsbAddNew.Image = GetTELTANORIcon("icoCREATE_NO_PRELOAD24").ToBitmap()

        tsbInspect.Image = GetTELTANORIcon("icoSEARCH224").ToBitmap()
        tsbChange.Image = GetTELTANORIcon("icoUP24").ToBitmap()
        tsbDelete.Image = GetTELTANORIcon("icoDELETE24").ToBitmap()
        tsbGridOutput.Image = GetTELTANORIcon("icoTABLE24").ToBitmap()
        tsbPrint.Image = GetTELTANORIcon("icoPRINTSCREEN24").ToBitmap()
        tsbGlobalRoutes.Image = GetTELTANORIcon("icoWORLD24").ToBitmap()
        tsbGridRefresh.Image = GetTELTANORIcon("icoREFRESH24").ToBitmap()

        'make available - may change to enable later
        tsbGridRefresh.Enabled = True

        ToolStripSeparator3.Visible = True
        tsbInspect.Visible = True
        tsbChange.Visible = True
        tsbDelete.Visible = True
        tsbGridOutput.Visible = True
        tsbPrint.Visible = True
        tsbPrint.Enabled = True

        ' These four keys are the names tree nodes use to pick their image from imgTree.
        imgTree.Images.Add("NOACCESS", GetTELTANORIcon("icoDOCNOACCESS16").ToBitmap)
        imgTree.Images.Add("ACCESSOK", GetTELTANORIcon("icoDOCOPTIONS16").ToBitmap)
        imgTree.Images.Add("CLOSED", GetTELTANORIcon("icoFOLDERCLOSED16").ToBitmap)
        imgTree.Images.Add("OPEN", GetTELTANORIcon("icoFOLDERMOVETO16").ToBitmap)

    End Sub

#End Region

#Region "Data and Display Manipulation"
    Private Sub HandleMenu(sender As Object, e As EventArgs, Tag As String)

    End Sub
    ''' <summary>
    ''' Prefixes eight zeros and keeps the rightmost len characters, e.g. val "123", len 5 gives
    ''' "00000000123" and then "00123". val is a String, so the F0 format leaves its text unchanged:
    ''' "12.5" with len 6 gives "0012.5". If len is longer than the padded text, the whole text
    ''' comes back. When asValue is False, a single space is returned whatever len is.
    ''' </summary>
    Private Function FormatFieldValue(val As String, len As Integer, asValue As Boolean) As String
        If asValue Then
            FormatFieldValue = Strings.Right("00000000" & String.Format("{0:F0}", val), len)
        Else
            FormatFieldValue = " "
        End If
    End Function

    Private Sub CheckSelection()
        Application.DoEvents()
        ' Refreshing after DoEvents makes CurrentRow reflect any pending grid selection before it
        ' is read.
        qgResults.Refresh()

        Try
            If IsNothing(qgResults.CurrentRow) = False Then
                ' Column index 1 holds the selection ID; an empty cell makes ToString throw, and
                ' the Catch then treats that as no selection.
                _SelectionID = qgResults.CurrentRow.Cells(1).Value.ToString
            Else
                _SelectionID = ""
            End If
        Catch
            _SelectionID = ""
        End Try


        ' A non-empty ID still counts as invalid when _NoSelMFPerms is set.
        If _SelectionID <> "" And _NoSelMFPerms = False Then
            _ValidSelection = True
        Else
            _ValidSelection = False
        End If
    End Sub


    Private Sub SetMode_ToolBarandStatus()
        Dim lintCtr As Integer

        tslMode.Text = ""
        tslMode.Visible = False

        ' Everything starts disabled, so any item not re-enabled below stays off in the current
        ' mode; for example, Add and Delete modes leave Inspect and Change disabled.
        For lintCtr = 0 To tsMain.Items.Count - 1
            tsMain.Items.Item(lintCtr).Enabled = False
        Next lintCtr

        For lintCtr = 0 To mnuOptions.DropDownItems.Count - 1
            mnuOptions.DropDownItems.Item(lintCtr).Enabled = False
        Next lintCtr

        tsbPrint.Enabled = True
        tsmPrint.Enabled = True
        tsbGridRefresh.Enabled = True
        tsmGridRefresh.Enabled = True

        tsbGridOutput.Enabled = True
        tsmGridOutput.Enabled = True

        If EntryPoint._UserSecurity.Routes = True Then
            tsbGlobalRoutes.Enabled = True
            tsmGlobalRoutes.Enabled = True
        Else
            tsbGlobalRoutes.Enabled = False
            tsmGlobalRoutes.Enabled = False
        End If

        ' Add options need both a non-root tree node and global write access.
        If _SelectedTreeNode <> "NodeRoot" And _NoSelMFPerms = False Then 'Not in the Root Folder - no Add options from Root

            If GlobalWriteAccess Then
                tsbAddFrom.Enabled = True
                tsmAddFrom.Enabled = True
                tsbAddNew.Enabled = True
                tsmAddNew.Enabled = True
            End If
        End If

        ' Must run before the Select Case so _ValidSelection matches the grid's current row.
        CheckSelection()

        Select Case _MainMode
            Case Program_Modes.Lookup
                tslMode.Text = " "
                tslMode.Visible = False

                If _ValidSelection = True And _NoSelMFPerms = False Then

                    tsbInspect.Enabled = True
                    tsmInspect.Enabled = True
                    If GlobalWriteAccess Then
                        tsbChange.Enabled = True
                        tsmChange.Enabled = True
                        tsbDelete.Enabled = True
                        tsmDelete.Enabled = True

                    End If

                Else
                    tsbChange.Enabled = False
                    tsmChange.Enabled = False
                    tsbInspect.Enabled = False
                    tsmInspect.Enabled = False
                    tsbDelete.Enabled = False
                    tsmDelete.Enabled = False
                End If

            Case Program_Modes.Inspect

                tslMode.Text = "Inspect"
                tslMode.Visible = True

                ' In Inspect mode only the Change menu item is re-enabled, not the toolbar button.
                If _ValidSelection = True And GlobalWriteAccess Then
                    tsmChange.Enabled = True
                End If

            Case Program_Modes.Change

                tslMode.Text = "Change"
                tslMode.Visible = True

                tsbInspect.Enabled = True
                tsmInspect.Enabled = True

            Case Program_Modes.AddNew, Program_Modes.AddFrom

                tslMode.Text = "Add"
                tslMode.Visible = True

            Case Program_Modes.Delete

                tslMode.Text = "Delete"
                tslMode.Visible = True

            Case Else

                tslMode.Text = ""
                tslMode.Visible = False

        End Select

        ' The change-district item is hidden and disabled when gbooChangeDist is off; when it is
        ' on, it is shown, and _Holding decides whether it is usable.
        If gbooChangeDist = True Then
            tsmChangeDist.Visible = True
            ToolStripSeparatorCD.Visible = True

            If _Holding = False Then
                tsmChangeDist.Enabled = True
                ToolStripSeparatorCD.Enabled = True
            Else
                tsmChangeDist.Enabled = False
                ToolStripSeparatorCD.Enabled = False

            End If

        Else
            tsmChangeDist.Visible = False
            ToolStripSeparatorCD.Visible = False

            tsmChangeDist.Enabled = False
            ToolStripSeparatorCD.Enabled = False

        End If

        ' Placed last so it overrides every enable above; a user with no permissions ends with the
        ' listed toolbar and menu actions off whatever the mode or selection.
        If EntryPoint._UserSecurity.NoPerms Then

            tsbInspect.Enabled = False
            tsbAddFrom.Enabled = False
            tsbAddNew.Enabled = False
            tsbChange.Enabled = False
            tsbDelete.Enabled = False

            tsbGridRefresh.Enabled = False
            tsbGlobalRoutes.Enabled = False

            tsbGridOutput.Enabled = False
            tsbPrint.Enabled = False

            tsmInspect.Enabled = False
            tsmAddFrom.Enabled = False
            tsmAddNew.Enabled = False
            tsmChange.Enabled = False
            tsmDelete.Enabled = False

            tsmGridRefresh.Enabled = False
            tsmGlobalRoutes.Enabled = False
            tsmGridOutput.Enabled = False
            tsmPrint.Enabled = False

            StatusBarSetMSG(tslStatus, "Current user has no Masterfile permissions.  All functions except 'Show and Evaluate Route' are disabled.")


        End If

    End Sub

#End Region

#Region "Screen and Settings In/Out"
    ''' <summary>
    ''' With booClearSettingsOnExit set, a settings update with empty keys and the value "True" is
    ''' queued and then sent; otherwise the form's current settings are saved through
    ''' SaveCustomSettings.
    ''' </summary>
    Private Sub SaveSettings()

        If booClearSettingsOnExit = True Then
            QSSXDSProxy.AddSettingsUpdate("", "", "", CStr(True), False)

            QSSXDSProxy.UpdateSettings()
        Else

            SaveCustomSettings.SaveFormSettings(Me, "")

        End If

    End Sub

    Private Sub ApplySettings()
        ' Setting keys are upper-cased, e.g. "FRMMAIN-HEIGHT", and default to 768 high and 1023
        ' wide when no value is stored; both sizes are then raised to at least 300.
        Me.Height = CInt(QSSXDSProxy.SettingValue("GENERAL", "frmMain-HEIGHT".ToUpper, CStr(768)))

        If Me.Height < 300 Then
            Me.Height = 300
        End If

        Me.Width = CInt(QSSXDSProxy.SettingValue("GENERAL", "frmMain-WIDTH".ToUpper, CStr(1023)))

        If Me.Width < 300 Then
            Me.Width = 300
        End If

        Dim pTmp As Point
        pTmp = New Point
        pTmp.Y = CInt(QSSXDSProxy.SettingValue("GENERAL", "frmMain-TOP".ToUpper, CStr(0)))
        ' The top edge resets to 0 only when it exceeds the form height, e.g. height 768 with top
        ' 900 gives -132, so top becomes 0, while top 500 is kept. A negative stored value passes
        ' this check unchanged.
        If Me.Height - pTmp.Y < 0 Then
            pTmp.Y = 0
        End If

        pTmp.X = CInt(QSSXDSProxy.SettingValue("GENERAL", "frmMain-LEFT".ToUpper, CStr(0)))
        ' The left edge follows the same rule against the width: width 1023 with left 1100 resets
        ' to 0.
        If Me.Width - pTmp.X < 0 Then
            pTmp.X = 0
        End If

        Me.Location = pTmp

    End Sub


#End Region

End Class
