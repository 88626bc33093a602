Imports System.IO

''' <summary>F12: the run over every store's products, and the rules it rests on.</summary>
Public Class RunTests

    ''' <summary>
    ''' The run adds one line per changed screen row to this Shift_JIS file under the program
    ''' folder.
    ''' </summary>
    Private Shared ReadOnly Property LogFile As String
        Get
            Return BinDir & "/LOG/H0553MT.log"
        End Get
    End Property

    ''' <summary>
    ''' An absent log counts as no lines, so the length taken before a run can be 0. Skip(intLog)
    ''' then keeps only the lines that run adds.
    ''' </summary>
    Private Shared Function LogLines() As String()
        If Not File.Exists(LogFile) Then Return New String() {}
        Return File.ReadAllLines(LogFile, Shift_JIS)
    End Function

    ''' <summary>
    ''' Three rows: A-1001 cut from 1100 to 990, B-200 raised to 2500, and A-1002 cut from 3300 to
    ''' 3000. Every store's copy of a product must end with the same prices.
    ''' </summary>
    <Fact>
    Public Sub F12_ChangesEveryStore_WritesSlipsHistorySendAndLog_ClearsTheGrid()
        Run(Sub()
                ResetDatabase()
                WriteSettings()
                Dim intLog As Integer = LogLines().Length
                Dim frm As FrmH0553MT = OpenScreen()
                ' A cut, a rise and a second cut of the same maker.
                EnterRows(frm, "100", "A-1001", "990", "200", "B-200", "2500", "100", "A-1002", "3000")
                PressKey(frm.MrsMeisai, Keys.F12)

                Assert.Empty(Messages)
                ' UKIN is the price without 10 % tax, with the tax cut. 2500 holds 227.27 of tax,
                ' cut to 227, giving 2273; 3000 holds 272.72, giving 2728. A single distinct pair
                ' shows every store got the same values.
                Assert.Equal("990,900", Scalar("select group_concat(distinct concat(UKINS, ',', UKIN)) from SYOHN where HINBAN = 'A-1001'"))
                Assert.Equal("2500,2273", Scalar("select group_concat(distinct concat(UKINS, ',', UKIN)) from SYOHN where HINBAN = 'B-200'"))
                Assert.Equal("3000,2728", Scalar("select group_concat(distinct concat(UKINS, ',', UKIN)) from SYOHN where HINBAN = 'A-1002'"))
                ' 21 product rows across the stores carry this program's id.
                Assert.Equal(21L, CLng(Scalar("select count(*) from SYOHN where UP_PGMID = 'H0553MT'")))

                ' One slip per (cut or rise, store), lines numbered within it, both items of a cut on one slip.
                Assert.Equal(21L, CLng(Scalar("select count(*) from IDOTZ")))
                ' Six slip numbers and six distinct kind-store-number triples mean no number is
                ' shared between two slips.
                Assert.Equal(6L, CLng(Scalar("select count(distinct SEQ) from IDOTZ")))
                Assert.Equal(6L, CLng(Scalar("select count(distinct concat(KUBN, '-', TENPO, '-', SEQ)) from IDOTZ")))
                Assert.Equal("1,2,3,4,5", Scalar("select group_concat(GYO order by GYO) from IDOTZ where TENPO = 1 and KUBN = 11"))
                ' Amounts are positive both ways: a cut of 100 (store 1 stock 5+2+7) and 272 (stock 1+0); a rise of 273 (stock 10+4).
                Assert.Equal(1672D, CDec(Scalar("select sum(UKEI) from IDOTZ where TENPO = 1 and KUBN = 11")))
                Assert.Equal(3822D, CDec(Scalar("select sum(UKEI) from IDOTZ where TENPO = 1 and KUBN = 12")))
                Assert.Equal(500D, CDec(Scalar("select UKEI from IDOTZ where TENPO = 1 and JAN = 4900100000015")))
                ' Cut slips (KUBN 11) carry FRKUBN 41 and rise slips (KUBN 12) carry 42.
                Assert.Equal("41", CStr(Scalar("select group_concat(distinct FRKUBN) from IDOTZ where KUBN = 11")))
                Assert.Equal("42", CStr(Scalar("select group_concat(distinct FRKUBN) from IDOTZ where KUBN = 12")))
                ' The print copy matches the slips row for row and slip for slip.
                Assert.Equal(21L, CLng(Scalar("select count(*) from IDOTZPR")))
                Assert.Equal(6L, CLng(Scalar("select count(distinct PR_SEQ) from IDOTZPR")))

                ' Each changed product row also gets a history row with mode 2, this program and
                ' staff 1, plus one row in the send table.
                Assert.Equal(21L, CLng(Scalar("select count(*) from SYOHNPR where PR_MODE = 2 and PR_PGMID = 'H0553MT' and PR_TANTO = 1")))
                Assert.Equal(21L, CLng(Scalar("select count(*) from SYOHN_SEND")))

                ' Each log line ends with the screen row, maker, item number and the old and new
                ' prices with tax. Three screen rows give three lines.
                Dim log() As String = LogLines().Skip(intLog).ToArray()
                Assert.Equal(3, log.Length)
                Assert.EndsWith(",H0553MT,行 :1,Maker :100,Hinban :A-1001,旧売価 :1100,新売価 :990", log(0))
                Assert.EndsWith(",H0553MT,行 :3,Maker :100,Hinban :A-1002,旧売価 :3300,新売価 :3000", log(2))

                ' After a good run the grid is back to one empty row.
                Assert.Equal(1, frm.MrsMeisai.RowCount)
                Assert.Equal(0, CInt(frm.MrsMeisai(0, "MAKER").Value))
            End Sub)
    End Sub

    ''' <summary>
    ''' With SYOHN_SEND dropped the run cannot finish, and exactly one failure message appears. No
    ''' changed prices, slips, print copies, history or log lines remain. The entered row and the
    ''' blank row stay on the grid.
    ''' </summary>
    <Fact>
    Public Sub F12_AFailingStepRollsBackTheWholeRun()
        Run(Sub()
                ResetDatabase()
                WriteSettings()
                Dim intLog As Integer = LogLines().Length
                Scalar("drop table SYOHN_SEND")
                Dim frm As FrmH0553MT = OpenScreen()
                EnterRows(frm, "100", "A-1001", "990")
                PressKey(frm.MrsMeisai, Keys.F12)

                Assert.Single(Messages)
                Assert.StartsWith("売価変更は失敗しました。", Messages(0))
                Assert.Equal(0L, CLng(Scalar("select count(*) from SYOHN where UKINS <> 1100 and HINBAN = 'A-1001'")))
                Assert.Equal(0L, CLng(Scalar("select count(*) from IDOTZ")))
                Assert.Equal(0L, CLng(Scalar("select count(*) from IDOTZPR")))
                Assert.Equal(0L, CLng(Scalar("select count(*) from SYOHNPR")))
                Assert.Equal(intLog, LogLines().Length)
                Assert.Equal(2, frm.MrsMeisai.RowCount)
            End Sub)
    End Sub

    ''' <summary>
    ''' Pushing the later rate to 99991231 leaves 8 % as the rate of the day, and setting 999/65 to
    ''' 2 rounds the tax up. F5 puts the price without tax into gdtbMain.
    ''' </summary>
    <Fact>
    Public Sub PriceWithoutTax_TakesTheRateOfTheDayAndTheRoundingSetting()
        Run(Sub()
                ResetDatabase()
                WriteSettings()
                ' The second rate starts in the future and the tax is rounded up.
                Scalar("update TAXMF set ZDATE = 99991231")
                Scalar("update SNAME set VALUE1 = 2 where MAIN = 999 and SUB = 65")
                ' Closes any modal form other than a message box, here the report preview that F5
                ' opens.
                DialogHandler = Function(f As Form) As Boolean
                                    f.Close()
                                    Return True
                                End Function
                Dim frm As FrmH0553MT = OpenScreen()
                EnterRows(frm, "100", "A-1001", "1000")
                PressKey(frm.MrsMeisai, Keys.F5)
                ' 8 %: tax 74.07 rounded up to 75.
                Assert.Equal(925, gdtbMain.Rows(0)("UKIN"))
            End Sub)
    End Sub

End Class
