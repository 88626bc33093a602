''' <summary>Makers (table MAKER).</summary>
Public Class clsMAKER
    Inherits clsDataBase

    Public mintKAISYA As Integer

    ''' <summary>Clears dtb and fills its CD, NM with the company's makers.</summary>
    Public Function fncSQL_DataTable_Index_Get(ByVal dtb As DataTable) As Boolean
        Return fncFillIndex(dtb, "select CD, nvl(NM, ' ') as NM from MAKER where KAISYA = :KAISYA order by CD", "KAISYA", mintKAISYA)
    End Function
End Class
