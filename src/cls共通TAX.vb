''' <summary>
''' Tax arithmetic. The tax amount is rounded (mintInType 0 cut, 1 half up, 2 up, keeping mintInKeta
''' decimals): subTAXOut gives price - tax for a tax-included price, subTAXIN price + tax.
''' </summary>
Public Class cls共通TAX
    ''' <summary>Rate in percent.</summary>
    Public mintTAX As Integer
    Public mintInType As Integer
    Public mintInKeta As Integer
    Public mdecTAXInData As Decimal
    Public mdecTAXOutData As Decimal

    ''' <summary>mdecTAXOutData from mdecTAXInData (1100 at 10 % gives 1000).</summary>
    Public Sub subTAXOut()
        mdecTAXOutData = mdecTAXInData - fncRound(mdecTAXInData * mintTAX / (100 + mintTAX))
    End Sub

    ''' <summary>mdecTAXInData from mdecTAXOutData (1000 at 10 % gives 1100).</summary>
    Public Sub subTAXIN()
        mdecTAXInData = mdecTAXOutData + fncRound(mdecTAXOutData * mintTAX / 100)
    End Sub

    Private Function fncRound(ByVal decTax As Decimal) As Decimal
        Dim decP As Decimal = CDec(10 ^ mintInKeta)
        Dim decX As Decimal = decTax * decP
        Select Case mintInType
            Case 1 : decX = Math.Round(decX, MidpointRounding.AwayFromZero)
            Case 2 : decX = Math.Sign(decX) * Math.Ceiling(Math.Abs(decX))
            Case Else : decX = Math.Truncate(decX)
        End Select
        Return decX / decP
    End Function
End Class
