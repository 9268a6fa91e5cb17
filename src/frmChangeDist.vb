Imports TELTANORSystem.Databases
Imports TELTANORSystem.TELTANORNetBase

''' <summary>
''' Lets the user make another district of the year the active one: the districts that
''' IsDistrictAllowed allows are listed, the active one chosen.
''' </summary>
Partial Friend Class frmChangeDist
    Inherits System.Windows.Forms.Form

    Private _Answered As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub ShowForm(ByVal caller As Object)
        lstDistricts.Items.Clear()
        For Each district As GLDSYS.DISTRICT In EntryPoint._DistrictDictionary.Values
            If IsDistrictAllowed(district.No) Then
                lstDistricts.Items.Add(district)
                If district.No = gstrActiveDiNo Then lstDistricts.SelectedItem = district
            End If
        Next
        Show()
    End Sub

    Private Sub lstDistricts_Format(sender As Object, e As ListControlConvertEventArgs) Handles lstDistricts.Format
        Dim district As GLDSYS.DISTRICT = CType(e.ListItem, GLDSYS.DISTRICT)
        e.Value = district.No & " - " & district.DiName
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Dim chosen As GLDSYS.DISTRICT = CType(lstDistricts.SelectedItem, GLDSYS.DISTRICT)
        Dim changed As Boolean = chosen IsNot Nothing AndAlso chosen.No <> gstrActiveDiNo
        If changed Then
            ' The REST calls take the district from UserDiNo, the status bar from gstrActiveDiNo.
            gstrActiveDiNo = chosen.No
            TELTANORClass.UserDiNo = chosen.No
            TELTANORClass.UserDiName = chosen.DiName
        End If
        CloseForm(changed)
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        CloseForm(False)
    End Sub

    Private Sub CloseForm(ByVal changed As Boolean)
        _Answered = True
        Close()
        EntryPoint._mainForm.DataFormClosed("ChangeDist", changed)
    End Sub

    ''' <summary>Closing from the title bar changes nothing, like Cancel.</summary>
    Private Sub frmChangeDist_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        If Not _Answered Then EntryPoint._mainForm.DataFormClosed("ChangeDist", False)
    End Sub
End Class
