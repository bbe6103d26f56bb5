<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' 测试支持: 程序代码都在一个界面线程上运行 (主窗口只显示一次, 定时器停止, 由测试驱动通讯周期).
''' </summary>
Module Support
    Private ReadOnly Jobs As New Collections.Concurrent.BlockingCollection(Of Action)
    Private UiThread As Threading.Thread
    Private UiError As Exception, Blocked As Boolean
    ''' <summary>Messages the communication cycle shows (Main_Work.MsgboxShow), collected instead of a dialog.</summary>
    Public ReadOnly Msgs As New List(Of String)

    ''' <summary>Runs a on the UI thread; a failure there, or in a UI event it pumps, fails the test.</summary>
    Public Sub OnUi(ByVal a As Action)
        SyncLock Jobs
            If UiThread Is Nothing Then
                UiThread = New Threading.Thread(
                    Sub()
                        AddHandler Application.ThreadException, Sub(s, e) UiError = e.Exception
                        For Each j As Action In Jobs.GetConsumingEnumerable() : j() : Next
                    End Sub) With {.IsBackground = True}
                UiThread.SetApartmentState(Threading.ApartmentState.STA)
                UiThread.Start()
            End If
        End SyncLock
        If Blocked Then Throw New TimeoutException("UI thread blocked by an earlier test")
        Dim err As Exception = Nothing, done As New Threading.ManualResetEventSlim
        Jobs.Add(Sub()
                     UiError = Nothing
                     Try
                         a()
                     Catch ex As Exception
                         err = ex
                     End Try
                     If err Is Nothing Then err = UiError
                     done.Set()
                 End Sub)
        If Not done.Wait(60000) Then
            Blocked = True
            Throw New TimeoutException("UI thread blocked (a modal dialog?)")
        End If
        If err IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(err).Throw()
    End Sub

    ''' <summary>The main window (default instance), shown once; its timers are stopped.</summary>
    Public Function MainForm() As FrmMain
        Dim f As FrmMain = HAT9420LT.My.MyProject.Forms.FrmMain
        If Not f.Visible Then
            '载入时不打开链路 (TCP/IP 会连 502 端口)
            With HAT9420LT.My.MySettings.Default
                .ComPort = "USB" : .Language = 0 : .ModAddr = 1
            End With
            f.Show()
            f.TimerMain.Stop() : f.TmrAlarm.Stop()
            Main_Work.MsgboxShow = AddressOf Msgs.Add
            FirstConnect = True
        End If
        Return f
    End Function

    ''' <summary>Selects the tree node with this key, as a click does, and returns the page shown.</summary>
    Public Function Open(ByVal key As String) As Form
        Dim t As TreeView = MainForm().TreeView1
        Dim n As TreeNode = t.Nodes.Find(key, True)(0)
        If t.SelectedNode Is n Then t.SelectedNode = t.Nodes(If(n Is t.Nodes(0), 1, 0))
        t.SelectedNode = n
        Return fr
    End Function

    ''' <summary>Pumps the UI until cond holds; False after 3 s.</summary>
    Public Function Pump(ByVal cond As Func(Of Boolean)) As Boolean
        Dim t0 As Date = Now
        Do Until cond()
            If (Now - t0).TotalSeconds > 3 Then Return False
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Return True
    End Function

    Public Function Grid(ByVal f As Form) As DataGridView
        Return f.Controls.OfType(Of DataGridView)().First()
    End Function

    ''' <summary>Types text into a page's value cell as a user does.</summary>
    Public Sub Edit(ByVal g As DataGridView, ByVal row As Integer, ByVal text As String)
        g.CurrentCell = g.Rows(row).Cells(1)
        g.BeginEdit(True)
        g.EditingControl.Text = text
        g.EndEdit()
    End Sub

    Public Function FreePort() As Integer
        Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        l.Start()
        FreePort = CType(l.LocalEndpoint, Net.IPEndPoint).Port
        l.Stop()
    End Function
End Module

''' <summary>
''' The controller stand-in as a process on free ports, started with a .hgm holding the password
''' 318 (word 206), word 37 = 4321 and description 1 "电AB" (words 229..238).
''' </summary>
Public Class Device
    Implements IDisposable
    Public ReadOnly Tcp As Integer = FreePort(), Usb As Integer = FreePort()
    Public ReadOnly DumpFile As String = Path.GetTempFileName()
    Private ReadOnly Hgm As String = Path.GetTempFileName()
    Private ReadOnly P As Process

    Public Sub New()
        Dim m As New Text.StringBuilder("<Config_Module><N0003 Value='318'/><N0026 Value='250'/><N0027 Value='16961'/>")
        For i As Integer = 28 To 35 : m.AppendFormat("<N{0:0000} Value='8224'/>", i) : Next
        File.WriteAllText(Hgm, "<Controller><Config><Config_ATS><N0002 Value='4321'/></Config_ATS>" & m.ToString & "</Config_Module></Config></Controller>")
        Dim dir As New DirectoryInfo(Path.GetDirectoryName(New Uri(GetType(Device).Assembly.CodeBase).LocalPath))
        Do Until Directory.Exists(Path.Combine(dir.FullName, "stubs")) : dir = dir.Parent : Loop
        Dim exe As String = Directory.GetFiles(Path.Combine(dir.FullName, "stubs", "controller", "bin"), "controller.exe", SearchOption.AllDirectories).OrderBy(Function(x) File.GetLastWriteTime(x)).Last()
        P = Process.Start(New ProcessStartInfo("mono", String.Format("""{0}"" --tcp {1} --rtu {2} --usb {3} --dump ""{4}"" ""{5}""", exe, Tcp, FreePort(), Usb, DumpFile, Hgm)) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim l As Threading.Tasks.Task(Of String) = P.StandardOutput.ReadLineAsync()
        If Not l.Wait(20000) OrElse Not If(l.Result, "").Contains("listening") Then Throw New Exception("controller stand-in did not start")
    End Sub

    ''' <summary>
    ''' Links the program over TCP as OpenCom does, then runs what the main timer runs on a new
    ''' link: module info, then the first cycles (controller configuration, character table).
    ''' </summary>
    Public Sub Connect()
        MainForm()
        TCP_IP = True : USB_Com = False : Com_Err = False : TestConnect = False : ModAddr = 1
        TCPClient = New NorleNix.ModbusTCP("127.0.0.1", Tcp)
        TCPClient.Connect()
        Dim t0 As Date = Now
        Do Until TCPClient.Connected OrElse (Now - t0).TotalSeconds > 5 : Threading.Thread.Sleep(10) : Loop
        ComCmd.RConfig = False : ComCmd.WConfig = False : ComCmd.ReadEventLog = False : ComCmd.WriteLangString = False
        ComCmd.ReadAdjust = False : ComCmd.RemoteCmd.Clear()
        ZK.WriteNewChinese = False : isLoadPicture = False : CancelFlag = 1 : Msgs.Clear()
        ContrConfigName = "HAT9420LT"
        Assert.True(ReadModuleInfo())
        WorkNum = 0
        Main_Work.Main_Cycle()
        Main_Work.Main_Cycle()
        Assert.False(ComCmd.ReadUcode)
    End Sub

    ''' <summary>Waits (5 s at most) for the stand-in's dump to hold this line.</summary>
    Public Function HasLine(ByVal line As String) As Boolean
        Dim t0 As Date = Now
        Do
            Try
                If File.ReadAllLines(DumpFile).Contains(line) Then Return True
            Catch ex As IOException
            End Try
            If (Now - t0).TotalSeconds > 5 Then Return False
            Threading.Thread.Sleep(100)
        Loop
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            P.Kill()
            P.WaitForExit(5000)
        Catch ex As InvalidOperationException
        End Try
        File.Delete(DumpFile) : File.Delete(Hgm)
    End Sub
End Class
