' Stand-in for the outside TELTANOR framework (TELTANORSystem.GUI.Controls): the controls the
' designers place, built on the WinForms controls they stand for. It is not the framework itself.
' Properties that only the designers set are plain properties.
Imports System.ComponentModel
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations

Namespace TELTANORSystem.GUI.Controls

    ''' <summary>A DataGridView with the framework's row helpers and its ValidateCell and Dirty events.</summary>
    Public Class TELTANORGridNET
        Inherits DataGridView

        Public Enum GridColumnType
            Standard
            List
            Text
            [Public]
            ComboBox
            qrGroup
        End Enum

        Public Event ValidateCell(Row As Integer, Column As Integer, Value As String, Cancel As Boolean)
        Public Event Dirty(Reason As String)
        Public Event UserEntryControlGotFocus(MaxLength As Integer)

        Public Property ColumnType As GridColumnType
        Public Property FileSaveLocation As String
        Public Property GlobalGLDSYSDistrict As Object
        Public Property AutoTabInReadOnlyCell As Boolean
        Public Property ChangeCellOnRightClick As Boolean
        Public Property GridBold As Boolean
        Public Property GridFont As Font
        Public Property GrowingCombo As Boolean
        Public Property HeaderBold As Boolean
        Public Property HeaderFont As Font
        Public Property ImportAllowFixedLengthFile As Boolean
        Public Property ImportAppendData As Boolean
        Public Property ImportBypassRowsWithDuplicateData As Boolean
        Public Property ImportColumns As Integer
        Public Property ImportFileLocation As String
        Public Property ImportFixedLengthFileFilter As String
        Public Property ImportFixedLengthFileFilterCol As Integer
        Public Property ImportMaximumRows As Integer
        Public Property ImportProcessEveryAcctLine As Boolean
        Public Property ImportRemoveHeader As Boolean
        Public Property ImportReturnFixedLengthFileRow As Boolean
        Public Property InterceptTabs As Boolean
        Public Property JustCalculateNoOfPages As Boolean
        Public Property Persistence As Boolean
        Public Property PresetNewAccountClassColumnWithWildCards As Boolean
        Public Property ProcessBackTabKeyPressed As Boolean
        Public Property RowHeight As Integer
        Public Property SmartCombo As Boolean
        Public Property WordWrap As Boolean

        ''' <summary>False makes the grid read-only; True lets the user edit its cells.</summary>
        <DefaultValue(True)>
        Public Property Editable As Boolean
            Get
                Return Not [ReadOnly]
            End Get
            Set(value As Boolean)
                [ReadOnly] = Not value
                EditMode = If(value, DataGridViewEditMode.EditOnKeystrokeOrF2, DataGridViewEditMode.EditProgrammatically)
            End Set
        End Property

        ''' <summary>Whether the grid shows the row for adding a new one.</summary>
        Public Property AllowAddNew As Boolean
            Get
                Return AllowUserToAddRows
            End Get
            Set(value As Boolean)
                AllowUserToAddRows = value
            End Set
        End Property

        ''' <summary>The current row, or -1 when there is none.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public ReadOnly Property RowIndex As Integer
            Get
                Return If(CurrentCell Is Nothing, -1, CurrentCell.RowIndex)
            End Get
        End Property

        Public Function GetCurrentRow() As Integer
            Return RowIndex
        End Function

        ''' <summary>Makes a row current, in the current column or the first visible one.</summary>
        Public Sub GoToRow(row As Integer)
            Dim col As Integer = If(CurrentCell Is Nothing, -1, CurrentCell.ColumnIndex)
            If col < 0 OrElse Not Columns(col).Visible Then col = Columns.GetFirstColumn(DataGridViewElementStates.Visible).Index
            CurrentCell = Me(col, row)
        End Sub

        Public Sub GotoCell(column As Integer, row As Integer, edit As Boolean)
            CurrentCell = Me(column, row)
            If edit AndAlso Not [ReadOnly] Then BeginEdit(True)
        End Sub

        Public Sub MoveToFirstRow()
            If Rows.Count > 0 Then GoToRow(0)
        End Sub
        Public Sub MoveToLastRow()
            If Rows.Count > 0 Then GoToRow(Rows.Count - 1)
        End Sub
        Public Sub MoveToNextRow()
            If RowIndex < Rows.Count - 1 Then GoToRow(RowIndex + 1)
        End Sub
        Public Sub MoveToPreviousRow()
            If RowIndex > 0 Then GoToRow(RowIndex - 1)
        End Sub

        ''' <summary>
        ''' Removes a row, a bound grid's from its list (Mono's grid would drop only the row), leaving
        ''' the edit first (Mono would end it in the row that takes its place) and then going to that row.
        ''' </summary>
        Public Sub RemoveRow(row As Integer)
            Dim column As Integer = If(CurrentCell Is Nothing, 0, CurrentCell.ColumnIndex)
            CurrentCell = Nothing
            Dim list As CurrencyManager = BoundList()
            If list IsNot Nothing AndAlso row < list.Count Then list.RemoveAt(row) Else Rows.RemoveAt(row)
            If RowCount > 0 Then CurrentCell = Me(column, Math.Min(row, RowCount - 1))
            RaiseEvent Dirty("RemoveRow")
        End Sub

        Private Function BoundList() As CurrencyManager
            If DataSource Is Nothing OrElse BindingContext Is Nothing Then Return Nothing
            Return TryCast(BindingContext(DataSource, DataMember), CurrencyManager)
        End Function

        ''' <summary>Empties the grid: the rows of a bound table, or the grid's own rows.</summary>
        Public Sub ClearGrid()
            Dim table As DataTable = TryCast(DataSource, DataTable)
            If table Is Nothing AndAlso TypeOf DataSource Is DataView Then table = CType(DataSource, DataView).Table
            If table IsNot Nothing Then
                table.Rows.Clear()
            ElseIf DataSource IsNot Nothing Then
                DataSource = Nothing
            Else
                Rows.Clear()
            End If
        End Sub

        Public Function GetCellValue(column As Integer, row As Integer) As Object
            Return Me(column, row).Value
        End Function

        Public Sub SetCellValue(column As Integer, row As Integer, value As Object)
            Me(column, row).Value = value
        End Sub

        ''' <summary>Writes the grid's visible columns and rows, tab separated, to a file under FileSaveLocation.</summary>
        Public Function OutputGrid() As String
            Dim folder As String = If(FileSaveLocation, "").Replace("\"c, IO.Path.DirectorySeparatorChar)
            If folder = "" Then folder = IO.Path.GetTempPath()
            IO.Directory.CreateDirectory(folder)
            Dim file As String = IO.Path.Combine(folder, Name & "-" & Now.ToString("yyyyMMdd-HHmmss-fff") & ".txt")
            Dim cols As List(Of DataGridViewColumn) = Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).ToList()
            Dim lines As New List(Of String) From {String.Join(ControlChars.Tab, cols.Select(Function(c) c.HeaderText))}
            For Each r As DataGridViewRow In Rows
                If r.Visible AndAlso Not r.IsNewRow Then lines.Add(String.Join(ControlChars.Tab, cols.Select(Function(c) Convert.ToString(r.Cells(c.Index).FormattedValue))))
            Next
            IO.File.WriteAllLines(file, lines)
            Return file
        End Function

        ''' <summary>
        ''' Mono's grid can be asked to paint while its rows or columns are being rebuilt (the program
        ''' pumps messages from selection events); that paint is dropped and the grid painted again.
        ''' </summary>
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Try
                MyBase.OnPaint(e)
            Catch ex As Exception When TypeOf ex Is InvalidOperationException OrElse TypeOf ex Is ArgumentOutOfRangeException
                Invalidate()
            End Try
        End Sub

        ''' <summary>A cell still being edited is committed when the grid is validated, as in the framework's grid (and .NET's).</summary>
        Protected Overrides Sub OnValidating(e As CancelEventArgs)
            If IsCurrentCellInEditMode Then EndEdit(DataGridViewDataErrorContexts.LeaveControl)
            MyBase.OnValidating(e)
        End Sub

        ''' <summary>
        ''' The cell editor taking the focus is part of the grid, which raises no LostFocus for it as
        ''' the framework's grid does not (Mono's did, and a form ending the edit there disposed the
        ''' editor being clicked). The editor is the active control of the grid's nearest container, a
        ''' split container's where the grid stands in one.
        ''' </summary>
        Protected Overrides Sub OnLostFocus(e As EventArgs)
            Dim container As ContainerControl = TryCast(GetContainerControl(), ContainerControl)
            If EditingControl IsNot Nothing AndAlso container IsNot Nothing AndAlso container.ActiveControl Is EditingControl Then Return
            MyBase.OnLostFocus(e)
        End Sub

        Protected Overrides Sub OnCellValidating(e As DataGridViewCellValidatingEventArgs)
            MyBase.OnCellValidating(e)
            Dim cancel As Boolean = e.Cancel
            RaiseEvent ValidateCell(e.RowIndex, e.ColumnIndex, Convert.ToString(e.FormattedValue), cancel)
        End Sub

        ''' <summary>
        ''' A value that code puts in the combo cell being edited shows in its editor, as on .NET
        ''' (Mono's grid would commit the editor's old choice over it when the edit ends).
        ''' </summary>
        Protected Overrides Sub OnCellValueChanged(e As DataGridViewCellEventArgs)
            Dim box As ComboBox = TryCast(EditingControl, ComboBox)
            If box IsNot Nothing AndAlso box.ValueMember <> "" AndAlso CurrentCell IsNot Nothing _
                AndAlso CurrentCell.RowIndex = e.RowIndex AndAlso CurrentCell.ColumnIndex = e.ColumnIndex AndAlso e.RowIndex <> NewRowIndex _
                AndAlso Not Equals(CurrentCell.Value, box.Text) AndAlso Not Equals(box.SelectedValue, CurrentCell.Value) Then box.SelectedValue = CurrentCell.Value
            MyBase.OnCellValueChanged(e)
            If e.RowIndex >= 0 Then RaiseEvent Dirty("CellValueChanged")
        End Sub

        ''' <summary>A combo cell keeps the value of the item picked, as in the framework's grid (Mono's keeps its text).</summary>
        Protected Overrides Sub OnCellEndEdit(e As DataGridViewCellEventArgs)
            MyBase.OnCellEndEdit(e)
            _EndingNewRowEdit = e.RowIndex = NewRowIndex
            KeepItemValues(e.RowIndex, e.ColumnIndex)
        End Sub

        ''' <summary>
        ''' Puts the value of the item picked in a row's combo cell (all of an unbound row's, whose new
        ''' row reads empty until Mono has added it: that row is done when the next one starts).
        ''' </summary>
        Private Sub KeepItemValues(row As Integer, column As Integer)
            Dim list As CurrencyManager = BoundList()
            If row < 0 OrElse row >= Rows.Count Then Return
            For Each combo As DataGridViewComboBoxColumn In Columns.OfType(Of DataGridViewComboBoxColumn)().Where(Function(c) c.Index = column OrElse list Is Nothing)
                If combo.DataSource Is Nothing OrElse combo.DisplayMember = combo.ValueMember Then Continue For
                ' A new row's cell reads empty until the row is committed, so a bound row is read from its item.
                Dim field As PropertyDescriptor = If(list Is Nothing OrElse row >= list.Count, Nothing, list.GetItemProperties().Find(combo.DataPropertyName, True))
                Dim text As String = TryCast(If(field Is Nothing, Me(combo.Index, row).Value, field.GetValue(list.List(row))), String)
                Dim item As Object = If(text Is Nothing, Nothing, ItemOf(combo, combo.DisplayMember, text))
                If item Is Nothing Then Continue For
                Dim value As Object = TypeDescriptor.GetProperties(item)(combo.ValueMember).GetValue(item)
                If field Is Nothing Then Me(combo.Index, row).Value = value Else field.SetValue(list.List(row), value)
            Next
        End Sub

        ''' <summary>The item of a combo column's list whose member reads as the text given, or Nothing.</summary>
        Private Shared Function ItemOf(combo As DataGridViewComboBoxColumn, member As String, text As String) As Object
            Return CType(ListBindingHelper.GetList(combo.DataSource), IEnumerable).Cast(Of Object).
                FirstOrDefault(Function(i) Convert.ToString(TypeDescriptor.GetProperties(i)(member).GetValue(i)) = text)
        End Function

        Private _EndingNewRowEdit As Boolean
        Private _AddingRow As Boolean

        ''' <summary>
        ''' Mono's grid takes the current cell landing on the new-row line for the user adding a row.
        ''' A bound grid that does not edit on entering a cell gets its row when an edit begins there
        ''' (OnCellBeginEdit): Mono's would add an item that it keeps pending, and that it lost or
        ''' failed on ('Index was out of range') when the program refilled the list or the user went
        ''' on to another row. An unbound grid lands there when an edit of the new row ends: only the
        ''' user starts a row.
        ''' </summary>
        Protected Overrides Sub OnUserAddedRow(e As DataGridViewRowEventArgs)
            Dim bound As Boolean = BoundList() IsNot Nothing
            Dim ending As Boolean = _EndingNewRowEdit
            _EndingNewRowEdit = False
            If EditMode = DataGridViewEditMode.EditOnEnter OrElse Not (ending OrElse bound) Then
                If Not bound Then KeepItemValues(Rows.Count - 2, -1)
                MyBase.OnUserAddedRow(e)
                RaiseEvent Dirty("UserAddedRow")
            ElseIf bound AndAlso CurrentCell IsNot Nothing AndAlso CurrentCell.OwningRow IsNot e.Row Then
                ' Entering the line moved the list to its last item, and the grid with it: it goes back.
                CurrentCell = e.Row.Cells(CurrentCell.ColumnIndex)
            End If
        End Sub

        Private _Clicking As Boolean
        Private _AddOnColumn As Integer = -1

        ''' <summary>
        ''' An edit begun on a bound grid's new-row line adds the row's item to the list, committed, and
        ''' edits the item's row, so that the row and the value picked are in the list the form reads.
        ''' A click goes on with the row it hit (a sorted list moves the item), so there the row is
        ''' added once the click is done.
        ''' </summary>
        Protected Overrides Sub OnCellBeginEdit(e As DataGridViewCellCancelEventArgs)
            Dim manager As CurrencyManager = BoundList()
            Dim list As IBindingList = If(manager Is Nothing, Nothing, TryCast(manager.List, IBindingList))
            If list Is Nothing OrElse _AddingRow OrElse EditMode = DataGridViewEditMode.EditOnEnter OrElse NewRowIndex < list.Count OrElse CurrentCell.OwningRow IsNot Rows.SharedRow(NewRowIndex) Then
                MyBase.OnCellBeginEdit(e)
                Return
            End If
            e.Cancel = True
            If _Clicking Then _AddOnColumn = e.ColumnIndex Else AddRowAndEdit(e.ColumnIndex)
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            _Clicking = True
            Try
                MyBase.OnMouseDown(e)
            Finally
                _Clicking = False
            End Try
            ' A click on a row header makes that row current, at its first visible cell, as on .NET (Mono's grid only selects it).
            Dim hit As HitTestInfo = HitTest(e.X, e.Y)
            If hit.Type = DataGridViewHitTestType.RowHeader AndAlso hit.RowIndex >= 0 AndAlso hit.RowIndex <> RowIndex Then
                CurrentCell = Me(Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).First().Index, hit.RowIndex)
                Rows(hit.RowIndex).Selected = True
            End If
            Dim column As Integer = _AddOnColumn
            _AddOnColumn = -1
            If column < 0 Then Return
            AddRowAndEdit(column)
            ' The click opens a drop-down cell's list, as a click that begins an edit of another row's does.
            Dim box As ComboBox = TryCast(EditingControl, ComboBox)
            If box IsNot Nothing Then box.DroppedDown = True
        End Sub

        Private Sub AddRowAndEdit(column As Integer)
            Dim manager As CurrencyManager = BoundList()
            Dim list As IBindingList = CType(manager.List, IBindingList)
            _AddingRow = True
            Try
                Dim item As Object = list.AddNew()
                If TypeOf item Is IEditableObject Then CType(item, IEditableObject).EndEdit()
                If TypeOf list Is ICancelAddNew Then CType(list, ICancelAddNew).EndNew(IndexIn(list, item))
                manager.Refresh()
                CurrentCell = Me(column, IndexIn(list, item))
                BeginEdit(True)
            Finally
                _AddingRow = False
            End Try
            RaiseEvent Dirty("UserAddedRow")
        End Sub

        ''' <summary>Where an item stands in a list: a table view's item by its row, as a sorted view moves it.</summary>
        Private Shared Function IndexIn(list As IList, item As Object) As Integer
            Dim row As DataRow = If(TypeOf item Is DataRowView, CType(item, DataRowView).Row, Nothing)
            For i As Integer = 0 To list.Count - 1
                If list(i) Is item OrElse (row IsNot Nothing AndAlso TypeOf list(i) Is DataRowView AndAlso CType(list(i), DataRowView).Row Is row) Then Return i
            Next
            Return -1
        End Function

        Protected Overrides Sub OnUserDeletedRow(e As DataGridViewRowEventArgs)
            MyBase.OnUserDeletedRow(e)
            RaiseEvent Dirty("UserDeletedRow")
        End Sub

        ''' <summary>
        ''' A drop-down cell's editor starts on the cell's value (nothing chosen for none), as on .NET:
        ''' Mono's would start on, and then keep, its first choice.
        ''' </summary>
        Protected Overrides Sub OnEditingControlShowing(e As DataGridViewEditingControlShowingEventArgs)
            Dim list As ComboBox = TryCast(e.Control, ComboBox)
            If list IsNot Nothing AndAlso Convert.ToString(CurrentCell.Value) = "" Then list.SelectedIndex = -1 Else If list IsNot Nothing Then list.SelectedValue = CurrentCell.Value
            MyBase.OnEditingControlShowing(e)
            If list IsNot Nothing Then
                RemoveHandler list.SelectionChangeCommitted, AddressOf CommitPick
                AddHandler list.SelectionChangeCommitted, AddressOf CommitPick
            End If
            Dim box As TextBox = TryCast(e.Control, TextBox)
            RaiseEvent UserEntryControlGotFocus(If(box Is Nothing, 0, box.MaxLength))
        End Sub

        ''' <summary>
        ''' A value the user picks in a drop-down cell ends the cell's edit once the pick is done, so
        ''' that it is in the cell and its row, as in the framework's grid.
        ''' </summary>
        Private Sub CommitPick(sender As Object, e As EventArgs)
            BeginInvoke(New Action(Sub() If IsCurrentCellInEditMode Then EndEdit()))
        End Sub

        ''' <summary>A combo cell shows its item's text, as on .NET (Mono shows the value); a value with no item shows blank.</summary>
        Protected Overrides Sub OnCellFormatting(e As DataGridViewCellFormattingEventArgs)
            Dim column As DataGridViewComboBoxColumn = If(e.ColumnIndex < 0, Nothing, TryCast(Columns(e.ColumnIndex), DataGridViewComboBoxColumn))
            If column IsNot Nothing AndAlso column.DataSource IsNot Nothing AndAlso column.ValueMember <> "" AndAlso e.Value IsNot Nothing Then
                Dim item As Object = ItemOf(column, column.ValueMember, e.Value.ToString())
                e.Value = If(item Is Nothing, "", TypeDescriptor.GetProperties(item)(column.DisplayMember).GetValue(item))
                e.FormattingApplied = True
            End If
            MyBase.OnCellFormatting(e)
        End Sub

        ''' <summary>A column given its data property after the grid is bound gets bound too, as on .NET: the grid rebinds.</summary>
        Protected Overrides Sub OnColumnDataPropertyNameChanged(e As DataGridViewColumnEventArgs)
            MyBase.OnColumnDataPropertyNameChanged(e)
            If DataSource Is Nothing Then Return
            Dim source As Object = DataSource
            DataSource = Nothing
            DataSource = source
        End Sub
    End Class

    Public Class TELTANORComboBox
        Inherits ComboBox

        Public Property AssociateLabel As Label
        Public Property AssociateLabelAutoSize As Boolean
        Public Property AssociateLabelHighlightOnFocus As Boolean
        Public Property AssociateLabelPadding As Integer
        Public Property AssociateLabelPosition As TELTANORCaptionlabelPosition
        Public Property AssociateLabelText As String
        Public Property BackColorOnUnEditable As Color
        Public Property GrowOnGotFocus As Boolean
        Public Property GrowToFit As TELTANORControlGrowToFitSpecs
        Public Property HasAssociateLabel As Boolean
        Public Property IsMasterFile As Boolean

        ''' <summary>False stops the user from changing the choice.</summary>
        <DefaultValue(True)>
        Public Property Editable As Boolean
            Get
                Return Enabled
            End Get
            Set(value As Boolean)
                Enabled = value
            End Set
        End Property

        ''' <summary>Empties the list, unbinding it first.</summary>
        Public Sub Clear()
            If DataSource IsNot Nothing Then DataSource = Nothing
            Items.Clear()
        End Sub

        Public Sub AddItem(item As String)
            Items.Add(item)
        End Sub

        Public ReadOnly Property ListCount As Integer
            Get
                Return Items.Count
            End Get
        End Property

        ''' <summary>
        ''' Mono's bindings write a control's value back to the record on every validation, where the
        ''' framework's write back only a value that changed. A combo showing none of its items (the
        ''' record's value is not in its list) holds no choice of the user's, so its bindings are held
        ''' back: written back, the missing value failed the validation and kept the form from closing.
        ''' </summary>
        Protected Overrides Sub OnValidating(e As CancelEventArgs)
            Dim held As List(Of Binding) = DataBindings.Cast(Of Binding).Where(Function(b) SelectedIndex < 0 AndAlso b.DataSourceUpdateMode = DataSourceUpdateMode.OnValidation).ToList()
            held.ForEach(Sub(b) b.DataSourceUpdateMode = DataSourceUpdateMode.Never)
            BoundValues.Write(Me, e, AddressOf MyBase.OnValidating)
            held.ForEach(Sub(b) b.DataSourceUpdateMode = DataSourceUpdateMode.OnValidation)
        End Sub
    End Class

    Public Class TELTANORTextBox
        Inherits TextBox

        Public Property AllowNegativeNumbers As Boolean
        Public Property AssociateLabel As Label
        Public Property AssociateLabelAutoSize As Boolean
        Public Property AssociateLabelHighlightOnFocus As Boolean
        Public Property AssociateLabelPadding As Integer
        Public Property AssociateLabelPosition As TELTANORCaptionlabelPosition
        Public Property AssociateLabelText As String
        Public Property BackColorOnFocus As Color
        Public Property BackColorOnUnEditable As Color
        Public Property ChangeBackColorOnFocus As Boolean
        Public Property ContentSpec As TELTANORTextSpec
        Public Property EnforceLowerCase As Boolean
        Public Property EnforceNormalCase As Boolean
        Public Property EnforceUpperCase As Boolean
        Public Property HasAssociateLabel As Boolean
        Public Property MoneyPrecision As Integer
        Public Property StripTabsAndNewlinesFromClipboardText As Boolean
        Public Property StripTabsFromClipboardText As Boolean

        ''' <summary>False makes the box read-only.</summary>
        <DefaultValue(True)>
        Public Property Editable As Boolean
            Get
                Return Not [ReadOnly]
            End Get
            Set(value As Boolean)
                [ReadOnly] = Not value
            End Set
        End Property

        Protected Overrides Sub OnValidating(e As CancelEventArgs)
            BoundValues.Write(Me, e, AddressOf MyBase.OnValidating)
        End Sub
    End Class

    ''' <summary>
    ''' Writes a control's bound values as it validates and, where one changed, has its BindingSource
    ''' raise CurrentItemChanged, as .NET's does by itself (Mono's raises it only for IEditableObject items).
    ''' </summary>
    Friend Module BoundValues
        Friend Sub Write(control As Control, e As CancelEventArgs, validate As Action(Of CancelEventArgs))
            Dim bindings As List(Of Binding) = control.DataBindings.Cast(Of Binding).ToList()
            Dim before As List(Of Object) = bindings.Select(AddressOf Value).ToList()
            validate(e)
            For i As Integer = 0 To bindings.Count - 1
                Dim source As BindingSource = TryCast(bindings(i).DataSource, BindingSource)
                If source IsNot Nothing AndAlso Not Equals(If(before(i), ""), If(Value(bindings(i)), "")) Then
                    GetType(BindingSource).GetMethod("OnCurrentItemChanged", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(source, {EventArgs.Empty})
                End If
            Next
        End Sub

        Private Function Value(b As Binding) As Object
            Dim item As Object = If(b.BindingManagerBase Is Nothing OrElse b.BindingManagerBase.Count = 0, Nothing, b.BindingManagerBase.Current)
            Return If(item Is Nothing, Nothing, TypeDescriptor.GetProperties(item)(b.BindingMemberInfo.BindingField)?.GetValue(item))
        End Function
    End Module

    Public Class TELTANORCheckBox
        Inherits CheckBox

        ''' <summary>False stops the user from ticking or unticking the box.</summary>
        <DefaultValue(True)>
        Public Property Editable As Boolean
            Get
                Return AutoCheck
            End Get
            Set(value As Boolean)
                AutoCheck = value
            End Set
        End Property
    End Class

    Public Class TELTANORLabel
        Inherits Label

        Public Property BorderColor As Color
        Public Property BorderDashStyle As Drawing2D.DashStyle
        Public Property BorderWidth As Single
        Public Property OnFocusForeColor As Color
        Public Property WillDrawBorder As Boolean
    End Class

    ''' <summary>A date picker whose DateOnScreen is ZERO_DATE while no date is chosen.</summary>
    Public Class TELTANORDateTimePicker
        Inherits DateTimePicker

        Public Shared ReadOnly ZERO_DATE As Date = #1/1/1900#

        Public Property AssociateLabel As Label
        Public Property AssociateLabelAutoSize As Boolean
        Public Property AssociateLabelHighlightOnFocus As Boolean
        Public Property AssociateLabelPadding As Integer
        Public Property AssociateLabelPosition As TELTANORCaptionlabelPosition
        Public Property AssociateLabelText As String
        Public Property BackColorOnUnEditable As Color
        Public Property DateOnError As TELTANORDateOnErrorSpecs
        Public Property DateTimeFormat As TELTANORDateTimeFormat
        Public Property HasAssociateLabel As Boolean
        Public Property Style As TELTANORDatePickerStyle

        <DefaultValue(True)>
        Public Property Editable As Boolean
            Get
                Return Enabled
            End Get
            Set(value As Boolean)
                Enabled = value
            End Set
        End Property

        <Bindable(True)>
        Public Property DateOnScreen As Date
            Get
                If ShowCheckBox AndAlso Not Checked Then Return ZERO_DATE
                Return Value.Date
            End Get
            Set(value As Date)
                If value <= ZERO_DATE OrElse value < MinDate Then
                    Checked = False
                Else
                    Me.Value = value
                    Checked = True
                End If
            End Set
        End Property

        Public Sub ClearDate()
            DateOnScreen = ZERO_DATE
        End Sub
    End Class

    ''' <summary>
    ''' An account-number box: FldCount fields of FldLen characters, each followed by its delimiter
    ''' (the last by none). Numeric fields take digits only, and "?" where AllowQuestionMark is set.
    ''' ClipText is the number without delimiters; FormattedText is it laid out.
    ''' </summary>
    Public Class TELTANORAccountClass
        Inherits ComboBox

        Private ReadOnly _Len As New List(Of Integer)
        Private ReadOnly _Delim As New List(Of String)
        Private ReadOnly _Numeric As New List(Of Boolean)
        Private ReadOnly _Fill As New List(Of String)
        Private _Editable As Boolean = True

        Public Property AcctTitle As String
        Public Property AllowDropList As Boolean
        Public Property AllowLookUp As Boolean
        Public Property AllowPseudo As Boolean
        Public Property AllowQuestionMark As Boolean
        Public Property AllowQuestionMarksHistory As Boolean
        Public Property AssociateLabelAutoSize As Boolean
        Public Property AssociateLabelHighlightOnFocus As Boolean
        Public Property AssociateLabelPadding As Integer
        Public Property AssociateLabelPosition As TELTANORCaptionlabelPosition
        Public Property AssociateLabelText As String
        Public Property BackColorOnFocus As Color
        Public Property BackColorOnUnEditable As Color
        Public Property ChangeBackColorOnFocus As Boolean
        Public Property DataName As String
        Public Property FldCount As Integer
        Public Property FldPresetAllFields As String = ""
        Public Property GrowOnGotFocus As Boolean
        Public Property GrowToFit As TELTANORControlGrowToFitSpecs
        Public Property HasAssociateLabel As Boolean
        Public Property HeaderToolTip As String
        Public Property IsMasterFile As Boolean
        Public Property PromptChar As Char
        Public Property PseudoMode As Boolean
        Public Property SelLength As Integer
        Public Property SelStart As Integer

        Private Shared Sub Grow(Of T)(list As List(Of T), index As Integer, empty As T)
            While list.Count <= index
                list.Add(empty)
            End While
        End Sub

        Public Property FldLen(index As Integer) As Integer
            Get
                Grow(_Len, index, 0)
                Return _Len(index)
            End Get
            Set(value As Integer)
                Grow(_Len, index, 0)
                _Len(index) = value
            End Set
        End Property

        Public Property FldDelimiter(index As Integer) As String
            Get
                Grow(_Delim, index, "")
                Return _Delim(index)
            End Get
            Set(value As String)
                Grow(_Delim, index, "")
                _Delim(index) = If(value, "")
            End Set
        End Property

        Public Property FldNumeric(index As Integer) As Boolean
            Get
                Grow(_Numeric, index, False)
                Return _Numeric(index)
            End Get
            Set(value As Boolean)
                Grow(_Numeric, index, False)
                _Numeric(index) = value
            End Set
        End Property

        Public Property FldDefaultFillChar(index As Integer) As String
            Get
                Grow(_Fill, index, " ")
                Return _Fill(index)
            End Get
            Set(value As String)
                Grow(_Fill, index, " ")
                _Fill(index) = If(String.IsNullOrEmpty(value), " ", value)
            End Set
        End Property

        ''' <summary>False stops the user from typing into the box.</summary>
        <DefaultValue(True)>
        Public Property Editable As Boolean
            Get
                Return _Editable
            End Get
            Set(value As Boolean)
                _Editable = value
                BackColor = If(value, SystemColors.Window, If(BackColorOnUnEditable.IsEmpty, SystemColors.Control, BackColorOnUnEditable))
            End Set
        End Property

        Public Property FormattedText As String
            Get
                Return Text
            End Get
            Set(value As String)
                Text = value
            End Set
        End Property

        ''' <summary>The account number without its delimiters; an empty one leaves the box blank.</summary>
        Public Property ClipText As String
            Get
                If FldCount = 0 OrElse Text = "" Then Return Text
                Dim clip As New System.Text.StringBuilder
                Dim pos As Integer = 0
                For i As Integer = 0 To FldCount - 1
                    clip.Append(Mid(Text.PadRight(pos + FldLen(i)), pos + 1, FldLen(i)))
                    pos += FldLen(i) + If(i < FldCount - 1, FldDelimiter(i).Length, 0)
                Next
                Return clip.ToString()
            End Get
            Set(value As String)
                Text = If(FldCount = 0 OrElse String.IsNullOrEmpty(value), value, FormatAcct(value))
            End Set
        End Property

        ''' <summary>Lays a clip text out in the fields, filling what it lacks with each field's fill character.</summary>
        Public Function FormatAcct(clip As String) As String
            Dim result As New System.Text.StringBuilder
            Dim pos As Integer = 0
            clip = If(clip, "")
            For i As Integer = 0 To FldCount - 1
                Dim part As String = If(pos < clip.Length, Mid(clip, pos + 1, FldLen(i)), "")
                result.Append(part.PadRight(FldLen(i), FldDefaultFillChar(i)(0)))
                If i < FldCount - 1 Then result.Append(FldDelimiter(i))
                pos += FldLen(i)
            Next
            Return result.ToString()
        End Function

        ''' <summary>Applies the field layout, showing the preset (or the fill characters).</summary>
        Public Sub Setup()
            MaxLength = FormatAcct("").Length
            Text = FormatAcct(FldPresetAllFields)
        End Sub

        Public Sub ClearAcctInfo()
            FldCount = 0
            _Len.Clear()
            _Delim.Clear()
            _Numeric.Clear()
            _Fill.Clear()
            FldPresetAllFields = ""
            Text = ""
        End Sub

        ''' <summary>The field at a place in the laid-out text, or -1 on a delimiter or past the end.</summary>
        Private Function FieldAt(position As Integer) As Integer
            Dim pos As Integer = 0
            For i As Integer = 0 To FldCount - 1
                If position >= pos AndAlso position < pos + FldLen(i) Then Return i
                pos += FldLen(i) + If(i < FldCount - 1, FldDelimiter(i).Length, 0)
            Next
            Return -1
        End Function

        ''' <summary>Typing into a blank box starts from the preset; it overwrites the field characters, skipping delimiters; numeric fields take digits only.</summary>
        Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            If e.Handled OrElse Char.IsControl(e.KeyChar) Then Return
            e.Handled = True
            If Not _Editable OrElse FldCount = 0 Then
                e.Handled = Not _Editable
                Return
            End If
            If Text = "" Then Text = FormatAcct(FldPresetAllFields)
            Dim position As Integer = SelectionStart
            While position < Text.Length AndAlso FieldAt(position) < 0
                position += 1
            End While
            Dim field As Integer = FieldAt(position)
            If field < 0 Then Return
            Dim ok As Boolean = (e.KeyChar = "?"c AndAlso AllowQuestionMark) OrElse Not FldNumeric(field) OrElse Char.IsDigit(e.KeyChar)
            If Not ok Then Return
            Text = Text.Substring(0, position) & e.KeyChar & Text.Substring(position + 1)
            SelectionStart = position + 1
        End Sub
    End Class
End Namespace
