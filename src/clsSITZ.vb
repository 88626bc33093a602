''' <summary>Purchase slips; this screen only resets it before a run (nothing is kept between runs).</summary>
Public Class clsSITZ
    Inherits clsDataBase

    Public Sub Sub初期設定()
    End Sub
End Class
