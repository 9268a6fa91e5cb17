' Shared helpers and global state for the program. Several routines configure account-class entry
' controls from the district record returned by ReturnGLDSYSDistrictMF. They set the field count
' and each field's length, delimiter and numeric flag, then a preset of '?' or blanks of the
' account-class length, and then call Setup on the control. GetVariablesForAccount turns the same
' district account fields into variable DTOs. The remaining functions format site numbers, years,
' dates, stopwatch readings and zero-padded strings, set status-bar text, and read a version block
' from a package file. IsDistrictAllowed decides district access by checking the CHGDI security
' setting against the module-level active district gstrActiveDiNo, using the Y/N conversions at
' the end.
Imports System.IO
Imports System.Drawing.Color
Imports System.Windows.Forms
Imports System.Windows.Forms.Control
Imports System.Data.Odbc
Imports System.Runtime.InteropServices
Imports System.Reflection
Imports TELTANORSystem.TELTANORNetBase
Imports QSSGUIControls = TELTANORSystem.GUI.Controls
Imports TELTANORSystem.Databases
Imports TELTANORNetDatabases
Imports TELTANORSystem.TELTANORNetBase.TELTANORSocketProxy
Imports System.Threading
Imports System.ComponentModel
Imports TELTANORSystem.ConstantsAndStructures
Imports System.Net.Http
Imports TELTANORNetRestClients
Imports System.Threading.Thread
Imports System.Text.RegularExpressions
Imports System.Diagnostics
Imports TELTANORNetRestClients.DTO.HRSPay.Hrrq
Imports System.Drawing

Module modMain

#Region "Compile Origin Information"
    '==============================================================================================================
    '   Functional Area     :   modMain - main procedures and utilities for the program
    '   Original Date       :   January 31, 2019
    '   Procedure Files     :   modMain.Add.bas
    '                           modMain.BA.bas
    '                           modMain.Batch.bas
    '                           modMain.Bitmaps.bas
    '                           modMain.Calendar.bas
    '                           modMain.Card.bas
    '                           modMain.Comp.bas
    '                           modMain.ComputeFY.bas
    '                           modMain.Data.bas
    '                           modMain.District.bas
    '                           modMain.Generic.bas
    '                           modMain.Help.bas
    '                           modMain.Parse.bas
    '                           modMain.RegisterActive-OBSOLETE.bas
    '                           modMain.SM.bas
    '                           modMain.String.bas
    '                           modMain.Subset.bas
    '                           modMain.System.bas
    '                           modMain.Timer.bas
    '==============================================================================================================
#End Region

#Region "Module Variables"
    Public gbooForceUpper As Boolean
    Public gbooChangeDist As Boolean
    ''' <summary>
    ''' The active district number as text. It is parsed by IsDistrictAllowed and formatted into the
    ''' account control's DataName.
    ''' </summary>
    Public gstrActiveDiNo As String
    Friend booError As Boolean
    Friend booClearSettingsOnExit As Boolean
    Friend booIsRefresh As Boolean
    Friend booUpdateRefresh As Boolean
    ''' <summary>
    ''' A shared Stopwatch whose reading ShowStopWatch can format.
    ''' </summary>
    Friend myStopWatch As New Stopwatch
#End Region       'MODULE VARIABLES

    ''' <summary>
    ''' Values run 0 to 5 in declaration order. Browsing is an alias with the same value as Inspect,
    ''' so code comparing modes cannot tell the two apart.
    ''' </summary>
    Enum Program_Modes
        Inspect
        Change
        AddNew
        AddFrom
        Delete
        Lookup
        Browsing = Inspect
    End Enum

#Region "Peer Data"
    ''' <summary>
    ''' Builds one variable DTO per account field of the district record, in field order. Any
    ''' exception, from the lookup or an index past the type/length arrays, is swallowed, and the
    ''' list built so far is returned, possibly empty.
    ''' </summary>
    Friend Function GetVariablesForAccount(ByVal diNo As String, ByVal fy As String) As List(Of HrrqVariableDto)
        Dim hList As New List(Of HrrqVariableDto)
        Try
            Dim hDist As GLDSYS.DISTRICT = ReturnGLDSYSDistrictMF(diNo, fy)
            Dim xField As Integer = 0
            ' The first empty field id ends the list. For example, ids "A", "B", "" give two
            ' variables, and later ids are ignored.
            For Each field As String In hDist.AcFieldId
                If String.IsNullOrEmpty(field) Then
                    Exit For
                End If
                ' xField walks AcFieldType and AcFieldLen in step with the field ids. VarName is
                ' trimmed, while VarDesc keeps the id exactly as stored.
                Dim hVar As New HrrqVariableDto With {
                    .VarName = Trim(field),
                    .VarFuncType1 = "001001",
                    .VarDesc = field,
                    .VarLoc = "Account",
                    .VarType = hDist.AcFieldType(xField),
                    .VarLen = hDist.AcFieldLen(xField).ToString
                }
                hList.Add(hVar)
                xField += 1
            Next
        Catch ex As Exception
        End Try
        Return hList
    End Function
