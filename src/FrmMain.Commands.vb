Imports NorleNix.Common
Imports System.Threading
Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    '点击节点时的动作
    Private Sub TreeView1_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        ' Only the HAT9420LT configuration uses the pages listed here; any other model handles the
        ' node through CurrentContr.
        If ContrConfigName = "HAT9420LT" Then
            ' The previous page is closed first, so only one page is open in the main window.
            If Not fr Is Nothing Then
                fr.Close()
            End If
            Select Case e.Node.Name
                Case "模块配置", "交流设置", "交流设置选项"
                    fr = Frm_GenAC_Option
                    GoTo ShowPage
                Case "交流设置延时"
                    fr = Frm_Delay
                    GoTo ShowPage
                Case "交流设置电压"
                    fr = Frm_ACVolt
                    GoTo ShowPage
                Case "交流设置频率"
                    fr = Frm_GenAC_Frequency
                    GoTo ShowPage
                Case "开关设置", "开关"
                    fr = Frm_ATS
                    GoTo ShowPage
                Case "同步"
                    fr = Frm_Sync
                    GoTo ShowPage
                Case "发电机组设置"
                    fr = Frm_Gen
                    GoTo ShowPage
                Case "定时开停机设置"
                    fr = Frm_StartStop
                    GoTo ShowPage
                Case "负载设置"
                    fr = Frm_Load
                    GoTo ShowPage
                ' The three combined-output nodes share one form. Its Tag ("1-2", "3-4" or "5-6")
                ' is set before Show and is the only thing telling the three apart.
                Case "自定义组合输出1-2"
                    fr = Frm_Out_Relay_Com
                    Frm_Out_Relay_Com.Tag = "1-2"
                    GoTo ShowPage
                Case "自定义组合输出3-4"
                    fr = Frm_Out_Relay_Com
                    Frm_Out_Relay_Com.Tag = "3-4"
                    GoTo ShowPage
                Case "自定义组合输出5-6"
                    fr = Frm_Out_Relay_Com
                    Frm_Out_Relay_Com.Tag = "5-6"
                    GoTo ShowPage
                Case "输入口"
                    fr = Frm_Input
                    GoTo ShowPage
                Case "输出口", "输出口设置"
                    fr = Frm_Output
                    GoTo ShowPage
                Case "模块设置"
                    fr = Frm_Module
                    GoTo ShowPage
                Case "网络设置"
                    fr = Frm_Network
                    GoTo ShowPage
                Case "模块监控", "实时监控"
                    fr = frmWatch
                    GoTo ShowPage
                Case "历史记录"
                    fr = Frm_Event
                    GoTo ShowPage
                Case "数据分析"
                    fr = Frm_DataAnalysis
                    GoTo ShowPage
                Case "电力监控1"
                    fr = Frm_Power
                    GoTo ShowPage
                Case "电力监控2"
                    fr = Frm_Power_2
                    GoTo ShowPage
                Case "谐波分析"
                    fr = Frm_THD
                    GoTo ShowPage
                Case "模块校准", "日期/时间及累计数据"
                    fr = Frm_DateTime_1
                    GoTo ShowPage
                Case "通讯设置"
                    fr = Frm_Communication
                    GoTo ShowPage
                Case "数据校准"
                    fr = frmAdjust
                    GoTo ShowPage
                Case Else
                    '没有对应页面的节点: 不显示已关闭的页面
                    Exit Sub
            End Select
