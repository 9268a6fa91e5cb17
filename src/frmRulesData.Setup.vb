Imports System.Data.SqlClient
Imports TELTANORSystem.ConstantsAndStructures
Imports TELTANORSystem.TELTANORNetBase.XmlSaxParser.Template.Hrwf
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.GUI.Controls

Partial Public Class frmRulesData
    Inherits System.Windows.Forms.Form

    Private __refreshMainGridOnClose As Boolean = False
    Private _dtMultiAcct As New DataTable("_dtMultiAcct")
    Private _dtEvalAs As New DataTable("_dtEvalAs")
    Private _dtEvalAcct As New DataTable("_dtEvalAcct")
    Private _dtGridDisplay As New DataTable("_dtGridDisplay")
    Private _dtVariables As New DataTable("_dtVariables")
    ''' <summary>
    ''' The "No Filter" entry uses a single space as its value, not an empty string. Code that
    ''' checks for no filter must compare against " ". The six-digit codes are the values the other
    ''' entries carry.
    ''' </summary>
    Private ReadOnly _functionTypeList As New List(Of GenericDropdownItem) From
        {
            New GenericDropdownItem With {.ValueMember = " ", .DisplayMember = "No Filter"},
            New GenericDropdownItem With
            {
                .ValueMember = "001001",
                .DisplayMember = "HR Requisition Module/Request New Position",
                .DisplayMemberFormatter =
                    Function(ic1)
                        Return $"{ic1.DisplayMember}"
                    End Function
            },
            New GenericDropdownItem With
            {
                .ValueMember = "001002",
                .DisplayMember = "HR Requisition Module/Replacement",
                .DisplayMemberFormatter =
                    Function(ic2)
                        Return $"{ic2.DisplayMember}"
                    End Function
            },
            New GenericDropdownItem With
            {
                .ValueMember = "001003",
                .DisplayMember = "HR Requisition Module/Extra Time",
                .DisplayMemberFormatter =
                    Function(ic3)
                        Return $"{ic3.DisplayMember}"
                    End Function
            },
            New GenericDropdownItem With
            {
                .ValueMember = "000001",
                .DisplayMember = "Document Delivery",
                .DisplayMemberFormatter =
                    Function(ic4)
                        Return $"{ic4.DisplayMember}"
                    End Function
            },
            New GenericDropdownItem With
            {
                .ValueMember = "000002",
                .DisplayMember = "Notification",
                .DisplayMemberFormatter =
                    Function(ic5)
                        Return $"{ic5.DisplayMember}"
                    End Function
            },
            New GenericDropdownItem With
            {
                .ValueMember = "000003",
                .DisplayMember = "Task Completion",
                .DisplayMemberFormatter =
                    Function(ic6)
                        Return $"{ic6.DisplayMember}"
                    End Function
            }
        }

    Private handleSelectionChange As Boolean = True

#Region " Constructors "

    Public Sub New()
        InitializeComponent()
        'initalize here
        On Error Resume Next
        ' Any error raised while building the UI is passed over here, so the constructor still
        ' returns a form even if InitUI stops partway.
        InitUI()
    End Sub

#End Region

#Region " Methods and Functions "

    ''' <summary>
    ''' Opens a new non-modal rules window bound to the caller's BindingSource. The order matters:
    ''' mode, dropdowns and grid formatting are set first, and BindData runs only after the source
    ''' is assigned. Any exception in these steps is caught here, and the window is then not shown.
    ''' </summary>
    Public Shared Sub ShowForm(bindingSource As BindingSource)

        Dim frm As frmRulesData = Nothing
        Try
            frm = New frmRulesData
            frm.SetFormMode()
            frm.LoadDropDowns()
            frm.FormatGrid()
            frm.__bindingSource = bindingSource
            frm.BindData()
            ' Show is non-modal, so ShowForm returns to the caller while the window stays open.
            frm.Show()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Rules", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' The form that failed lets go of the main window's records and is released.
            If frm IsNot Nothing Then
                frm.__bindingSource = Nothing
                frm.Dispose()
            End If
            EntryPoint._mainForm.DataFormClosed("Rules", False)
        End Try
        'setup the form mode for add

        'load the combo boxes

        'apply special formatting to the grid

        'set the binding source property

        'call BindData

        'show the form

    End Sub

#Region " Initialize the UI "

    ''' <summary> 
    ''' Initialze the user interface. If any special setup is 
    ''' required this code can be added to this method. 
    ''' </summary> 
    Private Sub InitUI()

        'setup the menu icons
        SetupMenuIcons()

        'setup the toolbar menus
        SetupToolbar()

        'setup the status strips
        SetUpStatusStrips()

        'setup the grid to require manual column generation
        With qgRules
            ' Only the columns defined on the form are shown. No extra column is generated for
            ' each field of the bound data.
            .AutoGenerateColumns = False
            .AutoTabInReadOnlyCell = True
        End With

        'load the hardcoded dropdowns.  This wont really happen unless you need a combobox filled with hardcoded text
        LoadHardcodedDropdowns()

    End Sub

    ''' <summary>
    ''' Applies the shared account setup to every account control on the accounts tab. Only
    ''' cboAccount1 is passed True as the last argument.
    ''' </summary>
    Private Sub InitAccountMasks()
        'turn off account popups for all controls
        Try
            Dim setupError As Exception = Nothing
            ' OfType only sees direct children of tpAccounts. An account control placed inside a
            ' panel or group box on that tab would be skipped. ToList takes a snapshot before the
            ' loop runs.
            tpAccounts.Controls.OfType(Of TELTANORAccountClass).ToList.ForEach(Sub(ac)
                                                                              Try
                                                                                  SetupAcct(ac,
                                                                                            GlobalAPICalls.GetLogonDistrict,
                                                                                            TELTANORClass.UserYear,
                                                                                            ac Is cboAccount1)
                                                                              Catch acEx As Exception
                                                                                  setupError = acEx
                                                                              End Try
                                                                              ac.AllowPseudo = False
                                                                              ac.AllowDropList = False
                                                                              ac.AllowDropList = False
                                                                              ' Each mask starts out blank after setup.
                                                                              ac.ClipText = String.Empty
                                                                          End Sub)
            ' A setup that fails for one box fails for the others alike, so it is reported once.
            If setupError IsNot Nothing Then MessageBox.Show(setupError.Message, "Account Setup", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Only the entered text is cleared. The setup done in InitAccountMasks is left in place, so
    ''' this can run between records without repeating that setup.
    ''' </summary>
    Private Sub ClearAccountMasks()
        Try
            'turn off account popups for all controls
            tpAccounts.Controls.OfType(Of TELTANORAccountClass).ToList.ForEach(Sub(ac)
                                                                              ac.ClipText = String.Empty
                                                                          End Sub)

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary> 
    ''' This is where you put any harcoded dropdown that need to be filled. 
    ''' Examples include yes no boolean. 
    ''' </summary> 
    Private Sub LoadHardcodedDropdowns()
        ' The list is wrapped in its own BindingSource, so this combo keeps a current position
        ' separate from any other control bound to the same list.
        cmbFunctionTypeFilter.DataSource = New BindingSource() With {.DataSource = _functionTypeList}
        cmbFunctionTypeFilter.ValueMember = "ValueMember"
        ' The shown text is taken from FormattedDisplayMember, not DisplayMember. The selected
        ' value is the code string from ValueMember.
        cmbFunctionTypeFilter.DisplayMember = "FormattedDisplayMember"

    End Sub

#End Region


#End Region


End Class