#End Region


#Region "TELTANORAccountClass Routines"
    Friend Sub SetUpAccountClass(ByRef actin As TELTANORSystem.GUI.Controls.TELTANORAccountClass, dist As String, year As String, ValidDistrictYear As Boolean, Optional ByVal booShowQuestion As Boolean = False)
        '========================================================================
        '   Procedure   :   SetupAccountClass()
        '   Description :   sets up the account class combobox showing
        '                   account number along with descriptions
        '   Parameters  :   actin - the account combo box
        '                   dist - district no
        '                   year - fiscal year
        '                   ValidDistrictYear = booIsValidObject(objDIFY)
        '      booShowQuestion - boolean, if set true all fields show field defaults
        '   Returns     :   Nothing
        '   History     :   11/1/08 - updated for June 2008 release
        '========================================================================
        Dim objDistrict As New GLDSYS.DISTRICT
        Try
            ' When the district/year is not valid, the control gets the title of an empty,
            ' unloaded district object, is cleared and disabled, and no lookup is made.
            If Not ValidDistrictYear Then
                actin.AcctTitle = objDistrict.AcctTitle
                actin.Text = ""
                actin.Enabled = False
                Exit Sub
            Else
                actin.Enabled = True
            End If
            ' A record whose No is empty leaves the control enabled but unconfigured.
            objDistrict = ReturnGLDSYSDistrictMF(dist, year)
            If objDistrict.No = vbNullString Then Exit Sub
            With actin
                .FldCount = objDistrict.AcNoFields
                Dim xFi As Integer
                ' One entry per account field. A field counts as numeric only when its type is
                ' exactly "N", which is a case-sensitive comparison.
                For xFi = 0 To objDistrict.AcNoFields - 1
                    .FldLen(xFi) = objDistrict.AcFieldLen(xFi)
                    .FldDelimiter(xFi) = objDistrict.AcFieldDelim(xFi)
                    .FldNumeric(xFi) = IIf(objDistrict.AcFieldType(xFi) = "N", True, False)
                Next
                .AcctTitle = objDistrict.AcctTitle
                .text = ""
                .AllowQuestionMark = True
                .AllowLookUp = True
                ' Built from gstrActiveDiNo and UserYear rather than the dist and year parameters.
                ' For example, "1" and "24" give "AccountEntryList0124".
                .DataName = "AccountEntryList" & Format(Val(gstrActiveDiNo), "00") & Format(Val(UserYear), "00")
                .Setup()
                ' The preset fills all AcctclassLen positions with '?' or with blanks, passed
                ' through FormatAcct so that the delimiters are placed.
                If booShowQuestion Then
                    .FormattedText = .FormatAcct(New String("?", objDistrict.AcctclassLen))
                Else
                    .FormattedText = .FormatAcct(New String(" ", objDistrict.AcctclassLen))
                End If
            End With
        Catch
        End Try
    End Sub

    Public Sub SetupAcct(ByVal theCombo As TELTANORSystem.GUI.Controls.TELTANORAccountClass,
                         ByVal diNo As String, ByVal fy As String,
                         ByVal booTopCombo As Boolean)
        ' Configures an entry control with no lookup or drop list, and clears any previous account
        ' info first. Unlike SetUpAccountClass it has no Try, so a failed district lookup reaches
        ' the caller.
        theCombo.AllowQuestionMark = True
        theCombo.AllowLookUp = False
        theCombo.AllowDropList = False
        theCombo.ClearAcctInfo()
        Dim intCnt As Integer
        Dim objDistrict As GLDSYS.DISTRICT = ReturnGLDSYSDistrictMF(diNo, fy)
        '... Make the first combo box the account title
        If booTopCombo Then
            ' Only the top combo of a set shows the account title and label text.
            theCombo.AcctTitle = objDistrict.AcctTitle
            theCombo.AssociateLabelText = objDistrict.AcctTitle
        End If
        theCombo.FldCount = objDistrict.AcNoFields
        For intCnt = 0 To objDistrict.AcNoFields - 1
            theCombo.FldLen(intCnt) = objDistrict.AcFieldLen(intCnt)
            theCombo.FldDelimiter(intCnt) = objDistrict.AcFieldDelim(intCnt)
            theCombo.FldDefaultFillChar(intCnt) = "?"
            ' Type "A", in either case, is alphanumeric; every other type is treated as numeric.
            If UCase(objDistrict.AcFieldType(intCnt)) = "A" Then
                theCombo.FldNumeric(intCnt) = False
            Else
                theCombo.FldNumeric(intCnt) = True
            End If
        Next intCnt
        Dim strPreset As String = ""
        ' For an AcctclassLen of 10 the preset is ten '?' characters, which marks every position
        ' as unspecified.
        strPreset = strPreset.PadRight(objDistrict.AcctclassLen, "?")
        theCombo.FldPresetAllFields = strPreset
        theCombo.Setup()
    End Sub

