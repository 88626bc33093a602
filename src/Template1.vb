''' <summary>
''' Layout of one row of the price-change grid (MrsMeisai): the cells and captions are set up in
''' Template1.designer.vb.
''' </summary>
Partial Class Template1

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
