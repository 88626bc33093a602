Imports System.IO

''' <summary>The screen's jobs, driven as a user would: keys and clicks in the grid, F keys, dialogs.</summary>
Public Class ScreenTests

    ''' <summary>
    ''' MrsMeisai holds a DataGridView as its first child control; captions, edit state and cell
    ''' rectangles are read from it.
    ''' </summary>
    Private Shared Function Grid(ByVal frm As FrmH0553MT) As DataGridView
        Return DirectCast(frm.MrsMeisai.Controls(0), DataGridView)
    End Function

    ''' <summary>
    ''' Reads a cell by row index and column name through MrsMeisai's own indexer.
    ''' </summary>
    Private Shared Function Cell(ByVal frm As FrmH0553MT, ByVal row As Integer, ByVal name As String) As Object
        Return frm.MrsMeisai(row, name).Value
    End Function

    ''' <summary>
    ''' With the definition file deleted, opening the screen writes it. The header shows the title,
    ''' program id, staff code 1 and its name. The grid has seven captioned columns and one row, and
    ''' F1 closes the form. The file is then edited, and the next start shows the edited title, so
    ''' the definition is read back. Deleting it at the end makes later starts write it again.
    ''' </summary>
    <Fact>
    Public Sub Start_ShowsHeaderAndCaptions_WritesThenReadsTheDefinition()
        Run(Sub()
                ResetDatabase()
                WriteSettings()
                File.Delete(DefinitionFile)
                Dim frm As FrmH0553MT = OpenScreen()
                Assert.True(File.Exists(DefinitionFile))
                With frm.CntHP
                    Assert.Equal("品番売価即変更処理", .mcntHP_NAME(0))
                    Assert.Equal("H0553MT", .mcntHP_NAME(1))
                    Assert.Equal("1", .mcntHP_NAME(4))
                    Assert.Equal("1", .mcntHP_NAME(6))
                    Assert.Equal("1", .mcntHP_NAME(8))
                    Assert.Equal("山田　太郎", .mcntHP_NAME(9))
                End With
                Dim captions() As String = {"メーカー", "メーカー名称", "品番", "品番名称", "元売価", "新売価", "差額"}
                Dim names() As String = {"MAKER", "MAKER_NM", "HINBAN", "HINBAN_NM", "UKINS", "NEW_UKINS", "SAGAKU"}
                For i As Integer = 0 To 6
                    Assert.Equal(captions(i), Grid(frm).Columns(names(i)).HeaderText)
                Next
                Assert.Equal(1, frm.MrsMeisai.RowCount)
                Assert.Equal("年月日４*: ", gudt項目Data(23).mstrName)
                Assert.Equal("年月日５*: ", gudt項目Data(24).mstrName)
                PressKey(frm.MrsMeisai, Keys.F1)
                Assert.True(frm.IsDisposed)

                ' The written definition is read at the next start.
                Dim s As String = File.ReadAllText(DefinitionFile, Shift_JIS).Replace("品番売価即変更処理", "売価変更テスト")
                File.WriteAllText(DefinitionFile, s, Shift_JIS)
                frm = OpenScreen()
                Assert.Equal("売価変更テスト", frm.CntHP.mcntHP_NAME(0))
                File.Delete(DefinitionFile)
            End Sub)
    End Sub

    ''' <summary>
    ''' Counts password answers. It is Shared so the handler made by AnswerStaff2 and the test read
    ''' the same value, and it is reset each time a handler is made.
    ''' </summary>
    Private Shared mintPassAsked As Integer

    ''' <summary>Picks staff 2 in the staff search and answers the password dialog with the passwords in turn.</summary>
    Private Shared Function AnswerStaff2(ParamArray passwords() As String) As Func(Of Form, Boolean)
        mintPassAsked = 0
        ' Called on each timer tick for every visible modal form that is not a message box. In the
        ' staff search, when items are listed, it selects only the item tagged 2 and presses OK.
        ' In the password dialog it types the next password, repeating the last one once they run
        ' out. Any other form is left alone.
        Return Function(f As Form) As Boolean
                   If f Is gFrmMs_Get AndAlso gFrmMs_Get.lvwList.Items.Count > 0 Then
                       For Each it As ListViewItem In gFrmMs_Get.lvwList.Items
                           it.Selected = CLng(it.Tag) = 2
                       Next
                       gFrmMs_Get.btnOK.PerformClick()
                   ElseIf f Is gobjPassWord Then
                       gobjPassWord.txtPassWord.Text = passwords(Math.Min(mintPassAsked, passwords.Length - 1))
                       mintPassAsked += 1
                       gobjPassWord.btnOK.PerformClick()
                   End If
                   Return True
               End Function
    End Function

    ''' <summary>
    ''' Staff 99 in the settings is unknown, so the staff search opens at start and staff 2 is
    ''' picked. The first password, 1111, is refused with a message, and 1234 is accepted. F1 then
    ''' writes staff 2 and level 1 into the settings file.
    ''' </summary>
    <Fact>
    Public Sub Staff_UnknownCodeOpensTheSearch_PasswordIsRequired_F1SavesTheStaff()
        Run(Sub()
                ResetDatabase()
                WriteSettings("<Xml担当者>1<", "<Xml担当者>99<")
                DialogHandler = AnswerStaff2("1111", "1234")
                Dim frm As FrmH0553MT = OpenScreen()
                Assert.Equal(2, mintPassAsked)
                Assert.Equal({"パスワードが違います。担当者入力できません"}, Messages.ToArray())
                Assert.Equal("2", frm.CntHP.mcntHP_NAME(8))
                Assert.Equal("佐藤　花子", frm.CntHP.mcntHP_NAME(9))
                Assert.Equal(2L, glngIni担当者)
                PressKey(frm.MrsMeisai, Keys.F1)
                Dim s As String = File.ReadAllText(SettingsFile, Shift_JIS)
                Assert.Contains("<Xml担当者>2</Xml担当者>", s)
                Assert.Contains("<Xml担当Level>1</Xml担当Level>", s)
            End Sub)
    End Sub

    ''' <summary>
    ''' Holding Shift relabels F1 from closing to staff input, and releasing it restores the label.
    ''' Shift+F1 picks staff 2 with one password and leaves the form open. On this path the code
    ''' shows zero-padded to five digits, while the start-up path shows "2".
    ''' </summary>
    <Fact>
    Public Sub Shift_ShowsTheSecondLayer_ShiftF1PicksTheStaff()
        Run(Sub()
                ResetDatabase()
                WriteSettings()
                DialogHandler = AnswerStaff2("1234")
                Dim frm As FrmH0553MT = OpenScreen()
                Dim btnF1 As Control = frm.CntFP.Controls("btnF01")
                PressKey(frm.MrsMeisai, Keys.ShiftKey)
                Assert.Equal("F1 " & vbCrLf & "担当者", btnF1.Text)
                ReleaseKey(frm.MrsMeisai, Keys.ShiftKey)
                Assert.Equal("F1" & vbCrLf & "終了", btnF1.Text)

                PressKey(frm.MrsMeisai, Keys.ShiftKey)
                PressKey(frm.MrsMeisai, Keys.F1)
                ReleaseKey(frm.MrsMeisai, Keys.ShiftKey)
                Assert.False(frm.IsDisposed)
                Assert.Equal(1, mintPassAsked)
                Assert.Equal("00002", frm.CntHP.mcntHP_NAME(8))
                Assert.Equal("佐藤　花子", frm.CntHP.mcntHP_NAME(9))
                Assert.Equal(2L, glngIni担当者)
            End Sub)
    End Sub

    ''' <summary>
    ''' The item number typed in lower case is stored in upper case. Names, the price with and
    ''' without tax, and the department are filled. A second row numbered 2 is added and F12 is
    ''' enabled. A new price of 1200 against 1100 gives a difference of 100 and moves the cursor to
    ''' the next row.
    ''' </summary>
    <Fact>
    Public Sub GridEntry_FillsNamesPricesAndDifference_RefusesUnknownAndRepeatedRows()
        Run(Sub()
                ResetDatabase()
                WriteSettings()
                Dim frm As FrmH0553MT = OpenScreen()
                EnterRows(frm, "100", "a-1001")
                Assert.Equal("さくらアパレル", Cell(frm, 0, "MAKER_NM"))
                Assert.Equal("A-1001", Cell(frm, 0, "HINBAN"))
                Assert.Equal("ブラウス", Cell(frm, 0, "HINBAN_NM"))
                Assert.Equal(1100D, CDec(Cell(frm, 0, "UKINS")))
                Assert.Equal(1000D, CDec(Cell(frm, 0, "UKIN")))
                Assert.Equal(10, CInt(Cell(frm, 0, "BUMON")))
                Assert.Equal(2, frm.MrsMeisai.RowCount)
                Assert.Equal(2, CInt(Cell(frm, 1, "GYO")))
                Assert.True(frm.CntFP.mcntFPintF_FUNC(12))
                EnterRows(frm, "1200")
                Assert.Equal(100, CInt(Cell(frm, 0, "SAGAKU")))
                Assert.Equal(1, frm.MrsMeisai.CurrentRow.Index)

                ' An unknown maker, a maker and item already on row 1, and an unknown item each
                ' give a message, in that order. The item cell is left empty with the cursor on
                ' it, and no row is added.
                EnterRows(frm, "999")
                EnterRows(frm, "100", "A-1001")
                EnterRows(frm, "ZZZ")
                Assert.Equal({"メーカー未登録です",
                              "行 : 1 に " & vbCrLf & vbCrLf & "同一　メーカー＆品番が登録済みです",
                              "品番未登録です"}, Messages.ToArray())
                Assert.Equal("HINBAN", frm.MrsMeisai.CurrentCell.Name)
                Assert.Equal("", CStr(Cell(frm, 1, "HINBAN")))
                Assert.Equal(2, frm.MrsMeisai.RowCount)
            End Sub)
    End Sub

    ''' <summary>
    ''' Column 7 is the delete check box. With the third row marked, F5 shows the report once,
    ''' holding only A-1001; B-200 at 2200 is left out too, though it is not marked. The kept row
    ''' has old price 1100, new price 1000 and 910 without tax (the 90.90 tax in 1000 is cut to 90).
    ''' Its difference is -100 and its kind is 11, a cut.
    ''' </summary>
    <Fact>
    Public Sub F5_ReportGetsChangedRowsNotDeleted_NoneGivesAMessage_F3Clears()
        Run(Sub()
                ResetDatabase()
                WriteSettings()
                Dim intShown As Integer = 0
                DialogHandler = Function(f As Form) As Boolean
                                    If TypeOf f Is mFrmRptPrint Then intShown += 1 : f.Close()
                                    Return True
                                End Function
                Dim frm As FrmH0553MT = OpenScreen()
                EnterRows(frm, "100", "A-1001", "1000", "200", "B-200", "2200", "300", "S-01", "600")
                ClickCell(frm.MrsMeisai, 2, 7)
                Assert.True(CBool(Cell(frm, 2, "chkDelete")))
                PressKey(frm.MrsMeisai, Keys.F5)
                Assert.Equal(1, intShown)
                Assert.Equal(1, gdtbMain.Rows.Count)
                With gdtbMain.Rows(0)
                    Assert.Equal("A-1001", .Item("HINBAN"))
                    Assert.Equal("ブラウス", .Item("HNAME"))
                    Assert.Equal(1100, .Item("OUKINS"))
                    Assert.Equal(1000, .Item("UKINS"))
                    Assert.Equal(910, .Item("UKIN"))
                    Assert.Equal(-100, .Item("SAGAKU"))
                    Assert.Equal(11, .Item("KUBN"))
                End With

                ' Marking the first row as well leaves nothing to report: no preview opens and the
                ' message bar says so. F3 then clears the grid to one empty row and disables F12.
                ClickCell(frm.MrsMeisai, 0, 7)
                PressKey(frm.MrsMeisai, Keys.F5)
                Assert.Equal(1, intShown)
                Assert.Equal("登録データがありません。", frm.CntFP.mcntFPstrMsg)

                PressKey(frm.MrsMeisai, Keys.F3)
                Assert.Equal(1, frm.MrsMeisai.RowCount)
                Assert.Equal(0, CInt(Cell(frm, 0, "MAKER")))
                Assert.False(frm.CntFP.mcntFPintF_FUNC(12))
            End Sub)
    End Sub

    ''' <summary>
    ''' The start time is taken first, so only a PDF written after it counts. The wait pumps
    ''' messages for at most about 30 seconds before the final check.
    ''' </summary>
    <Fact>
    Public Sub F6_PrintsToThePdfPrinter()
        Run(Sub()
                Dim dtmStart As Date = Now
                Dim strDir As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
                ResetDatabase()
                WriteSettings()
                Dim frm As FrmH0553MT = OpenScreen()
                EnterRows(frm, "200", "B-200", "2500")
                PressKey(frm.MrsMeisai, Keys.F6)
                Assert.Empty(Messages)
                Assert.Equal("印刷が終了しました。", frm.CntFP.Controls("lblMsg").Text)
                ' cups-pdf writes the job into ~/PDF some seconds later.
                Dim printed As Func(Of Boolean) = Function() Directory.Exists(strDir) AndAlso Directory.GetFiles(strDir, "*.pdf").Any(Function(f) File.GetLastWriteTime(f) >= dtmStart)
                Dim sw As Stopwatch = Stopwatch.StartNew()
                Do Until printed() OrElse sw.Elapsed.TotalSeconds > 30
                    Pump(500)
                Loop
                Assert.True(printed(), "no new PDF in " & strDir)
            End Sub)
    End Sub

    <Fact>
    Public Sub F7_WritesThePdfToTheChosenFile()
        Run(Sub()
                ResetDatabase()
                WriteSettings()
                Dim strPdf As String = Path.Combine(Path.GetTempPath(), "h0553mt_test.pdf")
                File.Delete(strPdf)
                ' The save dialog is recognised by a ComboBox whose text ends in ".PDF". The test
                ' path is put there and Save is clicked; other forms are left alone.
                DialogHandler = Function(f As Form) As Boolean
                                    Dim name As ComboBox = Find(Of ComboBox)(f).FirstOrDefault(Function(c) c.Text.EndsWith(".PDF"))
                                    If name Is Nothing Then Return False
                                    name.Text = strPdf
                                    Find(Of Button)(f).First(Function(b) b.Text = "Save").PerformClick()
                                    Return True
                                End Function
                Dim frm As FrmH0553MT = OpenScreen()
                EnterRows(frm, "200", "B-200", "2500")
                PressKey(frm.MrsMeisai, Keys.F7)
                Pump(500)
                Assert.True(File.Exists(strPdf))
                ' The bytes are read as ASCII so the %PDF header and a /Type /Page object can be
                ' matched as text.
                Dim strHead As String = Text.Encoding.ASCII.GetString(File.ReadAllBytes(strPdf))
                Assert.StartsWith("%PDF", strHead)
                Assert.Matches("/Type ?/Page\b", strHead)
            End Sub)
    End Sub

    ''' <summary>
    ''' Collects every descendant of type T depth first, each control before its children. The
    ''' parent itself is not included.
    ''' </summary>
    Private Shared Function Find(Of T As Control)(ByVal parent As Control) As IEnumerable(Of T)
        Dim list As New List(Of T)
        For Each c As Control In parent.Controls
            If TypeOf c Is T Then list.Add(DirectCast(c, T))
            list.AddRange(Find(Of T)(c))
        Next
        Return list
    End Function

End Class
