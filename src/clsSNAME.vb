Namespace clsSNAME
    ''' <summary>Settings by name (table SNAME, key KAISYA / MAIN / SUB).</summary>
    Public Class mclsSNAME
        Inherits clsDataBase

        Public Structure udtSNAME
            Public mintKAISYA As Integer
            Public mintMAIN As Integer
            Public mlngSUB As Long
            Public mdecVALUE1 As Decimal
            Public mdecVALUE2 As Decimal
        End Structure
        ''' <summary>
        ''' Callers set the three key fields of element 0 before calling fncその他名_get, which writes
        ''' VALUE1 and VALUE2 back into it.
        ''' </summary>
        Public mudtSNAME(0) As udtSNAME

        ''' <summary>Reads VALUE1, VALUE2 of mudtSNAME(0)'s key; True when found (0 and 0 when not).</summary>
        Public Function fncその他名_get() As Boolean
            With mudtSNAME(0)
                ' Zeroed before the lookup, so a miss or an error before either assignment leaves
                ' 0 and 0.
                .mdecVALUE1 = 0
                .mdecVALUE2 = 0
                Try
                    Dim drw As DataRow = fncSelectRow("select VALUE1, VALUE2 from SNAME where KAISYA = :KAISYA and MAIN = :MAIN and SUB = :SUB",
                                                      "KAISYA", .mintKAISYA, "MAIN", .mintMAIN, "SUB", .mlngSUB)
                    If drw Is Nothing Then Return False
                    ' A null column makes CDec throw and the result is False; if only VALUE2 is
                    ' null, VALUE1 has already been set and stays.
                    .mdecVALUE1 = CDec(drw("VALUE1"))
                    .mdecVALUE2 = CDec(drw("VALUE2"))
                    Return True
                Catch ex As Exception
                    Return False
                End Try
            End With
        End Function
    End Class
End Namespace
