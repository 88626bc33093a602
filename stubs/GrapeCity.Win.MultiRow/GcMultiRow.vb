' Stand-in for the commercial MultiRow grid control (GrapeCity.Win.MultiRow.GcMultiRow), built on a
' DataGridView docked inside it. Each cell of Template.Row is one column (column index = CellIndex),
' shown left to right by Location.X; zero-width cells are hidden; the column captions come from the
' header cells above them. CellValidated is raised for the cell being left (CurrentCell still that
' cell) before CellEnter of the next one, and also when the focus leaves the grid. A
' CurrentCellPosition set inside an event handler is applied after the handler returns.
Namespace GrapeCity.Win.MultiRow

    Public Class GcMultiRow
        Inherits UserControl

        Public Event CellEnter As EventHandler(Of CellEventArgs)
        Public Event CellValidated As EventHandler(Of CellEventArgs)

        Private WithEvents mdgv As clsGrid
        Private mTemplate As Template
        Private mAltStyle As CellStyle
        Private mintInEvent As Integer
        Private mPending As CellPosition?
        Private mblnLeft As Boolean
        Private mblnSel As Boolean
        Friend mblnQuiet As Boolean

        Public ReadOnly Property ShortcutKeyManager As New ShortcutKeyManager
        Public ReadOnly Property Rows As RowCollection
        ' Only the program changes the row count; these flags are kept without effect.
        Public Property AllowClipboard As Boolean
        Public Property AllowUserToAddRows As Boolean
        Public Property AllowUserToDeleteRows As Boolean
        Public Property AllowUserToResize As Boolean
        Public Property AllowUserToZoom As Boolean

        Public Sub New()
            Rows = New RowCollection(Me)
            mdgv = New clsGrid(Me)
            With mdgv
                .Dock = DockStyle.Fill
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .AllowUserToResizeColumns = False
                .AllowUserToResizeRows = False
                .AllowUserToOrderColumns = False
                .RowHeadersVisible = False
                .MultiSelect = False
                .SelectionMode = DataGridViewSelectionMode.CellSelect
                .EditMode = DataGridViewEditMode.EditOnEnter
                .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
                .EnableHeadersVisualStyles = False
                .BackgroundColor = SystemColors.Window
            End With
            Controls.Add(mdgv)
        End Sub

        Public Property Template As Template
            Get
                Return mTemplate
            End Get
            Set(ByVal value As Template)
                mTemplate = value
                mblnQuiet = True
                mdgv.Rows.Clear()
                mdgv.Columns.Clear()
                Dim cells As CellCollection = value.Row.Cells
                For i As Integer = 0 To cells.Count - 1
                    Dim c As Cell = cells(i)
                    Dim col As DataGridViewColumn
                    If TypeOf c Is CheckBoxCell Then col = New DataGridViewCheckBoxColumn Else col = New DataGridViewColumn(New clsCell)
                    col.Name = c.Name
                    col.SortMode = DataGridViewColumnSortMode.NotSortable
                    col.Width = Math.Max(c.Size.Width, 5)
                    col.Visible = c.Size.Width > 0
                    ' A check box is changed only by the program (the screen toggles it on click).
                    col.ReadOnly = c.ReadOnly OrElse TypeOf c Is LabelCell OrElse TypeOf c Is CheckBoxCell
                    If value.DefaultCellStyle IsNot Nothing Then value.DefaultCellStyle.subApply(col.DefaultCellStyle)
                    If c.Style IsNot Nothing Then c.Style.subApply(col.DefaultCellStyle)
                    ' Substitute fonts are taller here; text that does not fit the row is not drawn at all.
                    Dim f As Font = col.DefaultCellStyle.Font
                    If f IsNot Nothing AndAlso value.Row.Height > 0 AndAlso f.Height > value.Row.Height - 4 Then col.DefaultCellStyle.Font = New Font(f.FontFamily, f.Size * (value.Row.Height - 5) / f.Height, f.Style)
                    Dim n As NumericUpDownCell = TryCast(c, NumericUpDownCell)
                    If n IsNot Nothing AndAlso n.ThousandsSeparator AndAlso col.DefaultCellStyle.Format = "" Then col.DefaultCellStyle.Format = "#,##0"
                    mdgv.Columns.Add(col)
                Next
                ' Display order by Location.X (stable for equal X): each column in turn is moved to the
                ' end (Mono renumbers the display indexes after each change, .NET shifts the others).
                Dim order As New List(Of Cell)(cells)
                order.Sort(Function(a, b) If(a.Location.X = b.Location.X, cells.IndexOf(a) - cells.IndexOf(b), a.Location.X - b.Location.X))
                Dim blnMono As Boolean = Type.GetType("Mono.Runtime") IsNot Nothing
                For k As Integer = 0 To order.Count - 1
                    mdgv.Columns(cells.IndexOf(order(k))).DisplayIndex = If(blnMono, order.Count, k)
                Next
                For Each s As ColumnHeaderSection In value.ColumnHeaders
                    For Each c As Cell In s.Cells
                        c.mOwner = Me
                    Next
                Next
                If value.ColumnHeaders.Count > 0 Then mdgv.ColumnHeadersHeight = Math.Max(value.ColumnHeaders(0).Height, 4)
                If value.Row.Height > 0 Then mdgv.RowTemplate.Height = value.Row.Height
                mblnQuiet = False
                subCaptions()
            End Set
        End Property

        ' Captions: each shown column takes the header cell of ColumnHeaders(0) above its left edge.
        Friend Sub subCaptions()
            If mTemplate Is Nothing OrElse mTemplate.ColumnHeaders.Count = 0 Then Exit Sub
            For i As Integer = 0 To mdgv.Columns.Count - 1
                Dim x As Integer = mTemplate.Row.Cells(i).Location.X
                For Each h As Cell In mTemplate.ColumnHeaders(0).Cells
                    If h.Size.Width > 0 AndAlso x >= h.Location.X AndAlso x < h.Location.X + h.Size.Width Then
                        mdgv.Columns(i).HeaderText = CStr(h.Value)
                        If h.Style IsNot Nothing Then h.Style.subApply(mdgv.Columns(i).HeaderCell.Style)
                        Exit For
                    End If
                Next
            Next
        End Sub

        Public ReadOnly Property ColumnHeaders As List(Of ColumnHeaderSection)
            Get
                Return mTemplate.ColumnHeaders
            End Get
        End Property

        Public Property AlternatingRowsDefaultCellStyle As CellStyle
            Get
                Return mAltStyle
            End Get
            Set(ByVal value As CellStyle)
                mAltStyle = value
                If value.GradientColors IsNot Nothing AndAlso value.GradientColors.Length > 0 Then
                    mdgv.AlternatingRowsDefaultCellStyle.BackColor = value.GradientColors(0)
                Else
                    value.subApply(mdgv.AlternatingRowsDefaultCellStyle)
                End If
            End Set
        End Property

        Public Property ScrollBars As ScrollBars
            Get
                Return mdgv.ScrollBars
            End Get
            Set(ByVal value As ScrollBars)
                mdgv.ScrollBars = value
            End Set
        End Property

        ' Setting a smaller count drops rows from the end; new rows take the template cells' values.
        Public Property RowCount As Integer
            Get
                Return mdgv.Rows.Count
            End Get
            Set(ByVal value As Integer)
                mblnQuiet = True
                Try
                    If mdgv.CurrentCellAddress.Y >= value Then
                        mdgv.CancelEdit()
                        mdgv.CurrentCell = Nothing
                    End If
                    Do While mdgv.Rows.Count > value
                        mdgv.Rows.RemoveAt(mdgv.Rows.Count - 1)
                    Loop
                    Do While mdgv.Rows.Count < value
                        Dim r As Integer = mdgv.Rows.Add()
                        For i As Integer = 0 To mdgv.Columns.Count - 1
                            mdgv.Rows(r).Cells(i).Value = fncConv(i, mTemplate.Row.Cells(i).Value)
                        Next
                    Loop
                Finally
                    mblnQuiet = False
                End Try
            End Set
        End Property

        Default Public ReadOnly Property Item(ByVal rowIndex As Integer, ByVal cellName As String) As Cell
            Get
                Return Rows(rowIndex).Cells(cellName)
            End Get
        End Property

        Public ReadOnly Property CurrentCell As Cell
            Get
                Dim p As Point = mdgv.CurrentCellAddress
                If p.X < 0 OrElse p.Y < 0 Then Return Nothing
                Return mTemplate.Row.Cells(p.X).fncBind(Me, p.Y, p.X)
            End Get
        End Property

        Public ReadOnly Property CurrentRow As Row
            Get
                If mdgv.CurrentCellAddress.Y < 0 Then Return Nothing
                Return Rows(mdgv.CurrentCellAddress.Y)
            End Get
        End Property

        Public Property CurrentCellPosition As CellPosition
            Get
                Return New CellPosition(mdgv.CurrentCellAddress.Y, mdgv.CurrentCellAddress.X)
            End Get
            Set(ByVal value As CellPosition)
                If mintInEvent > 0 Then mPending = value Else subMoveTo(value)
            End Set
        End Property

        Private Sub subMoveTo(ByVal p As CellPosition)
            Dim col As Integer = p.CellIndex
            If p.CellName IsNot Nothing Then col = mTemplate.Row.Cells.IndexOf(mTemplate.Row.Cells(p.CellName))
            If col < 0 OrElse p.RowIndex < 0 OrElse p.RowIndex >= mdgv.Rows.Count OrElse Not fncCanSelect(col) Then Exit Sub
            mdgv.CurrentCell = mdgv.Rows(p.RowIndex).Cells(col)
        End Sub

        Friend Function fncGetValue(ByVal row As Integer, ByVal col As Integer) As Object
            Return mdgv.Rows(row).Cells(col).Value
        End Function

        Friend Sub subSetValue(ByVal row As Integer, ByVal col As Integer, ByVal value As Object)
            mdgv.Rows(row).Cells(col).Value = fncConv(col, value)
            If mdgv.IsCurrentCellInEditMode AndAlso mdgv.CurrentCellAddress = New Point(col, row) Then mdgv.RefreshEdit()
        End Sub

        ' Numeric cells hold Decimal, check boxes Boolean, other cells what they are given.
        Private Function fncConv(ByVal col As Integer, ByVal value As Object) As Object
            Dim c As Cell = mTemplate.Row.Cells(col)
            If TypeOf c Is CheckBoxCell Then Return value IsNot Nothing AndAlso Not IsDBNull(value) AndAlso CBool(value)
            If TypeOf c Is NumericUpDownCell AndAlso IsNumeric(value) Then Return CDec(value)
            Return value
        End Function

        Friend Function fncCanSelect(ByVal col As Integer) As Boolean
            Dim c As Cell = mTemplate.Row.Cells(col)
            Return c.Selectable AndAlso c.Size.Width > 0
        End Function

        ' Raises CellValidated (blnEnter False) or CellEnter for the current cell; not from inside a
        ' handler (e.g. the focus moving to a message box) nor while rows are rebuilt or disposed.
        Friend Sub subRaise(ByVal blnEnter As Boolean)
            Dim p As Point = mdgv.CurrentCellAddress
            If mblnQuiet OrElse mintInEvent > 0 OrElse p.X < 0 OrElse p.Y < 0 OrElse p.Y >= mdgv.Rows.Count Then Exit Sub
            Dim e As New CellEventArgs(p.Y, p.X, mTemplate.Row.Cells(p.X).Name)
            mintInEvent += 1
            Try
                If blnEnter Then RaiseEvent CellEnter(Me, e) Else RaiseEvent CellValidated(Me, e)
            Finally
                mintInEvent -= 1
            End Try
        End Sub

        ' Applies a CurrentCellPosition that an event handler set.
        Friend Sub subApplyPending()
            If mintInEvent > 0 OrElse Not mPending.HasValue Then Exit Sub
            Dim p As CellPosition = mPending.Value
            mPending = Nothing
            subMoveTo(p)
        End Sub

        ' Keys registered with ShortcutKeyManager; MoveToNextCell commits the edit and moves to the
        ' next cell in TabIndex order that can take input, then to the next row's first one.
        Friend Function fncShortcut(ByVal key As Keys) As Boolean
            Dim act As SelectionActions
            If mTemplate Is Nothing OrElse Not ShortcutKeyManager.mKeys.TryGetValue(key, act) Then Return False
            Dim p As Point = mdgv.CurrentCellAddress
            If p.X < 0 Then Return True
            If mdgv.IsCurrentCellInEditMode AndAlso Not mdgv.EndEdit() Then Return True
            Dim cells As CellCollection = mTemplate.Row.Cells
            Dim lst As List(Of Cell) = cells.FindAll(Function(c) fncCanSelect(cells.IndexOf(c)) AndAlso c.TabStop AndAlso Not c.ReadOnly AndAlso Not TypeOf c Is LabelCell)
            lst.Sort(Function(a, b) If(a.TabIndex = b.TabIndex, cells.IndexOf(a) - cells.IndexOf(b), a.TabIndex - b.TabIndex))
            Dim cur As Cell = cells(p.X)
            Dim nxt As Cell = lst.Find(Function(c) c.TabIndex > cur.TabIndex OrElse (c.TabIndex = cur.TabIndex AndAlso cells.IndexOf(c) > p.X))
            Dim row As Integer = p.Y
            If nxt Is Nothing AndAlso lst.Count > 0 Then
                nxt = lst(0)
                row += 1
            End If
            If nxt Is Nothing OrElse row >= mdgv.Rows.Count Then
                ' Nowhere to go: the cell stays current but is still validated.
                subRaise(False)
                subApplyPending()
                If mdgv.CurrentCell IsNot Nothing AndAlso mdgv.Focused Then mdgv.BeginEdit(True)
            Else
                mdgv.CurrentCell = mdgv.Rows(row).Cells(cells.IndexOf(nxt))
            End If
            Return True
        End Function

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            mblnQuiet = True
            MyBase.Dispose(disposing)
        End Sub

        ' The form's key preview (KeyPreview) for a key typed into a cell.
        Friend Function fncPreview(ByRef m As Message) As Boolean
            Return ProcessKeyPreview(m)
        End Function

        Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
            MyBase.OnGotFocus(e)
            mdgv.Focus()
        End Sub

        Private Sub mdgv_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles mdgv.Leave
            If mdgv.IsCurrentCellInEditMode Then mdgv.EndEdit()
            mblnLeft = True
            subRaise(False)
            subApplyPending()
        End Sub

        Private Sub mdgv_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles mdgv.Enter
            If Not mblnLeft Then Exit Sub
            mblnLeft = False
            subRaise(True)
            subApplyPending()
            If mdgv.CurrentCell IsNot Nothing Then mdgv.BeginEdit(True)
        End Sub

        Private Sub mdgv_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles mdgv.KeyDown
            OnKeyDown(e)
        End Sub

        Private Sub mdgv_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles mdgv.MouseClick
            If mdgv.CurrentCell IsNot Nothing Then OnMouseClick(e)
        End Sub

        ' Only the current cell is shown selected (the grid would also mark a cell it could not move
        ' to, or the one a handler moved away from).
        Private Sub mdgv_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles mdgv.SelectionChanged
            If mblnSel Then Exit Sub
            mblnSel = True
            Dim lst(mdgv.SelectedCells.Count - 1) As DataGridViewCell
            mdgv.SelectedCells.CopyTo(lst, 0)
            For Each c As DataGridViewCell In lst
                If c IsNot mdgv.CurrentCell Then c.Selected = False
            Next
            If mdgv.CurrentCell IsNot Nothing Then mdgv.CurrentCell.Selected = True
            mblnSel = False
        End Sub

        Private Sub mdgv_DataError(ByVal sender As Object, ByVal e As DataGridViewDataErrorEventArgs) Handles mdgv.DataError
            e.ThrowException = False
        End Sub

        Private Sub mdgv_EditingControlShowing(ByVal sender As Object, ByVal e As DataGridViewEditingControlShowingEventArgs) Handles mdgv.EditingControlShowing
            RemoveHandler e.Control.KeyPress, AddressOf subEdit_KeyPress
            AddHandler e.Control.KeyPress, AddressOf subEdit_KeyPress
            RemoveHandler e.Control.KeyDown, AddressOf mdgv_KeyDown
            AddHandler e.Control.KeyDown, AddressOf mdgv_KeyDown
        End Sub

        ' Numeric cells take digits only (and a minus sign when Minimum is negative).
        Private Sub subEdit_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
            Dim n As NumericUpDownCell = TryCast(mTemplate.Row.Cells(mdgv.CurrentCellAddress.X), NumericUpDownCell)
            If n Is Nothing OrElse Char.IsControl(e.KeyChar) OrElse (e.KeyChar >= "0"c AndAlso e.KeyChar <= "9"c) OrElse (e.KeyChar = "-"c AndAlso n.Minimum < 0) Then Exit Sub
            e.Handled = True
        End Sub

        ' Typed text becomes the cell value: Decimal within Minimum..Maximum for numeric cells.
        Friend Function fncParse(ByVal col As Integer, ByVal text As Object) As Object
            Dim s As String = CStr(text)
            Dim n As NumericUpDownCell = TryCast(mTemplate.Row.Cells(col), NumericUpDownCell)
            If n Is Nothing Then Return s
            Dim d As Decimal
            Decimal.TryParse(Replace(s, ",", ""), d)
            Return Math.Min(Math.Max(d, n.Minimum), n.Maximum)
        End Function

        Private Class clsCell
            Inherits DataGridViewTextBoxCell

            Public Overrides Function ParseFormattedValue(ByVal formattedValue As Object, ByVal cellStyle As DataGridViewCellStyle, ByVal formattedValueTypeConverter As ComponentModel.TypeConverter, ByVal valueTypeConverter As ComponentModel.TypeConverter) As Object
                Return DirectCast(DataGridView, clsGrid).mOwner.fncParse(ColumnIndex, formattedValue)
            End Function
        End Class

        ' The inner grid: every change of the current cell passes SetCurrentCellAddressCore.
        Private Class clsGrid
            Inherits DataGridView
            Friend ReadOnly mOwner As GcMultiRow

            Public Sub New(ByVal owner As GcMultiRow)
                mOwner = owner
            End Sub

            Protected Overrides Function SetCurrentCellAddressCore(ByVal columnIndex As Integer, ByVal rowIndex As Integer, ByVal setAnchorCellAddress As Boolean, ByVal validateCurrentCell As Boolean, ByVal throughMouseClick As Boolean) As Boolean
                If columnIndex >= 0 AndAlso Not mOwner.fncCanSelect(columnIndex) Then Return False
                If mOwner.mblnQuiet OrElse (columnIndex = CurrentCellAddress.X AndAlso rowIndex = CurrentCellAddress.Y) Then
                    Return MyBase.SetCurrentCellAddressCore(columnIndex, rowIndex, setAnchorCellAddress, validateCurrentCell, throughMouseClick)
                End If
                If IsCurrentCellInEditMode AndAlso Not EndEdit() Then Return False
                mOwner.subRaise(False)
                If rowIndex >= Rows.Count OrElse Not MyBase.SetCurrentCellAddressCore(columnIndex, rowIndex, setAnchorCellAddress, validateCurrentCell, throughMouseClick) Then Return False
                mOwner.subRaise(True)
                mOwner.subApplyPending()
                Return True
            End Function

            ' Mono's grid gives the keys its editing box takes to no key preview, so the form (KeyPreview)
            ' would never see F1..F12 typed in a cell; pass them on as the grid does for other keys.
            Protected Overrides Function ProcessKeyPreview(ByRef m As Message) As Boolean
                If m.Msg = &H100 AndAlso IsCurrentCellInEditMode AndAlso DirectCast(EditingControl, IDataGridViewEditingControl).EditingControlWantsInputKey(CType(m.WParam.ToInt32(), Keys) Or ModifierKeys, False) Then
                    Return mOwner.fncPreview(m)
                End If
                Return MyBase.ProcessKeyPreview(m)
            End Function

            Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
                Return mOwner.fncShortcut(keyData) OrElse MyBase.ProcessDialogKey(keyData)
            End Function

            Protected Overrides Function ProcessDataGridViewKey(ByVal e As KeyEventArgs) As Boolean
                Return mOwner.fncShortcut(e.KeyData) OrElse MyBase.ProcessDataGridViewKey(e)
            End Function
        End Class

    End Class

End Namespace