ShowPage:


            fr.Text = e.Node.Text
            Label1.Text = e.Node.Text          'Label1.Text 当前标题 
            fr.AutoScroll = True
            fr.AutoSize = True
            fr.AutoSizeMode = AutoSizeMode.GrowAndShrink
            ' Shown as a maximized MDI child without a control box, so it fills the main window
            ' and is replaced only by picking another node.
            fr.MdiParent = Me
            fr.ControlBox = False
            fr.WindowState = FormWindowState.Maximized
            fr.BackColor = Color.White
            fr.Show()
        Else
            CurrentContr.TreeViewEvents(e)
        End If
    End Sub

    Private Sub ModAddrToolStripComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModAddrToolStripComboBox.SelectedIndexChanged
        ' No range check here; the TextChanged handler does the clamping.
        ModAddr = Val(ModAddrToolStripComboBox.Text)
    End Sub

    Private Sub ModAddrToolStripComboBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModAddrToolStripComboBox.TextChanged
        ' Keeps ModAddr in 1..254. Anything outside that range becomes 1, including empty or
        ' non-numeric text, for which Val gives 0. Example: typing 300 sets ModAddr to 1.
        ModAddr = IIf(Val(ModAddrToolStripComboBox.Text) > 254 Or Val(ModAddrToolStripComboBox.Text) < 1, 1, Val(ModAddrToolStripComboBox.Text))
        ' Writes the clamped value back. Str gives " 1" with a leading space, and Val(" 1") equals
        ' ModAddr, so the second TextChanged this causes changes nothing.
        If Val(ModAddrToolStripComboBox.Text) <> ModAddr Then ModAddrToolStripComboBox.Text = Str(ModAddr)
    End Sub
    Public Sub ComCheck()
        Dim n As Byte
        ' Any failure in this routine is skipped and the next line runs, so OpenCom is still
        ' reached.
        On Error Resume Next
        PortToolStripMenuItem.DropDownItems.Clear()
        PortToolStripComboBox.Items.Clear()
        ' The combo box and the port menu are filled in the same order (TCP/IP at 0, USB at 1,
        ' then the serial ports), because the menu item is later picked by the combo's
        ' SelectedIndex.
        PortToolStripComboBox.Items.Add("TCP/IP")


        PortToolStripComboBox.Items.Add("USB")
        PortToolStripComboBox.Items.AddRange(IO.Ports.SerialPort.GetPortNames)
        PortToolStripMenuItem.DropDownItems.Add("TCP/IP")
        PortToolStripMenuItem.DropDownItems.Add("USB")
        For n = 0 To IO.Ports.SerialPort.GetPortNames.GetLength(0) - 1
            PortToolStripMenuItem.DropDownItems.Add(IO.Ports.SerialPort.GetPortNames(n))
        Next n
        Dim checkedItem As ToolStripMenuItem
        Dim ele As ToolStripMenuItem
        ' With no saved port, index 0 (TCP/IP) is chosen.
        If ComPort = "" Then
            PortToolStripComboBox.SelectedIndex = 0
            checkedItem = PortToolStripMenuItem.DropDownItems.Item(0)
        Else
            PortToolStripComboBox.SelectedItem = ComPort
            ' A saved port that is no longer listed falls back to index 0.
            If PortToolStripComboBox.SelectedItem = Nothing Then PortToolStripComboBox.SelectedIndex = 0
            checkedItem = PortToolStripMenuItem.DropDownItems.Item(PortToolStripComboBox.SelectedIndex)
        End If
        For Each ele In PortToolStripMenuItem.DropDownItems
            ele.Checked = False
        Next
        checkedItem.Checked = True
        OpenCom()
    End Sub

    Private Sub RefreshToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshToolStripButton.Click
        ' Clears the old error before the port list is rebuilt and the link reopened.
        Com_Err = False
        ComCheck()
    End Sub

    Private Sub PortToolStripComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PortToolStripComboBox.SelectedIndexChanged
        Dim checkedItem As ToolStripMenuItem
        Dim ele As ToolStripMenuItem
        For Each ele In PortToolStripMenuItem.DropDownItems
            ele.Checked = False
        Next
        ' Using the combo's index for the menu relies on the fill order in ComCheck.
        checkedItem = PortToolStripMenuItem.DropDownItems(PortToolStripComboBox.SelectedIndex)
        checkedItem.Checked = True
        ' ComPort is set before OpenCom, so the link opens on the new choice.
        ComPort = PortToolStripComboBox.Text
        ' TCP_IP and USB_Com are never both True; both False means a serial port. Only the serial
        ' link shows the module address and the two extra combos, and only TCP/IP shows the IP
        ' address entry.
        If ComPort = "TCP/IP" Then
            TCP_IP = True
            USB_Com = False
            ToolStripLabel1.Visible = True
            IpAddr1.Visible = True
            ModAddrToolStripLabel.Visible = False
            ModAddrToolStripComboBox.Visible = False
            ToolStripComboBox1.Visible = False
            ToolStripComboBox2.Visible = False

        ElseIf ComPort = "USB" Then
            TCP_IP = False
            USB_Com = True
            ToolStripLabel1.Visible = False
            IpAddr1.Visible = False
            ModAddrToolStripLabel.Visible = False
            ModAddrToolStripComboBox.Visible = False
            ToolStripComboBox1.Visible = False
            ToolStripComboBox2.Visible = False

        Else
            TCP_IP = False
            USB_Com = False

            ToolStripLabel1.Visible = False
            IpAddr1.Visible = False
            ModAddrToolStripLabel.Visible = True
            ModAddrToolStripComboBox.Visible = True
            ToolStripComboBox1.Visible = True
            ToolStripComboBox2.Visible = True
        End If
        debugPrint("切换了通讯方式@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@", False)
        OpenCom()
    End Sub

    Private Sub PortToolStripMenuItem_DropDownItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles PortToolStripMenuItem.DropDownItemClicked
        Dim ele As ToolStripMenuItem
        For Each ele In PortToolStripMenuItem.DropDownItems
            ele.Checked = False
        Next
        CType(e.ClickedItem, ToolStripMenuItem).Checked = True
        ' Selecting the same text in the combo box keeps both lists in step and leaves reopening
        ' the link to the combo's change event.
        PortToolStripComboBox.SelectedItem = e.ClickedItem.Text
    End Sub
    '主定时器
    Sub TmrMain_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerMain.Tick
        Try
            ' Errors from ComTimer_Handler are discarded, so no tick ever raises.
            Call ComTimer_Handler()
        Catch ex As Exception

        End Try

    End Sub

    '状态栏定时器，500ms
    Sub TmrAlarm_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TmrAlarm.Tick
        ' The timer is stopped for the whole tick and started again at the end. The message box
        ' below runs a modal loop that still delivers timer ticks, so without the stop the connect
        ' prompt could be raised again on top of itself.
        TmrAlarm.Stop()
        If ComData_Err Or Com_Err Then
            TmrAlarm.Interval = 500
            ModConnToolStripStatusLabel.BackColor = Color.Transparent
            TXTConnToolStripStatusLabel.Text = Info(info_Text.未连接)

            ' Tag alternates between 0 and 1, so the icon swaps on every tick: one blink cycle per
            ' second at 500 ms.
            If PicConnToolStripStatusLabel.Tag = 1 Then
                PicConnToolStripStatusLabel.Image = My.Resources.通讯连接
                PicConnToolStripStatusLabel.Tag = 0
            Else
                PicConnToolStripStatusLabel.Image = My.Resources.通讯故障
                PicConnToolStripStatusLabel.Tag = 1
            End If
            ' Read and write stay disabled while the link or its data is in error.
            ReadToolStripButton.Enabled = False
            ReadToolStripMenuItem.Enabled = False
            WriteToolStripButton.Enabled = False
            WriteToolStripMenuItem.Enabled = False
            Warn1.Visible = False
            Warn2.Visible = False

        Else
            TmrAlarm.Interval = 500

            TXTConnToolStripStatusLabel.Text = Info(info_Text.已连接) & "-"
            ModConnToolStripStatusLabel.Text = ContrMonitorName

            ' When the connected model differs from the configured one, the name blinks yellow.
            ' The colour toggles on every fifth tick, about every 2.5 s at 500 ms.
            If ContrMonitorName <> ContrConfigName Then
                If ModNameflash >= 4 Then
                    ModNameflash = 0
                    If ModConnToolStripStatusLabel.BackColor = System.Drawing.Color.Yellow Then
                        ModConnToolStripStatusLabel.BackColor = Color.Transparent
                    Else
                        ModConnToolStripStatusLabel.BackColor = Color.Yellow
                    End If
                Else
                    ModNameflash += 1
                End If
            Else
                ModConnToolStripStatusLabel.BackColor = Color.Transparent
            End If


            PicConnToolStripStatusLabel.Image = My.Resources.通讯正常
            ReadToolStripButton.Enabled = True
            ReadToolStripMenuItem.Enabled = True
            WriteToolStripButton.Enabled = True
            WriteToolStripMenuItem.Enabled = True
            If 公共故障报警 Then
                Warn1.Text = Info(info_Text.严重故障)
                Warn1.Visible = True
            Else
                Warn1.Visible = False
            End If
            If 公共警告报警 Then
                Warn2.Text = Info(info_Text.一般告警)
                Warn2.Visible = True
            Else
                Warn2.Visible = False
            End If
            ' FirstConnect goes True after the first good link whether the user accepts or
            ' cancels. The read prompt therefore appears only once until FirstConnect is cleared
            ' again.
            If FirstConnect = False Then
                If MsgBox(Info(info_Text.通讯已连接是否读取配置), MsgBoxStyle.OkCancel + MsgBoxStyle.Information) = MsgBoxResult.Ok Then
                    ' Switches the configuration to the connected model before reading. Only
                    ' HAT9420LT is handled; any other model keeps the current configuration and
                    ' the read is still requested.
                    If ContrConfigName <> ContrMonitorName Then
                        ' ComboBox1.Tag is True only while the model is switched or Label2 is set
                        ' from code; Label2_TextChanged copies Label2 into ComboBox1.
                        ComboBox1.Tag = True
                        Select Case ContrMonitorName
                            Case "HAT9420LT"
                                NewContr(Enum_ContrName.HAT9420LT, "HAT9420LT", False)
                        End Select
                        ComboBox1.Tag = False

                    End If
                    ComCmd.RConfig = True
                    ' Here WorkNum 2 goes with a read request; the write path uses 3.
                    WorkNum = 2
                    Call _ChangeTreeview()
                End If

                ComboBox1.Tag = True
                Label2.Text = ContrConfigName
                ComboBox1.Tag = False

                FirstConnect = True
            End If


        End If
        TmrAlarm.Start()
    End Sub

    Private Sub ReadToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReadToolStripButton.Click
        ' A connected model other than HAT9420LT that differs from the configuration cancels the
        ' read.
        If ContrConfigName <> ContrMonitorName Then
            ComboBox1.Tag = True
            Select Case ContrMonitorName
                Case "HAT9420LT"
                    NewContr(Enum_ContrName.HAT9420LT, "HAT9420LT", False)
                    ComboBox1.Tag = False
                    Call _ChangeTreeview()
                    ' After a model switch, ReadUcode is requested in addition to the
                    ' configuration read.
                    ComCmd.ReadUcode = True

                Case Else
                    ComboBox1.Tag = False
                    Exit Sub

            End Select

        End If
        ' Reading replaces the configuration, so the file name shown is cleared and hidden.
        ToolStripTextBox4.Visible = False
        ToolStripLabel4.Visible = False
        ToolStripTextBox4.Text = ""
        ComCmd.RConfig = True
        ComboBox1.Tag = True
        Label2.Text = ContrConfigName
        ComboBox1.Tag = False

        If WorkNum <> 2 Then WorkNum = 2
    End Sub

    Private Sub Label2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.TextChanged
        ComboBox1.Text = Label2.Text
    End Sub

    Private Sub ReadToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReadToolStripMenuItem.Click
        ' Only raises the read request. There is no model check or switch, and WorkNum is left as
        ' it is.
        ComCmd.RConfig = True
    End Sub

    '取消
    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click

        CancelFlag = 0
    End Sub
    Private Sub WriteToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WriteToolStripButton.Click, WriteToolStripMenuItem.Click
        ' Writing is refused unless the configured model matches the connected one.
        If ContrConfigName <> ContrMonitorName Then
            MsgBox(Info(info_Text.请选择正确的控制器型号), MsgBoxStyle.Information, Info(info_Text.提示))
            Exit Sub
        End If
        If writePicFunc Then
            Dim PicMsgBox As Form
            PicMsgBox = New FrmWarning
            If PicMsgBox.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                ' The password prompt appears only at OperatePower 0 or 3, and never for
                ' HAT9420LT.
                If (OperatePower = 0 Or OperatePower = 3) And ContrConfigName <> "HAT9420LT" Then
                    inPw.TopMost = True
                    inPw.ShowDialog(Frm_MDI)
                End If
                ' ReadValueFlag is cleared and UI_Set_fr_Form runs before WConfig is raised, so
                ' the write request comes last.
                ReadValueFlag = False
                UI_Set_fr_Form()
                ComCmd.WConfig = True
                If WorkNum <> 3 Then WorkNum = 3
            End If
            PicMsgBox.Dispose()
        Else
            If MsgBox(Info(info_Text.确认将配置写入模块_非专业人员请勿操作), MsgBoxStyle.Critical + MsgBoxStyle.OkCancel + MsgBoxStyle.Question, Info(info_Text.警告)) = MsgBoxResult.Ok Then
                ReadValueFlag = False
                UI_Set_fr_Form()
                ComCmd.WConfig = True
                If WorkNum <> 3 Then WorkNum = 3
            End If
        End If

    End Sub
    '配置文件  基本
    Private Sub SaveToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripButton.Click
        Dim saveFileKey As Boolean = False
        ' InitValue(0) chooses the save routine: HAT9420LT uses this form's SaveFile, and anything
        ' else uses CurrentContr.SaveFile.
        Select Case InitValue(0)
            Case "HAT9420LT"
                If SaveFile(ToolStripTextBox4.Text) Then
                    MsgBox(Info(info_Text.文件保存成功), MsgBoxStyle.Information, Info(info_Text.保存))
                    saveFileKey = True
                End If
            Case Else
                If CurrentContr.SaveFile(ToolStripTextBox4.Text) Then
                    MsgBox(Info(info_Text.文件保存成功), MsgBoxStyle.Exclamation, Info(info_Text.保存))
                    saveFileKey = True
                End If

        End Select
        ' A failed save falls through to Save As.
        If saveFileKey Then Exit Sub
        SaveAsToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub SaveAsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAsToolStripMenuItem.Click
        Dim sfd As New SaveFileDialog()
        sfd.FileName = ""
        sfd.Filter = "Config Files (*.hgm)|*.hgm"
        Try
            If sfd.ShowDialog(Me) = DialogResult.OK Then
                ' The path is shown before saving and cleared again if saving fails or throws.
                ' Cancelling the dialog leaves it as it was.
                ToolStripTextBox4.Text = sfd.FileName
                ToolStripLabel4.Visible = True
                ToolStripTextBox4.Visible = True
                Select Case InitValue(0)
                    Case "HAT9420LT"
                        If SaveFile(ToolStripTextBox4.Text) Then
                            MsgBox(Info(info_Text.文件保存成功), MsgBoxStyle.Information, Info(info_Text.保存))
                        Else
                            ToolStripTextBox4.Text = ""
                            ToolStripLabel4.Visible = False
                            ToolStripTextBox4.Visible = False
                            MsgBox(Info(info_Text.文件保存失败), MsgBoxStyle.Exclamation, Info(info_Text.警告))
                        End If
                    Case Else
                        If CurrentContr.SaveFile(ToolStripTextBox4.Text) Then
                            MsgBox(Info(info_Text.文件保存成功), MsgBoxStyle.Exclamation, Info(info_Text.保存))
                        Else
                            ToolStripTextBox4.Text = ""
                            ToolStripLabel4.Visible = False
                            ToolStripTextBox4.Visible = False
                            MsgBox(Info(info_Text.文件保存失败), MsgBoxStyle.Exclamation, Info(info_Text.警告))
                        End If

                End Select


            End If
        Catch ex As Exception
            ' An exception resets the path display, as a failed save does.
            ToolStripTextBox4.Text = ""
            ToolStripLabel4.Visible = False
            ToolStripTextBox4.Visible = False
            MsgBox(Info(info_Text.文件保存失败), MsgBoxStyle.Exclamation, Info(info_Text.警告))
        End Try
        sfd.Dispose()
    End Sub
    Private Sub SaveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripMenuItem.Click
        SaveToolStripButton_Click(sender, e)
    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        frmAbout.ShowDialog()

    End Sub

    Private Sub IndexToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IndexToolStripMenuItem.Click
        ' Always opens the Help_CN file, whatever Language is set to.
        Help.ShowHelp(Me, Application.StartupPath + "\Help_CN.chm")
    End Sub

    Private Sub PrintToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 打印PToolStripMenuItem.Click
        PrintConfig.ShowPreview()
    End Sub

    Private Sub 英文EnglishToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 英文EnglishToolStripMenuItem.Click
        Language = _Language.English
        Call ChangeLanguage()
        ' Needs at least one root node after ChangeLanguage; the selection moves to the rebuilt
        ' first node.
        TreeView1.Nodes(0).Expand()
        TreeView1.SelectedNode = TreeView1.Nodes(0)

        ' The controller descriptions are emptied on every language change.
        Config_string.控制器描述1 = ""
        Config_string.控制器描述2 = ""
        Config_string.控制器描述3 = ""
    End Sub

    Private Sub 简体中文CHSToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 简体中文CHSToolStripMenuItem.Click
        Language = _Language.CHS
        Call ChangeLanguage()
        TreeView1.Nodes(0).Expand()
        TreeView1.SelectedNode = TreeView1.Nodes(0)
        Config_string.控制器描述1 = ""
        Config_string.控制器描述2 = ""
        Config_string.控制器描述3 = ""
    End Sub


End Class
