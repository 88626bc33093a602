Imports System.IO
Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports System.Text
Imports System.Threading
Imports Oracle.DataAccess.Client

''' <summary>
''' Runs each test on one UI thread, starts the screen as the program does (settings pointing at the
''' tests' own database), answers modal dialogs from a timer and reads the database.
''' </summary>
Public Module Ui

    Private ReadOnly mQueue As New Concurrent.BlockingCollection(Of Action)
    Private mThread As Thread

    ''' <summary>Texts of the message boxes answered, in order.</summary>
    Public Messages As New List(Of String)
    ''' <summary>Answers a modal form other than a message box; returns True when it did.</summary>
    Public DialogHandler As Func(Of Form, Boolean)
    Private mTimer As Windows.Forms.Timer
    Private mblnBusy As Boolean

    Public ReadOnly Property BinDir As String
        Get
            Return Application.StartupPath
        End Get
    End Property

    Public Function RepoFile(ByVal relative As String) As String
        Dim dir As New DirectoryInfo(BinDir)
        Do Until File.Exists(Path.Combine(dir.FullName, "db", "setup.sh"))
            dir = dir.Parent
        Loop
        Return Path.Combine(dir.FullName, relative)
    End Function

    Public Sub Run(ByVal body As Action)
        Dim err As ExceptionDispatchInfo = Nothing
        Dim done As New ManualResetEventSlim
        SyncLock mQueue
            If mThread Is Nothing Then
                mThread = New Thread(Sub()
                                         For Each a As Action In mQueue.GetConsumingEnumerable()
                                             a()
                                         Next
                                     End Sub) With {.IsBackground = True}
                mThread.SetApartmentState(ApartmentState.STA)
                mThread.Start()
            End If
        End SyncLock
        mQueue.Add(Sub()
                       Try
                           Messages.Clear()
                           DialogHandler = Nothing
                           If mTimer Is Nothing Then
                               mTimer = New Windows.Forms.Timer With {.Interval = 50}
                               AddHandler mTimer.Tick, AddressOf Answer
                               mTimer.Start()
                           End If
                           body()
                       Catch ex As Exception
                           err = ExceptionDispatchInfo.Capture(ex)
                       Finally
                           For Each f As Form In Application.OpenForms.OfType(Of FrmH0553MT).ToList()
                               f.Dispose()
                           Next
                           done.Set()
                       End Try
                   End Sub)
        If Not done.Wait(TimeSpan.FromMinutes(3)) Then Throw New TimeoutException("UI thread hung")
        If err IsNot Nothing Then err.Throw()
    End Sub

    Private Sub Answer(ByVal sender As Object, ByVal e As EventArgs)
        If mblnBusy Then Return
        mblnBusy = True
        Try
            For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                If Not f.Modal OrElse Not f.Visible Then Continue For
                If f.GetType().Name = "MessageBoxForm" Then
                    Messages.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                    f.Close()
                ElseIf DialogHandler IsNot Nothing Then
                    DialogHandler(f)
                End If
            Next
        Finally
            mblnBusy = False
        End Try
    End Sub

    ''' <summary>Lets the message loop run for a while.</summary>
    Public Sub Pump(Optional ByVal ms As Integer = 200)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Do
            Application.DoEvents()
            Thread.Sleep(10)
        Loop While sw.ElapsedMilliseconds < ms
    End Sub

    ''' <summary>Loads the tests' database anew with the schema and sample data.</summary>
    Public Sub ResetDatabase()
        Dim p As Process = Process.Start(New ProcessStartInfo("bash", """" & RepoFile("db/setup.sh") & """ h0553mt_test --reset") With {.UseShellExecute = False})
        p.WaitForExit()
        Assert.Equal(0, p.ExitCode)
    End Sub

    Public ReadOnly Shift_JIS As Encoding = Encoding.GetEncoding("Shift_JIS")

    Public ReadOnly Property SettingsFile As String
        Get
            Return BinDir & "/INI/初期設定.xml"
        End Get
    End Property

    Public ReadOnly Property DefinitionFile As String
        Get
            Return BinDir & "/INI/H0553MT_品番売価変更.xml"
        End Get
    End Property

    ''' <summary>The shipped settings, pointed at the tests' database, with optional replacements.</summary>
    Public Sub WriteSettings(ParamArray replacements() As String)
        Dim s As String = File.ReadAllText(RepoFile("src/INI/初期設定.xml"), Shift_JIS).Replace("/h0553mt<", "/h0553mt_test<")
        For i As Integer = 0 To replacements.Length - 1 Step 2
            s = s.Replace(replacements(i), replacements(i + 1))
        Next
        File.WriteAllText(SettingsFile, s, Shift_JIS)
    End Sub

    ''' <summary>Starts the screen as Sub Main does, in a process whose globals are new.</summary>
    Public Function OpenScreen() As FrmH0553MT
        gobjCommDB = Nothing
        gdtbMain = New DataTable
        gdtbBaihen = New DataTable
        Dim frm As New FrmH0553MT
        frm.Show()
        Pump()
        Return frm
    End Function

    Private Const WM_KEYDOWN As Integer = &H100
    Private Const WM_CHAR As Integer = &H102
    Private ReadOnly mWndProc As MethodInfo = GetType(Control).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance)

    ''' <summary>Hands a key or mouse message to a control as the message loop does.</summary>
    Private Sub Send(ByVal ctl As Control, ByVal msg As Integer, ByVal wParam As Integer, ByVal lParam As Integer)
        Dim m As Message = Message.Create(ctl.Handle, msg, New IntPtr(wParam), New IntPtr(lParam))
        If (msg = WM_KEYDOWN OrElse msg = WM_CHAR) AndAlso ctl.PreProcessMessage(m) Then Exit Sub
        mWndProc.Invoke(ctl, New Object() {m})
    End Sub

    Private Function KeyTarget(ByVal grid As Control) As Control
        Dim d As DataGridView = DirectCast(grid.Controls(0), DataGridView)
        If d.EditingControl IsNot Nothing AndAlso d.IsCurrentCellInEditMode Then Return d.EditingControl
        Return d
    End Function

    ''' <summary>A key pressed in the grid.</summary>
    Public Sub PressKey(ByVal grid As Control, ByVal key As Keys)
        Send(KeyTarget(grid), WM_KEYDOWN, CInt(key), 0)
        Pump(100)
    End Sub

    ''' <summary>A key released in the grid.</summary>
    Public Sub ReleaseKey(ByVal grid As Control, ByVal key As Keys)
        Send(KeyTarget(grid), &H101, CInt(key), 0)
        Pump(100)
    End Sub

    ''' <summary>Text typed into the grid's current cell, then Enter.</summary>
    Public Sub TypeAndEnter(ByVal grid As Control, ByVal text As String)
        Dim d As DataGridView = DirectCast(grid.Controls(0), DataGridView)
        If Not d.IsCurrentCellInEditMode Then d.BeginEdit(True)
        d.EditingControl.Text = ""
        For Each ch As Char In text
            Send(KeyTarget(grid), WM_CHAR, AscW(ch), 0)
        Next
        PressKey(grid, Keys.Enter)
    End Sub

    ''' <summary>A mouse click on a cell of the grid.</summary>
    Public Sub ClickCell(ByVal grid As Control, ByVal row As Integer, ByVal col As Integer)
        Dim d As DataGridView = DirectCast(grid.Controls(0), DataGridView)
        Dim r As Rectangle = d.GetCellDisplayRectangle(col, row, False)
        Dim lp As Integer = ((r.Y + r.Height \ 2) << 16) Or (r.X + r.Width \ 2)
        Send(d, &H201, 1, lp)
        Send(d, &H202, 0, lp)
        Pump(100)
    End Sub

    ''' <summary>Types screen rows of maker, item number and new price, each followed by Enter.</summary>
    Public Sub EnterRows(ByVal frm As FrmH0553MT, ParamArray values() As String)
        For Each v As String In values
            TypeAndEnter(frm.MrsMeisai, v)
        Next
    End Sub

    Public Function Scalar(ByVal sql As String) As Object
        Using cnn As New OracleConnection("User Id=h0553mt;Password=h0553mt;Data Source=//localhost:3306/h0553mt_test")
            cnn.Open()
            Return New OracleCommand(sql, cnn).ExecuteScalar()
        End Using
    End Function

End Module