#End Region       'ACCOUNT CLASS RELATED ROUTINES

#Region "Site Numbers"

    Friend Function ProcessSiteNumber(value As String) As String
        Try
            ' CInt then "#0" drops leading zeros but keeps at least one digit: "007" gives "7",
            ' "0" gives "0". Text that CInt cannot convert returns Nothing.
            ProcessSiteNumber = Format(CInt(value), "#0")
        Catch ex As Exception
            ProcessSiteNumber = Nothing
        End Try
    End Function

#End Region


#Region "Times and Dates"

    Friend Function getFullYear(ByVal value As String) As String
        Try
            ' Any failure in the core conversion returns Nothing instead of throwing.
            getFullYear = TELTANORSystem.TELTANORNetBase.CoreRoutines.getFullYear(value)
        Catch
            getFullYear = Nothing
        End Try
        Exit Function

    End Function
    Friend Function ShowStopWatch(SW As Stopwatch, Optional Precision As Integer = 4) As String
        Dim intTmp As Integer = SW.ElapsedMilliseconds
        Dim strRet As String = ""
        Try
            ' A Precision outside 0–4 falls back to 4.
            If Precision < 0 Or Precision > 4 Then Precision = 4
            ' Builds a format such as "{0:F2}" and applies it to the seconds. For example, 1234 ms
            ' at precision 2 gives " (SW:1.23) ", with the current culture's decimal separator.
            strRet = " (SW:" & String.Format("{0:F" & String.Format("{0:0}", Precision) & "}", intTmp / 1000.0#) & ") "
        Catch ex As Exception
            strRet = ""
        End Try
        Return strRet
    End Function

    Friend Function FixDate(ByVal strDate As String) As String

        ' Reorders an 8-character text from positions 1–4, 5–6, 7–8 into 5–6/7–8/1–4, so
        ' "AAAABBCC" becomes "BB/CC/AAAA". There is no validation; shorter input yields empty
        ' pieces, for example "ABCD" becomes "//ABCD".
        strDate = Mid(strDate, 5, 2) & "/" & Mid(strDate, 7, 2) & "/" & Mid(strDate, 1, 4)
        Return strDate

    End Function


#End Region        'TIME RELATED ROUTINES

#Region "StatusBars"

    Friend Sub StatusBarSetMSG(ByRef sbr As ToolStripStatusLabel, ByVal msgin As String)

        '========================================================================
        '   Procedure   :   StatusBarSetMSG()
        '   Description :   Sets the text on the status bar and also stores it in
        '                   the tag of the status bar - for future restoring by StatusBarRestore()
        '   Parameters  :   sbr - the status bar
        '                   msg - the startus bar message
        '   Returns     :   Nothing
        '   History     :   03/30/05 - '.Refresh' was factored out.
        '               08/12/10 updated code to new programming standards
        '========================================================================
        Try
            ' The Tag keeps a copy of the message so that it can be restored later.
            sbr.Text = msgin
            sbr.Tag = msgin
        Catch ex As Exception
            Debugger.Break()
        End Try

    End Sub
#End Region

#Region "Application Control"

#Region "Global Commands"

#End Region          'GLOBAL COMMANDS

    Public Function GetVersionFromPackage() As String
        Dim inOtherPart As Boolean
        Dim strLookFor As String = "$version"
        Dim strReadIn As String
        Dim strAns As String = ""
        Dim intI As Integer

        If CoreRoutines.IsRunMode Then
            intI = Len(Application.ExecutablePath)
            Do While intI >= 1
                If Mid(Application.ExecutablePath, intI, 1) = "\" Then Exit Do
                intI -= 1
            Loop
            If intI > 1 Then
                Call Mid(Application.ExecutablePath, 1, intI - 1)
            End If
        End If

        ' The file is read from the Updates folder under the program's executable path.
        Dim strPackage As String = TELTANORSystem.TELTANORNetBase.TELTANORGlobal.TELTANORPathEXE
        strPackage &= "\Updates"
        strPackage = strPackage & "\package.txt"

        Dim FS As FileStream
        Try
            ' A missing or unreadable package file returns Nothing, while a file without the
            ' marker returns an empty string.
            FS = New FileStream(strPackage, FileMode.Open, FileAccess.Read)
        Catch e As Exception
            Return Nothing
        End Try

        Dim TR As StreamReader
        Try
            TR = New StreamReader(FS)
        Catch
            Return Nothing
        End Try

        ' Scans for the first line containing "$version" in any case, then joins the following
        ' lines with no separator until a line starting with "$" or the end of the file. For
        ' example, "$Version", "abc", "def", "$end" gives "abcdef".
        Do While Not TR.EndOfStream
            strReadIn = TR.ReadLine
            If inOtherPart Then
                ' Only the first character is tested, so a "$" later in a line does not end the
                ' block. An empty line adds nothing.
                If InStr(Mid(strReadIn, 1, 1), "$") > 0 Then Exit Do
                strAns &= strReadIn
                Continue Do
            End If

            ' The marker line itself is not part of the result. Once the block has started, this
            ' test is skipped.
            If InStr(LCase(strReadIn), LCase(strLookFor)) > 0 Then
                inOtherPart = True
                Continue Do
            End If
        Loop
        Try
            TR.Close()
        Catch
        End Try
        Try
            FS.Close()
        Catch
        End Try

        Return strAns
    End Function

    Public Function ZeroPad(ByVal NumIn As String, ByVal LenIn As Integer) As String

        'A function to Zero Pad a number
        NumIn = CStr(NumIn)
        ' Pads on the left only; input already at or beyond LenIn is returned unchanged. For
        ' example, "42" with 5 gives "00042".
        Dim PadLen As Integer = LenIn - Len(NumIn)
        If PadLen > 0 Then
            ZeroPad = New String("0", PadLen) & NumIn
        Else
            ZeroPad = NumIn
        End If

    End Function

    Public Function CloneGridRowWithValues(row As DataGridViewRow) As DataGridViewRow
        ' DataGridViewRow.Clone copies the row's structure and style but not the cell values, so
        ' each value is copied in the loop. The new row belongs to no grid.
        Dim myRow As DataGridViewRow = row.Clone
        For c As Integer = 0 To row.Cells.Count - 1
            myRow.Cells(c).Value = row.Cells(c).Value
        Next
        Return myRow
    End Function

#Region "Security Functions"

    Friend Function IsDistrictAllowed(theDistNo As String) As Boolean
        '========================================================================
        '   Procedure   :   IsDistrictAllowed()
        '   Description :   If CHGDI setting is populated then the district is 
        '                   tested against the district number in the CHGDI setting.
        '               knowing legacy changedistrict relies on the first character
        '               being for district 1, ignore district 0.  If a district is
        '               allowed then the 'x' is replaced by a 'y'.
        '               If this setting is empty then the active district must match
        '               one allowed district.
        '   History     :   Modified 05/15/2018
        '               - to allow one district sites to access the setup features
        '                   in hrps
        '               - previously a one discountrict site was told they were
        ' 					denied access to the CHDGI flag, this was wrong.
        '========================================================================

        Dim intNewDiNo As Integer = -1
        Dim intOldDiNo As Integer
        ' The CHGDI value is read once; an empty value switches the check to "same district as
        ' active".
        Dim strSecurity As String = EntryPoint._SecuritySettings("CHGDI").ToString
        Try
            ' If either district number is not an integer, access is denied.
            intNewDiNo = CInt(theDistNo)
            intOldDiNo = CInt(gstrActiveDiNo)
        Catch
            Return False
        End Try
        If String.IsNullOrEmpty(strSecurity) Then
            Try
                If intNewDiNo = intOldDiNo Then
                    Return True
                Else
                    Return False
                End If
            Catch
                Return False
            End Try
        Else
            ' District N is read from character N of CHGDI, so district 0 has no character and is
            ' refused.
            If intNewDiNo = 0 Then Return False
            Dim bRet As Boolean = False
            Try
                ' A character beyond the string's end throws and denies access. For example, with
                ' "YNY" district 3 is allowed, district 2 is not, and district 4 is refused.
                bRet = modMain.HPYesNoToBoolean(strSecurity.Substring(intNewDiNo - 1, 1))
            Catch
                Return False
            End Try
            Return bRet
        End If
    End Function

    Function HPYesNoToBoolean(ByVal YesNo As String) As Boolean
        If YesNo Is Nothing Then Return False
        ' Matching is case-insensitive and accepts "Y", "YES", "T" and "TRUE". Any other text,
        ' including "1", and Nothing give False.
        Select Case UCase(YesNo)
            Case "Y", "YES", "T", "TRUE"
                HPYesNoToBoolean = True
            Case Else
                HPYesNoToBoolean = False
        End Select
    End Function

    Public Function BooleanToHPYesNo(ByVal val As Boolean) As String
        ' Produces "Y" or "N", both of which HPYesNoToBoolean reads back as the same Boolean.
        Return IIf(val, "Y", "N")
    End Function

#End Region
#End Region   'APPLICATION CONTROL
End Module
