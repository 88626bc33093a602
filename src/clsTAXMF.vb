''' <summary>Tax master (table TAXMF): RITU1 before ZDATE, RITU2 from ZDATE on.</summary>
Public Class clsTAXMF
    Inherits clsDataBase

    Public mintKAISYA As Integer
    Public mintCD As Integer
    Public mintZDATE As Integer
    Public mdecRITU1 As Decimal
    Public mdecRITU2 As Decimal

    ''' <summary>Reads tax number mintCD; True when found.</summary>
    Public Function fncTAXMF_Check() As Boolean
        mintZDATE = 0
        mdecRITU1 = 0
        mdecRITU2 = 0
        Try
            Dim drw As DataRow = fncSelectRow("select ZDATE, RITU1, RITU2 from TAXMF where KAISYA = :KAISYA and CD = :CD",
                                              "KAISYA", mintKAISYA, "CD", mintCD)
            If drw Is Nothing Then Return False
            mintZDATE = CInt(drw("ZDATE"))
            mdecRITU1 = CDec(drw("RITU1"))
            mdecRITU2 = CDec(drw("RITU2"))
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
End Class
