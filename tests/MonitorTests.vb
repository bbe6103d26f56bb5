''' <summary>Remote control, history and calibration against the controller stand-in: remote commands from the watch page, the event log, the clock.</summary>
Public Class MonitorTests
    Implements IClassFixture(Of Device)
    Private ReadOnly d As Device

    Public Sub New(ByVal d As Device)
        Me.d = d
    End Sub

    <Fact>
    Public Sub CloseS2ThenS1_ChangesSwitchBits_AndHistoryListsThem()
        OnUi(Sub()
                 d.Connect()
                 Dim w As frmWatch = Open("实时监控")
                 ' Waits up to 3 s for the control panel to be enabled before clicking its
                 ' buttons.
                 Assert.True(Pump(Function() w.Panel11.Enabled))
                 w.ButtonS2.PerformClick()
                 ' Two cycles run after each click, as after other queued commands; S2 must set
                 ' bit 5 and clear bit 4 of BitData(7), and S1 the reverse.
                 Main_Work.Main_Cycle() : Main_Work.Main_Cycle()
                 Assert.Equal({False, True}, {BitState(BitData(7), 4), BitState(BitData(7), 5)})
                 w.ButtonS1.PerformClick()
                 Main_Work.Main_Cycle() : Main_Work.Main_Cycle()
                 Assert.Equal({True, False}, {BitState(BitData(7), 4), BitState(BitData(7), 5)})
                 Dim lst As ListBox = Open("历史记录").Controls.OfType(Of ListBox)().First()
                 Main_Work.Main_Cycle()
                 ' The history read puts entries 8 words apart, with codes 3 and 4 for the two
                 ' closes, and the list must show both, its first item ending "code 3".
                 Assert.Equal(New UShort() {3, 4}, {EventLogData(0), EventLogData(8)})
                 Assert.True(Pump(Function() lst.Items.Count = 2 AndAlso CStr(lst.Items(0)).EndsWith("code 3")))
             End Sub)
    End Sub

    <Fact>
    Public Sub ClockPage_SetsControllerClockFromPc()
        OnUi(Sub()
                 d.Connect()
                 Dim p As Form = Open("日期/时间及累计数据")
                 ' Writing 30 to register 100 first gives the year a known value, so the later
                 ' assert shows that the page's button overwrote it.
                 ComCmd.RemoteCmd.Enqueue(New UShort() {6, 100, 30})
                 Main_Work.Main_Cycle() : Main_Work.Main_Cycle()
                 Assert.Equal(30US, RealTimeData(100))
                 p.Controls.OfType(Of Button)().First().PerformClick()
                 ' Cycles until the button's queued commands are all sent, then once more to read
                 ' the clock back.
                 Do While ComCmd.RemoteCmd.Count > 0 : Main_Work.Main_Cycle() : Loop
                 Main_Work.Main_Cycle()
                 Assert.Equal(New UShort() {Now.Year Mod 100, Now.Month, Now.Day}, {RealTimeData(100), RealTimeData(101), RealTimeData(102)})
             End Sub)
    End Sub

    <Fact>
    Public Sub CtrlJCtrlZ_ShowsCalibration_WhosePageWritesItsWords()
        OnUi(Sub()
                 d.Connect()
                 Dim f As FrmMain = MainForm()
                 Dim press = GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                 ' Calls the protected OnKeyPress with characters 0x0A and 0x1A, the key chars of
                 ' Ctrl+J and Ctrl+Z.
                 press.Invoke(f, {New KeyPressEventArgs(ControlChars.Lf)})
                 press.Invoke(f, {New KeyPressEventArgs(Chr(&H1A))})
                 Assert.Equal("数据校准", f.TreeView1.SelectedNode.Text)
                 Dim p As Form = fr
                 Main_Work.Main_Cycle()
                 Edit(Grid(p), 1, "55")
                 p.Controls.OfType(Of Button)().Last().PerformClick()
                 Main_Work.Main_Cycle()
                 ' The expected line holds 50 words: word 0 is 0, word 1 the edited 55, then 48
                 ' zeros.
                 Assert.True(d.HasLine("calib 0 55" & String.Concat(Enumerable.Repeat(" 0", 48))))
             End Sub)
    End Sub
End Class
