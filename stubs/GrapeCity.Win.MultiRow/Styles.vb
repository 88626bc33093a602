' Stand-in for the commercial MultiRow grid control (GrapeCity.Win.MultiRow): the style types and
' enumerations its designer code names. GcMultiRow applies font, colours, alignment and format to
' the columns; the other settings are kept without effect.
Namespace GrapeCity.Win.MultiRow

    Public Enum CellButtonVisibility
        ShowForCurrentCell
    End Enum

    Public Enum ConditionalCellStyleOperator
        LessThan
        GreaterOrEqual
    End Enum

    Public Enum GradientDirection
        None
    End Enum

    Public Enum GradientStyle
        None
    End Enum

    Public Enum ImeSentenceMode
        Normal
    End Enum

    Public Enum LineStyle
        Thin
    End Enum

    ' Same values as DataGridViewContentAlignment, so a cast converts.
    Public Enum MultiRowContentAlignment
        NotSet = 0
        MiddleLeft = 16
        MiddleCenter = 32
        MiddleRight = 64
    End Enum

    Public Enum MultiRowSelectionMode
        ContainedCells
    End Enum

    Public Enum MultiRowTextImageRelation
        ImageBeforeText
    End Enum

    Public Enum MultiRowTriState
        NotSet
        [True]
        [False]
    End Enum

    Public Enum TextEffect
        Flat
    End Enum

    Public Class Line
        Public ReadOnly Style As LineStyle
        Public ReadOnly Color As Color

        Public Sub New(ByVal style As LineStyle, ByVal color As Color)
            Me.Style = style
            Me.Color = color
        End Sub
    End Class

    Public Class Border
        Public Property Outline As Line
        Public Property Left As Line
        Public Property Top As Line
        Public Property Right As Line
        Public Property Bottom As Line
    End Class

    Public Class CellStyle
        Public Property BackColor As Color
        Public Property ForeColor As Color
        Public Property DisabledForeColor As Color
        Public Property Font As Font
        Public Property Format As String
        Public Property Border As Border
        Public Property TextAlign As MultiRowContentAlignment
        Public Property ImageAlign As MultiRowContentAlignment
        Public Property TextAngle As Single
        Public Property TextEffect As TextEffect
        Public Property TextImageRelation As MultiRowTextImageRelation
        Public Property TextIndent As Integer
        Public Property WordWrap As MultiRowTriState
        Public Property Multiline As MultiRowTriState
        Public Property ImeMode As ImeMode
        Public Property ImeSentenceMode As ImeSentenceMode
        Public Property GradientColors As Color()
        Public Property GradientDirection As GradientDirection
        Public Property GradientStyle As GradientStyle

        ' Copies what a DataGridView can show into its style.
        Friend Sub subApply(ByVal dst As DataGridViewCellStyle)
            If BackColor.A = 255 Then dst.BackColor = BackColor
            If Not ForeColor.IsEmpty Then dst.ForeColor = ForeColor
            If Font IsNot Nothing Then dst.Font = Font
            If TextAlign <> MultiRowContentAlignment.NotSet Then dst.Alignment = CType(TextAlign, DataGridViewContentAlignment)
            If Format <> "" Then dst.Format = Format
        End Sub
    End Class

    ' The styles of the items are kept; the first item's look is used for the whole column.
    Public Class ConditionalCellStyle
        Inherits CellStyle
        Public ReadOnly Items As ConditionalCellStyleItem()

        Public Sub New(ByVal items As ConditionalCellStyleItem())
            Me.Items = items
            ' Only the first item's font, format and alignment are copied here; its colours are
            ' not. Operator, Value1 and Value2 are never tested in this stub, unlike the library's
            ' conditional style, which gives an item's style only to cells whose value meets that
            ' item's condition.
            If items.Length > 0 Then
                With items(0).Style
                    Font = .Font
                    Format = .Format
                    TextAlign = .TextAlign
                End With
            End If
        End Sub
    End Class

    Public Class ConditionalCellStyleItem
        Public ReadOnly Style As CellStyle
        Public ReadOnly [Operator] As ConditionalCellStyleOperator
        Public ReadOnly Value1 As Object
        Public ReadOnly Value2 As Object

        Public Sub New(ByVal style As CellStyle, ByVal op As ConditionalCellStyleOperator, ByVal value1 As Object, ByVal value2 As Object)
            Me.Style = style
            [Operator] = op
            Me.Value1 = value1
            Me.Value2 = value2
        End Sub
    End Class

End Namespace
