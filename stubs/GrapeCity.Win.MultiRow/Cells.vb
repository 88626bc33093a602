' Stand-in for the commercial MultiRow grid control (GrapeCity.Win.MultiRow): the template, its
' sections and cells, and the small types the grid's callers use. A template cell describes one
' grid column; GcMultiRow hands out copies of it bound to a row, whose Value reads and writes the grid.
Namespace GrapeCity.Win.MultiRow

    Public MustInherit Class Cell
        Private mValue As Object
        Friend mOwner As GcMultiRow
        Friend mRow As Integer = -1
        Friend mIndex As Integer = -1

        Public Property Name As String
        Public Property Location As Point
        Public Property Size As Size
        Public Property Style As CellStyle
        Public Property TabIndex As Integer
        Public Property TabStop As Boolean = True
        Public Property [ReadOnly] As Boolean
        Public Property Selectable As Boolean = True

        ' A template cell keeps its value (the value of new rows); a bound cell is the grid's cell.
        Public Overridable Property Value As Object
            Get
                If mOwner Is Nothing Then Return mValue
                Return mOwner.fncGetValue(mRow, mIndex)
            End Get
            Set(ByVal value As Object)
                If mOwner Is Nothing Then mValue = value Else mOwner.subSetValue(mRow, mIndex, value)
            End Set
        End Property

        ' Index of the cell in Template.Row.Cells.
        Public ReadOnly Property CellIndex As Integer
            Get
                Return mIndex
            End Get
        End Property

        Friend Function fncBind(ByVal owner As GcMultiRow, ByVal row As Integer, ByVal index As Integer) As Cell
            Dim c As Cell = DirectCast(MemberwiseClone(), Cell)
            c.mOwner = owner
            c.mRow = row
            c.mIndex = index
            Return c
        End Function
    End Class

    Public Class ColumnHeaderCell
        Inherits Cell
        Private mCaption As Object

        Public Property FlatStyle As FlatStyle
        Public Property SelectionMode As MultiRowSelectionMode

        ' The caption; changing it updates the grid's column captions.
        Public Overrides Property Value As Object
            Get
                Return mCaption
            End Get
            Set(ByVal value As Object)
                mCaption = value
                If mOwner IsNot Nothing Then mOwner.subCaptions()
            End Set
        End Property
    End Class

    Public Class TextBoxCell
        Inherits Cell
    End Class

    Public Class LabelCell
        Inherits Cell
    End Class

    Public Class CheckBoxCell
        Inherits Cell
        Public Property CheckAlign As ContentAlignment
        Public Property Text As String
    End Class

    Public Class NumericUpDownCell
        Inherits Cell
        Public Property Minimum As Decimal = 0D
        Public Property Maximum As Decimal = 100D
        Public Property Increment As Decimal = 1D
        Public Property ThousandsSeparator As Boolean
        Public Property InterceptArrowKeys As Boolean = True
        Public Property ShowSpinButton As CellButtonVisibility
        Public Property ShowSpinButtonInEditState As Boolean
    End Class

    Public Class CellCollection
        Inherits List(Of Cell)

        Default Public Overloads ReadOnly Property Item(ByVal name As String) As Cell
            Get
                Return Find(Function(c) c.Name = name)
            End Get
        End Property
    End Class

    Public Class Section
        Friend mCells As New CellCollection
        Friend mOwner As GcMultiRow
        Friend mIndex As Integer = -1

        Public Property Name As String
        Public Property Height As Integer

        Public ReadOnly Property Index As Integer
            Get
                Return mIndex
            End Get
        End Property

        ' A row of the grid returns its cells bound to that row.
        Public ReadOnly Property Cells As CellCollection
            Get
                If mOwner Is Nothing Then Return mCells
                Dim lst As New CellCollection
                For i As Integer = 0 To mCells.Count - 1
                    lst.Add(mCells(i).fncBind(mOwner, mIndex, i))
                Next
                Return lst
            End Get
        End Property
    End Class

    Public Class Row
        Inherits Section
        Public Property Border As Border

        Friend Sub New(ByVal owner As GcMultiRow, ByVal index As Integer, ByVal cells As CellCollection)
            mOwner = owner
            mIndex = index
            mCells = cells
        End Sub
    End Class

    Public Class ColumnHeaderSection
        Inherits Section
    End Class

    Public Class RowCollection
        Private ReadOnly mOwner As GcMultiRow

        Friend Sub New(ByVal owner As GcMultiRow)
            mOwner = owner
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Integer) As Row
            Get
                ' This stub builds a new Row for any index with no range check. The real grid's
                ' row collection throws for an index outside its rows.
                Return New Row(mOwner, index, mOwner.Template.Row.mCells)
            End Get
        End Property
    End Class

    ' The layout of one grid row (Row) and its column captions (ColumnHeaders).
    Public Class Template
        Inherits ComponentModel.Component

        Public ReadOnly Property Row As New Row(Nothing, -1, New CellCollection)
        Public ReadOnly Property ColumnHeaders As New List(Of ColumnHeaderSection)
        Public Property DefaultCellStyle As CellStyle
        Public Property RowsDefaultCellStyle As CellStyle
        Public Property Width As Integer
    End Class

    Public Structure CellPosition
        Public ReadOnly RowIndex As Integer
        Public ReadOnly CellIndex As Integer
        Public ReadOnly CellName As String

        Public Sub New(ByVal rowIndex As Integer, ByVal cellIndex As Integer)
            Me.RowIndex = rowIndex
            Me.CellIndex = cellIndex
        End Sub

        Public Sub New(ByVal rowIndex As Integer, ByVal cellName As String)
            Me.RowIndex = rowIndex
            Me.CellIndex = -1
            Me.CellName = cellName
        End Sub
    End Structure

    Public Class CellEventArgs
        Inherits EventArgs
        Public ReadOnly Property RowIndex As Integer
        Public ReadOnly Property CellIndex As Integer
        Public ReadOnly Property CellName As String

        Public Sub New(ByVal rowIndex As Integer, ByVal cellIndex As Integer, ByVal cellName As String)
            Me.RowIndex = rowIndex
            Me.CellIndex = cellIndex
            Me.CellName = cellName
        End Sub
    End Class

    Public Enum SelectionActions
        MoveToNextCell
    End Enum

    ' Keys bound to grid actions (GcMultiRow acts on MoveToNextCell).
    Public Class ShortcutKeyManager
        Friend ReadOnly mKeys As New Dictionary(Of Keys, SelectionActions)

        Public Sub Register(ByVal action As SelectionActions, ByVal key As Keys)
            mKeys(key) = action
        End Sub
    End Class

End Namespace
