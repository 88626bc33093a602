''' <summary>
''' Start of the program and the globals that the screen and its parts share.
''' </summary>
Public Module modMain

    ''' <summary>
    ''' The program lives as long as FrmH0553MT; closing it returns from Run and ends Main.
    ''' </summary>
    Public Sub Main()
        Application.EnableVisualStyles()
        Application.Run(New FrmH0553MT)
    End Sub

#Region "共通オブジェクト"
    ''' <summary>
    ''' Declared without New, so it stays Nothing until assigned. mFrmRptPrint reads its output file
    ''' name for PDFs.
    ''' </summary>
    Public gobjCommDB As clsCommDB.mclsCommDB
    ''' <summary>
    ''' One shared instance per table class. Callers set the key fields (for example mintKAISYA and
    ''' mlngCD of clsTANTO), call the check, then read the result fields. fncTANTO_Check clears
    ''' those fields first, so a failed lookup leaves them empty or zero.
    ''' </summary>
    Public gobjTanto As New clsTANTO
    Public gobjTenpo As New clsTENPO
    Public gobjMaker As New clsMAKER
    Public gobjSYOHN As New clsSYOHN
    Public gobjSYOHNPR As New clsSYOHNPR
    Public gobjTaxMf As New clsTAXMF
    Public gobjBumon As New clsBUMON
    Public gobjHINWARI As New clsHINWARI
    Public gobjIDOT As New clsIDOT
    Public gobjSITZ As New clsSITZ
    ''' <summary>
    ''' Rate, rounding type and decimals stay set between calls. With mintTAX 10, type 0 and 0
    ''' decimals, subTAXOut on 1050 computes tax 1050 * 10 / 110 = 95.45, cuts it to 95 and gives
    ''' 955.
    ''' </summary>
    Public gobj共通TAX As New cls共通TAX
    ''' <summary>
    ''' Both forms are created once at startup and reused for the whole run.
    ''' </summary>
    Public gobjPassWord As New FrmPassWord
    Public gFrmMs_Get As New FrmMs_Get
#End Region

#Region "画面・帳票"
    ''' <summary>
    ''' Source of the report list: mFrmRptPrint pages these rows 48 at a time and reads columns
    ''' MAKER to SAGAKU by name.
    ''' </summary>
    Public gdtbMain As New DataTable
    Public gdtbBaihen As New DataTable
    ''' <summary>
    ''' These two tables have no New and are Nothing until assigned.
    ''' </summary>
    Public gdtbBaihenIDO As DataTable
    Public gdtbBaihenSIR As DataTable

    Public gstrPGMID As String = "H0553MT"
    Public gstrVER As String
    ''' <summary>
    ''' Also the report form's caption, the print job's document name and the title on every report
    ''' page.
    ''' </summary>
    Public gHeaderTitle As String
    Public gstrAPL_PATH As String
    ''' <summary>
    ''' Passed through FrmH0553MT.fncCheckPrinter when the report is printed.
    ''' </summary>
    Public gstrPrinterNm As String
    ''' <summary>What the report form does: 1 preview, 2 print, 3 PDF.</summary>
    Public gintPrintType As Integer

    ''' <summary>
    ''' Without explicit values the members are 0 to 3 in order: 新規 0, 変更 1, 削除 2, Free 3.
    ''' </summary>
    Public Enum 処理Mode
        新規
        変更
        削除
        Free
    End Enum
    Public genmMode As 処理Mode

    ''' <summary>
    ''' gcolB colours are backgrounds and gcolF colours are foregrounds; both are plain shared
    ''' fields, so a change affects every later user.
    ''' </summary>
    Public gcolB新規 As Color = Color.LightCyan
    Public gcolB変更 As Color = Color.LightGreen
    Public gcolB削除 As Color = Color.MistyRose
    Public gcolBフリー As Color = Color.FromArgb(224, 224, 224)
    Public gcolB即印字 As Color = Color.LightYellow
    Public gcolBＰＤＦ As Color = Color.Lavender
    Public gcolF即印字 As Color = Color.Blue
    Public gcolF変更 As Color = Color.DarkGreen
    Public gcolF削除 As Color = Color.Red
    Public gcolF表示 As Color = Color.Black
    Public gcolFＰＤＦ As Color = Color.Purple

    Public gstr新規処理 As String = "新規処理"
    Public gstr変更処理 As String = "変更処理"
    Public gstr削除処理 As String = "削除処理"
#End Region

#Region "初期設定の写し (fncStartMain)"
    Public gintIni会社 As Integer
    Public gintIni店舗 As Integer
    Public gstrIni名称 As String
    Public gintIni端末 As Integer
    Public gstrIni端末名称 As String
    Public glngIni担当者 As Long
    Public gintInt複数起動 As Integer
    Public gstrIniオラクル As String
    Public gstrIniCSV_READ_PATH As String
    Public gstrIniCSV_READ_PATHLast As String
    Public gintIniCSV_READ_Last As Integer
    Public gstrIniCSV_WRITE_PATH As String
    Public gstrIniCSV_WRITE_PATHLast As String
    Public gintIniCSV_WRITE_Last As Integer
    Public gstrIniEXCEL_PATH As String
    Public gstrIniPDF_PATH As String
    Public gstrIniLOG_PATH As String
    Public gstrIniLOG As String
    Public gintIni端末Level As Integer
    Public gintIni担当Level As Integer
    Public gintIniメンテMode As Integer
    Public gblnIni実行chk As Boolean
    Public gintIniSuperPassWord As Integer
    Public gintIniPrintNo As Integer
    Public gintIni検索 As Integer
    Public gintIni処理店舗 As Integer
    Public gintIni週開始曜日 As Integer
    Public gstrIniプリンター As String
    Public gintIni合計検証 As Integer
    Public gintIni複数実行 As Integer
    Public gintIni履歴実行 As Integer
    Public gintIniMATE As Integer
    Public gintIni発仕分配 As Integer
    Public gintIni伝票変更Pass As Integer
    Public gintIni伝票削除Pass As Integer
    Public gintIni下代表示 As Integer
#End Region

#Region "作業用"
    Public gintSTART_Date As Integer
    Public gintSTART_Time As Integer
    Public gintSyohnTenpoLock As Integer
    Public gint割引端数処理 As Integer
    Public gintKakuDO_CD As Integer
    Public gintKakuUP_CD As Integer
    Public gintDispSort_03 As Integer
    Public gintNextRow As Integer
    Public gintNextCell As Integer
    Public gblnFlgGuidMsg残す As Boolean
#End Region

#Region "画面定義 (subXml_to_項目Data)"
    ''' <summary>
    ''' A structure, so it is copied on assignment: changing a copy taken from gudt項目Data leaves the
    ''' array unchanged. Editing in place needs gudt項目Data(i).field or a With block on the element.
    ''' </summary>
    Public Structure 項目Data
        Public mstrName As String
        Public mintFlag As Integer
        Public mintKey As Integer
        Public mintPosX As Integer
        Public mintPosY As Integer
        Public mintIndex As Integer
        Public mintTabStop As Integer
        Public mintHome As Integer
        Public mintOrder As Integer
        Public mintNoteFlag As Integer
        Public mstrNoteContents As String
        Public mintToTxtFlag As Integer
        Public mstrInitFrom As String
        Public mstrInitTo As String
        Public mlngInitFrom As Long
        Public mlngInitTo As Long
        Public mintNnsMaxByte As Integer
        Public mintCopyFlag As Integer
        Public mstrMemo1 As String
        Public mstrMemo2 As String
    End Structure

    ''' <summary>A group box of up to eight check boxes or radio buttons.</summary>
    Public Structure ボックス項目
        ''' <summary>
        ''' Each of the eight slots n has its own flag, X and Y position, text and checked state
        ''' (mblnchkNmnFlag to mblnchkNmn_Chk).
        ''' </summary>
        Public mintFlag As Integer
        Public mstrGbxNm As String
        Public mintLocationX As Integer
        Public mintLocationY As Integer
        Public mintSizeWidth As Integer
        Public mintSizeHeight As Integer
        Public mblnchkNm1Flag As Boolean
        Public mintchkNm1_X As Integer
        Public mintchkNm1_Y As Integer
        Public mstrchkNm1 As String
        Public mblnchkNm1_Chk As Boolean
        Public mblnchkNm2Flag As Boolean
        Public mintchkNm2_X As Integer
        Public mintchkNm2_Y As Integer
        Public mstrchkNm2 As String
        Public mblnchkNm2_Chk As Boolean
        Public mblnchkNm3Flag As Boolean
        Public mintchkNm3_X As Integer
        Public mintchkNm3_Y As Integer
        Public mstrchkNm3 As String
        Public mblnchkNm3_Chk As Boolean
        Public mblnchkNm4Flag As Boolean
        Public mintchkNm4_X As Integer
        Public mintchkNm4_Y As Integer
        Public mstrchkNm4 As String
        Public mblnchkNm4_Chk As Boolean
        Public mblnchkNm5Flag As Boolean
        Public mintchkNm5_X As Integer
        Public mintchkNm5_Y As Integer
        Public mstrchkNm5 As String
        Public mblnchkNm5_Chk As Boolean
        Public mblnchkNm6Flag As Boolean
        Public mintchkNm6_X As Integer
        Public mintchkNm6_Y As Integer
        Public mstrchkNm6 As String
        Public mblnchkNm6_Chk As Boolean
        Public mblnchkNm7Flag As Boolean
        Public mintchkNm7_X As Integer
        Public mintchkNm7_Y As Integer
        Public mstrchkNm7 As String
        Public mblnchkNm7_Chk As Boolean
        Public mblnchkNm8Flag As Boolean
        Public mintchkNm8_X As Integer
        Public mintchkNm8_Y As Integer
        Public mstrchkNm8 As String
        Public mblnchkNm8_Chk As Boolean
    End Structure

    ''' <summary>
    ''' Thirty-one caption strings; the report uses only Nm1 to Nm7 of entry 1.
    ''' </summary>
    Public Structure 帳票ヘッダー項目
        Public mstrHeaderNm0 As String
        Public mstrHeaderNm1 As String
        Public mstrHeaderNm2 As String
        Public mstrHeaderNm3 As String
        Public mstrHeaderNm4 As String
        Public mstrHeaderNm5 As String
        Public mstrHeaderNm6 As String
        Public mstrHeaderNm7 As String
        Public mstrHeaderNm8 As String
        Public mstrHeaderNm9 As String
        Public mstrHeaderNm10 As String
        Public mstrHeaderNm11 As String
        Public mstrHeaderNm12 As String
        Public mstrHeaderNm13 As String
        Public mstrHeaderNm14 As String
        Public mstrHeaderNm15 As String
        Public mstrHeaderNm16 As String
        Public mstrHeaderNm17 As String
        Public mstrHeaderNm18 As String
        Public mstrHeaderNm19 As String
        Public mstrHeaderNm20 As String
        Public mstrHeaderNm21 As String
        Public mstrHeaderNm22 As String
        Public mstrHeaderNm23 As String
        Public mstrHeaderNm24 As String
        Public mstrHeaderNm25 As String
        Public mstrHeaderNm26 As String
        Public mstrHeaderNm27 As String
        Public mstrHeaderNm28 As String
        Public mstrHeaderNm29 As String
        Public mstrHeaderNm30 As String
    End Structure

    Public Structure CommandData
        Public mstrConnand As String
    End Structure

    ''' <summary>
    ''' Visual Basic bounds are upper limits, so (28) gives 29 entries, 0 to 28. Likewise there are
    ''' 3 check-box groups, 4 radio groups, 5 header entries and 6 commands.
    ''' </summary>
    Public gudt項目Data(28) As 項目Data
    Public gudtチェックボックス項目Data(2) As ボックス項目
    Public gudtラジオボックス項目Data(3) As ボックス項目
    Public gudt帳票ヘッダー項目Data(4) As 帳票ヘッダー項目
    Public gudtCommandData(5) As CommandData
#End Region

End Module
