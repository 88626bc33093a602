Imports Oracle.DataAccess.Client

''' <summary>Product price history (table SYOHNPR: the SYOHN row plus PR_*, key PR_NO from SYOHNPR_SEQ).</summary>
Public Class clsSYOHNPR
    Inherits clsDataBase

    Public mintKAISYA As Integer
    Public mintTENPO As Integer
    Public mlngCD As Long
    Public mintPR_MODE As Integer
    Public mintPR_DATE As Integer
    Public mintPR_TIME As Integer
    Public mintPR_TNMTNO As Integer
    Public mlngPR_TANTO As Long
    Public mstrPR_PGMID As String = ""
    Public mtrnOracle As OracleTransaction

    Private Const C_COLS As String = "KAISYA, TENPO, CD, MAKER, HINBAN, NM, UKINS, UKIN, BUMON, ZKOSU, SIIRE, ITAK, SIRTAX, " &
                                     "COLONO, SIZENO, KISETU, COLOR, SSIZE, UP_TNMTNO, UP_PGMID, UP_DATE, UP_TIME"

    ''' <summary>The statement copying product mlngCD of store mintTENPO into SYOHNPR (placeholders for the fields).</summary>
    Public Sub subSYOHN_To_SYOHNPR_SQL(ByRef strSQL As String)
        strSQL = "insert into SYOHNPR (" & C_COLS & ", PR_NO, PR_MODE, PR_DATE, PR_TIME, PR_TNMTNO, PR_TANTO, PR_PGMID) " &
                 "select " & C_COLS & ", SYOHNPR_SEQ.nextval, :PR_MODE, :PR_DATE, :PR_TIME, :PR_TNMTNO, :PR_TANTO, :PR_PGMID " &
                 "from SYOHN where KAISYA = :KAISYA and TENPO = :TENPO and CD = :CD"
    End Sub

    ''' <summary>Runs strSQL with this object's fields bound, on mtrnOracle; True when it wrote a row.</summary>
    Public Function FncSQL_write_Exec_No(ByVal strSQL As String) As Boolean
        Try
            Return fncExec(mtrnOracle, strSQL, "PR_MODE", mintPR_MODE, "PR_DATE", mintPR_DATE, "PR_TIME", mintPR_TIME,
                           "PR_TNMTNO", mintPR_TNMTNO, "PR_TANTO", mlngPR_TANTO, "PR_PGMID", mstrPR_PGMID,
                           "KAISYA", mintKAISYA, "TENPO", mintTENPO, "CD", mlngCD) > 0
        Catch ex As Exception
            Return False
        End Try
    End Function
End Class
