''' <summary>Connect, read and write against the controller stand-in: module info, single words, chunked reads, CRC check, read and write of the configuration.</summary>
Public Class LinkTests
    Implements IClassFixture(Of Device)
    Private ReadOnly d As Device

    Public Sub New(ByVal d As Device)
        Me.d = d
    End Sub

    <Fact>
    Public Sub ModuleInfo_AndConfigWord_OverTcp()
        OnUi(Sub()
                 d.Connect()
                 Assert.Equal("HAT9420LT", ContrMonitorName)
                 Assert.Equal("V1.0", ContrMonitorSofVersion)
                 Assert.True(ReadWriteData(ModAddr, 3, 3197 + 37, 1))
                 Assert.Equal(4321US, InData(0))
             End Sub)
    End Sub

    <Fact>
    Public Sub WordWrittenReadsBack_RemoteControlAndPasswordChecks()
        OnUi(Sub()
                 d.Connect()
                 ' Function 6 writes 1 to register 3411, and the function 3 read-back confirms the
                 ' write landed before the remote-control check relies on it.
                 Assert.True(ReadWriteData(ModAddr, 6, 3411, 1))
                 Assert.True(ReadWriteData(ModAddr, 3, 3411, 1))
                 Assert.Equal(1US, InData(0))
                 Assert.Equal(ReadRCCResult.遥控不使能, ReadModuleRCC())
                 ' With 3411 at 1, the queued command (function 5, address 203, value &HFF00) must
                 ' be refused: after two cycles the message is posted and bit 5 of BitData(7)
                 ' stays clear.
                 ComCmd.RemoteCmd.Enqueue(New UShort() {5, 203, &HFF00})
                 Main_Work.Main_Cycle() : Main_Work.Main_Cycle()
                 Assert.Contains(Info(info_Text.遥控不使能), Msgs)
                 Assert.False(BitState(BitData(7), 5))
                 ReadWriteData(ModAddr, 6, 3411, 0)
                 Assert.Equal(ReadPWResult.密码正确, ReadModulePassword())
                 Assert.Equal(SoftPassword, ContrPassword)
             End Sub)
    End Sub

    <Fact>
    Public Sub MonitorCycle_And250RegisterRead_FillAllChunks()
        OnUi(Sub()
                 d.Connect()
                 ' Clearing the first 250 real-time words and 11 bit words means every value
                 ' asserted below was filled by this one cycle.
                 Array.Clear(RealTimeData, 0, 250) : Array.Clear(BitData, 0, 11)
                 Main_Work.Main_Cycle()
                 Assert.NotEqual(0US, RealTimeData(240))
                 Assert.Equal(RealTimeData(49), RealTimeData(249))
                 Assert.Equal(&H400US, BitData(0))
                 ' A direct 250-register read is compared with what the cycle stored; register 100
                 ' holds the year Mod 100.
                 Assert.True(ReadWriteData(ModAddr, 3, 0, 250))
                 Assert.Equal(CUShort(Now.Year Mod 100), InData(100))
                 Assert.Equal(RealTimeData.Skip(119).Take(3), InData.Skip(119).Take(3))
                 ' RealTimeData.Skip(200) must equal exactly 50 read values, so this also requires
                 ' RealTimeData to end at index 249.
                 Assert.Equal(RealTimeData.Skip(200), InData.Skip(200).Take(50))
             End Sub)
    End Sub

    <Fact>
    Public Sub ReplyWithBadCrc_IsRefused()
        ' Port 0 lets the system pick a free loopback port, which is then handed to the USB path
        ' below.
        Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        l.Start()
        Dim t As New Threading.Thread(
            Sub()
                Try
                    ' Reads each 8-byte request and answers with a 7-byte function 3 reply: the
                    ' address echoed, byte count 2, value 5, then two zero bytes where the CRC
                    ' goes.
                    Dim s As Net.Sockets.NetworkStream = l.AcceptTcpClient().GetStream(), f(7) As Byte
                    Do While s.Read(f, 0, 8) > 0
                        s.Write({f(0), 3, 2, 0, 5, 0, 0}, 0, 7)
                    Loop
                Catch ex As Exception
                End Try
            End Sub) With {.IsBackground = True}
        ' The background thread ends when the listener stops or the socket fails; its exceptions
        ' are swallowed, so it cannot fail the test itself.
        t.Start()
        Try
            OnUi(Sub()
                     MainForm()
                     USB_Com = True : TCP_IP = False : Com_Err = False : TestConnect = False
                     NorleNix.USB_HID.UsbPort = CType(l.LocalEndpoint, Net.IPEndPoint).Port
                     Assert.False(ReadWriteData(ModAddr, 3, 0, 1))
                     ' The read must fail and set ComData_Err rather than accept the value 5.
                     Assert.True(ComData_Err)
                 End Sub)
        Finally
            ' Clearing USB_Com in Finally keeps a failed assert from leaving the USB path selected
            ' for later tests.
            USB_Com = False
            l.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub SerialPortClosed_FlashAndPictureWritesFail_AndReleaseTheLink()
        OnUi(Sub()
                 MainForm()
                 ' With USB and TCP both off the serial port is used, and it is not opened here,
                 ' so each write fails.
                 USB_Com = False : TCP_IP = False : Com_Err = False
                 Assert.False(ReadWriteZiKu(0, 9, ZK.ChinesePoint_Addr, 0))
                 ' Com_Hold is checked after each failed call, so a failure must not leave the
                 ' link held.
                 Assert.False(Com_Hold)
                 Assert.False(ReadWritePic(ModAddr, 9, ZK.Pic_Addr, 0))
                 Assert.False(Com_Hold)
                 Assert.True(ComData_Err)
             End Sub)
    End Sub

    <Fact>
    Public Sub ReadWithAnotherModelConnected_IsRefused_AndModelBoxStillAnswers()
        OnUi(Sub()
                 Dim f As FrmMain = MainForm()
                 ' The configured model is HAT9420LT while the monitor reports another, so the
                 ' read button must not set RConfig.
                 f.NewContr(Enum_ContrName.HAT9420LT, "HAT9420LT", False)
                 ContrMonitorName = "Unknown(9410)" : ComCmd.RConfig = False
                 f.ReadToolStripButton.PerformClick()
                 ContrMonitorName = ContrConfigName
                 Assert.False(ComCmd.RConfig)
                 Assert.False(CBool(f.ComboBox1.Tag))
             End Sub)
    End Sub

    <Fact>
    Public Sub ReadConfiguration_FillsTableDescriptionsAndOpenPage()
        OnUi(Sub()
                 d.Connect()
                 MainForm().NewContr(Enum_ContrName.HAT9420LT, "HAT9420LT", False)
                 Dim g As DataGridView = Grid(Open("开关"))
                 ComCmd.RConfig = True
                 Main_Work.Main_Cycle()
                 Assert.Equal({4321US, 318US}, {IndataConfig(37), IndataConfig(206)})
                 Assert.Equal("电AB", Config_string.控制器描述1)
                 Assert.Equal(4321, CInt(g.Rows(2).Cells(1).Value))
                 Assert.Equal(Info(info_Text.模块配置读取完成), Msgs.Last())
             End Sub)
    End Sub

    <Fact>
    Public Sub CancelButtonBesideProgress_StopsReadAndKeepsConfiguration()
        OnUi(Sub()
                 d.Connect()
                 Dim f As FrmMain = MainForm()
                 ' Flipping bit 0 makes word 0 differ from ModConfig(0) for certain, so a read
                 ' that wrote anything back would no longer match the snapshot.
                 IndataConfig(0) = ModConfig(0) Xor 1US
                 Dim before() As UShort = CType(IndataConfig.Clone(), UShort())
                 Dim show As De_ProgressBarShow = Main_Work.ProgressBarShow
                 Dim onScreen As Boolean = False
                 ' Keeps the normal progress display and, on a progress step above zero while
                 ' CancelFlag is 1, records whether the cancel button is visible inside the
                 ' window, then clicks it.
                 Main_Work.ProgressBarShow = Sub(v)
                                                 show(v)
                                                 If v > 0 And CancelFlag = 1 Then
                                                     onScreen = f.ClientRectangle.Contains(f.BtnCancel.Bounds) And f.BtnCancel.Visible
                                                     f.BtnCancel.PerformClick()
                                                 End If
                                             End Sub
                 Try
                     ComCmd.RConfig = True
                     Main_Work.Main_Cycle()
                 Finally
                     ' Restores the original delegate even if the cycle throws, since later tests
                     ' use the same Main_Work.
                     Main_Work.ProgressBarShow = show
                 End Try
                 Assert.True(onScreen)
                 Assert.Equal(Info(info_Text.操作已取消), Msgs.Last())
                 Assert.Equal(before, IndataConfig)
                 Assert.False(f.BtnCancel.Visible)
             End Sub)
    End Sub

    <Fact>
    Public Sub WriteConfiguration_LandsWordsAndStartupPicture()
        OnUi(Sub()
                 d.Connect()
                 Open("电力监控1")
                 ComCmd.RConfig = True
                 Main_Work.Main_Cycle()
                 ' Word 40 is changed after the read so the dumped config line proves the edited
                 ' value is sent.
                 IndataConfig(40) = 2468
                 Dim hex As New Text.StringBuilder
                 For r As Integer = 0 To 7
                     For c As Integer = 0 To 131
                         ' 8 rows of 132 bytes give 1056 bytes, each (index × 7) Mod 256; row 1,
                         ' column 0 gives 924 Mod 256 = 156 (9C). The bytes are appended as hex in
                         ' row order to form the expected flash line.
                         PicDefine.PicData(r, c) = CByte((r * 132 + c) * 7 Mod 256)
                         hex.Append(PicDefine.PicData(r, c).ToString("X2"))
                     Next
                 Next
                 ' Makes the configuration write also send the picture; it is cleared right after
                 ' so later cycles do not.
                 isLoadPicture = True
                 ComCmd.WConfig = True
                 Main_Work.Main_Cycle()
                 isLoadPicture = False
                 Assert.Equal(Info(info_Text.模块配置写入完成), Msgs.Last())
                 Assert.True(d.HasLine("config " & String.Join(" ", IndataConfig)))
                 Assert.True(d.HasLine("flash 080D2000 1056 " & hex.ToString()))
             End Sub)
    End Sub
End Class
