Imports Oracle.DataAccess.Client

''' <summary>Products (table SYOHN, one row per store and JAN) and the send queue SYOHN_SEND.</summary>
Public Class clsSYOHN
    Inherits clsDataBase

    Public mintKaisya As Integer
    ''' <summary>0 = any store (item-number search).</summary>
    Public mintTenpo As Integer
    Public mintMaker As Integer
    Public mstrHINBAN As String = ""
    Public mlngCd As Long
    ''' <summary>Setting 999/40, kept for the suite; the queries here do not depend on it.</summary>
    Public mintSyohnTenpoLock As Integer
    Public mtrnOracle As OracleTransaction

    Public Structure udtSYOHN
        Public mintKAISYA As Integer
        Public mintTENPO As Integer
        Public mlngCD As Long
        Public mstrNM As String
        Public mdecUKINS As Decimal
        Public mdecUKIN As Decimal
        Public mintBUMON As Integer
    End Structure
    Public mudtSYOHN(0) As udtSYOHN

    Private Const C_HINBAN_WHERE As String = " KAISYA = :KAISYA and MAKER = :MAKER and upper(HINBAN) = upper(:HINBAN) "

    Public Sub sub商品_Clear_All()
        mudtSYOHN(0) = New udtSYOHN
    End Sub

    ''' <summary>
    ''' Finds maker mintMaker's item number mstrHINBAN (blanks trimmed, any case) in store mintTenpo
    ''' (0 = any, the lowest store and JAN first); fills mudtSYOHN(0) and mstrHINBAN as stored.
    ''' </summary>
    Public Function Fnc品番売変_品番検索() As Boolean
        Try
            Dim drw As DataRow = fncSelectRow("select KAISYA, TENPO, CD, HINBAN, NM, UKINS, UKIN, BUMON from SYOHN where" & C_HINBAN_WHERE &
                                              "and (:TENPO = 0 or TENPO = :TENPO) order by TENPO, CD",
                                              "KAISYA", mintKaisya, "MAKER", mintMaker, "HINBAN", Trim(mstrHINBAN), "TENPO", mintTenpo)
            If drw Is Nothing Then Return False
            mstrHINBAN = CStr(drw("HINBAN"))
            With mudtSYOHN(0)
                .mintKAISYA = CInt(drw("KAISYA"))
                .mintTENPO = CInt(drw("TENPO"))
                .mlngCD = CLng(drw("CD"))
                .mstrNM = RTrim(CStr(drw("NM")))
                .mdecUKINS = CDec(drw("UKINS"))
                .mdecUKIN = CDec(drw("UKIN"))
                .mintBUMON = CInt(drw("BUMON"))
            End With
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Clears dtb and fills it with every product (all stores) of mintMaker / mstrHINBAN, ordered by
    ''' store and JAN; columns are added when missing. True when any.
    ''' </summary>
    Public Function Fnc品番より商品取得(ByVal dtb As DataTable) As Boolean
        Dim strCol() As String = {"TENPO", "CD", "ZKOSU", "SIIRE", "MAKER", "BUMON", "ITAK", "SIRTAX", "COLONO", "SIZENO", "KISETU", "COLOR", "SSIZE"}
        dtb.Clear()
        For Each strC As String In strCol
            If Not dtb.Columns.Contains(strC) Then
                dtb.Columns.Add(strC, If(strC = "COLOR" OrElse strC = "SSIZE", GetType(String), If(strC = "CD", GetType(Long), GetType(Integer))))
            End If
        Next
        Try
            For Each drw As DataRow In fncSelect("select TENPO, CD, ZKOSU, SIIRE, MAKER, BUMON, ITAK, SIRTAX, COLONO, SIZENO, KISETU, " &
                                                 "nvl(COLOR, ' ') as COLOR, nvl(SSIZE, ' ') as SSIZE from SYOHN where" & C_HINBAN_WHERE & "order by TENPO, CD",
                                                 "KAISYA", mintKaisya, "MAKER", mintMaker, "HINBAN", Trim(mstrHINBAN)).Rows
                Dim drwNew As DataRow = dtb.NewRow()
                For Each strC As String In strCol
                    drwNew(strC) = drw(strC)
                Next
                dtb.Rows.Add(drwNew)
            Next
            Return dtb.Rows.Count > 0
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Sets the prices of product mlngCd in store mintTenpo, with terminal, program, date and time of
    ''' the change, on mtrnOracle. True when the row was updated.
    ''' </summary>
    Public Function Fnc品番売変_商品更新(ByVal decUKINS As Decimal, ByVal decUKIN As Decimal, ByVal intTNMTNO As Integer, ByVal strPGMID As String) As Boolean
        Try
            Return fncExec(mtrnOracle, "update SYOHN set UKINS = :UKINS, UKIN = :UKIN, UP_TNMTNO = :TNMTNO, UP_PGMID = :PGMID, " &
                           "UP_DATE = :UPDT, UP_TIME = :UPTM where KAISYA = :KAISYA and TENPO = :TENPO and CD = :CD",
                           "UKINS", decUKINS, "UKIN", decUKIN, "TNMTNO", intTNMTNO, "PGMID", strPGMID,
                           "UPDT", CInt(Format(Now, "yyyyMMdd")), "UPTM", CInt(Format(Now, "HHmmss")),
                           "KAISYA", mintKaisya, "TENPO", mintTenpo, "CD", mlngCd) > 0
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Queues mudtSYOHN(0)'s product (as it is now) for the store registers: its row in SYOHN_SEND
    ''' is replaced, with mode intMode. On mtrnOracle; True on success.
    ''' </summary>
    Public Function Fnc送信商品ファイル処理(ByVal intMode As Integer) As Boolean
        Try
            With mudtSYOHN(0)
                fncExec(mtrnOracle, "delete from SYOHN_SEND where KAISYA = :KAISYA and TENPO = :TENPO and CD = :CD",
                        "KAISYA", .mintKAISYA, "TENPO", .mintTENPO, "CD", .mlngCD)
                Return fncExec(mtrnOracle, "insert into SYOHN_SEND (KAISYA, TENPO, CD, SD_MODE, SD_DATE, SD_TIME, MAKER, HINBAN, NM, UKINS, UKIN, BUMON) " &
                               "select KAISYA, TENPO, CD, :SD_MODE, :SD_DATE, :SD_TIME, MAKER, HINBAN, NM, UKINS, UKIN, BUMON from SYOHN " &
                               "where KAISYA = :KAISYA and TENPO = :TENPO and CD = :CD",
                               "SD_MODE", intMode, "SD_DATE", CInt(Format(Now, "yyyyMMdd")), "SD_TIME", CInt(Format(Now, "HHmmss")),
                               "KAISYA", .mintKAISYA, "TENPO", .mintTENPO, "CD", .mlngCD) = 1
            End With
        Catch ex As Exception
            Return False
        End Try
    End Function
End Class
