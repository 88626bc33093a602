Imports System.IO
Imports System.Text
Imports System.Xml.Serialization
Imports Oracle.DataAccess.Client

Namespace clsCommDB

    ''' <summary>
    ''' The suite's common object: the settings file, the database connection, messages, the server's
    ''' date, the slip and history sequences, the work log and the save dialog.
    ''' </summary>
    Public Class mclsCommDB

        ''' <summary>
        ''' Created unopened; pfcDBOpen opens it with the connection string from the settings, so
        ''' pfc共通開始 has to succeed first, and fncScalar (hence the date and sequence functions)
        ''' needs it open.
        ''' </summary>
        Public mcnnMate As New OracleConnection
        Public mcmdMate As New OracleCommand

        ' A calling menu may set these; this screen leaves them at 0 and "".
        Public mstrPATH As String = ""
        Public gintSYS_TYPE As Integer = 0
        Public mstrSYSTEM_DIR As String = ""

        ''' <summary>
        ''' An empty settings object until pfc共通開始 replaces it; psb共通終了 writes back whatever it
        ''' holds at that moment.
        ''' </summary>
        Public Xml初期設定 As New 初期設定

        Public mstrMsg_1 As String = ""

        ''' <summary>
        ''' Filled by pfcGetSysdate as numbers, the date in YYYYMMDD digit order and the time as
        ''' HHMMSS, so 09:05:07 is stored as 90507 because the leading zero is lost.
        ''' </summary>
        Public mintSYSDATE As Integer
        Public mintSYSDATE_Time As Integer

        ''' <summary>
        ''' Each pfcGetIdotzSEQ call takes a new nextval from its database sequence, so a value
        ''' fetched and not used is skipped for good.
        ''' </summary>
        Public mintIdotzSEQ_999 As Integer
        Public mintIdotzSEQ_888 As Integer

        ''' <summary>
        ''' Inputs to pfcCSV_Write_Main; mstrCSV_Write_Filter_Chk is the extension appended when the
        ''' chosen name does not already end with it.
        ''' </summary>
        Public mstrCSV_Write_Title As String = ""
        Public mstrCSV_Write_Path As String = ""
        Public mstrCSV_Write_Name As String = ""
        Public mstrCSV_Write_Filter As String = ""
        Public mstrCSV_Write_Filter_Chk As String = ""
        Public mstrCSV_Write_File_Name As String = ""
        ''' <summary>0 file chosen, 1 cancelled, 2 error.</summary>
        Public mintCSV_Write_Status As Integer

        ''' <summary>
        ''' Appended straight to mstrPATH, which therefore must not end with a backslash.
        ''' </summary>
        Const C_初期設定_File As String = "\INI\初期設定.xml"
        Const C_MSG_File As String = "\INI\メッセージ.txt"

        ''' <summary>
        ''' Settings, message and log files are all read and written in Shift_JIS.
        ''' </summary>
        Private ReadOnly Shift_JIS As Encoding = Encoding.GetEncoding("Shift_JIS")
        Private ReadOnly serializer As New XmlSerializer(GetType(初期設定))

        ''' <summary>Reads the settings file; False when it is missing or unreadable.</summary>
        Public Function pfc共通開始(ByVal obj As Object) As Boolean
            Try
                ' Any failure (missing file, bad XML) returns False and leaves the previous
                ' Xml初期設定 in place, since it is assigned only after a full deserialize.
                Using sr As New StreamReader(mstrPATH & C_初期設定_File, Shift_JIS)
                    Xml初期設定 = CType(serializer.Deserialize(sr), 初期設定)
                End Using
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>Writes the settings back to the file they were read from.</summary>
        Public Sub psb共通終了()
            ' Overwrites the file (append False); exceptions are not caught here and reach the
            ' caller.
            Using sw As New StreamWriter(mstrPATH & C_初期設定_File, False, Shift_JIS)
                serializer.Serialize(sw, Xml初期設定)
            End Using
        End Sub

        Public Function pfcDBOpen() As Boolean
            Try
                mcnnMate.ConnectionString = Xml初期設定.Xmlオラクル
                mcnnMate.Open()
                ' The shared command gets the connection only after a successful open.
                mcmdMate.Connection = mcnnMate
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>Messages intFrom to intTo of the message file ("number,text" lines) into mstrMsg_1.</summary>
        Public Function FncGET_MSG(ByVal intFrom As Integer, ByVal intTo As Integer) As Boolean
            Dim strFile As String = mstrPATH & C_MSG_File
            mstrMsg_1 = ""
            ' A missing file gives False with mstrMsg_1 already emptied.
            If Not File.Exists(strFile) Then Return False
            For Each strLine As String In File.ReadAllLines(strFile, Shift_JIS)
                Dim intI As Integer = strLine.IndexOf(","c)
                Dim intNo As Integer
                ' Only lines with a number before their first comma count; for range 3..4, lines
                ' "3,A", "x,B" and "4,C" give "A" CRLF "C", and text after the first comma is kept
                ' whole, further commas included.
                If intI > 0 AndAlso Integer.TryParse(strLine.Substring(0, intI), intNo) AndAlso intNo >= intFrom AndAlso intNo <= intTo Then
                    mstrMsg_1 &= If(mstrMsg_1 = "", "", vbCrLf) & strLine.Substring(intI + 1)
                End If
            Next
            ' A matching line with empty text adds nothing, so a range whose only matches are
            ' empty returns False.
            Return mstrMsg_1 <> ""
        End Function

        ''' <summary>
        ''' Runs on mcnnMate with no transaction; callers convert the returned value themselves.
        ''' </summary>
        Private Function fncScalar(ByVal strSQL As String) As Object
            Using cmd As New OracleCommand(strSQL, mcnnMate)
                Return cmd.ExecuteScalar()
            End Using
        End Function

        Public Function pfcGetSysdate() As Boolean
            mintSYSDATE = CInt(fncScalar("select to_char(sysdate, 'YYYYMMDD') from dual"))
            mintSYSDATE_Time = CInt(fncScalar("select to_char(sysdate, 'HH24MISS') from dual"))
            ' Always True; a database or conversion error surfaces as an exception instead.
            Return True
        End Function

        Public Function pfcGetIdotzSEQ_999() As Boolean
            mintIdotzSEQ_999 = CInt(fncScalar("select IDOTZ_SEQ999.nextval from dual"))
            Return True
        End Function

        Public Function pfcGetIdotzSEQ_888() As Boolean
            mintIdotzSEQ_888 = CInt(fncScalar("select IDOTZ_SEQ888.nextval from dual"))
            Return True
        End Function

        ''' <summary>Appends one dated line to the work log (folder XmlLOG_PATH, under the program's folder when relative).</summary>
        Public Sub psbログ出力(ByVal strText As String)
            Dim strDir As String = Xml初期設定.XmlLOG_PATH
            ' A relative folder is joined to mstrPATH; a rooted one is used as it is.
            ' CreateDirectory does nothing when the folder exists.
            If Not Path.IsPathRooted(strDir) Then strDir = mstrPATH & "\" & strDir
            Directory.CreateDirectory(strDir)
            ' Each line is "yyyy/MM/dd HH:mm:ss,text"; AppendAllText creates the file when
            ' missing, and errors are not caught.
            File.AppendAllText(strDir & "\" & Xml初期設定.XmlLOG,
                               Format(Now, "yyyy/MM/dd HH:mm:ss") & "," & strText & vbCrLf, Shift_JIS)
        End Sub

        ''' <summary>Asks for a file to write; sets mstrCSV_Write_File_Name and mintCSV_Write_Status.</summary>
        Public Function pfcCSV_Write_Main() As Boolean
            Try
                Using dlg As New SaveFileDialog
                    dlg.Title = mstrCSV_Write_Title
                    dlg.InitialDirectory = mstrCSV_Write_Path
                    dlg.FileName = mstrCSV_Write_Name
                    dlg.Filter = mstrCSV_Write_Filter
                    ' On cancel the status is 1 and mstrCSV_Write_File_Name keeps its previous
                    ' value.
                    If dlg.ShowDialog() <> DialogResult.OK Then
                        mintCSV_Write_Status = 1
                        Return False
                    End If
                    mstrCSV_Write_File_Name = dlg.FileName
                End Using
                ' The check ignores case, so "data" becomes "data.csv" with ".csv" while
                ' "DATA.CSV" is left as it is.
                If Not mstrCSV_Write_File_Name.EndsWith(mstrCSV_Write_Filter_Chk, StringComparison.OrdinalIgnoreCase) Then
                    mstrCSV_Write_File_Name &= mstrCSV_Write_Filter_Chk
                End If
                mintCSV_Write_Status = 0
                Return True
            Catch ex As Exception
                ' Any exception from the dialog or the name handling gives status 2.
                mintCSV_Write_Status = 2
                Return False
            End Try
        End Function

    End Class

    ''' <summary>The settings file INI\初期設定.xml; numbers are kept as text.</summary>
    Public Class 初期設定
        ''' <summary>
        ''' XmlSerializer maps each public field to an element of the same name, so renaming a field
        ''' stops it being read from existing files.
        ''' </summary>
        Public Xml会社 As String
        Public Xml店舗 As String
        Public Xml名称 As String
        Public Xml端末 As String
        Public Xml端末名称 As String
        Public Xml担当者 As String
        Public Xml複数起動 As String
        Public Xmlオラクル As String
        Public XmlCSV_READ_PATH As String
        Public XmlCSV_READ_PATHLast As String
        Public XmlCSV_READ_Last As String
        Public XmlCSV_WRITE_PATH As String
        Public XmlCSV_WRITE_PATHLast As String
        Public XmlCSV_WRITE_Last As String
        Public XmlEXCEL_PATH As String
        Public XmlPDF_PATH As String
        Public XmlLOG_PATH As String
        Public XmlLOG As String
        Public Xml端末Level As String
        Public Xml担当Level As String
        Public XmlメンテMode As String
        Public Xml実行チェック As String
        Public XmlSuperPassWord As String
        Public XmlPrintNo As String
        Public Xml検索 As String
        Public Xml処理店舗 As String
        Public Xml週開始曜日 As String
        Public Xmlプリンター As String
        Public Xml合計検証 As String
        Public Xml複数実行 As String
        Public Xml履歴実行 As String
        Public XmlMATE As String
        Public Xml発仕分配 As String
        Public Xml伝票変更Pass As String
        Public Xml伝票削除Pass As String
        Public Xml下代表示 As String
    End Class

End Namespace
