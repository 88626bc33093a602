''' <summary>Staff (table TANTO).</summary>
Public Class clsTANTO
    Inherits clsDataBase

    Public mintKAISYA As Integer
    Public mlngCD As Long
    Public mstrTANTO_Name As String = ""
    ''' <summary>0 = no password.</summary>
    Public mintPassWord As Integer
    Public mintLevel As Integer

    ''' <summary>True when staff mlngCD of company mintKAISYA exists; fills name, password and level.</summary>
    Public Function fncTANTO_Check() As Boolean
        mstrTANTO_Name = ""
        mintPassWord = 0
        mintLevel = 0
        Try
            Dim drw As DataRow = fncSelectRow("select nvl(NM, ' ') as NM, PASSWD, TLEVEL from TANTO where KAISYA = :KAISYA and CD = :CD",
                                              "KAISYA", mintKAISYA, "CD", mlngCD)
            If drw Is Nothing Then Return False
            mstrTANTO_Name = RTrim(CStr(drw("NM")))
            mintPassWord = CInt(drw("PASSWD"))
            mintLevel = CInt(drw("TLEVEL"))
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>Clears dtb and fills its CD, NM with the company's staff.</summary>
    Public Function fncSQL_DataTable_Index_Get(ByVal dtb As DataTable) As Boolean
        Return fncFillIndex(dtb, "select CD, nvl(NM, ' ') as NM from TANTO where KAISYA = :KAISYA order by CD", "KAISYA", mintKAISYA)
    End Function
End Class
