Namespace cntFkeyPanel
    ''' <summary>
    ''' The function-key panel: twelve buttons in two layers (1-12, and 13-24 while Shift is held),
    ''' a message line and a progress bar.
    ''' </summary>
    Public Class cntFkeyPanel
        Public mcntFPintF_FUNC(24) As Boolean
        Public mcntFPstrL_NAME(24) As String
        Public mcntFPstrB_NAME(24) As String
        Public mcntFPcolBColor(24) As Color
        Public mcntFPcolFColor(24) As Color
        ''' <summary>0 maximum, 1 value; the bar is hidden while the maximum is 0.</summary>
        Public mcntFPintPbar(1) As Integer
        Public mcntFPstrMsg As String

        Public Event cntFkey_Down(ByVal intFunc As Integer)
        Public Event cntFkey_Mouse(ByVal e As Boolean, ByVal intI As Integer)

        Private mbtnF(12) As Button
        ''' <summary>0 while functions 1-12 are shown, 12 while 13-24 are.</summary>
        Private mintOffset As Integer

        Public Sub New()
            InitializeComponent()
            ' Selectable so that Focus() takes the focus from the grid; the buttons are no tab stops.
            SetStyle(ControlStyles.Selectable, True)
            For i As Integer = 1 To 12
                mbtnF(i) = New Button With {.Name = "btnF" & i.ToString("00"), .Tag = i, .TabStop = False,
                    .Location = New Point(4 + (i - 1) * 80 + ((i - 1) \ 4) * 22, 42), .Size = New Size(78, 52)}
                AddHandler mbtnF(i).MouseDown, AddressOf subBtn_MouseDown
                AddHandler mbtnF(i).MouseUp, AddressOf subBtn_MouseUp
                AddHandler mbtnF(i).Click, AddressOf subBtn_Click
                Me.Controls.Add(mbtnF(i))
            Next
            mcntFP_Init()
        End Sub

        ' Mono moves the focus here without making the panel the form's active control, so the grid
        ' would not leave and validate the cell being edited: Select() does that.
        Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
            MyBase.OnGotFocus(e)
            Dim frm As Form = Me.FindForm()
            If frm IsNot Nothing AndAlso frm.ActiveControl IsNot Me Then Me.Select()
        End Sub

        Public Sub mcntFP_Init()
            For i As Integer = 0 To 24
                mcntFPintF_FUNC(i) = False
                mcntFPstrL_NAME(i) = ""
                mcntFPstrB_NAME(i) = ""
                mcntFPcolBColor(i) = SystemColors.Control
                mcntFPcolFColor(i) = SystemColors.ControlText
            Next
            mcntFPintPbar(0) = 0
            mcntFPintPbar(1) = 0
            mcntFPstrMsg = ""
        End Sub

        ''' <summary>1 shows functions 1-12, 2 shows 13-24, 5 the message, 6 the progress bar.</summary>
        Public Sub cntsubFP_Disp(ByVal intMode As Integer)
            Select Case intMode
                Case 1, 2
                    mintOffset = (intMode - 1) * 12
                    For i As Integer = 1 To 12
                        Dim f As Integer = i + mintOffset
                        mbtnF(i).Text = mcntFPstrL_NAME(f) & vbCrLf & mcntFPstrB_NAME(f)
                        mbtnF(i).BackColor = mcntFPcolBColor(f)
                        mbtnF(i).ForeColor = mcntFPcolFColor(f)
                        mbtnF(i).Enabled = mcntFPintF_FUNC(f)
                    Next
                Case 5
                    lblMsg.Text = mcntFPstrMsg
                Case 6
                    pbrBar.Value = 0
                    pbrBar.Maximum = Math.Max(mcntFPintPbar(0), 0)
                    pbrBar.Value = Math.Min(Math.Max(mcntFPintPbar(1), 0), pbrBar.Maximum)
                    pbrBar.Visible = mcntFPintPbar(0) > 0
            End Select
        End Sub

        ''' <summary>F key k (1..12) pressed: raises cntFkey_Down for the layer shown when enabled.</summary>
        Public Sub cntFkey_Down_Chk(ByVal intKey As Integer)
            If intKey < 1 OrElse intKey > 12 Then Exit Sub
            If mcntFPintF_FUNC(intKey + mintOffset) Then
                RaiseEvent cntFkey_Down(intKey + mintOffset)
            End If
        End Sub

        Private Function fncFunc(ByVal sender As Object) As Integer
            Dim f As Integer = CInt(CType(sender, Button).Tag) + mintOffset
            Return If(mcntFPintF_FUNC(f), f, 0)
        End Function

        Private Sub subBtn_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
            Dim f As Integer = fncFunc(sender)
            If f > 0 Then RaiseEvent cntFkey_Mouse(True, f)
        End Sub

        Private Sub subBtn_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
            Dim f As Integer = fncFunc(sender)
            If f > 0 Then RaiseEvent cntFkey_Mouse(False, f)
        End Sub

        Private Sub subBtn_Click(ByVal sender As Object, ByVal e As EventArgs)
            Dim f As Integer = fncFunc(sender)
            If f > 0 Then RaiseEvent cntFkey_Down(f)
        End Sub
    End Class
End Namespace
