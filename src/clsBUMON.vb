''' <summary>Departments (table BUMON) with their tax number.</summary>
Public Class clsBUMON
    Inherits clsDataBase

    Public Structure udtBUMON
        Public mintKAISYA As Integer
        Public mintCD As Integer
        Public mintTAXNO As Integer
        Public mintSIRTAX As Integer
    End Structure
    ''' <summary>
    ''' Callers fill mintKAISYA and mintCD of element 0 before fnc部門_get, which reads them as the
    ''' key and writes mintTAXNO and mintSIRTAX back into the same element.
    ''' </summary>
    Public mudtBUMON(0) As udtBUMON

    Public Sub sub部門_Clear_All()
        mudtBUMON(0) = New udtBUMON
    End Sub

    ''' <summary>Reads department mudtBUMON(0).mintCD; True when found.</summary>
    Public Function fnc部門_get() As Boolean
        Try
            With mudtBUMON(0)
                Dim drw As DataRow = fncSelectRow("select TAXNO, SIRTAX from BUMON where KAISYA = :KAISYA and CD = :CD",
                                                  "KAISYA", .mintKAISYA, "CD", .mintCD)
                ' No row returns False without touching the tax fields, so they keep earlier
                ' values unless sub部門_Clear_All zeroed them first.
                If drw Is Nothing Then Return False
                .mintTAXNO = CInt(drw("TAXNO"))
                .mintSIRTAX = CInt(drw("SIRTAX"))
            End With
            Return True
        Catch ex As Exception
            ' A null TAXNO or SIRTAX makes CInt throw, which ends here as False.
            Return False
        End Try
    End Function
End Class
