' Runs a screen where the operator lists maker and hinban pairs in a MultiRow grid, types a new
' tax-included selling price for each, and applies the changes. Load reads the common settings and
' the screen-definition XML, then builds the header and function-key panels. Shown resets the
' grid, opens the database and loops until a valid operator is set. F12 (実行) copies the grid into
' gdtbMain and expands each row into one gdtbBaihen row per store product. It then numbers the
' rows into vouchers, writes movement records and product price updates inside one Oracle
' transaction, and logs each changed hinban. F5, F6 and F7 reuse the same row collection and then
' open mFrmRptPrint, with the F7 path first asking for a PDF file name.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Text
Imports GrapeCity.ActiveReports.Export.Pdf
Imports System.Drawing.Printing
Imports GrapeCity.Win.MultiRow

Public Class FrmH0553MT


    'グレースケール
    'System.Drawing.Color.FromArgb(224, 224, 224)

    'XMLﾌｧｲﾙの格納場所とその名称を指定するメンバー定義
    Dim mstr画面定義_File As String = "\INI\H0553MT_品番売価変更.xml"
    ''' <summary>
    ''' Resolved full path of the screen-definition file. It is used for reading and, when the file
    ''' is missing, as the target that subXML_NoFile writes the defaults to.
    ''' </summary>
    Dim mstrXml画面定義_File As String

    'XML ﾌｧｲﾙエンコード情報
    Dim Shift_JIS As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")

    ''' <summary>
    ''' Holds the deserialized screen definition. XmlData is a Structure, so the field is a zeroed
    ''' value rather than a null reference, and subXML_NoFile can assign its members directly when
    ''' no file exists.
    ''' </summary>
    Public mXml画面定義 As XmlData = Nothing

    ' Xmlシリアライザー
    Dim serializer As System.Xml.Serialization.XmlSerializer = _
        New System.Xml.Serialization.XmlSerializer(GetType(XmlData))

    '列挙体定義（ファンクションキー用）
    Private Const F終了 As Integer = 1
    Private Const F中止 As Integer = 3
    Private Const F表示 As Integer = 5
    Private Const F印字 As Integer = 6
    Private Const FＰＤＦ As Integer = 7
    Private Const F対象 As Integer = 9
    Private Const F対外 As Integer = 10
    ''' <summary>
    ''' F一括設定 has the same value 6 as F印字, so both names address the same slot in mblnFkeyUse and in
    ''' the CntFP arrays.
    ''' </summary>
    Private Const F一括設定 As Integer = 6
    ''' <summary>
    ''' F検索 (11) and F実行 (12) are also stored in the KUBN column by Fnc対象品番_Get: 11 marks a price
    ''' decrease and 12 an increase. SubIdoT_Date_Set switches on these values.
    ''' </summary>
    Private Const F検索 As Integer = 11
    Private Const F実行 As Integer = 12
    ''' <summary>
    ''' Slots 13, 17, 21 and 22 lie above the twelve physical F-keys. subInit_FuncPanel gives them
    ''' the captions "F1 ", "F5 ", "F9" and "F10".
    ''' </summary>
    Private Const F担当 As Integer = 13
    Private Const F設定 As Integer = 17
    Private Const F削消 As Integer = 21
    Private Const F削除 As Integer = 22

    ''' <summary>
    ''' Split on commas at the end of subXml_to_項目Data, and its first five parts are copied into
    ''' gudtCommandData(1..5).
    ''' </summary>
    Dim mstrCommand As String


    Public mcnnMate As New Oracle.DataAccess.Client.OracleConnection
    ''' <summary>
    ''' Transaction begun on gobjCommDB.mcnnMate by Fnc実行処理_Go. It is handed to gobjIDOT, gobjSYOHN
    ''' and gobjSYOHNPR, so the movement inserts and the product updates are committed or rolled
    ''' back together.
    ''' </summary>
    Public mtrnOracle As Oracle.DataAccess.Client.OracleTransaction

    ''' <summary>
    ''' Enabled flag per function key, indexes 1 to 24 (0 is not copied). subFkey_Function pushes
    ''' these values into CntFP, so a change here has no visible effect until that call.
    ''' </summary>
    Dim mblnFkeyUse(24) As Boolean

    ''' <summary>
    ''' When True, subTANTO_Get skips its operator check. It is set while F1, F3 or F13 is pressed
    ''' with the mouse, while the master search dialog is open, and during sub画面初期化. Most paths
    ''' reset it to False afterwards.
    ''' </summary>
    Dim mblnChk_Cancel As Boolean
    ''' <summary>
    ''' Set True at the start of every subTANTO_Get call and set back to False only by subTANTO_OK,
    ''' so it stays True after any failed or skipped operator check.
    ''' </summary>
    Dim mblnERR_On As Boolean
    ''' <summary>
    ''' True only for the duration of the backward SelectNextControl call made for the Up arrow key.
    ''' </summary>
    Dim mblnFlgUpKey As Boolean
    Dim mctrlKey(7) As Control
    ''' <summary>
    ''' The F12 handler leaves at once when this is True and sets it to False when processing ends.
    ''' </summary>
    Private mblnDoubleAction As Boolean = False

    ''' <summary>
    ''' Connection state captured in Load before fncInitDB can open the connection. FormClosed
    ''' closes the connection only if it was closed here, so a connection that arrived open through
    ''' the constructor stays open for its owner.
    ''' </summary>
    Dim mIniCnnState As System.Data.ConnectionState

    Dim mdtbWARI As New DataTable

#Region "定数"

    ''' <summary>
    ''' Marker returned by fncGetNM_MyTable when a code is not in the lookup table.
    ''' MrsMeisai_CellValidated compares the maker name cell with it to reject unknown makers.
    ''' </summary>
    Public Const C_NM_NG As String = "未登録"

#End Region


#Region "●　フォームObject定義"

#Region "　Main定義　"

    ''' <summary>
    ''' Code/name lookup tables. Each is created on first use by its subMF_Index_Get_* method with
    ''' an Integer or Long primary key CD and a text column NM, so fncGetNM_MyTable can look a row
    ''' up with Rows.Find.
    ''' </summary>
    Public gdtbTENPO As DataTable
    Public gdtbTANTO As DataTable
    Public gdtbBUMON As DataTable
    Public gdtbMAKER As DataTable
    Public gdtbHINWANM As DataTable

#End Region

#End Region
    ' Windows フォーム デザイナーで生成されたコード 
#Region " Windows フォーム デザイナーで生成されたコード "

    ''' <summary>
    ''' Records the product version for the header panel. It also removes the control box, the
    ''' caption text and the size grip, so the form can only be closed through its own keys.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        '初期化処理をInitializeComponent の呼び出しの後で追加します。

        gstrVER = "Ver " & Me.ProductVersion

        Me.ControlBox = False
        Me.Text = " "
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D

    End Sub
    ''' <summary>
    ''' The string argument is accepted and ignored; only the default initialisation runs.
    ''' </summary>
    Public Sub New(ByVal strArg As String)
        MyClass.New()

        '初期化処理をInitializeComponent の呼び出しの後で追加します。

    End Sub

    ''' <summary>
    ''' Takes over a caller's common DB object, so the form shares that object's connection and
    ''' settings. Load creates a new one only when none was passed in.
    ''' </summary>
    Public Sub New(ByVal objCommDB As clsCommDB.mclsCommDB)
        MyClass.New()

        gobjCommDB = objCommDB


    End Sub

    Public Sub New(ByVal objCommDB As clsCommDB.mclsCommDB, ByVal strArg As String)
        MyClass.New()

        '初期化処理をInitializeComponent の呼び出しの後で追加します。
        gobjCommDB = objCommDB

    End Sub
#End Region





    ''' <summary>
    ''' Startup order matters: the common object must exist before its connection state is recorded,
    ''' fncStartMain must fill the global settings before the XML is read, and the XML must be
    ''' parsed before the panels are built. This is because the header title and the grid column
    ''' captions come from the parsed definition.
    ''' </summary>
    Private Sub FrmH0553MT_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim retText As String = ""

        If gobjCommDB Is Nothing Then
            gobjCommDB = New clsCommDB.mclsCommDB
        End If

        mIniCnnState = gobjCommDB.mcnnMate.State

        ' The form starts in Free mode, which sub画面初期化 sets again when the screen is reset.
        genmMode = 処理Mode.Free

        '共通開始&パラメーター取得
        If fncStartMain() = False Then
            End
        End If

        ' Fills gudt項目Data, the check box, radio and report-header arrays and gstrPrinterNm.
        ' subInit_HeadPanel reads slot 0 of gudt項目Data and subSet_MrsPropaty reads report-header
        ' slot 1.
        Call subXml_画面定義_Read()

        Call subInit_HeadPanel()
        Call subInit_FuncPanel(mblnFkeyUse)

        Call subSet_MrsPropaty()

    End Sub
    ''' <summary>
    ''' Runs after the form is visible, so the grid reset and the panels are painted before the slow
    ''' database start-up in subInitDB. sub画面初期化(True) clears the grid without changing the key
    ''' flags that Load already set.
    ''' </summary>
    Private Sub FrmH0553MT_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Call sub画面初期化(True)
        Call subFkey_Function()
        Call CntHP.mcntHP_Disp()
        Me.Refresh()

        Call subInitDB()
    End Sub

    ''' <summary>
    ''' Copies the current operator code, operator level and last CSV write path into the common
    ''' settings object before psb共通終了 runs.
    ''' </summary>
    Private Sub FrmH0553MT_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        gobjCommDB.Xml初期設定.Xml担当者 = glngIni担当者.ToString
        gobjCommDB.Xml初期設定.Xml担当Level = Format(gintIni担当Level, "0")
        gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATHLast = gstrIniCSV_WRITE_PATHLast
        gobjCommDB.psb共通終了()

        ' Closes the connection only when it was closed at Load time.
        If mIniCnnState = ConnectionState.Closed Then
            gobjCommDB.mcnnMate.Close()
        End If
    End Sub
