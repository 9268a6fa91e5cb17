' Moves the results grid to its first, last, next or previous row on request and returns the
' record ID held in that row's second cell. It also puts the main form back into lookup mode when
' a data form closes. Each navigation function raises _RemoteNav only while it moves the row, so
' other grid handlers can tell that code drove the move. _SelectionID is shared state: if there is
' no current row or its cell is empty, the last stored ID is returned unchanged.
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.SharedRoutines
Imports TELTANORSystem.SharedConstants
Imports TELTANORSystem.SharedEnums
Imports TELTANORSystem.SharedStrings
Imports TELTANORSystem.SharedDBRoutines
Imports TELTANORSystem.SharedGUIRoutines
Imports TELTANORSystem.GUI.Controls.Routines
Imports TELTANORSystem.SharedStruct
Imports TELTANORSystem.DBService.DBServiceConstsandEnums
Imports JALRINO.modMain
Imports JALRINO.frmMain
Imports JALRINO.modMainShared

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form
    Implements ITerminator

    Private Enum Model_Search_Result_Type
        Maint
        QuickComboList
        AcctComboList
    End Enum

    Private Enum Acct_Search_Mode
        Acct_Only
        Both_Acct_Detail
    End Enum

#Region "Navigation Routines"
    Friend Function GetFirstRecord() As String

        _RemoteNav = True
        Try
            ' Any exception from the move is swallowed so the current row can still be read below.
            qgResults.MoveToFirstRow()
        Catch
        End Try

        Try
            ' Cells(1) is the second column. A missing row or a null value throws here and is
            ' caught, so _SelectionID keeps its earlier value.
            If qgResults.CurrentRow.Cells(1).Value.ToString <> "" Then
                _SelectionID = qgResults.CurrentRow.Cells(1).Value.ToString
            End If
        Catch
            'no current row
        End Try

        ' This is reached on every path, because both Try blocks swallow all exceptions.
        _RemoteNav = False
        Return _SelectionID

    End Function

    Friend Function GetLastRecord() As String

        _RemoteNav = True
        Try
            qgResults.MoveToLastRow()
        Catch
        End Try

        Try
            If qgResults.CurrentRow.Cells(1).Value.ToString <> "" Then
                _SelectionID = qgResults.CurrentRow.Cells(1).Value.ToString
            End If
        Catch
            'no current row
        End Try

        _RemoteNav = False

        Return _SelectionID

    End Function

    Friend Function GetNextRecord() As String

        _RemoteNav = True

        Try
            qgResults.MoveToNextRow()
        Catch
        End Try

        Try
            If qgResults.CurrentRow.Cells(1).Value.ToString <> "" Then
                _SelectionID = qgResults.CurrentRow.Cells(1).Value.ToString
            End If
        Catch
            'no current row
        End Try

        _RemoteNav = False
        Return _SelectionID

    End Function

    Friend Function GetPrevRecord() As String

        _RemoteNav = True
        Try
            qgResults.MoveToPreviousRow()
        Catch
        End Try

        Try
            If qgResults.CurrentRow.Cells(1).Value.ToString <> "" Then
                _SelectionID = qgResults.CurrentRow.Cells(1).Value.ToString
            End If
        Catch
            'no current row
        End Try

        _RemoteNav = False
        Return _SelectionID

    End Function
#End Region

    Protected Friend Sub DataFormClosed(ByVal FormType As String)
        'Called by Form Closed events
        _MainMode = Program_Modes.Lookup

        tslMode.Text = " "
        cmdRefreshGrid()
        FormHolding(False)
        SetMode_ToolBarandStatus()

    End Sub
    ''' <summary>
    ''' Same sequence as the overload above, but the grid refresh is left to the caller.
    ''' </summary>
    Protected Friend Sub DataFormClosed(ByVal FormType As String, ByVal refreshGrid As Boolean)

        _MainMode = Program_Modes.Lookup

        tslMode.Text = " "
        If refreshGrid Then cmdRefreshGrid()
        FormHolding(False)

        SetMode_ToolBarandStatus()

    End Sub

    Protected Friend Sub DisplayStatus(ByVal message As String)
        Try
            tslStatus.Text = message
        Catch ex As Exception
        End Try
    End Sub

End Class
