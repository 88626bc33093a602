Imports Oracle.DataAccess.Client

''' <summary>
''' Stock slips (table IDOTZ, the header repeated on every line; history table IDOTZPR with PR_SEQ).
''' Lines are mudtM(1 .. mintM_udt_Max).
''' </summary>
Public Class clsIDOT
    Inherits clsDataBase

    Public mintKaisya As Integer
    ''' <summary>
    ''' mstrPGMID, mlngTANTO and mintTNMTNO are stamped on every inserted line as IN_PGMID, IN_TANTO
    ''' and IN_TNMTNO.
    ''' </summary>
    Public mstrPGMID As String = ""
    Public mlngTANTO As Long
    Public mintTNMTNO As Integer
    ''' <summary>
    ''' Set by the caller; both inserts run on it, and committing or rolling back is left to the
    ''' caller.
    ''' </summary>
    Public mtrnOracle As OracleTransaction
    ''' <summary>True: the lines also go to IDOTZPR under history number mintMoniterSEQ.</summary>
    Public mblnMoniter As Boolean
    ''' <summary>
    ''' Sub初期設定 resets this to 0, so it has to be set after the reset when mblnMoniter is True.
    ''' </summary>
    Public mintMoniterSEQ As Integer

    ''' <summary>
    ''' One slip header, written into every line row as KAISYA through NDATE.
    ''' </summary>
    Public Structure udtKey
        Public intKAISYA As Integer
        Public intS_DATE As Integer
        Public intTENPO As Integer
        Public intKUBN As Integer
        Public intSEQ As Integer
        Public intATEN As Integer
        Public intDDATE As Integer
        Public intDENP As Integer
        Public intNDATE As Integer
    End Structure

    ''' <summary>
    ''' Fields map to columns of the same name without the type prefix, except intNDATE, which goes
    ''' to MNDATE because the header already uses NDATE.
    ''' </summary>
    Public Structure udtM
        Public intMKUBN As Integer
        Public intGYO As Integer
        Public intBGYO As Integer
        Public lngTANTO As Long
        Public intSIIRE As Integer
        Public intMAKER As Integer
        Public intBUMON As Integer
        Public intABUMON As Integer
        Public lngJAN As Long
        Public intITAK As Integer
        Public intTAXKUBN As Integer
        Public decKOSU As Decimal
        Public decDKIN As Decimal
        Public decDKINS As Decimal
        Public decDKEI As Decimal
        Public decDKEIS As Decimal
        Public decUKIN As Decimal
        Public decUKINS As Decimal
        Public decUKEI As Decimal
        Public decUKEIS As Decimal
        Public intFRKUBN As Integer
        Public intSKUBN As Integer
        Public strMEMO As String
        Public intZKOSIN As Integer
        Public intNDATE As Integer
        Public intchkDelete As Integer
        Public intDENPR As Integer
        Public strHINBAN As String
        Public intCOLONO As Integer
        Public intSIZENO As Integer
        Public intKISETU As Integer
        Public intKIKAKCD1 As Integer
        Public intKIKAKCD2 As Integer
        Public intKIKAKCD3 As Integer
        Public intKIKAKCD4 As Integer
        Public intKIKAKCD5 As Integer
        Public intKIKAKCD6 As Integer
        Public intHINKUBN1 As Integer
        Public intHINKUBN2 As Integer
        Public intGENKA As Integer
        Public intPRES As Integer
        Public intJAN_Out_Flag As Integer
        Public intJAN_In_Flag As Integer
        Public strCOLONAME As String
        Public strSIZENAME As String
        Public intSIRTAX As Integer
        Public lngJan_Old As Long
        Public decZKOSU_Old As Decimal
        Public decZDKEI_Old As Decimal
        Public decZUKEI_Old As Decimal
        Public intERR As Integer
    End Structure

    Public mudtKey As udtKey
    ''' <summary>
    ''' Index 0 is never written to the database; lines are 1 .. mintM_udt_Max, so the array must be
    ''' sized to at least mintM_udt_Max.
    ''' </summary>
    Public mudtM() As udtM
    Public mintM_udt_Max As Integer

    ''' <summary>Empties the slip.</summary>
    Public Sub Sub初期設定()
        mudtKey = New udtKey
        ' Leaves only the unused slot 0, matching a line count of 0.
        ReDim mudtM(0)
        mintM_udt_Max = 0
        mintMoniterSEQ = 0
    End Sub

    ''' <summary>
    ''' Inserts lines 1 .. mintM_udt_Max with the header into IDOTZ on mtrnOracle and, when
    ''' mblnMoniter, into IDOTZPR with PR_SEQ = mintMoniterSEQ. True on success.
    ''' (Screen-state fields chkDelete, ERR, JAN_*_Flag and *_Old are not stored.)
    ''' </summary>
    Public Function FncIdotz_KAKUDOUP_Insert_Syori() As Boolean
        Try
            ' With mintM_udt_Max 0 nothing is inserted and the result is True.
            For intI As Integer = 1 To mintM_udt_Max
                Dim objPrm() As Object = fncLine(intI)
                Dim strCols As New List(Of String)
                ' Column names sit at the even indexes; the same list builds both the column list
                ' and the placeholders, so the pairs "KAISYA", 1, "GYO", 2 give "(KAISYA, GYO)
                ' values (:KAISYA, :GYO)".
                For intJ As Integer = 0 To objPrm.Length - 2 Step 2
                    strCols.Add(CStr(objPrm(intJ)))
                Next
                fncExec(mtrnOracle, "insert into IDOTZ (" & String.Join(", ", strCols) & ") values (:" & String.Join(", :", strCols) & ")", objPrm)
                If mblnMoniter Then
                    ' The new upper bound is the old length plus one, so the array grows by
                    ' exactly two elements for the PR_SEQ name and value.
                    ReDim Preserve objPrm(objPrm.Length + 1)
                    objPrm(objPrm.Length - 2) = "PR_SEQ"
                    objPrm(objPrm.Length - 1) = mintMoniterSEQ
                    fncExec(mtrnOracle, "insert into IDOTZPR (PR_SEQ, " & String.Join(", ", strCols) & ") values (:PR_SEQ, :" & String.Join(", :", strCols) & ")", objPrm)
                End If
            Next
            Return True
        Catch ex As Exception
            ' Lines inserted before the failure stay on mtrnOracle until the caller rolls back.
            Return False
        End Try
    End Function

    ''' <summary>Column names and values of line intI (header first).</summary>
    Private Function fncLine(ByVal intI As Integer) As Object()
        ' Read once per line so IN_DATE and IN_TIME agree; 14:03:09 becomes 140309 and 09:03:09
        ' becomes 90309.
        Dim dtmNow As DateTime = Now
        With mudtM(intI)
            Return New Object() {
                "KAISYA", mudtKey.intKAISYA, "S_DATE", mudtKey.intS_DATE, "TENPO", mudtKey.intTENPO, "KUBN", mudtKey.intKUBN,
                "SEQ", mudtKey.intSEQ, "ATEN", mudtKey.intATEN, "DDATE", mudtKey.intDDATE, "DENP", mudtKey.intDENP, "NDATE", mudtKey.intNDATE,
                "GYO", .intGYO, "MKUBN", .intMKUBN, "BGYO", .intBGYO, "TANTO", .lngTANTO, "SIIRE", .intSIIRE, "MAKER", .intMAKER,
                "BUMON", .intBUMON, "ABUMON", .intABUMON, "JAN", .lngJAN, "ITAK", .intITAK, "TAXKUBN", .intTAXKUBN,
                "KOSU", .decKOSU, "DKIN", .decDKIN, "DKINS", .decDKINS, "DKEI", .decDKEI, "DKEIS", .decDKEIS,
                "UKIN", .decUKIN, "UKINS", .decUKINS, "UKEI", .decUKEI, "UKEIS", .decUKEIS, "FRKUBN", .intFRKUBN, "SKUBN", .intSKUBN,
                "MEMO", .strMEMO, "ZKOSIN", .intZKOSIN, "MNDATE", .intNDATE, "DENPR", .intDENPR, "HINBAN", .strHINBAN,
                "COLONO", .intCOLONO, "SIZENO", .intSIZENO, "KISETU", .intKISETU,
                "KIKAKCD1", .intKIKAKCD1, "KIKAKCD2", .intKIKAKCD2, "KIKAKCD3", .intKIKAKCD3,
                "KIKAKCD4", .intKIKAKCD4, "KIKAKCD5", .intKIKAKCD5, "KIKAKCD6", .intKIKAKCD6,
                "HINKUBN1", .intHINKUBN1, "HINKUBN2", .intHINKUBN2, "GENKA", .intGENKA, "PRES", .intPRES,
                "COLONAME", .strCOLONAME, "SIZENAME", .strSIZENAME, "SIRTAX", .intSIRTAX,
                "IN_PGMID", mstrPGMID, "IN_TNMTNO", mintTNMTNO, "IN_TANTO", mlngTANTO,
                "IN_DATE", CInt(dtmNow.ToString("yyyyMMdd")), "IN_TIME", CInt(dtmNow.ToString("HHmmss"))}
        End With
    End Function
End Class