#Region "●　初期処理"
    ''' <summary>
    ''' Shows a waiting message, opens the database through fncInitDB and loads the maker lookup. It
    ''' then makes sure a valid operator is set before the screen is enabled.
    ''' </summary>
    Private Sub subInitDB()

        Me.Cursor = Cursors.WaitCursor

        CntFP.mcntFPstrMsg = " 初期情報を取得中・・・  しばらくお待ち下さい"
        CntFP.cntsubFP_Disp(F表示)
        Me.CntFP.Refresh()

        Dim strMsg As String
        ' fncInitDB returns an empty string on success and a message otherwise. On failure the
        ' process is ended after the message is shown.
        strMsg = fncInitDB()
        If strMsg <> "" Then
            Me.Cursor = Cursors.Default
            MessageBox.Show(strMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End
        End If


        'テーブルセット
        Call subMF_Index_Get_Maker()

        ' Called without blnCheck, so an operator code taken from the settings is accepted without
        ' asking for a password.
        Call subTANTO_Get()


        '----------------------------------
        CntHP.mcntHP_NAME(8) = glngIni担当者.ToString
        ' Seeds header slot 8 with the saved operator code and repeats the check while that slot
        ' holds zero or less. A failed check opens the operator search, whose selection writes a
        ' new code into slot 8. For example, a saved code of 0 keeps the loop running until a
        ' valid operator is chosen; a valid code 12 becomes "00012" and the loop ends.
        Do While CLng(CntHP.mcntHP_NAME(8)) <= 0
            subTANTO_Get()
        Loop
        '----------------------------------

        Call CntHP.mcntHP_Disp()

        ' With blnKeyInit False the reset also switches the keys to the idle set: F1 and the
        ' operator key only.
        Call sub画面初期化(False)

        CntFP.mcntFPstrMsg = ""
        CntFP.cntsubFP_Disp(F表示)
        Me.CntFP.Refresh()

        mblnChk_Cancel = False

        Me.Cursor = Cursors.Default

    End Sub
#End Region

#Region "●　Fキー制御＆画面キー制御"
    ''' <summary>
    ''' Copies flags 1 to 24 into the panel and redraws it. In this form cntsubFP_Disp is called
    ''' with 1 after key flags change, with 2 while Shift is held, with 5 after the message changes
    ''' and with 6 after the progress values change; the constants passed are reused only for those
    ''' numbers.
    ''' </summary>
    Private Sub subFkey_Function()
        Dim i As Integer

        For i = 1 To 24
            CntFP.mcntFPintF_FUNC(i) = mblnFkeyUse(i)
        Next

        CntFP.cntsubFP_Disp(F終了)

    End Sub

    ''' <summary>
    ''' Receives keys before the focused control because subInit_HeadPanel sets KeyPreview. F1 to
    ''' F24 become key numbers 1 to 24, so F12 is passed on as 12 to the panel's key check.
    ''' </summary>
    Private Sub FrmH0553MT_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        Select Case e.KeyCode
            Case Keys.ShiftKey
                CntFP.cntsubFP_Disp(2)

            ' The key codes F1 to F24 are consecutive, so subtracting Keys.F1 and adding 1 gives
            ' the 1-based key number.
            Case Keys.F1 To Keys.F24
                CntFP.cntFkey_Down_Chk(e.KeyCode - Keys.F1 + 1)

            ' Inside the grid the arrow keys are left to the grid itself; elsewhere Up moves focus
            ' backward through the tab order.
            Case Keys.Up
                'フックコントロールがMULTIROWだった場合処理を行わない
                If Me.ActiveControl Is Me.MrsMeisai Then
                    Exit Sub
                End If

                '行移動
                Me.mblnFlgUpKey = True
                Call SelectNextControl(Me.ActiveControl, False, True, True, True)
                Me.mblnFlgUpKey = False

            ' Down moves focus forward through the tab order, wrapping and including nested
            ' controls, except inside the grid.
            Case Keys.Down
                'フックコントロールがMULTIROWだった場合処理を行わない
                If Me.ActiveControl Is Me.MrsMeisai Then
                    Exit Sub
                End If

                '行移動
                Call SelectNextControl(Me.ActiveControl, True, True, True, True)

            ' Page Up and Page Down are listed only so that they match a case and do nothing here.
            Case Keys.PageUp
                'ﾍﾟｰｼﾞUpは無効
            Case Keys.PageDown
                'ﾍﾟｰｼﾞDownは無効
        End Select

    End Sub

    ''' <summary>
    ''' Releasing Shift switches the panel back to display mode 1.
    ''' </summary>
    Private Sub FrmH0553MT_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp

        If e.KeyCode = Keys.ShiftKey Then
            CntFP.cntsubFP_Disp(F終了)
        End If

    End Sub
#End Region

#Region "●　Fキー制御CLICK時"

    ''' <summary>
    ''' Called when a function key is pressed (e True) or released (e False) with the mouse. F1, F3
    ''' and F13 switch off the shared NnsTextBox exit check and set mblnChk_Cancel, so leaving the
    ''' current input through these keys does not trigger field validation. Release turns both back.
    ''' </summary>
    Private Sub CntFP_cntFkey_Mouse(ByVal e As Boolean, ByVal intI As Integer) Handles CntFP.cntFkey_Mouse
        If e = False Then

            mblnChk_Cancel = False
            NnsTextBox.NnsTextBox.NnsExitCheckSh = True
            Exit Sub

        Else
            If F終了 = intI Or F中止 = intI Or F担当 = intI Then
                NnsTextBox.NnsTextBox.NnsExitCheckSh = False
                mblnChk_Cancel = True
            End If
        End If

    End Sub

#End Region

#Region "●　Fキー制御実行時"

    ''' <summary>
    ''' Dispatches a function-key press. F5, F6 and F7 first rebuild gdtbMain from the grid and stop
    ''' when it is empty. gintPrintType is set to 1, 2 or 3 before the report form opens, depending
    ''' on which of the three keys was used.
    ''' </summary>
    Private Sub CntFP_cntFkey_Down(ByVal e As Integer) Handles CntFP.cntFkey_Down

        'レポートフォーム関連定義
        Dim RptFrm As mFrmRptPrint
        RptFrm = New mFrmRptPrint

        'Print処理

        Select Case e
            Case F終了
                Me.Close()

            ' F3 discards the grid contents and returns to the idle key set.
            Case F中止
                '表示
                Call sub画面初期化(False)
                CntFP.mcntFPstrMsg = ""
                CntFP.cntsubFP_Disp(F表示)

            Case F表示
                ' Fncデータ取得実行 shows "登録データがありません。" and returns False when no grid row qualifies, so
                ' the report opens only with at least one row.
                If Fncデータ取得実行() Then

                    gintPrintType = 1
                    RptFrm.ShowDialog()
                    RptFrm = Nothing
                End If

            Case F印字
                If Fncデータ取得実行() Then

                    gintPrintType = 2
                    With gobjCommDB
                        ' Message 24 is shown while printing and message 25 replaces it
                        ' afterwards, both fetched from the common message table.
                        If .FncGET_MSG(24, 24) Then
                            CntFP.mcntFPstrMsg = .mstrMsg_1
                        End If
                        CntFP.cntsubFP_Disp(F表示)
                        Me.CntFP.Refresh()

                        RptFrm.ShowDialog()

                        RptFrm = Nothing

                        If .FncGET_MSG(25, 25) Then
                            CntFP.mcntFPstrMsg = .mstrMsg_1
                        End If
                    End With
                    CntFP.cntsubFP_Disp(F表示)

                End If

            Case FＰＤＦ

                '入力チェック
                If Fncデータ取得実行() Then
                    Dim intRtn As Integer

                    With gobjCommDB
                        If .FncGET_MSG(28, 28) Then
                            CntFP.mcntFPstrMsg = .mstrMsg_1
                        End If
                    End With
                    CntFP.cntsubFP_Disp(F表示)

                    ' subPDFFile_Out returns 0 only when a file name was chosen. Cancel (1), error
                    ' (2) or any other status skips the report.
                    intRtn = subPDFFile_Out()

                    If intRtn = 0 Then
                        gintPrintType = 3
                        RptFrm.ShowDialog()
                        RptFrm = Nothing

                    End If
                Else
                    ' On failure the message set by Fncデータ取得実行 is replaced with an empty one.
                    With gobjCommDB
                        CntFP.mcntFPstrMsg = ""
                    End With
                    CntFP.cntsubFP_Disp(F表示)
                End If

            Case F実行

                If mblnDoubleAction = True Then
                    Exit Sub
                End If
                ' Moving focus from the grid to the panel ends the grid's cell editing first, so
                ' the last typed price is validated and SAGAKU is recalculated before the rows are
                ' read.
                Me.CntFP.Focus()

                ' After a successful run the grid is cleared and the idle keys are restored. After
                ' a failure the grid is kept so the input can be corrected and run again.
                If Fnc実行処理() Then
                    Call sub画面初期化(False)
                    gblnFlgGuidMsg残す = True
                End If

                mblnDoubleAction = False

            Case F担当
                mblnChk_Cancel = False
                ' -14 asks fnc検索ByMasterGet for the operator master with no conditions. The
                ' selection then goes through subTANTO_Get(True), so a password is requested when
                ' the operator has one.
                fnc検索ByMasterGet(-14)
                CntFP.cntsubFP_Disp(F終了)

            ' 14, 15, 16 and F設定 (17) match here but do nothing.
            Case 14
            Case 15
            Case 16
            Case F設定
        End Select

    End Sub


#End Region

#Region "●　処理区分設定"

    ''' <summary>
    ''' Sets the form background and the mode label for a processing mode. In Free mode the label is
    ''' emptied and its fore colour is set to the background colour.
    ''' </summary>
    Private Sub sub処理区分画面設定(ByVal enmMode As 処理Mode)
        '画面色と処理区分の設定

        Select Case enmMode
            Case 処理Mode.新規
                Me.BackColor = gcolB新規

                Me.lbl処理区分.Text = gstr新規処理
                Me.lbl処理区分.ForeColor = gcolF即印字

                Me.lbl処理区分.Text = gstr新規処理

            Case 処理Mode.変更
                Me.BackColor = gcolB変更

                Me.lbl処理区分.Text = gstr新規処理
                Me.lbl処理区分.ForeColor = gcolF変更

                Me.lbl処理区分.Text = gstr変更処理

            Case 処理Mode.削除
                Me.BackColor = gcolB削除

                Me.lbl処理区分.Text = gstr新規処理
                Me.lbl処理区分.ForeColor = gcolF削除

                Me.lbl処理区分.Text = gstr削除処理

            Case 処理Mode.Free
                Me.BackColor = gcolBフリー

                Me.lbl処理区分.Text = ""
                Me.lbl処理区分.ForeColor = gcolBフリー

                Me.lbl処理区分.Text = ""

        End Select

    End Sub

    ''' <summary>
    ''' Starts from a common base set of key flags and then enables extra keys per mode. Delete mode
    ''' gets only the base set, with F一括設定 cleared. The result is pushed to the panel at the end.
    ''' </summary>
    Private Sub sub処理区分Fkey設定(ByVal enmMode As 処理Mode)
        '処理別のFキーの設定

        mblnFkeyUse(F終了) = False
        mblnFkeyUse(F中止) = True
        mblnFkeyUse(F印字) = False

        mblnFkeyUse(F一括設定) = True

        mblnFkeyUse(F検索) = False
        mblnFkeyUse(F実行) = True
        mblnFkeyUse(F担当) = False
        mblnFkeyUse(F設定) = False
        mblnFkeyUse(F対象) = False
        mblnFkeyUse(F対外) = False
        mblnFkeyUse(F削消) = False
        mblnFkeyUse(F削除) = False

        Select Case enmMode
            Case 処理Mode.新規
                mblnFkeyUse(F一括設定) = True
                mblnFkeyUse(F対象) = True
                mblnFkeyUse(F対外) = True
                mblnFkeyUse(F削消) = True
                mblnFkeyUse(F削除) = True

            Case 処理Mode.変更
                mblnFkeyUse(F一括設定) = True
                mblnFkeyUse(F対象) = True
                mblnFkeyUse(F対外) = True
                mblnFkeyUse(F削消) = True
                mblnFkeyUse(F削除) = True


            Case 処理Mode.削除
                mblnFkeyUse(F一括設定) = False


            Case 処理Mode.Free
                mblnFkeyUse(F一括設定) = True
                mblnFkeyUse(F対象) = True
                mblnFkeyUse(F対外) = True

                mblnFkeyUse(F削消) = True
                mblnFkeyUse(F削除) = True
        End Select

        Call subFkey_Function()

    End Sub
#End Region

#Region "●　担当者名称取得"
    ''' <summary>
    ''' Validates the operator code in header slot 8 against the operator master. blnCheck False
    ''' accepts a known code directly; this is how start-up takes the saved code. blnCheck True asks
    ''' for the password when the operator has one. An unknown code or a wrong password reopens the
    ''' operator search, which on selection calls this method again with True. Repeated failures
    ''' therefore nest calls until a valid operator is chosen or the search is cancelled.
    ''' </summary>
    Private Sub subTANTO_Get(Optional ByVal blnCheck As Boolean = False)
        Dim lngTANTO_CD As Long
        Dim blnTANTO As Boolean

        ' Master number of the operator search. It is passed negated (-14) so that
        ' fnc検索ByMasterGet takes its operator branch after a selection.
        Const ict担当者K As Integer = 14

        mblnERR_On = True

        ' When cancel is set, no check runs: the header is only redrawn and the flag is cleared.
        If mblnChk_Cancel = False Then

            '現在の担当者をセット
            lngTANTO_CD = CLng(CntHP.mcntHP_NAME(8))

            gobjTanto.mintKAISYA = gintIni会社
            gobjTanto.mlngCD = lngTANTO_CD
            blnTANTO = gobjTanto.fncTANTO_Check()

            If blnTANTO = True Then
                If blnCheck = False Then
                    'パス操作済みだった場合
                    subTANTO_OK(lngTANTO_CD)
                Else
                    ' A stored password of 0 means the operator needs none.
                    If gobjTanto.mintPassWord = 0 Then
                        'パス不要だった場合
                        subTANTO_OK(lngTANTO_CD)
                    Else
                        gobjPassWord.ShowDialog()

                        ' The password dialog's value is compared with the operator's stored value
                        ' as numbers.
                        If gobjTanto.mintPassWord = gobjPassWord.mintPassWord Then
                            'パスOKだった場合
                            subTANTO_OK(lngTANTO_CD)
                        Else
                            'パス異常だった場合
                            Dim strMSG As String = "パスワードが違います。担当者入力できません"
                            MessageBox.Show(strMSG, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                            'Cancel(エラー)状態
                            mblnERR_On = True

                            Call fnc検索ByMasterGet(-1 * ict担当者K)

                        End If
                    End If
                End If
            Else
                ' Shows the failure text in the operator-name slot before the search dialog opens.
                CntHP.mcntHP_NAME(9) = "担当者未登録"
                'Cancel(エラー)状態
                mblnERR_On = True
                Call fnc検索ByMasterGet(-1 * ict担当者K)
            End If

        End If

        ' The header is redrawn and the cancel flag cleared on every path, so the next check runs
        ' normally.
        Call CntHP.mcntHP_Disp()

        mblnChk_Cancel = False

    End Sub
    ''' <summary>
    ''' Accepts an operator: writes the code padded to five digits (12 becomes "00012") and the name
    ''' into the header. It also stores the code and level in the globals that FormClosed writes
    ''' back to the settings and that the update code records as the acting operator.
    ''' </summary>
    Private Sub subTANTO_OK(ByVal lngTANTO As Long)

        CntHP.mcntHP_NAME(8) = Format(lngTANTO, "00000")
        CntHP.mcntHP_NAME(9) = gobjTanto.mstrTANTO_Name

        glngIni担当者 = lngTANTO
        gintIni担当Level = gobjTanto.mintLevel

        mblnERR_On = False

    End Sub

#End Region

#Region "●　データ取得関数"
    ''' <summary>
    ''' Rebuilds gdtbMain from the grid and reports whether there is anything to process. It returns
    ''' False and shows "登録データがありません。" when no row qualifies. F5, F6 and F7 rely on it before
    ''' opening the report.
    ''' </summary>
    Private Function Fncデータ取得実行() As Boolean
        Fncデータ取得実行 = True

        If Fnc対象品番_Get() Then
            If gdtbMain.Rows.Count = 0 Then
                CntFP.mcntFPstrMsg = "登録データがありません。"
                CntFP.cntsubFP_Disp(F表示)
                Fncデータ取得実行 = False
            End If
        Else
            Fncデータ取得実行 = False
        End If

    End Function
#End Region

#Region "●　初期設定処理関連"

#Region " XML定義ファイル関連処理"
    ''' <summary>
    ''' Chooses the definition file path and loads it. With gintSYS_TYPE 1 the system directory is
    ''' tried first and the application path is the fallback; otherwise only the application path is
    ''' used. A missing file is replaced by the built-in defaults, which are written out and then
    ''' parsed.
    ''' </summary>
    Private Sub subXml_画面定義_Read()

        With gobjCommDB
            If .gintSYS_TYPE = 1 Then
                mstrXml画面定義_File = .mstrSYSTEM_DIR & mstr画面定義_File
                If IO.File.Exists(mstrXml画面定義_File) = False Then
                    mstrXml画面定義_File = gstrAPL_PATH & mstr画面定義_File
                End If

            Else
                mstrXml画面定義_File = gstrAPL_PATH & mstr画面定義_File

            End If

        End With


        If IO.File.Exists(mstrXml画面定義_File) Then

            ' Fileストリームオブジェクト生成
            Dim objStreamReader As New StreamReader(mstrXml画面定義_File, Shift_JIS)
            Try
                ' Deserializeメソッドで読み込み　
                mXml画面定義 = CType(serializer.Deserialize(objStreamReader), XmlData)
                objStreamReader.Close()
                ' XmlデータのEntities要素にアクセスできるようになった
                Call subXml_to_項目Data()

            Catch ex As Exception

                With gobjCommDB
                    If .FncGET_MSG(90, 90) Then
                        MsgBox(.mstrMsg_1)
                    End If
                End With
                ' リソースを解放
                objStreamReader.Close()
                Me.Close()
            End Try

        Else

            ' Writes the defaults to the resolved path, so the next start finds a file. The
            ' defaults are then parsed exactly as a loaded file would be.
            Call subXML_NoFile()
            Call subXml_to_項目Data()

        End If

    End Sub

    ''' <summary>
    ''' Fills every XmlData field with a default comma-separated record and saves the result. The
    ''' Xml名称 record names the columns of an item record (Name, Flag, Key, PosX, PosY, Inde, Tabs,
    ''' Home, Order, Note, NoteContents, ToTxtFlag, InitFrom, InitTo, NnsMaxByte, CopyFlag, Memo1,
    ''' Meno2). These match, in order, indexes 1 to 18 that sub各項目定義変換処理 reads.
    ''' </summary>
    Private Sub subXML_NoFile()

        'XMLファイル定義
        mXml画面定義.Xml名称 = _
        "Dummy,Name           ,Flag,Key,PosX,PosY,Inde,Tabs,Home,Order,Note,NoteContents          ,ToTxtFlag,InitFrom,     InitTo       ,NnsMaxByte,CopyFlag,Memo1                                                      ,Meno2             ,"

        ' Its Memo1 field "品番売価即変更処理" becomes gudt項目Data(0).mstrMemo1. subInit_HeadPanel
        ' right-trims it into the header title, and subPDFFile_Out reuses it for the PDF title and
        ' file name.
        mXml画面定義.Xmlタイトル = _
        "Dummy,           ,0001,000,0000,0000,0000,0000,0999,00000,0000,                      ,000000000,0000000000000,0000000000000,0000000000,00000000,品番売価即変更処理                               ,                  ,"

        mXml画面定義.Xml店舗 = _
        "Dummy,売上店舗*:     ,0001,003,0220,0110,0001,0001,0003,00000,0000,店舗                  ,000000001,0000000000000,0000000099999,0000000005,00000001,売上店舗を設定してください。　０－９９９９９                   ,                  ,"

        mXml画面定義.Xml年月 = _
        "Dummy,基準年月*:     ,0000,000,0220,0160,0000,0000,0900,00000,0002,年月                  ,000000001,0000000000000,0000000999999,0000000008,00000000,年月を設定してください。                                   ,                  ,"

        mXml画面定義.Xml日付 = _
        "Dummy,処理日*:       ,0001,001,0220,0160,0002,0001,0900,00000,0002,日付                  ,000000001,0000000000000,0000088888888,0000000010,00000001,範囲日付を設定してください。                                   ,                  ,"

        mXml画面定義.Xml大分類 = _
        "Dummy,大分類*:     ,0000,004,0220,0215,0000,0000,0007,00000,0000,大分類                ,000000001,0000000000000,0000000009999,0000000004,00000001,大分類を設定してください。　０－９９９９                   ,                  ,"

        mXml画面定義.Xml分類 = _
        "Dummy,分類*:         ,0000,005,0220,0200,0000,0000,0006,00000,0000,分類                  ,000000001,0000000000000,0000000009999,0000000004,00000001,分類を設定してください。　０－９９９９                     ,                  ,"

        mXml画面定義.Xml部門 = _
        "Dummy,部門*:      　 ,0000,006,0220,0250,0000,0000,0005,00000,0000,部門                  ,000000001,0000000000000,0000000009999,0000000004,00000001,部門を設定してください。　０－９９９９                     ,                  ,"

        mXml画面定義.Xml仕入先 = _
        "Dummy,仕入先*:     ,0000,007,0220,0210,0000,0000,0008,00000,0000,仕入先                ,000000001,0000000000000,0000000999999,0000000006,00000001,仕入先を設定してください。　０－９９９９９９               ,                  ,"

        mXml画面定義.Xmlメーカー = _
        "Dummy,メーカー*: ,0000,008,0220,0350,0000,0000,0009,00000,0000,メーカー              ,000000001,0000000000000,0000999999999,0000000009,00000001,メーカーを設定してください。　０－９９９９９９９９９       ,                  ,"

        mXml画面定義.Xml商品 = _
        "Dummy,商品*:         ,0000,010,0220,0415,0000,0000,0101,00000,0000,商品　　              ,000000001,0000000000000,9999999999999,0000000013,00000001,商品を設定してください。　０－９９９９９９９９９           ,                  ,"

        mXml画面定義.Xml得意先 = _
        "Dummy,顧客*:       ,0001,012,0220,0210,0003,0001,0022,00000,0000,得意先　              ,000000001,0000000000000,9999999999999,0000000013,00000001,得意先を設定してください。　０－９９９９９９９９９         ,                  ,"

        mXml画面定義.Xml担当者 = _
        "Dummy,担当者*:   　,0001,011,0220,0460,0008,0001,0014,00000,0000,担当者　　            ,000000001,0000000000000,9999999999999,0000000013,00000001,担当者を設定してください。　０－９９９９９９９９９         ,                  ,"

        mXml画面定義.Xmlクラス = _
        "Dummy,クラス*:   　,0000,009,0220,0498,0000,0000,0023,00000,0000,クラス　　            ,000000001,0000000000000,0000000009999,0000000004,00000001,クラスを設定してください。　０－９９９９                   ,                  ,"

        mXml画面定義.Xml委託 = _
        "Dummy,取引区分 :     ,0001,019,0220,0260,0004,0001,0999,00000,0001,1:売上 2:返品　　　　 ,000000001,0000000000001,0000000000002,0000000001,00000000,売上区分を設定してください　１or２　             　　　,                  ,"

        mXml画面定義.Xmlレポート = _
        "Dummy,伝票番号 : ,0001,015,0220,0360,0006,0001,0999,00000,0000,伝票番号              ,000000001,000000000000 ,0000009999999,0000000008,00000000,対象伝票番号を設定してください。　０－９９９９９９９９  　　       ,                  ,"

        mXml画面定義.Xmlレジ = _
        "Dummy,レジ番号 :     ,0001,020,0220,0310,0005,0001,0999,00000,0000,レジ番号　            ,000000001,0000000000000,0000000009999,0000000004,00000001,レジ番号を設定してください。　０－９９９９  　　      　　 ,                  ,"

        ' InitFrom is blank and InitTo is text. This works because slot 16, which this record
        ' fills, is parsed as strings rather than through CLng.
        mXml画面定義.Xml品番 = _
        "Dummy,品番*: 　　　　,0000,021,0220,0436,0000,0000,0030,00000,0000,品番番号　            ,000000001,           ,zzzzzzzzzzzzzzz,0000000015,00000001,品番を設定してください。　　　　　　　　　　　　     　　  ,                  ,"


        mXml画面定義.Xmlカラー = _
        "Dummy,会社*:   　　,0000,021,0220,0220,0000,0000,1391,00000,0000,会社　　　            ,000000001,0000000000000,0000000009999,0000000003,00000001,会社番号を設定してください。　　　　　　　　　　　　     ,                  ,"

        mXml画面定義.Xmlサイズ = _
        "Dummy,船名*:   　　,0000,021,0220,0270,0000,0000,1392,00000,0000,船名　                ,000000001,0000000000000,0000000009999,0000000003,00000001,船名番号を設定してください。　　　　　　　　　　　　     ,                  ,"

        mXml画面定義.Xml季節 = _
        "Dummy,部署*:     　　,0000,021,0220,0320,0000,0000,1393,00000,0000,部署　　              ,000000001,0000000000000,0000000009999,0000000001,00000001,部署番号を設定してください。　　　　　　　　　　　　   ,                  ,"

        mXml画面定義.Xml年月日 = _
        "Dummy,  伝票日付*: ,0000,001,0220,0410,0000,0000,0900,00000,0002,年月日                ,000000001,0000000000000,0000099999999,0000000010,00000000,伝票日付を設定してください。                                 ,                  ,"

        mXml画面定義.Xml年月日２ = _
        "Dummy,売上期間*: ,0000,001,0220,0265,0000,0000,0900,00000,0002,年月日                ,000000001,0000000000000,0000099999999,0000000008,00000000,売上対象期間を設定してください。                                 ,                  ,"

        mXml画面定義.Xml年月日３ = _
        "Dummy,年月日３*: ,0000,001,0220,0486,0000,0000,0900,00000,0002,年月日                ,000000001,0000000000000,0000099999999,0000000008,00000000,年月日を設定してください。                                 ,                  ,"

        mXml画面定義.Xml年月日４ = _
        "Dummy,年月日４*: ,0000,001,0220,0536,0000,0000,0900,00000,0002,年月日                ,000000001,0000000000000,0000099999999,0000000008,00000000,年月日を設定してください。                                 ,                  ,"

        mXml画面定義.Xml年月日５ = _
        "Dummy,年月日５*: ,0000,001,0220,0536,0000,0000,0900,00000,0002,年月日                ,000000001,0000000000000,0000099999999,0000000008,00000000,年月日を設定してください。                                 ,                  ,"


        mXml画面定義.Xml店舗１ = _
         "Dummy,移動先店舗*: ,0000,003,0220,0210,0000,0000,0003,00001,0000,店舗                  ,000000001,0000000000000,0000000099999,0000000005,00000001,移動先店舗を設定してください。　０－９９９９９                   ,                  ,"

        mXml画面定義.Xmlテンダー = _
        "Dummy,テンダー*: ,0001,003,0220,0410,0007,0001,1307,00001,0000,テンダー              ,000000001,0000000000001,0000000000010,0000000003,00000000,テンダーを設定してください。　０－９９９                   ,                  ,"

        ' The colour-name and size-name records go to slots 25 and 26, which also keep InitFrom
        ' and InitTo as strings, so the empty InitFrom field is accepted.
        mXml画面定義.Xmlカラー名称 = _
         "Dummy,カラー名称 :,0000,012,0220,0310,0000,0000,0000,00000,0000,                      ,000000001,,zzzzzzzzzz,0000000010,00000001,カラー名称を設定してください。　                               ,                  ,"
        mXml画面定義.Xmlサイズ名称 = _
             "Dummy,サイズ名称 :,0000,013,0220,0360,0000,0000,0000,00000,0000,                      ,000000001,,zzzzzzzzzz,0000000010,00000001,サイズ名称を設定してください。　                               ,                  ,"


        ' Check box record layout: element 0 ignored, then flag, group caption, X, Y, width,
        ' height, followed by eight groups of (flag, X, Y, caption). That places the last caption
        ' at index 38, the highest index subチェックボックス定義変換処理 reads. A flag of 2 also marks the box
        ' as pre-checked.
        mXml画面定義.Xmlチェック1 = _
         "Dummy,0,区分選択  　,220,500,590,062,1,100,024,取置中　,1,250,024,引渡済み,1,400,024,取消済み,0,788,024,box4    ,0,588,024,box5    ,0,588,024,box6            ,0,588,014,box7,0,588,014,box8,"

        mXml画面定義.Xmlチェック2 = _
         "Dummy,0,０を印字する,220,500,590,062,1,152,024,数量０を印字する,0,388,024,店舗合計,0,588,024,box3    ,0,788,024,box4    ,0,588,024,box5    ,0,588,024,box6    ,0,588,014,box7,0,588,014,box8,"

        ' The radio records use the same 39-element layout as the check box records. Element 0
        ' here begins with a full-width space, which is harmless because the parser never reads
        ' index 0.
        mXml画面定義.Xmlラジオ1 = _
         "　Dummy,0,縦軸項目　　,820,100,180,250,1,040,030,売上数  ,1,040,055,売上額  ,1,040,080,仕入数  ,1,040,105,仕入額  ,1,040,130,在庫数　,1,040,155,在庫額　        ,1,040,180,粗利益率,1,040,205,粗利益額,"

        mXml画面定義.Xmlラジオ2 = _
         "　Dummy,0,期間指定    ,010,100,200,300,1,040,040,日 次   ,1,040,080,週      ,1,040,120,月　次  ,1,040,160,４半期  ,1,040,200,年　次  ,1,040,240,期間指定        ,0,588,014,box7,0,588,014,box8,"

        mXml画面定義.Xmlラジオ3 = _
         "　Dummy,0,横軸項目    ,820,360,180,250,1,040,030,売上数  ,1,040,055,売上額  ,1,040,080,仕入数  ,1,040,105,仕入額  ,1,040,130,在庫数　,1,040,155,在庫額　        ,1,040,180,粗利益率,1,040,205,粗利益額,"

        ' Header record A supplies the grid captions: elements 1 to 7 (メーカー, メーカー名称, 品番, 品番名称,
        ' 元売価, 新売価, 差額) become Head01 to Head07 in subSet_MrsPropaty. sub帳票ヘッダー項目定義変換処理 reads
        ' indexes 0 to 30, so each header record must split into at least 31 parts; the trailing
        ' empty fields provide them.
        mXml画面定義.Xml帳票ヘッダーA = _
       "帳表 ,メーカー,メーカー名称,品番,品番名称,元売価,新売価,差額,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,"

        mXml画面定義.Xml帳票ヘッダーB = _
                             "CSV  ,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,"

        mXml画面定義.Xml帳票ヘッダーC = _
                             "Dummy,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,"

        mXml画面定義.Xml帳票ヘッダーD = _
                             "Dummy,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,"

        ' An empty printer name is copied into gstrPrinterNm by subXml_to_項目Data.
        mXml画面定義.Xmlプリンター = ""

        ' The False argument overwrites any existing file instead of appending to it.
        Dim objStreamWrite As New StreamWriter(mstrXml画面定義_File, False, Shift_JIS) ' 第3引数 省略可能
        serializer.Serialize(objStreamWrite, mXml画面定義)
        objStreamWrite.Close()

    End Sub
    ''' <summary>
    ''' Splits each definition record on commas and passes it to the parser for its fixed slot. Item
    ''' records fill gudt項目Data slots 0 to 28 (colour and size names take 25 and 26, 店舗１ takes 27,
    ''' テンダー takes 28); check box, radio and report-header records fill their own arrays. Changing a
    ''' slot number changes which screen item the record configures.
    ''' </summary>
    Private Sub subXml_to_項目Data()

        Dim arrData() As String

        'XMLファイル定義
        gudt項目Data(0).mintHome = 14

        arrData = Split(mXml画面定義.Xmlタイトル, ",")
        Call sub各項目定義変換処理(arrData, 0)

        arrData = Split(mXml画面定義.Xml店舗, ",")
        Call sub各項目定義変換処理(arrData, 1)

        arrData = Split(mXml画面定義.Xml年月, ",")
        Call sub各項目定義変換処理(arrData, 2)

        arrData = Split(mXml画面定義.Xml日付, ",")
        Call sub各項目定義変換処理(arrData, 3)

        arrData = Split(mXml画面定義.Xml大分類, ",")
        Call sub各項目定義変換処理(arrData, 4)

        arrData = Split(mXml画面定義.Xml分類, ",")
        Call sub各項目定義変換処理(arrData, 5)

        arrData = Split(mXml画面定義.Xml部門, ",")
        Call sub各項目定義変換処理(arrData, 6)

        arrData = Split(mXml画面定義.Xml仕入先, ",")
        Call sub各項目定義変換処理(arrData, 7)

        arrData = Split(mXml画面定義.Xmlメーカー, ",")
        Call sub各項目定義変換処理(arrData, 8)

        arrData = Split(mXml画面定義.Xml商品, ",")
        Call sub各項目定義変換処理(arrData, 9)

        arrData = Split(mXml画面定義.Xml得意先, ",")
        Call sub各項目定義変換処理(arrData, 10)

        arrData = Split(mXml画面定義.Xml担当者, ",")
        Call sub各項目定義変換処理(arrData, 11)

        arrData = Split(mXml画面定義.Xmlクラス, ",")
        Call sub各項目定義変換処理(arrData, 12)


        arrData = Split(mXml画面定義.Xml委託, ",")
        Call sub各項目定義変換処理(arrData, 13)

        arrData = Split(mXml画面定義.Xmlレポート, ",")
        Call sub各項目定義変換処理(arrData, 14)

        arrData = Split(mXml画面定義.Xmlレジ, ",")
        Call sub各項目定義変換処理(arrData, 15)

        arrData = Split(mXml画面定義.Xml品番, ",")
        Call sub各項目定義変換処理(arrData, 16)

        arrData = Split(mXml画面定義.Xmlカラー, ",")
        Call sub各項目定義変換処理(arrData, 17)

        arrData = Split(mXml画面定義.Xmlサイズ, ",")
        Call sub各項目定義変換処理(arrData, 18)

        arrData = Split(mXml画面定義.Xml季節, ",")
        Call sub各項目定義変換処理(arrData, 19)

        arrData = Split(mXml画面定義.Xml年月日, ",")
        Call sub各項目定義変換処理(arrData, 20)

        arrData = Split(mXml画面定義.Xml年月日２, ",")
        Call sub各項目定義変換処理(arrData, 21)

        arrData = Split(mXml画面定義.Xml年月日３, ",")
        Call sub各項目定義変換処理(arrData, 22)

        arrData = Split(mXml画面定義.Xml年月日４, ",")
        Call sub各項目定義変換処理(arrData, 23)


        ' In VB a String compared with = Nothing is also True for an empty string. So a field
        ' missing from the XML or left empty skips parsing, and its slot keeps whatever it already
        ' held.
        If (mXml画面定義.Xml年月日５) = Nothing Then

        Else

            arrData = Split(mXml画面定義.Xml年月日５, ",")
            Call sub各項目定義変換処理(arrData, 24)


        End If


        If (mXml画面定義.Xml店舗１) = Nothing Then

        Else

            arrData = Split(mXml画面定義.Xml店舗１, ",")
            Call sub各項目定義変換処理(arrData, 27)

        End If


        If (mXml画面定義.Xmlテンダー) = Nothing Then

        Else

            arrData = Split(mXml画面定義.Xmlテンダー, ",")
            Call sub各項目定義変換処理(arrData, 28)


        End If


        If (mXml画面定義.Xmlカラー名称) = Nothing Then

        Else

            arrData = Split(mXml画面定義.Xmlカラー名称, ",")
            Call sub各項目定義変換処理(arrData, 25)

        End If

        If (mXml画面定義.Xmlサイズ名称) = Nothing Then

        Else

            arrData = Split(mXml画面定義.Xmlサイズ名称, ",")
            Call sub各項目定義変換処理(arrData, 26)

        End If

        '①条件チェックボックス
        arrData = Split(mXml画面定義.Xmlチェック1, ",")
        ' Check box groups 1 and 2 are parsed independently; several boxes in one group may start
        ' checked.
        Call subチェックボックス定義変換処理(arrData, 1)

        '②条件チェックボックス
        arrData = Split(mXml画面定義.Xmlチェック2, ",")
        Call subチェックボックス定義変換処理(arrData, 2)

        '①条件グループボックス
        arrData = Split(mXml画面定義.Xmlラジオ1, ",")
        ' Radio groups 1 to 3 use the same layout, but at most one button per group starts
        ' checked.
        Call subラジオボックス定義変換処理(arrData, 1)

        '②条件グループボックス
        arrData = Split(mXml画面定義.Xmlラジオ2, ",")
        Call subラジオボックス定義変換処理(arrData, 2)

        '③条件グループボックス
        arrData = Split(mXml画面定義.Xmlラジオ3, ",")
        Call subラジオボックス定義変換処理(arrData, 3)

        arrData = Split(mXml画面定義.Xml帳票ヘッダーA, ",")
        Call sub帳票ヘッダー項目定義変換処理(arrData, 1)

        arrData = Split(mXml画面定義.Xml帳票ヘッダーB, ",")
        Call sub帳票ヘッダー項目定義変換処理(arrData, 2)

        arrData = Split(mXml画面定義.Xml帳票ヘッダーC, ",")
        Call sub帳票ヘッダー項目定義変換処理(arrData, 3)

        arrData = Split(mXml画面定義.Xml帳票ヘッダーD, ",")
        Call sub帳票ヘッダー項目定義変換処理(arrData, 4)

        gstrPrinterNm = mXml画面定義.Xmlプリンター


        'Command情報定義
        arrData = Split(mstrCommand, ",")
        Call subＣｏｍｍａｎｄ項目定義変換処理(arrData)

    End Sub

    ''' <summary>
    ''' Copies a check box group record into gudtチェックボックス項目Data(intI). CBool of a numeric flag is
    ''' True for any non-zero value, so "1" and "2" both show the box, and "2" additionally marks it
    ''' checked. Each of the eight boxes is tested separately, so several can start checked. Missing
    ''' elements below index 38 or non-numeric values raise an exception.
    ''' </summary>
    Private Sub subチェックボックス定義変換処理(ByVal strData() As String, ByVal intI As Integer)

        With gudtチェックボックス項目Data(intI)
            .mintFlag = CInt(strData(1))
            .mstrGbxNm = strData(2)
            .mintLocationX = CInt(strData(3))
            .mintLocationY = CInt(strData(4))
            .mintSizeWidth = CInt(strData(5))
            .mintSizeHeight = CInt(strData(6))

            .mblnchkNm1Flag = CBool(strData(7))
            .mintchkNm1_X = CInt(strData(8))
            .mintchkNm1_Y = CInt(strData(9))
            .mstrchkNm1 = Trim(strData(10))
            .mblnchkNm2Flag = CBool(strData(11))
            .mintchkNm2_X = CInt(strData(12))
            .mintchkNm2_Y = CInt(strData(13))
            .mstrchkNm2 = Trim(strData(14))
            .mblnchkNm3Flag = CBool(strData(15))
            .mintchkNm3_X = CInt(strData(16))
            .mintchkNm3_Y = CInt(strData(17))
            .mstrchkNm3 = Trim(strData(18))
            .mblnchkNm4Flag = CBool(strData(19))
            .mintchkNm4_X = CInt(strData(20))
            .mintchkNm4_Y = CInt(strData(21))
            .mstrchkNm4 = Trim(strData(22))
            .mblnchkNm5Flag = CBool(strData(23))
            .mintchkNm5_X = CInt(strData(24))
            .mintchkNm5_Y = CInt(strData(25))
            .mstrchkNm5 = Trim(strData(26))
            .mblnchkNm6Flag = CBool(strData(27))
            .mintchkNm6_X = CInt(strData(28))
            .mintchkNm6_Y = CInt(strData(29))
            .mstrchkNm6 = Trim(strData(30))
            .mblnchkNm7Flag = CBool(strData(31))
            .mintchkNm7_X = CInt(strData(32))
            .mintchkNm7_Y = CInt(strData(33))
            .mstrchkNm7 = Trim(strData(34))
            .mblnchkNm8Flag = CBool(strData(35))
            .mintchkNm8_X = CInt(strData(36))
            .mintchkNm8_Y = CInt(strData(37))
            .mstrchkNm8 = Trim(strData(38))

            If CInt(strData(7)) = 2 Then .mblnchkNm1_Chk = True
            If CInt(strData(11)) = 2 Then .mblnchkNm2_Chk = True
            If CInt(strData(15)) = 2 Then .mblnchkNm3_Chk = True
            If CInt(strData(19)) = 2 Then .mblnchkNm4_Chk = True
            If CInt(strData(23)) = 2 Then .mblnchkNm5_Chk = True
            If CInt(strData(27)) = 2 Then .mblnchkNm6_Chk = True
            If CInt(strData(31)) = 2 Then .mblnchkNm7_Chk = True
            If CInt(strData(35)) = 2 Then .mblnchkNm8_Chk = True


        End With


    End Sub

    ''' <summary>
    ''' Same field layout as the check box parser, but the pre-check test uses ElseIf. Only the
    ''' first button whose flag is 2 is marked: with flags 1, 2, 2 only button 2 starts checked.
    ''' </summary>
    Private Sub subラジオボックス定義変換処理(ByVal strData() As String, ByVal intI As Integer)

        With gudtラジオボックス項目Data(intI)


            .mintFlag = CInt(strData(1))
            .mstrGbxNm = strData(2)
            .mintLocationX = CInt(strData(3))
            .mintLocationY = CInt(strData(4))
            .mintSizeWidth = CInt(strData(5))
            .mintSizeHeight = CInt(strData(6))

            .mblnchkNm1Flag = CBool(strData(7))
            .mintchkNm1_X = CInt(strData(8))
            .mintchkNm1_Y = CInt(strData(9))
            .mstrchkNm1 = Trim(strData(10))
            .mblnchkNm2Flag = CBool(strData(11))
            .mintchkNm2_X = CInt(strData(12))
            .mintchkNm2_Y = CInt(strData(13))
            .mstrchkNm2 = Trim(strData(14))
            .mblnchkNm3Flag = CBool(strData(15))
            .mintchkNm3_X = CInt(strData(16))
            .mintchkNm3_Y = CInt(strData(17))
            .mstrchkNm3 = Trim(strData(18))
            .mblnchkNm4Flag = CBool(strData(19))
            .mintchkNm4_X = CInt(strData(20))
            .mintchkNm4_Y = CInt(strData(21))
            .mstrchkNm4 = Trim(strData(22))
            .mblnchkNm5Flag = CBool(strData(23))
            .mintchkNm5_X = CInt(strData(24))
            .mintchkNm5_Y = CInt(strData(25))
            .mstrchkNm5 = Trim(strData(26))
            .mblnchkNm6Flag = CBool(strData(27))
            .mintchkNm6_X = CInt(strData(28))
            .mintchkNm6_Y = CInt(strData(29))
            .mstrchkNm6 = Trim(strData(30))
            .mblnchkNm7Flag = CBool(strData(31))
            .mintchkNm7_X = CInt(strData(32))
            .mintchkNm7_Y = CInt(strData(33))
            .mstrchkNm7 = Trim(strData(34))
            .mblnchkNm8Flag = CBool(strData(35))
            .mintchkNm8_X = CInt(strData(36))
            .mintchkNm8_Y = CInt(strData(37))
            .mstrchkNm8 = Trim(strData(38))

            If CInt(strData(7)) = 2 Then
                .mblnchkNm1_Chk = True
            ElseIf CInt(strData(11)) = 2 Then
                .mblnchkNm2_Chk = True
            ElseIf CInt(strData(15)) = 2 Then
                .mblnchkNm3_Chk = True
            ElseIf CInt(strData(19)) = 2 Then
                .mblnchkNm4_Chk = True
            ElseIf CInt(strData(23)) = 2 Then
                .mblnchkNm5_Chk = True
            ElseIf CInt(strData(27)) = 2 Then
                .mblnchkNm6_Chk = True
            ElseIf CInt(strData(31)) = 2 Then
                .mblnchkNm7_Chk = True
            ElseIf CInt(strData(35)) = 2 Then
                .mblnchkNm8_Chk = True
            End If

        End With


    End Sub

    ''' <summary>
    ''' Copies one item record into gudt項目Data(intI) by fixed position. Numeric fields keep their
    ''' leading zeros only in the text, so "0000000099999" becomes 99999. The record must split into
    ''' at least 19 parts, because index 18 is read.
    ''' </summary>
    Private Sub sub各項目定義変換処理(ByVal strData() As String, ByVal intI As Integer)

        With gudt項目Data(intI)

            .mstrName = strData(1)
            .mintFlag = CInt(strData(2))
            .mintKey = CInt(strData(3))
            .mintPosX = CInt(strData(4))
            .mintPosY = CInt(strData(5))
            .mintIndex = CInt(strData(6))
            .mintTabStop = CInt(strData(7))
            .mintHome = CInt(strData(8))
            .mintOrder = CInt(strData(9))
            .mintNoteFlag = CInt(strData(10))
            .mstrNoteContents = strData(11)
            ' ToTxtFlag is kept only for items whose Flag is 1 and is forced to 0 for all others.
            If .mintFlag = 1 Then
                .mintToTxtFlag = CInt(strData(12))
            Else
                .mintToTxtFlag = 0
            End If

            ' Slots 16, 25 and 26 have text ranges such as 'zzzzzzzzzzzzzzz' and keep From/To as
            ' strings, with the upper bound trimmed. Every other slot converts both bounds with
            ' CLng, which would fail on such text.
            Select Case intI
                Case 16, 25, 26
                    .mstrInitFrom = strData(13)
                    .mstrInitTo = Trim(strData(14))

                Case Else
                    .mlngInitFrom = CLng(strData(13))
                    .mlngInitTo = CLng(strData(14))

            End Select
            .mintNnsMaxByte = CInt(strData(15))
            .mintCopyFlag = CInt(strData(16))

            ' Memo1 and Memo2 keep their padding; subInit_HeadPanel trims the title itself.
            .mstrMemo1 = strData(17)
            .mstrMemo2 = strData(18)

        End With


    End Sub
    ''' <summary>
    ''' Copies the first five comma-separated command parts into gudtCommandData slots 1 to 5, one
    ''' slot higher than the part's index. Parts beyond the fifth are ignored, and slots without a
    ''' part keep their previous value.
    ''' </summary>
    Private Sub subＣｏｍｍａｎｄ項目定義変換処理(ByVal strData() As String)

        Dim i As Integer

        For i = 0 To strData.GetUpperBound(0)
            Select Case i
                Case 0
                    gudtCommandData(1).mstrConnand = strData(0)
                Case 1
                    gudtCommandData(2).mstrConnand = strData(1)
                Case 2
                    gudtCommandData(3).mstrConnand = strData(2)
                Case 3
                    gudtCommandData(4).mstrConnand = strData(3)
                Case 4
                    gudtCommandData(5).mstrConnand = strData(4)
            End Select
        Next

    End Sub


    ''' <summary>
    ''' Copies a report-header record into gudt帳票ヘッダー項目Data(intI). Only element 0 is trimmed ("帳表 "
    ''' becomes "帳表"); captions 1 to 30 keep their spaces as written.
    ''' </summary>
    Private Sub sub帳票ヘッダー項目定義変換処理(ByVal strData() As String, ByVal intI As Integer)

        With gudt帳票ヘッダー項目Data(intI)

            .mstrHeaderNm0 = Trim(strData(0))

            .mstrHeaderNm1 = strData(1)
            .mstrHeaderNm2 = strData(2)
            .mstrHeaderNm3 = strData(3)
            .mstrHeaderNm4 = strData(4)
            .mstrHeaderNm5 = strData(5)
            .mstrHeaderNm6 = strData(6)
            .mstrHeaderNm7 = strData(7)
            .mstrHeaderNm8 = strData(8)
            .mstrHeaderNm9 = strData(9)
            .mstrHeaderNm10 = strData(10)
            .mstrHeaderNm11 = strData(11)
            .mstrHeaderNm12 = strData(12)
            .mstrHeaderNm13 = strData(13)
            .mstrHeaderNm14 = strData(14)
            .mstrHeaderNm15 = strData(15)
            .mstrHeaderNm16 = strData(16)
            .mstrHeaderNm17 = strData(17)
            .mstrHeaderNm18 = strData(18)
            .mstrHeaderNm19 = strData(19)
            .mstrHeaderNm20 = strData(20)
            .mstrHeaderNm21 = strData(21)
            .mstrHeaderNm22 = strData(22)
            .mstrHeaderNm23 = strData(23)
            .mstrHeaderNm24 = strData(24)
            .mstrHeaderNm25 = strData(25)
            .mstrHeaderNm26 = strData(26)
            .mstrHeaderNm27 = strData(27)
            .mstrHeaderNm28 = strData(28)
            .mstrHeaderNm29 = strData(29)
            .mstrHeaderNm30 = strData(30)

        End With


    End Sub
#End Region

#End Region

#Region "●　Table定義処理＆マスターセット"


    '-------------------------------------------------
    '　マスター検索関連　
    '-------------------------------------------------
    Public Sub subMF_Index_Get_Tenpo(Optional ByRef ctrl As ComboBox = Nothing)
        Dim ary(0) As DataColumn


        If gdtbTENPO Is Nothing Then
            gdtbTENPO = New DataTable
            ary(0) = gdtbTENPO.Columns.Add("CD", GetType(Integer))
            gdtbTENPO.PrimaryKey = ary
            gdtbTENPO.Columns.Add("NM", GetType(String))

        End If

        With gobjTenpo
            .mintKAISYA = gintIni会社
            .fncSQL_DataTable_Index_Get(gdtbTENPO)
        End With


        If gintDispSort_03 = 1 Then
            ' gdtbTENPO is passed ByRef, so after sorting it refers to the new sorted table built
            ' by SubCboBox_Sort.
            SubCboBox_Sort(gdtbTENPO)
        End If

        If ctrl IsNot Nothing Then
            With ctrl
                .DataSource = gdtbTENPO
                .DisplayMember = "NM"
            End With
        End If

    End Sub

    ''' <summary>
    ''' Same pattern for operators, with a Long key to match operator codes handled as Long
    ''' elsewhere.
    ''' </summary>
    Public Sub subMF_Index_Get_Tanto(Optional ByRef ctrl As ComboBox = Nothing)
        Dim ary(0) As DataColumn

        If gdtbTANTO Is Nothing Then
            gdtbTANTO = New DataTable
            ary(0) = gdtbTANTO.Columns.Add("CD", GetType(Long))
            gdtbTANTO.PrimaryKey = ary
            gdtbTANTO.Columns.Add("NM", GetType(String))

        End If

        With gobjTanto
            .mintKAISYA = gintIni会社
            .fncSQL_DataTable_Index_Get(gdtbTANTO)
        End With

        If ctrl IsNot Nothing Then
            With ctrl
                .DataSource = gdtbTANTO
                .DisplayMember = "NM"
            End With
        End If

    End Sub

    ''' <summary>
    ''' Same pattern for makers. The Integer key matches the Integer maker code that
    ''' MrsMeisai_CellValidated passes to fncGetNM_MyTable.
    ''' </summary>
    Public Sub subMF_Index_Get_Maker(Optional ByRef ctrl As ComboBox = Nothing)
        Dim ary(0) As DataColumn

        If gdtbMAKER Is Nothing Then
            gdtbMAKER = New DataTable
            ary(0) = gdtbMAKER.Columns.Add("CD", GetType(Integer))
            gdtbMAKER.PrimaryKey = ary
            gdtbMAKER.Columns.Add("NM", GetType(String))

        End If

        With gobjMaker
            .mintKaisya = gintIni会社
            .fncSQL_DataTable_Index_Get(gdtbMAKER)
        End With

        If ctrl IsNot Nothing Then
            With ctrl
                .DataSource = gdtbMAKER
                .DisplayMember = "NM"
            End With
        End If

    End Sub

    ''' <summary>
    ''' Loads HINWANM names for the current company and one store into gdtbHINWANM, replacing the
    ''' previous contents. A blank or zero store becomes -1 in the query, because fncCheck_CInt
    ''' turns blank input into 0. The combo box is bound only when the query returned rows.
    ''' </summary>
    Public Sub subMF_Index_Get_WariNM(ByVal strTenpo As String, Optional ByRef ctrl As ComboBox = Nothing)

        Dim ary(0) As DataColumn
        Dim intReadStatus As Integer
        Dim drdMate As Oracle.DataAccess.Client.OracleDataReader
        Dim strSQL As String
        Dim intTenpo As Integer

        intTenpo = fncCheck_CInt(strTenpo)

        If gdtbHINWANM Is Nothing Then
            gdtbHINWANM = New DataTable
            ary(0) = gdtbHINWANM.Columns.Add("CD", GetType(Integer))
            gdtbHINWANM.PrimaryKey = ary
            gdtbHINWANM.Columns.Add("NM", GetType(String))

        End If

        ' Only integers are concatenated into the SQL text; the store arrives as a string but
        ' passes through fncCheck_CInt first.
        If intTenpo = 0 Then intTenpo = -1

        strSQL = ""
        intReadStatus = 0
        drdMate = Nothing

        strSQL = strSQL & " select "
        strSQL = strSQL & "  nvl(CD  ,0 ) as CD "
        strSQL = strSQL & ", nvl(NM, ' ') as NM "
        strSQL = strSQL & " from HINWANM "
        strSQL = strSQL & " where "
        strSQL = strSQL & "       KAISYA = " & gintIni会社
        strSQL = strSQL & "   and TENPO  = " & intTenpo
        strSQL = strSQL & " order by CD "

        ' Clearing before the read means a store with no rows leaves the table empty rather than
        ' showing the previous store's names.
        gdtbHINWANM.Clear()
        intReadStatus = Read(strSQL, drdMate)
        If intReadStatus = 1 Then
            gdtbHINWANM.Load(drdMate, LoadOption.OverwriteChanges)

            If ctrl IsNot Nothing Then
                With ctrl
                    .DataSource = gdtbHINWANM
                    .DisplayMember = "NM"
                End With
            End If
        End If

        ' The reader is closed here on every path where one was returned, because Read leaves it
        ' open for its caller.
        If drdMate IsNot Nothing Then
            If drdMate.IsClosed = False Then
                drdMate.Close()
            End If
        End If


    End Sub


    'Lookup（mstrMyTbl）に一致するデータが有ったらその名称（mstrMyTblName）を返します
    Function fncGetNM_MyTable(ByVal dtb As DataTable, ByVal objCD As Object) As String
        Dim objKeys(0) As Object
        Dim drw As DataRow
        fncGetNM_MyTable = C_NM_NG


        If dtb Is Nothing Then
            fncGetNM_MyTable = ""
        Else
            objKeys(0) = objCD
            drw = dtb.Rows.Find(objKeys)
            If Not (drw Is Nothing) Then
                'データ有り
                fncGetNM_MyTable = drw.Item("NM").ToString
            End If
        End If

    End Function
    ''' <summary>
    ''' Re-orders a table by NM: rows are copied in view order into an empty clone, the original is
    ''' cleared, and the ByRef parameter is pointed at the clone. Only the caller's variable sees
    ''' the sorted table; other references to the old table see it emptied.
    ''' </summary>
    Private Sub SubCboBox_Sort(ByRef dtbtable As DataTable)

        Dim result As DataTable

        Dim objDataView As DataView = dtbtable.DefaultView
        Dim work_view As DataRowView
        Dim sortExpr As String = " NM "


        result = dtbtable.Clone()

        ' ソート順を設定 （補足：複数の場合 "typecd DESC, typenm ASC"のように指定する）
        objDataView.Sort = sortExpr

        'すでにメモリ上にはソート順のロジックができているので、それを利用してvirtualTblにソートされたデータを作成する.

        For Each work_view In objDataView
            result.ImportRow(work_view.Row)
        Next

        dtbtable.Clear()        ' 一旦削除

        dtbtable = result      ' ソート済みデータを移し変える.

    End Sub

    ''' <summary>
    ''' Runs a query on the shared command object of gobjCommDB and hands back the open reader.
    ''' Returns 1 when the reader has rows, 0 when it has none and -1 when the command throws. The
    ''' caller must close the reader.
    ''' </summary>
    Public Function Read(ByVal strSQL As String, _
                     ByRef drdMate As Oracle.DataAccess.Client.OracleDataReader) As Integer

        Read = 0

        Try
            ' The shared command object is re-pointed at the SQL and the shared connection on
            ' every call, so a previous command's settings do not carry over.
            With gobjCommDB.mcmdMate
                .CommandText = strSQL
                .Connection = gobjCommDB.mcnnMate
            End With

            drdMate = gobjCommDB.mcmdMate.ExecuteReader()

            If drdMate.HasRows = True Then
                Read = 1
            End If

        Catch ex As Exception
            Read = -1
        End Try

    End Function

    ''' <summary>
    ''' Runs a non-query on the shared command and returns the affected row count, or -1 when the
    ''' command throws.
    ''' </summary>
    Public Function ExecuteNonQuery(ByVal strSQL As String) As Integer

        ExecuteNonQuery = 0

        Try

            With gobjCommDB.mcmdMate
                .CommandType = CommandType.Text
                .Connection = gobjCommDB.mcnnMate
                .CommandText = strSQL

            End With
            ExecuteNonQuery = gobjCommDB.mcmdMate.ExecuteNonQuery()

        Catch ex As Exception
            ExecuteNonQuery = -1
        End Try

    End Function

    ''' <summary>
    ''' Opens the shared master search dialog and returns the chosen code, or -1 when nothing is
    ''' chosen. A negative argument selects the same master as its absolute value; the signed value
    ''' then decides what happens after a selection. -14 writes the code into the operator header
    ''' and re-validates it with a password check; any other value moves focus to the next control.
    ''' Store (3) and department (5) searches get one range condition, which sets the dialog height
    ''' to 500.
    ''' </summary>
    Private Function fnc検索ByMasterGet(ByVal intMaster As Integer, Optional ByVal lblNM As Control = Nothing) As Long
        Dim lng検索結果 As Long
        lng検索結果 = -1


        ' Both search conditions are reset before each use, because the dialog object is shared
        ' across all searches.
        With gFrmMs_Get
            .mblnInCond1_Flag = False
            .mstrInCond1_Name = ""
            .mlngInCond1_From = 0
            .mlngInCond1_To = 0
            .mblnInCond2_Flag = False
            .mstrInCond2_Name = ""
            .mlngInCond2_From = 0
            .mlngInCond2_To = 0


            If intMaster < 0 Then
                '条件なし
                .mintInMaster = intMaster * -1
            Else
                .mintInMaster = intMaster
            End If
            .mintInKaisya = gintIni会社

            ' Keeps field validation from running while focus moves to and from the dialog.
            mblnChk_Cancel = True
            Select Case .mintInMaster
                Case 3
                    .mblnInCond1_Flag = True
                    .mstrInCond1_Name = "店舗:"
                    .mlngInCond1_From = 0
                    .mlngInCond1_To = 999
                Case 5
                    .mblnInCond1_Flag = True
                    .mstrInCond1_Name = "部門:"
                    .mlngInCond1_From = 0
                    .mlngInCond1_To = 9999

            End Select

            If .mblnInCond1_Flag Then
                gFrmMs_Get.Height = 500
                If .mblnInCond2_Flag Then
                    gFrmMs_Get.Height = 525
                End If
            End If
        End With

        ' Modal: the code after it runs only once the dialog is closed, with mblnOutFlag telling
        ' whether a row was chosen.
        gFrmMs_Get.ShowDialog()

        With gFrmMs_Get
            If .mblnOutFlag = True Then
                '担当者CD

                Select Case intMaster
                    Case -14  '担当者検索
                        '----------------------------------
                        ''担当者名称を取得する
                        CntHP.mcntHP_NAME(8) = .mlngOutCD.ToString
                        mblnChk_Cancel = False
                        subTANTO_Get(True)
                        '----------------------------------

                    Case Else
                        mblnChk_Cancel = True
                        Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
                End Select

                lng検索結果 = .mlngOutCD
                If lblNM Is Nothing Then
                Else
                    lblNM.Text = .mstrOutNM.TrimEnd
                End If

            End If
        End With
        ' Cleared on every path, including cancellation, so later field checks are not skipped.
        mblnChk_Cancel = False

        Return lng検索結果
    End Function


#End Region


#Region "●　共通定数関数"

    ''' <summary>
    ''' Chooses a printer in order of preference: strMyPrinter if installed, else the configured
    ''' gstrIniプリンター if installed, else the system default. The result is "" when none of these is
    ''' found. For example, with printers A (default) and B installed and B configured, a request
    ''' for C returns B.
    ''' </summary>
    Public Function fncCheckPrinter(ByVal strMyPrinter As String) As String
        Dim strDefPrinter As String = ""
        Dim blnPrinterChk As Boolean
        Dim curPS As New PrinterSettings
        Dim str_Printer As String
        blnPrinterChk = False

        For Each str_Printer In PrinterSettings.InstalledPrinters
            curPS.PrinterName = str_Printer
            ' Records the default printer while scanning, so the fallback needs no second pass.
            If curPS.IsDefaultPrinter Then
                ' デフォルトのプリンターが見つかった場合
                strDefPrinter = str_Printer
            End If

            If str_Printer = gstrIniプリンター Then
                blnPrinterChk = True
            End If

            If str_Printer = strMyPrinter Then
                fncCheckPrinter = strMyPrinter
                Exit Function
            End If
        Next

        If blnPrinterChk = True Then
            ' 上記のFor文が終了後、後処理をする
            fncCheckPrinter = gstrIniプリンター
        Else
            fncCheckPrinter = strDefPrinter
        End If

    End Function

    ''' <summary>
    ''' Maps tax kind 0, 1 and 2 to their display names; any other value gives "".
    ''' </summary>
    Public Function fncGetTaxName(ByVal intTax As Integer) As String
        Dim strTaxName As String = ""
        Select Case intTax
            Case 0
                strTaxName = "外税"
            Case 1
                strTaxName = "内税"
            Case 2
                strTaxName = "非課税"
        End Select
        fncGetTaxName = strTaxName
    End Function


    ''' <summary>
    ''' Turns a value into digits-only text for numeric parsing. Nothing becomes "0"; otherwise
    ''' commas and backslashes are removed, so "1,234" becomes "1234".
    ''' </summary>
    Public Function fncCheckNothing(ByVal objValue As Object) As String
        Dim strValue As String = ""
        If objValue Is Nothing Then
            fncCheckNothing = "0"
            Exit Function
        End If
        strValue = Replace(objValue.ToString, ",", "")
        strValue = Replace(strValue, "\", "")
        fncCheckNothing = strValue

    End Function

    ''' <summary>
    ''' Parses formatted numbers: blank input gives 0, and commas, slashes and colons are removed
    ''' before CInt. For example "1,500" becomes 1500 and "12:30" becomes 1230. Other non-numeric
    ''' text makes CInt throw.
    ''' </summary>
    Public Function fncCheck_CInt(ByVal strValue As String) As Integer
        Dim strData As String

        If Trim(strValue) = "" Then Return 0

        strData = Replace(strValue, ",", "")

        strData = Replace(strData, "/", "")
        strData = Replace(strData, ":", "")

        Return CInt(strData)

    End Function
    ''' <summary>
    ''' Long counterpart of fncCheck_CInt, with the same stripping and blank handling.
    ''' </summary>
    Public Function fncCheck_CLng(ByVal strValue As String) As Long
        Dim strData As String

        If Trim(strValue) = "" Then Return 0

        strData = Replace(strValue, ",", "")

        strData = Replace(strData, "/", "")
        strData = Replace(strData, ":", "")

        Return CLng(strData)

    End Function

    ''' <summary>
    ''' Pads with spaces up to a Shift_JIS byte width, where full-width characters count as two
    ''' bytes. "AB" at width 5 becomes "AB" plus three spaces, and "品番" (4 bytes) gets one space.
    ''' Strings already at or over the width are returned unchanged.
    ''' </summary>
    Public Function fncPadRightByte(ByVal strSorce As String, ByVal intWidth As Integer) As String
        Dim strNew As String = strSorce
        Dim intByteLen As Integer = Encoding.GetEncoding("Shift_JIS").GetByteCount(strSorce)
        If intWidth > intByteLen Then
            strNew = strSorce & Space(intWidth - intByteLen)
        End If
        Return strNew
    End Function

    ''' <summary>
    ''' Drops characters from the end until the Shift_JIS byte count fits the width. "品番AB" (6
    ''' bytes) at width 5 gives "品番A", and at width 3 gives "品". If even the first character is too
    ''' wide, that character is still returned; an empty string returns unchanged.
    ''' </summary>
    Public Function fncTrimByteSize(ByVal strSorce As String, ByVal intWidth As Integer) As String
        Dim strNew As String = strSorce
        Dim intByteLen As Integer
        Dim intI As Integer

        For intI = strSorce.Length To 1 Step -1
            strNew = strSorce.Substring(0, intI)
            intByteLen = Encoding.GetEncoding("Shift_JIS").GetByteCount(strNew)
            If intByteLen <= intWidth Then
                Exit For
            End If
        Next
        Return strNew
    End Function

    ''' <summary>
    ''' True when any character takes more than one Shift_JIS byte, detected by the byte count
    ''' exceeding the character count: "ABC" gives False, "Aあ" (3 bytes, 2 characters) gives True.
    ''' </summary>
    Public Function fncCheck_2ByteStr(ByVal strStr As String) As Boolean

        Dim intByteLen As Integer

        intByteLen = Encoding.GetEncoding("Shift_JIS").GetByteCount(strStr)

        If strStr.Length = intByteLen Then
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Completes a partly typed date from today's yyyyMMdd. One or two digits supply the day, three
    ''' or four supply month and day, five or six supply the last year digits plus month and day,
    ''' seven take only the first year digit from today, and eight are used as is. "5" becomes day
    ''' 05 of the current month, and "1231" becomes 12/31 of the current year. Empty input returns
    ''' today; a result that is not a valid date returns "".
    ''' </summary>
    Public Function fcCheckDate(ByVal strValue As String) As String
        Dim strData As String
        Dim strDate As String
        Dim intDate As Integer

        strData = strValue.Replace("/", "")
        strDate = Format(Now, "yyyyMMdd")

        If strData = "" Then Return Format(Now, "yyyy/MM/dd")

        Select Case Len(strData)
            Case 1, 2
                intDate = CInt(strDate.Substring(0, 6)) * 100 + CInt(strData)
            Case 3, 4
                intDate = CInt(strDate.Substring(0, 4)) * 10000 + CInt(strData)
            Case 5, 6
                intDate = CInt(strDate.Substring(0, 2)) * 1000000 + CInt(strData)
            Case 7
                intDate = CInt(strDate.Substring(0, 1)) * 10000000 + CInt(strData)
            Case 8
                intDate = CInt(strData)
        End Select

        ' The number is formatted as ####/##/## and tested with IsDate, so impossible values such
        ' as month 13 are rejected rather than corrected.
        If IsDate(Format(intDate, "####/##/##")) Then
            Return Format(intDate, "####/##/##")
        Else
            Return ""
        End If

    End Function
#End Region

#Region "Datatable 準備"
    ''' <summary>
    ''' Defines the columns of gdtbMain, the one-row-per-hinban working table. Columns.Add throws on
    ''' an existing name, so this must run only once; fncInitDB calls it during start-up. OUKIN and
    ''' OUKINS hold the current prices, UKINS the entered new price, UKIN the value derived from it
    ''' by FncTAX_Comp, and LINE the 1-based grid row.
    ''' </summary>
    Private Sub subMainDataTable_Set()
        gdtbMain.Clear()
        gdtbMain.Columns.Add("MAKER", GetType(Integer))
        gdtbMain.Columns.Add("MNAME", GetType(String))
        gdtbMain.Columns.Add("HINBAN", GetType(String))
        gdtbMain.Columns.Add("HNAME", GetType(String))
        gdtbMain.Columns.Add("BUMON", GetType(Integer))
        gdtbMain.Columns.Add("UKIN", GetType(Integer))
        gdtbMain.Columns.Add("UKINS", GetType(Integer))
        gdtbMain.Columns.Add("OUKIN", GetType(Integer))
        gdtbMain.Columns.Add("OUKINS", GetType(Integer))
        gdtbMain.Columns.Add("KUBN", GetType(Integer))
        gdtbMain.Columns.Add("SAGAKU", GetType(Integer))
        gdtbMain.Columns.Add("LINE", GetType(Integer))

        gdtbMain.Columns("MAKER").DefaultValue = 0
        gdtbMain.Columns("MNAME").DefaultValue = ""
        gdtbMain.Columns("HINBAN").DefaultValue = 0
        gdtbMain.Columns("HNAME").DefaultValue = 0
        gdtbMain.Columns("BUMON").DefaultValue = 0
        gdtbMain.Columns("UKIN").DefaultValue = 0
        gdtbMain.Columns("UKINS").DefaultValue = 0
        gdtbMain.Columns("OUKIN").DefaultValue = 0
        gdtbMain.Columns("OUKINS").DefaultValue = 0
        gdtbMain.Columns("KUBN").DefaultValue = 0
        gdtbMain.Columns("SAGAKU").DefaultValue = 0
        gdtbMain.Columns("LINE").DefaultValue = 0


        ' SYORI_CD receives gintKakuDO_CD or gintKakuUP_CD depending on the sign of SAGAKU.
        ' Fnc差分_処理 later routes rows by this code.
        gdtbMain.Columns.Add("SYORI_CD", GetType(Integer))
        gdtbMain.Columns("SYORI_CD").DefaultValue = 0

    End Sub

    ''' <summary>
    ''' Defines gdtbBaihen, the one-row-per-store-product table built by Fnc対象商品_Get. fncInitDB
    ''' clones it into gdtbBaihenIDO and gdtbBaihenSIR right afterwards, so these columns must be
    ''' complete before those clones are taken; ImportRow between the tables relies on the shared
    ''' schema.
    ''' </summary>
    Private Sub subBaihenDataTable_Set()
        gdtbBaihen.Clear()
        gdtbBaihen.Columns.Add("TENPO", GetType(Integer))
        gdtbBaihen.Columns.Add("SYOHN", GetType(Long))
        gdtbBaihen.Columns.Add("UKIN", GetType(Decimal))
        gdtbBaihen.Columns.Add("UKINS", GetType(Decimal))
        gdtbBaihen.Columns.Add("OUKIN", GetType(Decimal))
        gdtbBaihen.Columns.Add("OUKINS", GetType(Decimal))
        gdtbBaihen.Columns.Add("ZKOSU", GetType(Decimal))
        gdtbBaihen.Columns.Add("UKEI", GetType(Decimal))
        gdtbBaihen.Columns.Add("UKEIS", GetType(Decimal))
        gdtbBaihen.Columns.Add("OUKEI", GetType(Decimal))
        gdtbBaihen.Columns.Add("OUKEIS", GetType(Decimal))
        gdtbBaihen.Columns.Add("SAGAKU", GetType(Decimal))

        gdtbBaihen.Columns("TENPO").DefaultValue = 0
        gdtbBaihen.Columns("SYOHN").DefaultValue = 0
        gdtbBaihen.Columns("UKIN").DefaultValue = 0
        gdtbBaihen.Columns("UKINS").DefaultValue = 0
        gdtbBaihen.Columns("OUKIN").DefaultValue = 0
        gdtbBaihen.Columns("OUKINS").DefaultValue = 0
        gdtbBaihen.Columns("ZKOSU").DefaultValue = 0
        gdtbBaihen.Columns("UKEI").DefaultValue = 0
        gdtbBaihen.Columns("UKEIS").DefaultValue = 0
        gdtbBaihen.Columns("OUKEI").DefaultValue = 0
        gdtbBaihen.Columns("OUKEIS").DefaultValue = 0
        gdtbBaihen.Columns("SAGAKU").DefaultValue = 0

        gdtbBaihen.Columns.Add("SYORI_CD", GetType(Integer))
        gdtbBaihen.Columns("SYORI_CD").DefaultValue = 0
        gdtbBaihen.Columns.Add("KUBN", GetType(Integer))
        gdtbBaihen.Columns("KUBN").DefaultValue = 0
        ' SEQ, PR_SEQ and GYO stay 0 until Fnc振替_前処理 numbers the rows into vouchers and lines.
        gdtbBaihen.Columns.Add("SEQ", GetType(Integer))
        gdtbBaihen.Columns("SEQ").DefaultValue = 0
        gdtbBaihen.Columns.Add("PR_SEQ", GetType(Integer))
        gdtbBaihen.Columns("PR_SEQ").DefaultValue = 0

        gdtbBaihen.Columns.Add("GYO", GetType(Integer))
        gdtbBaihen.Columns("GYO").DefaultValue = 0
        gdtbBaihen.Columns.Add("SIIRE", GetType(Integer))
        gdtbBaihen.Columns("SIIRE").DefaultValue = 0
        gdtbBaihen.Columns.Add("MAKER", GetType(Integer))
        gdtbBaihen.Columns("MAKER").DefaultValue = 0
        gdtbBaihen.Columns.Add("BUMON", GetType(Integer))
        gdtbBaihen.Columns("BUMON").DefaultValue = 0
        gdtbBaihen.Columns.Add("ITAK", GetType(Integer))
        gdtbBaihen.Columns("ITAK").DefaultValue = 0
        gdtbBaihen.Columns.Add("TAXKUBN", GetType(Integer))
        gdtbBaihen.Columns("TAXKUBN").DefaultValue = 0
        gdtbBaihen.Columns.Add("HINBAN", GetType(String))
        gdtbBaihen.Columns("HINBAN").DefaultValue = 0
        gdtbBaihen.Columns.Add("COLONO", GetType(Integer))
        gdtbBaihen.Columns("COLONO").DefaultValue = 0
        gdtbBaihen.Columns.Add("SIZENO", GetType(Integer))
        gdtbBaihen.Columns("SIZENO").DefaultValue = 0
        gdtbBaihen.Columns.Add("KISETU", GetType(Integer))
        gdtbBaihen.Columns("KISETU").DefaultValue = 0
        gdtbBaihen.Columns.Add("COLOR", GetType(String))
        gdtbBaihen.Columns("COLOR").DefaultValue = 0
        gdtbBaihen.Columns.Add("SSIZE", GetType(String))
        gdtbBaihen.Columns("SSIZE").DefaultValue = 0
    End Sub
#End Region

#Region "　対象品番取得"
    ''' <summary>
    ''' Rebuilds gdtbMain from the grid, one row per usable line. A line is skipped when its delete
    ''' box is checked or when maker is 0, hinban is blank or SAGAKU is 0. A SAGAKU of -100 gives
    ''' KUBN 11 with the down code, and +100 gives KUBN 12 with the up code.
    ''' </summary>
    Private Function Fnc対象品番_Get() As Boolean
        Fnc対象品番_Get = True
        Dim intMRow As Integer
        Dim wNEW_UKINS As Decimal
        Dim p_dr_b As DataRow

        gdtbMain.Clear()

        For intMRow = 0 To Me.MrsMeisai.RowCount - 1

            ' CType of an unset cell gives False, so rows whose delete box was never touched count
            ' as not deleted.
            If CType(Me.MrsMeisai.Rows(intMRow).Cells("chkDelete").Value, Boolean) = True Then
                Continue For
            End If

            If CType(MrsMeisai.Rows(intMRow).Cells("MAKER").Value, Integer) <> 0 AndAlso _
               Trim(CType(MrsMeisai.Rows(intMRow).Cells("HINBAN").Value, String)) <> "" AndAlso _
               CType(MrsMeisai.Rows(intMRow).Cells("SAGAKU").Value, Decimal) <> 0 Then
            Else
                Continue For
            End If

            p_dr_b = gdtbMain.NewRow()

            p_dr_b("MAKER") = CType(MrsMeisai.Rows(intMRow).Cells("MAKER").Value, Integer)
            p_dr_b("MNAME") = CType(MrsMeisai.Rows(intMRow).Cells("MAKER_NM").Value, String)
            p_dr_b("HINBAN") = Trim(CStr(MrsMeisai.Rows(intMRow).Cells("HINBAN").Value))
            p_dr_b("HNAME") = Trim(CStr(MrsMeisai.Rows(intMRow).Cells("HINBAN_NM").Value))
            p_dr_b("BUMON") = CType(MrsMeisai.Rows(intMRow).Cells("BUMON").Value, Integer)
            p_dr_b("OUKIN") = CType(MrsMeisai.Rows(intMRow).Cells("UKIN").Value, Decimal)
            p_dr_b("OUKINS") = CType(MrsMeisai.Rows(intMRow).Cells("UKINS").Value, Decimal)

            wNEW_UKINS = CType(MrsMeisai.Rows(intMRow).Cells("NEW_UKINS").Value, Decimal)
            ' The derived UKIN comes from the entered price through FncTAX_Comp with blnTAX False,
            ' using the row's department and today's date as a yyyyMMdd integer.
            p_dr_b("UKIN") = FncTAX_Comp(wNEW_UKINS, False, CType(MrsMeisai.Rows(intMRow).Cells("BUMON").Value, Integer), 1, CInt(Format(Now, "yyyyMMdd")))

            p_dr_b("UKINS") = CType(MrsMeisai.Rows(intMRow).Cells("NEW_UKINS").Value, Decimal)

            If CType(MrsMeisai.Rows(intMRow).Cells("SAGAKU").Value, Decimal) < 0 Then
                p_dr_b("KUBN") = F検索
                p_dr_b("SYORI_CD") = gintKakuDO_CD
            Else
                p_dr_b("KUBN") = F実行
                p_dr_b("SYORI_CD") = gintKakuUP_CD
            End If

            p_dr_b("SAGAKU") = CType(MrsMeisai.Rows(intMRow).Cells("SAGAKU").Value, Decimal)

            ' The 1-based grid position is kept because gdtbMain is later re-sorted;
            ' sub品番売変_LogOut sorts by LINE to log the rows in grid order.
            p_dr_b("LINE") = intMRow + 1


            gdtbMain.Rows.Add(p_dr_b)

            p_dr_b = Nothing


        Next
    End Function
    ''' <summary>
    ''' Converts an amount using the department's tax number. It resets the department object and
    ''' looks up the department for the current company; an unknown department falls back to tax
    ''' number 1. blnTAX chooses the direction of the conversion in FncTaxSyori.
    ''' </summary>
    Private Function FncTAX_Comp(ByVal decSou As Decimal, ByVal blnTAX As Boolean, _
                            ByVal intBUMON As Integer, ByVal intTAXKUBN As Integer, _
                            ByVal intDATE As Integer) As Decimal

        Dim intTAXNO As Integer

        gobj共通TAX.mintInKeta = 0

        With gobjBumon
            .sub部門_Clear_All()

            .mudtBUMON(0).mintKAISYA = gintIni会社
            .mudtBUMON(0).mintCD = intBUMON

            If .fnc部門_get() Then
                intTAXNO = .mudtBUMON(0).mintTAXNO
                If intTAXKUBN = 9 Then intTAXKUBN = .mudtBUMON(0).mintSIRTAX
            Else
                intTAXNO = 1
            End If

        End With

        If blnTAX = True Then
            FncTAX_Comp = FncTaxSyori(intDATE, intTAXNO, 1, gint割引端数処理, True, decSou)
        Else
            FncTAX_Comp = FncTaxSyori(intDATE, intTAXNO, 1, gint割引端数処理, False, decSou)
        End If
    End Function
    ''' <summary>
    ''' Applies the tax master to an amount and returns it unchanged when the kind is 2 or the tax
    ''' number is not found. The rate is RITU1 when ZDATE is 0 or later than intDate, otherwise
    ''' RITU2, so ZDATE is the day from which RITU2 applies. blnIN True runs subTAXIN and returns
    ''' the in-amount; False runs subTAXOut and returns the out-amount, with intHasu as the rounding
    ''' type.
    ''' </summary>
    Private Function FncTaxSyori(ByVal intDate As Integer, ByVal intTaxNo As Integer, ByVal intTaxKubn As Integer, _
                                 ByVal intHasu As Integer, ByVal blnIN As Boolean, _
                                 ByVal decSouData As Decimal) As Decimal
        Dim decTAX As Decimal

        FncTaxSyori = decSouData

        If intTaxKubn = 2 Then Exit Function

        With gobjTaxMf
            .mintKAISYA = gintIni会社
            .mintCD = intTaxNo
            If .fncTAXMF_Check = True Then
                If .mintZDATE = 0 Or .mintZDATE > intDate Then
                    decTAX = .mdecRITU1
                Else
                    decTAX = .mdecRITU2
                End If
                If blnIN = True Then
                    With gobj共通TAX
                        .mdecTAXOutData = decSouData
                        .mintInType = intHasu
                        .mintTAX = decTAX
                        .subTAXIN()
                    End With
                    FncTaxSyori = gobj共通TAX.mdecTAXInData
                Else
                    With gobj共通TAX
                        .mdecTAXInData = decSouData
                        .mintInType = intHasu
                        .mintTAX = decTAX
                        .subTAXOut()
                    End With
                    FncTaxSyori = gobj共通TAX.mdecTAXOutData
                End If
            End If
        End With
    End Function
#End Region
#Region " 対象品番データ取得"
    ''' <summary>
    ''' Expands every gdtbMain row into one gdtbBaihen row per product that Fnc品番より商品取得 returns for
    ''' the maker and hinban. Each product row gets the hinban's new and old prices plus its own
    ''' store, code, stock and attributes. The result is False when any hinban lookup fails, but the
    ''' remaining hinbans are still expanded.
    ''' </summary>
    Private Function Fnc対象商品_Get() As Boolean
        Dim blnRtnCn As Boolean = True
        Dim intRwn As Integer
        Dim intRwn2 As Integer

        Dim dtbSyohin As New DataTable
        Dim dtb_Dr As DataRow
        Dim dtb_Dr_b As DataRow

        gdtbBaihen.Clear()

        With gobjSYOHN


            .mintKaisya = gintIni会社

            For intRwn = 0 To gdtbMain.Rows.Count - 1

                dtb_Dr_b = gdtbMain.Rows(intRwn)


                .mintMaker = CInt(dtb_Dr_b("MAKER"))
                .mstrHINBAN = CStr(dtb_Dr_b("HINBAN"))

                If .Fnc品番より商品取得(dtbSyohin) Then
                    For intRwn2 = 0 To dtbSyohin.Rows.Count - 1
                        dtb_Dr = dtbSyohin.Rows(intRwn2)

                        With gdtbBaihen
                            dtb_Dr_b = gdtbBaihen.NewRow
                            dtb_Dr_b("TENPO") = CInt(dtb_Dr("TENPO"))
                            dtb_Dr_b("SYOHN") = CLng(dtb_Dr("CD"))
                            ' The Decimal prices pass through CInt here, so fractional amounts are
                            ' rounded to whole numbers before storing.
                            dtb_Dr_b("UKIN") = CInt(gdtbMain.Rows(intRwn)("UKIN"))
                            dtb_Dr_b("UKINS") = CInt(gdtbMain.Rows(intRwn)("UKINS"))
                            dtb_Dr_b("OUKIN") = CInt(gdtbMain.Rows(intRwn)("OUKIN"))
                            dtb_Dr_b("OUKINS") = CInt(gdtbMain.Rows(intRwn)("OUKINS"))

                            dtb_Dr_b("UKIN") = CInt(gdtbMain.Rows(intRwn)("UKIN"))
                            dtb_Dr_b("ZKOSU") = CInt(dtb_Dr("ZKOSU"))
                            ' Price difference times stock: new 1100, old 1000 and 3 in stock give
                            ' 300. A decrease gives a negative total, which SubIdoT_Date_Set later
                            ' negates for KUBN 11.
                            dtb_Dr_b("UKEI") = (CInt(gdtbMain.Rows(intRwn)("UKIN")) - CInt(gdtbMain.Rows(intRwn)("OUKIN"))) * CInt(dtb_Dr("ZKOSU"))
                            dtb_Dr_b("UKEIS") = (CInt(gdtbMain.Rows(intRwn)("UKINS")) - CInt(gdtbMain.Rows(intRwn)("OUKINS"))) * CInt(dtb_Dr("ZKOSU"))
                            dtb_Dr_b("SAGAKU") = CInt(gdtbMain.Rows(intRwn)("SAGAKU"))
                            dtb_Dr_b("KUBN") = CInt(gdtbMain.Rows(intRwn)("KUBN"))
                            dtb_Dr_b("SYORI_CD") = CInt(gdtbMain.Rows(intRwn)("SYORI_CD"))
                            dtb_Dr_b("SIIRE") = CInt(dtb_Dr("SIIRE"))
                            dtb_Dr_b("MAKER") = CInt(dtb_Dr("MAKER"))
                            dtb_Dr_b("BUMON") = CInt(dtb_Dr("BUMON"))
                            dtb_Dr_b("ITAK") = CInt(dtb_Dr("ITAK"))
                            dtb_Dr_b("TAXKUBN") = CInt(dtb_Dr("SIRTAX"))

                            dtb_Dr_b("HINBAN") = CStr(gdtbMain.Rows(intRwn)("HINBAN"))
                            dtb_Dr_b("COLONO") = CInt(dtb_Dr("COLONO"))
                            dtb_Dr_b("SIZENO") = CInt(dtb_Dr("SIZENO"))
                            dtb_Dr_b("KISETU") = CInt(dtb_Dr("KISETU"))
                            dtb_Dr_b("COLOR") = CStr(dtb_Dr("COLOR"))
                            dtb_Dr_b("SSIZE") = CStr(dtb_Dr("SSIZE"))


                            '商品配列に追加
                            gdtbBaihen.Rows.Add(dtb_Dr_b)
                        End With
                        dtb_Dr_b = Nothing

                    Next
                Else
                    blnRtnCn = False
                End If
            Next
        End With

        Return blnRtnCn

    End Function
#End Region


#Region "　処理区分設定処理"
    ''' <summary>
    ''' Counts the grid lines that Fnc対象品番_Get would accept, using the same skip rules, and starts
    ''' the update only when at least one exists. Otherwise it shows "登録データがありません。" and returns
    ''' False.
    ''' </summary>
    Private Function Fnc実行処理() As Boolean
        Dim intMRow As Integer
        Dim Kensu_Chk As Integer

        Kensu_Chk = 0

        For intMRow = 0 To Me.MrsMeisai.RowCount - 1

            If CType(Me.MrsMeisai.Rows(intMRow).Cells("chkDelete").Value, Boolean) = True Then
                Continue For
            End If


            If CType(MrsMeisai.Rows(intMRow).Cells("MAKER").Value, Integer) <> 0 AndAlso _
               Trim(CType(MrsMeisai.Rows(intMRow).Cells("HINBAN").Value, String)) <> "" AndAlso _
               CType(MrsMeisai.Rows(intMRow).Cells("SAGAKU").Value, Decimal) <> 0 Then
            Else
                Continue For
            End If

            Kensu_Chk = Kensu_Chk + 1

        Next

        If Kensu_Chk > 0 Then
            Fnc実行処理 = Fnc実行処理_Go()
        Else
            CntFP.mcntFPstrMsg = "登録データがありません。"
            CntFP.cntsubFP_Disp(F表示)
            Fnc実行処理 = False
        End If

    End Function

    ''' <summary>
    ''' Runs the price change in five stages, each advancing the progress bar and guarding the next
    ''' through the running result. The stages are: collect hinbans, expand to store products,
    ''' number vouchers, write movement records, update products. The last two run inside one
    ''' transaction that is committed only if every stage succeeded; otherwise it is rolled back and
    ''' a failure message is shown.
    ''' </summary>
    Private Function Fnc実行処理_Go() As Boolean

        Fnc実行処理_Go = True

        ' Progress value 0 is the maximum (5 stages) and value 1 the current stage, shown by
        ' display mode 6.
        CntFP.mcntFPintPbar(0) = 5
        CntFP.mcntFPintPbar(1) = 0
        CntFP.cntsubFP_Disp(F印字)
        Me.CntFP.Refresh()

        ' Both working tables are emptied first, so a previous run's rows cannot leak into this
        ' one.
        gdtbMain.Clear()
        gdtbBaihen.Clear()

        CntFP.mcntFPstrMsg = "売価変更対象品番取得中です。"
        CntFP.cntsubFP_Disp(F表示)
        Me.CntFP.Refresh()

        Fnc実行処理_Go = Fnc対象品番_Get()

        If Fnc実行処理_Go Then

            CntFP.mcntFPintPbar(1) = 1
            CntFP.cntsubFP_Disp(F印字)

            CntFP.mcntFPstrMsg = "売価変更対象商品取得中です。"
            CntFP.cntsubFP_Disp(F表示)
            Me.CntFP.Refresh()


            ' Sorting by KUBN, MAKER and HINBAN groups all decreases (11) before all increases
            ' (12). Rows are copied in view order into a clone, and the global then points at the
            ' sorted clone, which keeps the same columns.
            Dim objView As DataView = gdtbMain.DefaultView
            Dim gdtbMain_work As DataTable = gdtbMain.Clone()
            Dim sortExpr As String = " KUBN , MAKER , HINBAN "

            ' ソート順を設定 （補足：複数の場合 "typecd DESC, typenm ASC"のように指定する）
            objView.Sort = sortExpr

            'すでにメモリ上にはソート順のロジックができているので、それを利用してvirtualTblにソートされたデータを作成する.

            Dim objView_Work As DataRowView
            For Each objView_Work In objView
                gdtbMain_work.ImportRow(objView_Work.Row)
            Next

            gdtbMain.Clear()            ' 一旦削除

            gdtbMain = gdtbMain_work       ' ソート済みデータを移し変える.

            Fnc実行処理_Go = Fnc対象商品_Get()

        End If

        If Fnc実行処理_Go Then

            CntFP.mcntFPintPbar(1) = 2
            CntFP.cntsubFP_Disp(F印字)

            CntFP.mcntFPstrMsg = "振替前処理中です。"
            CntFP.cntsubFP_Disp(F表示)
            Me.CntFP.Refresh()

            ' Sorting by KUBN and TENPO makes rows of the same direction and store contiguous.
            ' Fnc振替_前処理 depends on this, because it starts a new voucher whenever either value
            ' changes.
            Dim objView2 As DataView = gdtbBaihen.DefaultView
            Dim gdtbBaihen_work As DataTable = gdtbBaihen.Clone()
            Dim sortExpr2 As String = " KUBN , " & " TENPO "


            ' ソート順を設定 （補足：複数の場合 "typecd DESC, typenm ASC"のように指定する）
            objView2.Sort = sortExpr2

            'すでにメモリ上にはソート順のロジックができているので、それを利用してvirtualTblにソートされたデータを作成する.

            Dim objView_Work2 As DataRowView
            For Each objView_Work2 In objView2
                gdtbBaihen_work.ImportRow(objView_Work2.Row)
            Next

            gdtbBaihen.Clear()          ' 一旦削除
            gdtbBaihen = gdtbBaihen_work ' ソート済みデータを移し変える.


            Fnc実行処理_Go = Fnc振替_前処理()

        End If

        ' Both helpers are initialised and the transaction begun even when an earlier stage
        ' failed; in that case the later stages are skipped and the transaction is rolled back.
        gobjIDOT.Sub初期設定()
        gobjSITZ.Sub初期設定()
        ' Voucher numbers were already taken in Fnc振替_前処理, before this transaction started.
        mtrnOracle = gobjCommDB.mcnnMate.BeginTransaction

        If Fnc実行処理_Go Then
            CntFP.mcntFPintPbar(1) = 3
            CntFP.cntsubFP_Disp(F印字)

            CntFP.mcntFPstrMsg = "振替処理中です。"
            CntFP.cntsubFP_Disp(F表示)
            Me.CntFP.Refresh()

            Fnc実行処理_Go = Fnc差分_処理()
        End If

        If Fnc実行処理_Go Then
            CntFP.mcntFPintPbar(1) = 4
            CntFP.cntsubFP_Disp(F印字)

            CntFP.mcntFPstrMsg = "振替処理中です。"
            CntFP.cntsubFP_Disp(F表示)
            Me.CntFP.Refresh()

            Fnc実行処理_Go = Fnc商品_実行処理()
        End If

        If Fnc実行処理_Go Then
            CntFP.mcntFPintPbar(1) = 5
            CntFP.cntsubFP_Disp(F印字)

            CntFP.mcntFPstrMsg = "後処理中です。"
            CntFP.cntsubFP_Disp(F表示)
            Me.CntFP.Refresh()

            ' Committed before logging, so the log describes changes that are already stored.
            mtrnOracle.Commit()

            Call sub品番売変_LogOut()


        Else
            ' A rollback undoes every movement record and product update of this run; the grid is
            ' kept for another attempt.
            mtrnOracle.Rollback()

            MsgBox("売価変更は失敗しました。" & vbCrLf & vbCrLf & _
                   "この画面すべての実行は行われませんでした。" & vbCrLf & vbCrLf)
        End If

        CntFP.mcntFPintPbar(0) = 0
        CntFP.cntsubFP_Disp(F印字)
        CntFP.mcntFPstrMsg = ""

        CntFP.cntsubFP_Disp(F表示)
        Me.CntFP.Refresh()

    End Function
    ''' <summary>
    ''' Re-sorts gdtbMain by LINE back into grid order and writes one log line per changed hinban
    ''' through psbログ出力. Each line carries the program id, grid row, maker, hinban, old price and
    ''' new price, for example ",行 :3,Maker :120,Hinban :AB1,旧売価 :1000,新売価 :1100" after the program
    ''' id.
    ''' </summary>
    Private Sub sub品番売変_LogOut()
        Dim i As Integer
        Dim p_dr As DataRow

        Dim objView As DataView = gdtbMain.DefaultView
        Dim gdtbMain_work As DataTable = gdtbMain.Clone()
        Dim sortExpr As String = " LINE "

        ' ソート順を設定 （補足：複数の場合 "typecd DESC, typenm ASC"のように指定する）
        objView.Sort = sortExpr

        'すでにメモリ上にはソート順のロジックができているので、それを利用してvirtualTblにソートされたデータを作成する.

        Dim objView_Work As DataRowView
        For Each objView_Work In objView
            gdtbMain_work.ImportRow(objView_Work.Row)
        Next

        gdtbMain.Clear()            ' 一旦削除

        gdtbMain = gdtbMain_work       ' ソート済みデータを移し変える.

        For i = 0 To gdtbMain.Rows.Count - 1
            p_dr = gdtbMain.Rows(i)

            ''＊＊＊作業ログ記録（開始）＊＊＊
            With gobjCommDB

                .psbログ出力(gstrPGMID & _
                             ",行 :" & CInt(p_dr("LINE")) & _
                             ",Maker :" & CInt(p_dr("MAKER")) & _
                             ",Hinban :" & CStr(p_dr("HINBAN")) & _
                             ",旧売価 :" & CInt(p_dr("OUKINS")) & _
                             ",新売価 :" & CInt(p_dr("UKINS")) _
                              )


            End With

        Next
    End Sub
    ''' <summary>
    ''' Numbers gdtbBaihen rows, sorted by KUBN then TENPO, into vouchers. A new SEQ, and a new
    ''' PR_SEQ when 履歴実行 is 1, is fetched each time KUBN or store changes, and GYO restarts at 1.
    ''' Rows (11, store 1), (11, 1), (11, 2), (12, 1) get SEQ a with GYO 1 and 2, then b with GYO 1,
    ''' then c with GYO 1. The first row always opens a voucher because KUBN is never 0.
    ''' </summary>
    Private Function Fnc振替_前処理() As Boolean
        Fnc振替_前処理 = True

        Dim intRow As Integer
        Dim intSyorikbn As Integer
        Dim int_SEQ As Integer
        Dim int_PRSEQ As Integer
        Dim int_GYO As Integer

        Dim int_Bfr_Tenpo As Integer = 0
        Dim int_Tenpo As Integer

        Dim intBefore_Kubn As Integer = 0
        Dim p_dr_b As DataRow


        For intRow = 0 To gdtbBaihen.Rows.Count - 1
            p_dr_b = gdtbBaihen.Rows(intRow)

            intSyorikbn = CInt(p_dr_b("KUBN"))
            int_Tenpo = CInt(p_dr_b("TENPO"))

            ' Because the comparison uses both KUBN and store, a store that has both increases and
            ' decreases gets two separate vouchers.
            If intSyorikbn <> intBefore_Kubn Or int_Tenpo <> int_Bfr_Tenpo Then

                int_GYO = 0

                gobjCommDB.pfcGetIdotzSEQ_999()
                int_SEQ = gobjCommDB.mintIdotzSEQ_999

                ' When 履歴実行 is not 1 no PR_SEQ is fetched and the rows receive 0, or the value of
                ' an earlier voucher within this loop.
                If gintIni履歴実行 = 1 Then
                    gobjCommDB.pfcGetIdotzSEQ_888()
                    int_PRSEQ = gobjCommDB.mintIdotzSEQ_888
                End If
            End If
            ' GYO counts lines inside the current voucher; SubIdoT_Date_Set treats GYO 1 as the
            ' start of a new voucher.
            int_GYO = int_GYO + 1

            p_dr_b("SEQ") = int_SEQ

            p_dr_b("PR_SEQ") = int_PRSEQ

            p_dr_b("GYO") = int_GYO

            intBefore_Kubn = intSyorikbn
            int_Bfr_Tenpo = int_Tenpo
        Next


    End Function

    ''' <summary>
    ''' Routes gdtbBaihen rows by SYORI_CD: 0 is not routed anywhere, 91 goes to gdtbBaihenSIR and
    ''' every other code goes to gdtbBaihenIDO. The IDO rows are sorted by SEQ and GYO so each
    ''' voucher's lines are contiguous and in line order, then passed to Fnc振替_実行処理, whose result
    ''' this function returns.
    ''' </summary>
    Private Function Fnc差分_処理() As Boolean


        Fnc差分_処理 = True

        gdtbBaihenIDO.Clear()
        gdtbBaihenSIR.Clear()

        Dim objView As DataView
        Dim gdtbBaihen_work As DataTable
        Dim sortExpr As String

        Dim rw As Integer
        Dim p_dr As DataRow

        Dim intKubn As Integer

        For rw = 0 To gdtbBaihen.Rows.Count - 1

            p_dr = gdtbBaihen.Rows(rw)

            intKubn = CInt(p_dr("SYORI_CD"))

            Select Case intKubn
                ' SYORI_CD 0 occurs when the setting read in fncInitDB was not found, because
                ' gintKakuDO_CD and gintKakuUP_CD then stay 0; such rows produce no movement
                ' record.
                Case 0
                Case 91
                    gdtbBaihenSIR.ImportRow(p_dr)
                Case Else
                    gdtbBaihenIDO.ImportRow(p_dr)
            End Select

        Next

        objView = gdtbBaihenIDO.DefaultView
        gdtbBaihen_work = gdtbBaihenIDO.Clone()
        sortExpr = " SEQ , GYO "

        ' ソート順を設定 （補足：複数の場合 "typecd DESC, typenm ASC"のように指定する）
        objView.Sort = sortExpr

        'すでにメモリ上にはソート順のロジックができているので、それを利用してvirtualTblにソートされたデータを作成する.

        Dim objView_Work As DataRowView
        For Each objView_Work In objView
            gdtbBaihen_work.ImportRow(objView_Work.Row)
        Next

        gdtbBaihenIDO.Clear()            ' 一旦削除

        ' The global now refers to the sorted clone, which is what Fnc振替_実行処理 reads.
        gdtbBaihenIDO = gdtbBaihen_work       ' ソート済みデータを移し変える.


        If Fnc振替_実行処理() Then
            Exit Function
        Else
            Fnc差分_処理 = False
            Exit Function
        End If

    End Function
    ''' <summary>
    ''' Updates every gdtbBaihen row's product in its store to the new prices under the shared
    ''' transaction. Then it runs the send-file step and writes a price-history row stamped with
    ''' mode 2, today's date and time, terminal, operator and program id. It stops at the first
    ''' failure and returns False so the caller rolls back. Rows with SYORI_CD 0, left out of the
    ''' movement records, are still updated here.
    ''' </summary>
    Private Function Fnc商品_実行処理() As Boolean
        Dim intMRow As Integer
        Dim p_dr As DataRow

        Dim Tenpo As Integer
        Dim Syohn As Long
        Dim Ukin As Decimal
        Dim UKINS As Decimal
        Dim str_sql As String


        Fnc商品_実行処理 = True

        ' Both product objects must use the transaction begun in Fnc実行処理_Go, or their writes would
        ' not be part of the commit or rollback.
        gobjSYOHN.mtrnOracle = Me.mtrnOracle

        gobjSYOHNPR.mtrnOracle = Me.mtrnOracle

        With gobjSYOHN

            For intMRow = 0 To gdtbBaihen.Rows.Count - 1

                p_dr = gdtbBaihen.Rows(intMRow)

                Tenpo = CInt(p_dr("TENPO"))
                Syohn = CLng(p_dr("SYOHN"))
                Ukin = CInt(p_dr("UKIN"))
                UKINS = CInt(p_dr("UKINS"))

                .mintKaisya = gintIni会社
                .mintTenpo = Tenpo
                .mlngCd = Syohn

                If .Fnc品番売変_商品更新(UKINS, Ukin, gintIni端末, gstrPGMID) = False Then
                    Fnc商品_実行処理 = False
                    Exit Function

                Else
                    ' The product buffer is reset and keyed to the same store and product before
                    ' the send-file step, which reads mudtSYOHN(0).
                    .sub商品_Clear_All()

                    .mudtSYOHN(0).mintKAISYA = gintIni会社
                    .mudtSYOHN(0).mintTENPO = Tenpo
                    .mudtSYOHN(0).mlngCD = Syohn

                    If .Fnc送信商品ファイル処理(1) Then

                        With gobjSYOHNPR
                            .mintKAISYA = gintIni会社
                            .mintTENPO = Tenpo
                            .mlngCD = Syohn
                            .mintPR_MODE = 2
                            .mintPR_DATE = CInt(Format(Now, "yyyyMMdd"))
                            .mintPR_TIME = CInt(Format(Now, "HHmmss"))
                            .mintPR_TNMTNO = gintIni端末
                            .mlngPR_TANTO = glngIni担当者
                            .mstrPR_PGMID = gstrPGMID

                            str_sql = ""
                            ' The history SQL is built by gobjSYOHNPR from the fields set just
                            ' above and then run on the same transaction.
                            gobjSYOHNPR.subSYOHN_To_SYOHNPR_SQL(str_sql)

                            If .FncSQL_write_Exec_No(str_sql) Then

                            Else
                                Fnc商品_実行処理 = False
                                Exit Function

                            End If
                        End With
                    Else
                        Fnc商品_実行処理 = False
                        Exit Function

                    End If

                End If
            Next
        End With
    End Function

    ''' <summary>
    ''' Groups gdtbBaihenIDO rows (sorted by SEQ, GYO) into vouchers in gobjIDOT and inserts each
    ''' voucher when the next SEQ begins, then inserts the last one after the loop. With SEQs 501,
    ''' 501, 502 the first two lines are collected, 501 is inserted when 502 appears, and 502 is
    ''' inserted at the end. An empty table inserts nothing and returns True. SEQ 0 serves as the
    ''' "no voucher yet" mark.
    ''' </summary>
    Private Function Fnc振替_実行処理() As Boolean
        Dim intRow As Integer
        Dim int_SEQ_bfr As Integer
        Dim int_SEQ As Integer
        Dim p_dr As DataRow

        Fnc振替_実行処理 = True

        ' Company, program id, operator, terminal and the shared transaction are set once, because
        ' they are the same for every voucher of the run.
        With gobjIDOT
            .mtrnOracle = mtrnOracle
            .mintKaisya = gintIni会社
            .mstrPGMID = gstrPGMID
            .mlngTANTO = glngIni担当者
            .mintTNMTNO = gintIni端末
        End With

        int_SEQ_bfr = 0

        For intRow = 0 To gdtbBaihenIDO.Rows.Count - 1
            p_dr = gdtbBaihenIDO.Rows(intRow)

            int_SEQ = CInt(p_dr("SEQ"))

            If int_SEQ <> int_SEQ_bfr Then

                If int_SEQ_bfr = 0 Then

                    SubIdoT_Date_Set(p_dr)
                Else

                    If FncIDOTZ_Instrt_Go() Then
                        SubIdoT_Date_Set(p_dr)
                    Else
                        Fnc振替_実行処理 = False
                        Exit For
                    End If

                End If

            Else
                SubIdoT_Date_Set(p_dr)

            End If

            int_SEQ_bfr = int_SEQ
        Next

        If int_SEQ_bfr > 0 Then

            If FncIDOTZ_Instrt_Go() = False Then
                Fnc振替_実行処理 = False
                Exit Function

            End If
        End If

    End Function

    ''' <summary>
    ''' Adds one line to the voucher being collected in gobjIDOT. GYO 1 starts a new voucher: the
    ''' line array is emptied and the key set to today, the row's store, KUBN and SEQ, with the
    ''' voucher number equal to SEQ. Each line is stored at index GYO, so index 0 stays unused and
    ''' mintM_udt_Max equals the line count. Quantity and cost amounts are zero; only selling-price
    ''' amounts are filled.
    ''' </summary>
    Private Sub SubIdoT_Date_Set(ByVal Row As DataRow)
        Dim intMRecDB As Integer
        Dim Date_S As Integer
        Dim wSYORI_CD As Integer
        Dim intSyorikbn As Integer

        intMRecDB = CInt(Row("GYO"))
        Date_S = CInt(Format(Now, "yyyyMMdd"))

        wSYORI_CD = CInt(Row("SYORI_CD"))
        intSyorikbn = CInt(Row("KUBN"))

        With gobjIDOT

            If intMRecDB = 1 Then

                ' ReDim to -1 yields an empty array, so the following ReDim Preserve starts clean
                ' for the new voucher.
                ReDim .mudtM(-1)
                .mintM_udt_Max = 0

                .mintMoniterSEQ = CInt(Row("PR_SEQ"))

                With .mudtKey
                    .intKAISYA = gintIni会社
                    .intS_DATE = Date_S
                    .intTENPO = CInt(Row("TENPO"))
                    .intKUBN = intSyorikbn

                    .intSEQ = CInt(Row("SEQ"))
                    .intATEN = 0

                    .intDDATE = Date_S

                    .intDENP = CInt(Row("SEQ"))


                    .intNDATE = 0
                End With
            End If

            ' The array grows to the current GYO each time, which works because lines arrive in
            ' GYO order.
            ReDim Preserve .mudtM(intMRecDB)

            .mintM_udt_Max = intMRecDB

            With .mudtM(intMRecDB)

                .intMKUBN = 0
                .intGYO = intMRecDB
                .intBGYO = 1
                .lngTANTO = glngIni担当者

                .intSIIRE = CInt(Row("SIIRE"))
                .intMAKER = CInt(Row("MAKER"))
                .intBUMON = CInt(Row("BUMON"))
                .intABUMON = 0

                .lngJAN = CLng(Row("SYOHN"))

                .intITAK = CInt(Row("ITAK"))
                .intTAXKUBN = CInt(Row("TAXKUBN"))

                .decKOSU = 0
                .decDKIN = 0
                .decDKINS = 0
                .decDKEI = 0
                .decDKEIS = 0

                ' Decreases (KUBN 11) store the totals negated, so a drop from 1000 to 900 with 3
                ' in stock turns UKEIS -300 into 300. Increases (12) keep the totals as computed,
                ' so the direction is carried by KUBN rather than by the sign.
                Select Case intSyorikbn
                    Case F検索
                        .decUKIN = CInt(Row("UKIN"))
                        .decUKINS = CInt(Row("UKINS"))
                        .decUKEI = CInt(Row("UKEI")) * -1
                        .decUKEIS = CInt(Row("UKEIS")) * -1
                    Case F実行
                        .decUKIN = CInt(Row("UKIN"))
                        .decUKINS = CInt(Row("UKINS"))
                        .decUKEI = CInt(Row("UKEI"))
                        .decUKEIS = CInt(Row("UKEIS"))
                End Select

                ' The down or up code read from the settings is stored on each line as its
                ' transfer kind.
                .intFRKUBN = wSYORI_CD

                .intSKUBN = 2


                .strMEMO = "品番売価変更"

                .intZKOSIN = 0
                .intNDATE = 0
                .intchkDelete = 0
                .intDENPR = 0


                .strHINBAN = CStr(Row("HINBAN"))

                .intCOLONO = CInt(Row("COLONO"))
                .intSIZENO = CInt(Row("SIZENO"))
                .intKISETU = CInt(Row("KISETU"))
                .intKIKAKCD1 = 0
                .intKIKAKCD2 = 0
                .intKIKAKCD3 = 0
                .intKIKAKCD4 = 0
                .intKIKAKCD5 = 0
                .intKIKAKCD6 = 0
                .intHINKUBN1 = 0
                .intHINKUBN2 = 0
                .intGENKA = 0
                .intPRES = 0
                .intJAN_Out_Flag = 0
                .intJAN_In_Flag = 0
                .strCOLONAME = CStr(Row("COLOR"))
                .strSIZENAME = CStr(Row("SSIZE"))
                .intSIRTAX = 0

                ' The old product code is set to the same product code, because a price change
                ' does not replace the product.
                .lngJan_Old = CLng(Row("SYOHN"))
                .decZKOSU_Old = 0
                .decZDKEI_Old = 0
                .decZUKEI_Old = 0

                .intERR = 0
            End With
        End With
    End Sub

    ''' <summary>
    ''' Inserts the voucher collected in gobjIDOT. The 履歴実行 setting is passed as the monitor flag,
    ''' and with Option Strict Off any non-zero value counts as True.
    ''' </summary>
    Private Function FncIDOTZ_Instrt_Go() As Boolean
        FncIDOTZ_Instrt_Go = True

        With gobjIDOT
            .mblnMoniter = gintIni履歴実行

            FncIDOTZ_Instrt_Go = .FncIdotz_KAKUDOUP_Insert_Syori()

        End With

    End Function
#End Region


#Region "　初期設定処理"
    ''' <summary>
    ''' Runs the common start with the application path and copies the settings from
    ''' gobjCommDB.Xml初期設定 into globals. It returns False after a message when the common start
    ''' fails; Load then ends the process. CInt, CLng and CBool throw on non-numeric setting text,
    ''' so malformed settings stop start-up here.
    ''' </summary>
    Function fncStartMain() As Boolean

        Dim strMsg As String

        'グローバル(gstrAPL_PATH)設定
        gstrAPL_PATH = System.Windows.Forms.Application.StartupPath

        'コマンドパラメータ設定
        gobjCommDB.mstrPATH = gstrAPL_PATH

        If gobjCommDB.pfc共通開始(Nothing) = False Then
            strMsg = "プログラム開始できませんでした。強制終了いたします。"
            MessageBox.Show(strMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            Exit Function
        End If

        '------------------------
        '変数定義関連
        '------------------------

        gintIni会社 = CInt(gobjCommDB.Xml初期設定.Xml会社)
        gintIni店舗 = CInt(gobjCommDB.Xml初期設定.Xml店舗)
        gstrIni名称 = gobjCommDB.Xml初期設定.Xml名称
        gintIni端末 = CInt(gobjCommDB.Xml初期設定.Xml端末)
        gstrIni端末名称 = gobjCommDB.Xml初期設定.Xml端末名称

        glngIni担当者 = CLng(gobjCommDB.Xml初期設定.Xml担当者)
        gintInt複数起動 = CInt(gobjCommDB.Xml初期設定.Xml複数起動)
        gstrIniオラクル = gobjCommDB.Xml初期設定.Xmlオラクル
        gstrIniCSV_READ_PATH = gobjCommDB.Xml初期設定.XmlCSV_READ_PATH
        gstrIniCSV_READ_PATHLast = gobjCommDB.Xml初期設定.XmlCSV_READ_PATHLast
        gintIniCSV_READ_Last = CInt(gobjCommDB.Xml初期設定.XmlCSV_READ_Last)
        gstrIniCSV_WRITE_PATH = gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATH
        gstrIniCSV_WRITE_PATHLast = gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATHLast
        gintIniCSV_WRITE_Last = CInt(gobjCommDB.Xml初期設定.XmlCSV_WRITE_Last)
        gstrIniEXCEL_PATH = gobjCommDB.Xml初期設定.XmlEXCEL_PATH
        gstrIniPDF_PATH = gobjCommDB.Xml初期設定.XmlPDF_PATH
        gstrIniLOG_PATH = gobjCommDB.Xml初期設定.XmlLOG_PATH
        gstrIniLOG = gobjCommDB.Xml初期設定.XmlLOG
        gintIni端末Level = CInt(gobjCommDB.Xml初期設定.Xml端末Level)
        gintIni担当Level = CInt(gobjCommDB.Xml初期設定.Xml担当Level)
        gintIniメンテMode = CInt(gobjCommDB.Xml初期設定.XmlメンテMode)
        gblnIni実行chk = CBool(gobjCommDB.Xml初期設定.Xml実行チェック)
        gintIniSuperPassWord = CInt(gobjCommDB.Xml初期設定.XmlSuperPassWord)
        gintIniPrintNo = CInt(gobjCommDB.Xml初期設定.XmlPrintNo)
        gintIni検索 = CInt(gobjCommDB.Xml初期設定.Xml検索)
        gintIni処理店舗 = CInt(gobjCommDB.Xml初期設定.Xml処理店舗)
        gintIni週開始曜日 = CInt(gobjCommDB.Xml初期設定.Xml週開始曜日)
        gstrIniプリンター = gobjCommDB.Xml初期設定.Xmlプリンター
        gintIni合計検証 = CInt(gobjCommDB.Xml初期設定.Xml合計検証)
        gintIni複数実行 = CInt(gobjCommDB.Xml初期設定.Xml複数実行)
        gintIni履歴実行 = CInt(gobjCommDB.Xml初期設定.Xml履歴実行)
        gintIniMATE = CInt(gobjCommDB.Xml初期設定.XmlMATE)
        gintIni発仕分配 = CInt(gobjCommDB.Xml初期設定.Xml発仕分配)
        gintIni伝票変更Pass = CInt(gobjCommDB.Xml初期設定.Xml伝票変更Pass)
        gintIni伝票削除Pass = CInt(gobjCommDB.Xml初期設定.Xml伝票削除Pass)
        gintIni下代表示 = CInt(gobjCommDB.Xml初期設定.Xml下代表示)

        fncStartMain = True


    End Function

    ''' <summary>
    ''' Opens the connection when it is closed and returns an error message on failure or "" on
    ''' success. It hands the shared connection and common object to every helper object and the
    ''' search form, records the server date and time, reads three company settings and builds the
    ''' working tables.
    ''' </summary>
    Function fncInitDB() As String

        'DB関連初期処理
        If gobjCommDB.mcnnMate.State = ConnectionState.Closed Then
            If gobjCommDB.pfcDBOpen() = False Then
                fncInitDB = "データベースに接続できませんでした。強制終了いたします。"
                Exit Function
            End If
        End If

        ' Every helper must share this one connection, because the transaction in Fnc実行処理_Go is
        ' begun on it and only commands on the same connection can join it.
        gobjTanto.mcnnMate = gobjCommDB.mcnnMate
        gobjTenpo.mcnnMate = gobjCommDB.mcnnMate

        gobjSYOHN.mcnnMate = gobjCommDB.mcnnMate
        gobjSYOHNPR.mcnnMate = gobjCommDB.mcnnMate
        gobjMaker.mcnnMate = gobjCommDB.mcnnMate
        gobjTaxMf.mcnnMate = gobjCommDB.mcnnMate
        gobjBumon.mcnnMate = gobjCommDB.mcnnMate
        gobjHINWARI.mcnnMate = gobjCommDB.mcnnMate
        gobjIDOT.mcnnMate = gobjCommDB.mcnnMate
        gobjSITZ.mcnnMate = gobjCommDB.mcnnMate

        gFrmMs_Get.mcnnMate = gobjCommDB.mcnnMate

        gobjTanto.mobjcommDB = gobjCommDB
        gobjTenpo.mobjcommDB = gobjCommDB

        gobjSYOHN.mobjcommDB = gobjCommDB
        gobjSYOHNPR.mobjcommDB = gobjCommDB
        gobjMaker.mobjcommDB = gobjCommDB
        gobjTaxMf.mobjcommDB = gobjCommDB
        gobjBumon.mobjcommDB = gobjCommDB
        gobjHINWARI.mobjcommDB = gobjCommDB
        gobjIDOT.mobjcommDB = gobjCommDB
        gobjSITZ.mobjcommDB = gobjCommDB
        gFrmMs_Get.mobjCmn = gobjCommDB

        Call gobjCommDB.pfcGetSysdate()
        gintSTART_Date = gobjCommDB.mintSYSDATE
        gintSTART_Time = gobjCommDB.mintSYSDATE_Time


        Dim objSNAME As New clsSNAME.mclsSNAME
        objSNAME.mcnnMate = gobjCommDB.mcnnMate
        objSNAME.mobjcommDB = gobjCommDB

        ' Three entries of the name table with MAIN 999 are read: SUB 40 into gintSyohnTenpoLock,
        ' SUB 65 into gint割引端数処理 and SUB 188 into the down and up codes. A missing entry leaves
        ' its value at 0.
        With objSNAME
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 40

            gintSyohnTenpoLock = 0

            If .fncその他名_get() Then
                gintSyohnTenpoLock = .mudtSNAME(0).mdecVALUE1
            End If

            gobjSYOHN.mintSyohnTenpoLock = gintSyohnTenpoLock

            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 65

            gint割引端数処理 = 0

            If .fncその他名_get() Then
                gint割引端数処理 = .mudtSNAME(0).mdecVALUE1
            End If

            gintKakuDO_CD = 0
            gintKakuUP_CD = 0
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 188

            If .fncその他名_get() Then
                gintKakuDO_CD = .mudtSNAME(0).mdecVALUE1
                gintKakuUP_CD = .mudtSNAME(0).mdecVALUE2
            End If
        End With

        ' The table schemas are created after the connection work, once per form, because both
        ' methods add columns.
        Call subMainDataTable_Set()
        Call subBaihenDataTable_Set()

        ' The IDO and SIR tables are clones of gdtbBaihen, so they share its columns; Fnc差分_処理
        ' relies on that when importing rows.
        gdtbBaihenIDO = gdtbBaihen.Clone()
        gdtbBaihenSIR = gdtbBaihen.Clone()

        Return ""

    End Function

    ''' <summary>
    ''' Fills the header panel slots: 0 title, 1 program id, 2 version, 3 and 4 store, 5 and 6
    ''' terminal, 7 and 8 operator. subTANTO_Get later reads slot 8 and writes the operator name
    ''' into slot 9. It also sets KeyPreview so FrmH0553MT_KeyDown sees keys before the focused
    ''' control.
    ''' </summary>
    Private Sub subInit_HeadPanel()

        gHeaderTitle = RTrim(gudt項目Data(0).mstrMemo1)

        With CntHP
            .mcntHP_Init()

            .mcntHP_NAME(0) = gHeaderTitle
            .mcntHP_NAME(1) = gstrPGMID
            .mcntHP_NAME(2) = gstrVER

            .mcntHP_NAME(3) = "店舗番号:"
            .mcntHP_NAME(4) = gintIni店舗.ToString

            .mcntHP_NAME(5) = "端末番号:"
            .mcntHP_NAME(6) = gintIni端末.ToString

            .mcntHP_NAME(7) = "担当者:"
            .mcntHP_NAME(8) = glngIni担当者.ToString

        End With

        With Me
            .MaximizeBox = False
            .MinimizeBox = False
            .ControlBox = False
            .StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            .KeyPreview = True

            .lbl処理区分.BorderStyle = BorderStyle.None

        End With

    End Sub

    ''' <summary>
    ''' Defines caption, key label and colours for each used key and enables only F1 (and slot 0) at
    ''' start. It then copies flags 1 to 24 back into the ByRef array, which Load passes as
    ''' mblnFkeyUse, so the form's flags start in step with the panel.
    ''' </summary>
    Private Sub subInit_FuncPanel(ByRef blnFkeyUse() As Boolean)
        Dim intI As Integer

        With CntFP
            .mcntFP_Init()

            .mcntFPintF_FUNC(0) = True
            .mcntFPintF_FUNC(F終了) = True
            .mcntFPstrL_NAME(F終了) = "F1"
            .mcntFPstrB_NAME(F終了) = "終了"
            .mcntFPcolBColor(F終了) = System.Drawing.Color.LightCoral
            .mcntFPcolFColor(F終了) = System.Drawing.Color.Black

            .mcntFPintF_FUNC(F中止) = False
            .mcntFPstrL_NAME(F中止) = "F3"
            .mcntFPstrB_NAME(F中止) = "中止"
            .mcntFPcolBColor(F中止) = System.Drawing.Color.LightPink
            .mcntFPcolFColor(F中止) = System.Drawing.Color.Red

            .mcntFPintF_FUNC(F表示) = False
            .mcntFPstrL_NAME(F表示) = "F5"
            .mcntFPstrB_NAME(F表示) = "表示"
            .mcntFPcolBColor(F表示) = gcolBフリー
            .mcntFPcolFColor(F表示) = gcolF表示

            .mcntFPintF_FUNC(F印字) = False
            .mcntFPstrL_NAME(F印字) = "F6"
            .mcntFPstrB_NAME(F印字) = "即印字"
            .mcntFPcolBColor(F印字) = gcolB即印字
            .mcntFPcolFColor(F印字) = gcolF即印字

            .mcntFPintF_FUNC(FＰＤＦ) = False
            .mcntFPstrL_NAME(FＰＤＦ) = "F7"
            .mcntFPstrB_NAME(FＰＤＦ) = "ＰＤＦ"
            .mcntFPcolBColor(FＰＤＦ) = gcolBＰＤＦ
            .mcntFPcolFColor(FＰＤＦ) = gcolFＰＤＦ

            .mcntFPintF_FUNC(F対象) = False
            .mcntFPstrL_NAME(F対象) = "F9"
            .mcntFPstrB_NAME(F対象) = "全対象"
            .mcntFPcolBColor(F対象) = gcolB変更
            .mcntFPcolFColor(F対象) = gcolF変更

            .mcntFPintF_FUNC(F対外) = False
            .mcntFPstrL_NAME(F対外) = "F10"
            .mcntFPstrB_NAME(F対外) = "全対外"
            .mcntFPcolBColor(F対外) = gcolB削除
            .mcntFPcolFColor(F対外) = gcolF削除

            .mcntFPintF_FUNC(F検索) = False
            .mcntFPstrL_NAME(F検索) = "F11"
            .mcntFPstrB_NAME(F検索) = "検索"
            .mcntFPcolBColor(F検索) = Color.LightGray
            .mcntFPcolFColor(F検索) = Color.Black

            .mcntFPintF_FUNC(F実行) = False
            .mcntFPstrL_NAME(F実行) = "F12"
            .mcntFPstrB_NAME(F実行) = "実行"
            .mcntFPcolBColor(F実行) = System.Drawing.Color.WhiteSmoke
            .mcntFPcolFColor(F実行) = System.Drawing.Color.DarkGreen

            .mcntFPintF_FUNC(F担当) = False
            .mcntFPstrL_NAME(F担当) = "F1 "
            .mcntFPstrB_NAME(F担当) = "担当者"
            .mcntFPcolBColor(F担当) = System.Drawing.Color.LightGray
            .mcntFPcolFColor(F担当) = System.Drawing.Color.Black

            .mcntFPintF_FUNC(F設定) = False
            .mcntFPstrL_NAME(F設定) = "F5 "
            .mcntFPstrB_NAME(F設定) = "設定"
            .mcntFPcolBColor(F設定) = System.Drawing.Color.LightGray
            .mcntFPcolFColor(F設定) = System.Drawing.Color.Black


            .mcntFPintF_FUNC(F削消) = False
            .mcntFPstrL_NAME(F削消) = "F9"
            .mcntFPstrB_NAME(F削消) = "全削消"
            .mcntFPcolBColor(F削消) = gcolB変更
            .mcntFPcolFColor(F削消) = gcolF変更

            .mcntFPintF_FUNC(F削除) = False
            .mcntFPstrL_NAME(F削除) = "F10"
            .mcntFPstrB_NAME(F削除) = "全削除"
            .mcntFPcolBColor(F削除) = gcolB削除
            .mcntFPcolFColor(F削除) = gcolF削除

            For intI = 1 To 24
                blnFkeyUse(intI) = .mcntFPintF_FUNC(intI)
            Next
        End With

    End Sub
#End Region


#Region "　"
    ''' <summary>
    ''' Makes Enter move to the next grid cell and puts captions 1 to 7 of report-header record 1
    ''' into the grid header cells Head01 to Head07.
    ''' </summary>
    Private Sub subSet_MrsPropaty()

        With MrsMeisai
            Me.MrsMeisai.ShortcutKeyManager.Register(GrapeCity.Win.MultiRow.SelectionActions.MoveToNextCell, System.Windows.Forms.Keys.Enter)
        End With


        Dim winfo() As 帳票ヘッダー項目
        winfo = gudt帳票ヘッダー項目Data
        Dim intI As Integer

        intI = 1

        With MrsMeisai
            .ColumnHeaders(0).Cells("Head01").Value = winfo(intI).mstrHeaderNm1
            .ColumnHeaders(0).Cells("Head02").Value = winfo(intI).mstrHeaderNm2
            .ColumnHeaders(0).Cells("Head03").Value = winfo(intI).mstrHeaderNm3
            .ColumnHeaders(0).Cells("Head04").Value = winfo(intI).mstrHeaderNm4
            .ColumnHeaders(0).Cells("Head05").Value = winfo(intI).mstrHeaderNm5
            .ColumnHeaders(0).Cells("Head06").Value = winfo(intI).mstrHeaderNm6
            .ColumnHeaders(0).Cells("Head07").Value = winfo(intI).mstrHeaderNm7
        End With


    End Sub

    ''' <summary>
    ''' Returns the screen to Free mode and empties the grid to a single row numbered 1 with the
    ''' cursor on MAKER. With blnKeyInit False it also resets the keys to F1 and the operator key
    ''' only; the other keys come back in MrsMeisai_CellValidated once the grid has two rows.
    ''' </summary>
    Private Sub sub画面初期化(ByVal blnKeyInit As Boolean)

        mblnChk_Cancel = True
        genmMode = 処理Mode.Free
        Call sub処理区分画面設定(genmMode)

        If blnKeyInit = False Then
            mblnFkeyUse(F終了) = True
            mblnFkeyUse(F中止) = False
            mblnFkeyUse(F表示) = False
            mblnFkeyUse(F印字) = False
            mblnFkeyUse(FＰＤＦ) = False
            mblnFkeyUse(F一括設定) = False
            mblnFkeyUse(F検索) = False
            mblnFkeyUse(F実行) = False
            mblnFkeyUse(F担当) = True
            mblnFkeyUse(F設定) = False
            mblnFkeyUse(F対象) = False
            mblnFkeyUse(F対外) = False

            mblnFkeyUse(F削消) = False
            mblnFkeyUse(F削除) = False


            Call subFkey_Function()

        End If

        mblnChk_Cancel = False

        ' Setting RowCount to 0 and then 1 discards every existing row, including their delete
        ' marks, before the fresh first row is created.
        Me.MrsMeisai.RowCount = 0
        Me.MrsMeisai.RowCount = 1

        Me.MrsMeisai(0, "GYO").Value = Format(1, "#0")
        Me.MrsMeisai.Focus()
        Me.MrsMeisai.CurrentCellPosition = New CellPosition(0, "MAKER")

    End Sub

    Private Sub MrsMeisai_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MrsMeisai.KeyDown

    End Sub

    ''' <summary>
    ''' Checks the cell just left. MAKER must be non-zero, known in gdtbMAKER and not form a
    ''' duplicate maker and hinban pair; HINBAN must be non-blank, not duplicated and found by
    ''' Fnc_HINBAN_Get; NEW_UKINS recomputes SAGAKU. A rejected value is reset and gintNextRow and
    ''' gintNextCell record the cell to return to, while -1 in gintNextCell means accepted;
    ''' MrsMeisai_CellEnter uses it to send the cursor back.
    ''' </summary>
    Private Sub MrsMeisai_CellValidated(ByVal sender As Object, ByVal e As GrapeCity.Win.MultiRow.CellEventArgs) Handles MrsMeisai.CellValidated
        Dim intColumn As Integer
        Dim intSameRow As Integer
        Dim intMaker As Integer
        Dim strHinban As String
        Dim intM_Row As Integer

        With MrsMeisai
            ' Row and column come from the grid's current position rather than from the event
            ' arguments.
            intM_Row = .CurrentRow.Index
            intColumn = .CurrentCell.CellIndex
        End With

        intMaker = CInt(MrsMeisai(intM_Row, "MAKER").Value)
        strHinban = Trim(CStr(MrsMeisai(intM_Row, "HINBAN").Value))

        Select Case e.CellName

            Case "MAKER"
                If intMaker <> 0 Then

                    ' Duplicates are reported with the other row's 1-based number: if row 1
                    ' already holds the same pair, the message shows "行 : 1".
                    intSameRow = FncCheckSameRow(intM_Row, intMaker, strHinban)

                    If intSameRow = 0 Then
                        MrsMeisai(intM_Row, "MAKER_NM").Value = fncGetNM_MyTable(gdtbMAKER, intMaker)
                        If CStr(MrsMeisai(intM_Row, "MAKER_NM").Value) <> C_NM_NG Then
                            gintNextCell = -1
                        Else
                            MsgBox("メーカー未登録です")
                            MrsMeisai.CurrentCell.Value = "0"
                            gintNextRow = intM_Row
                            gintNextCell = intColumn
                            Exit Sub
                        End If
                    Else
                        MsgBox("行 : " & Format(intSameRow, "0") & " に " & vbCrLf & vbCrLf & "同一　メーカー＆品番が登録済みです")
                        MrsMeisai.CurrentCell.Value = "0"
                        gintNextRow = intM_Row
                        gintNextCell = intColumn
                        Exit Sub
                    End If

                Else
                    MrsMeisai.CurrentCell.Value = "0"
                    gintNextRow = intM_Row
                    gintNextCell = intColumn
                    Exit Sub
                End If

            Case "HINBAN"
                If strHinban <> Nothing Then

                    intSameRow = FncCheckSameRow(intM_Row, intMaker, strHinban)

                    If intSameRow = 0 Then
                        If Fnc_HINBAN_Get(intM_Row) Then    ' 今回から使用。
                            ' An accepted hinban adds a blank row when the grid has only one row
                            ' or when the last row already has a maker, and numbers it.
                            ' AllowUserToAddRows is switched on only around the RowCount change.
                            If MrsMeisai.RowCount = 1 Then
                                MrsMeisai.AllowUserToAddRows = True
                                MrsMeisai.RowCount = MrsMeisai.RowCount + 1
                                MrsMeisai.AllowUserToAddRows = False
                                MrsMeisai(MrsMeisai.CurrentRow.Index + 1, "GYO").Value = Format(MrsMeisai.CurrentRow.Index + 2, "#0")
                            ElseIf CInt(MrsMeisai(MrsMeisai.RowCount - 1, "MAKER").Value) <> 0 Then
                                MrsMeisai.AllowUserToAddRows = True
                                MrsMeisai.RowCount = MrsMeisai.RowCount + 1
                                MrsMeisai.AllowUserToAddRows = False
                                MrsMeisai(MrsMeisai.CurrentRow.Index + 1, "GYO").Value = Format(MrsMeisai.CurrentRow.Index + 2, "#0")

                            End If
                            gintNextCell = -1

                        Else
                            MsgBox("品番未登録です")
                            MrsMeisai.CurrentCell.Value = ""
                            gintNextRow = intM_Row
                            gintNextCell = intColumn
                            Exit Sub
                        End If
                    Else
                        MsgBox("行 : " & Format(intSameRow, "0") & " に " & vbCrLf & vbCrLf & "同一　メーカー＆品番が登録済みです")
                        MrsMeisai.CurrentCell.Value = ""
                        gintNextRow = intM_Row
                        gintNextCell = intColumn
                        Exit Sub
                    End If

                Else
                    MrsMeisai.CurrentCell.Value = ""
                    gintNextRow = intM_Row
                    gintNextCell = intColumn
                    Exit Sub
                End If

            Case "NEW_UKINS"
                ' Difference between the entered new price and the current tax-included price, for
                ' example 1100 - 1000 = 100. Its sign later decides KUBN and SYORI_CD.
                MrsMeisai(intM_Row, "SAGAKU").Value = CInt(MrsMeisai(intM_Row, "NEW_UKINS").Value) - CInt(MrsMeisai(intM_Row, "UKINS").Value)
                gintNextCell = -1

        End Select


        ' Once a second row exists, F3, F5, F6, F7 and F12 are enabled.
        If MrsMeisai.RowCount = 2 Then
            mblnFkeyUse(F中止) = True
            mblnFkeyUse(F表示) = True
            mblnFkeyUse(F印字) = True
            mblnFkeyUse(FＰＤＦ) = True
            mblnFkeyUse(F実行) = True

            Call subFkey_Function()
        End If

    End Sub
    ''' <summary>
    ''' Toggles the delete mark of the clicked row in code. Rows marked this way are ignored by the
    ''' duplicate check, by the row count in Fnc実行処理 and by Fnc対象品番_Get.
    ''' </summary>
    Private Sub MrsMeisai_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MrsMeisai.MouseClick

        With CType(sender, GrapeCity.Win.MultiRow.GcMultiRow)

            Select Case .CurrentCell.Name
                Case "chkDelete"

                    If CType(MrsMeisai(.CurrentRow.Index, "chkDelete").Value, Boolean) = False Then
                        MrsMeisai(.CurrentRow.Index, "chkDelete").Value = True
                    Else
                        MrsMeisai(.CurrentRow.Index, "chkDelete").Value = False
                    End If

            End Select

        End With

    End Sub
    ''' <summary>
    ''' Sets the guidance text for the entered cell. When a previous value was rejected
    ''' (gintNextCell not -1), entering HINBAN or NEW_UKINS moves the cursor back to the rejected
    ''' column in the current row.
    ''' </summary>
    Private Sub MrsMeisai_CellEnter(ByVal sender As Object, ByVal e As GrapeCity.Win.MultiRow.CellEventArgs) Handles MrsMeisai.CellEnter

        With MrsMeisai

            Select Case e.CellName
                Case "MAKER"
                    CntFP.mcntFPstrMsg = "メーカーコードを入力してください"
                Case "HINBAN"

                    If gintNextCell = -1 Then
                        CntFP.mcntFPstrMsg = "品番コードを入力してください"
                    Else
                        .CurrentCellPosition = New GrapeCity.Win.MultiRow.CellPosition(.CurrentRow.Index, gintNextCell)
                    End If

                Case "NEW_UKINS"
                    If gintNextCell = -1 Then
                        CntFP.mcntFPstrMsg = "新売価を入力してください"
                    Else
                        .CurrentCellPosition = New GrapeCity.Win.MultiRow.CellPosition(.CurrentRow.Index, gintNextCell)
                    End If

            End Select

        End With

        CntFP.cntsubFP_Disp(F表示)

    End Sub
#End Region


    ''' <summary>
    ''' Looks up the grid row's maker and hinban with store 0. On success it writes back the hinban
    ''' as returned by the lookup, the name, both current prices and the department. It also sets
    ''' NEW_UKINS to the current tax-included price and SAGAKU to 0, so an untouched row has nothing
    ''' to change and is skipped later.
    ''' </summary>
    Private Function Fnc_HINBAN_Get(ByVal intMRow As Integer) As Boolean

        Fnc_HINBAN_Get = True

        With gobjSYOHN
            .sub商品_Clear_All()
            .mintKaisya = gintIni会社
            .mintTenpo = 0
            .mintMaker = CInt(MrsMeisai(intMRow, "MAKER").Value)
            .mstrHINBAN = CStr(MrsMeisai(intMRow, "HINBAN").Value)

            If .Fnc品番売変_品番検索() Then

                MrsMeisai(intMRow, "HINBAN").Value = .mstrHINBAN
                MrsMeisai(intMRow, "HINBAN_NM").Value = .mudtSYOHN(0).mstrNM
                MrsMeisai(intMRow, "UKINS").Value = .mudtSYOHN(0).mdecUKINS
                MrsMeisai(intMRow, "UKIN").Value = .mudtSYOHN(0).mdecUKIN
                MrsMeisai(intMRow, "NEW_UKINS").Value = .mudtSYOHN(0).mdecUKINS
                MrsMeisai(intMRow, "SAGAKU").Value = 0
                MrsMeisai(intMRow, "BUMON").Value = .mudtSYOHN(0).mintBUMON
            Else

                Fnc_HINBAN_Get = False
            End If
        End With

    End Function
    ''' <summary>
    ''' Returns the 1-based number of the first other row that is not marked deleted and has the
    ''' same maker and hinban, or 0 when there is none. The scan stops before the last row, which is
    ''' the blank row kept for input; with one row in the grid no row is scanned. Makers are
    ''' compared as numbers and hinbans as exact strings.
    ''' </summary>
    Private Function FncCheckSameRow( _
                                ByVal intRow As Integer, _
                                ByVal intmaker As Integer, _
                                ByVal strHinban As String) As Integer

        Dim intI As Integer
        Dim intCHK As Integer = 0

        With MrsMeisai
            For intI = 0 To .RowCount - 2
                If intI <> intRow Then
                    If CType(.Rows(intI).Cells("chkDelete").Value, Boolean) = False Then

                        If CInt(.Rows(intI).Cells("MAKER").Value) = intmaker And _
                           CType(.Rows(intI).Cells("HINBAN").Value, String) = strHinban Then
                            intCHK = intI + 1
                            Exit For
                        End If
                    End If
                End If
            Next
        End With
        Return intCHK

    End Function
#Region " PDF出力処理(ActiveReportsを開きます)　"
    ''' <summary>
    ''' Prepares the common file-save step for a PDF and returns its status. The title is the header
    ''' title with full-width spaces removed plus "ＰＤＦ書出し", and the default file name is that title,
    ''' an underscore, the program id and ".PDF". The status decides the message shown: 0 chosen
    ''' (29), 1 cancelled (21), 2 error (23), anything else (20).
    ''' </summary>
    Private Function subPDFFile_Out() As Integer

        '初期処理（設定）
        gobjCommDB.mstrCSV_Write_Title = Replace(gHeaderTitle, "　", "") & "ＰＤＦ書出し"
        gobjCommDB.mstrCSV_Write_Path = gstrIniPDF_PATH
        gobjCommDB.mstrCSV_Write_Name = Replace(gHeaderTitle, "　", "") & "_" & gstrPGMID & ".PDF"
        gobjCommDB.mstrCSV_Write_Filter = "PDFファイル(*.pdf)|*.PDF"
        gobjCommDB.mstrCSV_Write_Filter_Chk = ".PDF"
        gobjCommDB.pfcCSV_Write_Main()

        Dim strFS As String = gobjCommDB.mstrCSV_Write_File_Name
        Dim intStatus As Integer = gobjCommDB.mintCSV_Write_Status

        'PDFファイル名決定処理
        '------------------------------------------------
        Select Case intStatus
            '--------------------------
            '   0:正常終了＆ファイル名取得OK
            '   1:中止終了＆ファイル名取得NG
            '   2:エラー　
            '--------------------------
            Case 0
                With gobjCommDB
                    If .FncGET_MSG(29, 29) Then
                        CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                End With
                CntFP.cntsubFP_Disp(F表示)
            Case 1
                With gobjCommDB
                    If .FncGET_MSG(21, 21) Then
                        CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                    CntFP.cntsubFP_Disp(F表示)
                End With

            Case 2
                With gobjCommDB
                    If .FncGET_MSG(23, 23) Then
                        CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                    CntFP.cntsubFP_Disp(F表示)
                End With
            Case Else
                With gobjCommDB
                    If .FncGET_MSG(20, 20) Then
                        CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                    CntFP.cntsubFP_Disp(F表示)
                End With

        End Select

        Return intStatus
    End Function

#End Region

    ''' <summary>
    ''' Shape of the screen-definition file. XmlSerializer writes each public field as an element,
    ''' and each field holds one comma-separated record that subXml_to_項目Data splits and parses by
    ''' position.
    ''' </summary>
    Public Structure XmlData
        Public Xml名称 As String
        Public Xmlタイトル As String
        Public Xml店舗 As String
        Public Xml年月 As String
        Public Xml日付 As String
        Public Xml大分類 As String
        Public Xml分類 As String
        Public Xml部門 As String
        Public Xml仕入先 As String
        Public Xmlメーカー As String
        Public Xml商品 As String
        Public Xml得意先 As String
        Public Xml担当者 As String
        Public Xmlクラス As String
        Public Xml委託 As String
        Public Xmlレポート As String
        Public Xmlレジ As String
        Public Xml品番 As String
        Public Xmlカラー As String
        Public Xmlサイズ As String
        Public Xml季節 As String
        Public Xml年月日 As String
        Public Xml年月日２ As String
        Public Xml年月日３ As String
        Public Xml年月日４ As String
        Public Xml年月日５ As String
        Public Xml店舗１ As String
        Public Xmlテンダー As String
        Public Xmlカラー名称 As String
        Public Xmlサイズ名称 As String
        Public Xmlチェック1 As String
        Public Xmlチェック2 As String
        Public Xmlラジオ1 As String
        Public Xmlラジオ2 As String
        Public Xmlラジオ3 As String
        Public Xml帳票ヘッダーA As String
        Public Xml帳票ヘッダーB As String
        Public Xml帳票ヘッダーC As String
        Public Xml帳票ヘッダーD As String
        Public Xmlプリンター As String
    End Structure
End Class
