Namespace cntHaedPanel
    ''' <summary>
    ''' The head panel of a screen: title, program id and version, and store, terminal and staff.
    ''' </summary>
    Public Class cntHeadPanel
        ''' <summary>0 title, 1 program id, 2 version, 3..8 labels and values of store, terminal and
        ''' staff code, 9 staff name.</summary>
        Public mcntHP_NAME(9) As String

        Private mlblHP() As Label

        Public Sub New()
            InitializeComponent()
            mlblHP = New Label() {lblHP0, lblHP1, lblHP2, lblHP3, lblHP4, lblHP5, lblHP6, lblHP7, lblHP8, lblHP9}
            mcntHP_Init()
        End Sub

        Public Sub mcntHP_Init()
            For i As Integer = 0 To 9
                mcntHP_NAME(i) = ""
            Next
        End Sub

        Public Sub mcntHP_Disp()
            For i As Integer = 0 To 9
                mlblHP(i).Text = mcntHP_NAME(i)
            Next
        End Sub
    End Class
End Namespace
