Imports System.IO

''' <summary>The screen's public lookups and text helpers, the tax arithmetic and the common object's error paths.</summary>
Public Class PartsTests

    ''' <summary>
    ''' Store and staff tables are loaded through the form's index calls. The maker table needs no
    ''' such call: it is already filled once the screen is open. A lookup returns the name for a
    ''' known code, C_NM_NG for an unknown code and an empty string when the table is Nothing.
    ''' </summary>
    <Fact>
    Public Sub Lookups_FillCodeNameTablesOfTheCompany()
        Run(Sub()
                ResetDatabase()
                WriteSettings()
                Dim frm As FrmH0553MT = OpenScreen()
                frm.subMF_Index_Get_Tenpo()
                frm.subMF_Index_Get_Tanto()
                Assert.Equal(3, frm.gdtbTENPO.Rows.Count)
                Assert.Equal("駅前店", frm.fncGetNM_MyTable(frm.gdtbTENPO, 2))
                ' An Integer key (2) and a Long key (2L) both find their row.
                Assert.Equal("佐藤　花子", frm.fncGetNM_MyTable(frm.gdtbTANTO, 2L))
                Assert.Equal("ひかり衣料", frm.fncGetNM_MyTable(frm.gdtbMAKER, 200))
                Assert.Equal(FrmH0553MT.C_NM_NG, frm.fncGetNM_MyTable(frm.gdtbMAKER, 999))
                Assert.Equal("", frm.fncGetNM_MyTable(Nothing, 1))
                frm.subMF_Index_Get_WariNM("1")
                Assert.Equal("半額", frm.fncGetNM_MyTable(frm.gdtbHINWANM, 3))
                frm.subMF_Index_Get_WariNM("")
                Assert.Equal(0, frm.gdtbHINWANM.Rows.Count)
            End Sub)
    End Sub

    <Fact>
    Public Sub TextHelpers_CountShiftJisBytesAndCompleteDates()
        Run(Sub()
                Using frm As New FrmH0553MT
                    ' Commas and colons are dropped before converting, so "12:30" becomes 1230,
                    ' and blank text gives 0.
                    Assert.Equal(1200, frm.fncCheck_CInt("1,200"))
                    Assert.Equal(1230, frm.fncCheck_CInt("12:30"))
                    Assert.Equal(0, frm.fncCheck_CInt(" "))
                    Assert.Equal(20261215L, frm.fncCheck_CLng("2026/12/15"))
                    ' Widths count Shift_JIS bytes, a full-width kana taking two. "あ" gets three
                    ' spaces to reach 5, and "あいう" (6 bytes) is left whole by padding. Trimming
                    ' keeps only whole characters within 5 bytes, hence "あい".
                    Assert.Equal("あ   ", frm.fncPadRightByte("あ", 5))
                    Assert.Equal("あいう", frm.fncPadRightByte("あいう", 5))
                    Assert.Equal("あい", frm.fncTrimByteSize("あいう", 5))
                    ' Half-width "ｱ" is one byte in Shift_JIS, so only "Aあ" holds a two-byte
                    ' character.
                    Assert.True(frm.fncCheck_2ByteStr("Aあ"))
                    Assert.False(frm.fncCheck_2ByteStr("Aｱ"))
                    Assert.Equal("0", frm.fncCheckNothing(Nothing))
                    Assert.Equal("1200", frm.fncCheckNothing("\1,200"))
                    Assert.Equal("内税", frm.fncGetTaxName(1))
                    ' One or two digits give a day of this month, four give a month and day of
                    ' this year, and eight give a full date. 2023 has no 29 February, so that
                    ' input gives an empty string.
                    Assert.Equal(Format(Now, "yyyy/MM/") & "05", frm.fcCheckDate("5"))
                    Assert.Equal(Format(Now, "yyyy/") & "02/28", frm.fcCheckDate("0228"))
                    Assert.Equal("2024/02/29", frm.fcCheckDate("20240229"))
                    Assert.Equal("", frm.fcCheckDate("20230229"))
                End Using
            End Sub)
    End Sub

    ''' <summary>
    ''' mintInType picks how the tax is rounded: 0 cuts it, 1 rounds half up, 2 rounds up. Taking 10
    ''' % out of 1093 gives 994, 994 and 993. Adding 8 % to 999 gives 1078, 1079 and 1079.
    ''' </summary>
    <Fact>
    Public Sub Tax_RoundsTheTaxCutHalfUpOrUp()
        Dim tax As New cls共通TAX With {.mintTAX = 10, .mdecTAXInData = 1100}
        tax.subTAXOut()
        Assert.Equal(1000D, tax.mdecTAXOutData)
        Dim results As New List(Of Decimal)
        For intType As Integer = 0 To 2
            tax.mintInType = intType
            tax.mdecTAXInData = 1093
            tax.subTAXOut()
            results.Add(tax.mdecTAXOutData)
            ' The rate goes to 8 % for the adding step and back to 10 % so each pass starts alike.
            tax.mintTAX = 8
            tax.mdecTAXOutData = 999
            tax.subTAXIN()
            results.Add(tax.mdecTAXInData)
            tax.mintTAX = 10
        Next
        ' 1093 at 10 % holds 99.36 of tax, 999 at 8 % adds 79.92.
        Assert.Equal({994D, 1078D, 994D, 1079D, 993D, 1079D}, results.ToArray())
        tax.mintInType = 0
        ' mintInKeta 1 keeps one decimal: the tax of 99.36 is cut to 99.3, leaving 993.7.
        tax.mintInKeta = 1
        tax.mdecTAXInData = 1093
        tax.subTAXOut()
        Assert.Equal(993.7D, tax.mdecTAXOutData)
    End Sub

    ''' <summary>
    ''' pfc共通開始 and FncGET_MSG return False while mstrPATH points at a folder without the settings,
    ''' and succeed once it points at the program folder. Message 24 fills mstrMsg_1, while code 99
    ''' is not found. A refused login makes pfcDBOpen return False rather than throw.
    ''' </summary>
    <Fact>
    Public Sub CommonObject_MissingSettingsUnreachableDatabaseAndMessages()
        Dim obj As New clsCommDB.mclsCommDB With {.mstrPATH = Path.GetTempPath() & "/none"}
        Assert.False(obj.pfc共通開始(Nothing))
        Assert.False(obj.FncGET_MSG(24, 24))
        obj.mstrPATH = BinDir
        Assert.True(obj.pfc共通開始(Nothing))
        Assert.True(obj.FncGET_MSG(24, 24))
        Assert.Equal("印刷中です。しばらくお待ち下さい。", obj.mstrMsg_1)
        Assert.False(obj.FncGET_MSG(99, 99))
        obj.Xml初期設定.Xmlオラクル = "User Id=h0553mt;Password=wrong;Data Source=//localhost:3306/h0553mt_test"
        Assert.False(obj.pfcDBOpen())
    End Sub

End Class
