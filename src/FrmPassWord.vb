''' <summary>
''' Asks for a staff password (a number). mintPassWord holds what was typed on OK, 0 when nothing
''' was typed or the dialog was cancelled.
''' </summary>
Public Class FrmPassWord
    Public mintPassWord As Integer

    ' The instance is shown many times, so every show starts empty.
    Private Sub FrmPassWord_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        If Not Me.Visible Then Exit Sub
        mintPassWord = 0
        txtPassWord.Text = ""
        Me.ActiveControl = txtPassWord
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        mintPassWord = CInt(Val(txtPassWord.Text.Replace(" ", "")))
        Me.DialogResult = DialogResult.OK
    End Sub
End Class
