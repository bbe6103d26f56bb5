' Localizes the main window's menus, toolbar, serial-settings combo boxes and navigation tree into
' Simplified Chinese, Traditional Chinese or English, depending on the shared Language value. The
' tree is built inline for the HAT9420LT configuration; for any other configuration it is handed
' to the current controller's LoadTree. The form also runs the serial polling tick: it applies the
' chosen baud rate and parity, reads the module model on a countdown, steps through baud rates
' when that read fails, and then runs the main work cycle. Thin Invoke wrappers move message box,
' form and progress-bar updates onto the UI thread. Menu handlers create HAT660-family controllers
' and reset the work counter and read flags.
Imports HAT9420LT.Common
Imports NorleNix.Common
Imports HAT660
Imports System.Threading
Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reload value for the times countdown in ComTimer_Handler. It is reset to 0 whenever Com_Err
    ''' is set, and with 0 the countdown hits zero again on the next tick, so the model read is then
    ''' tried on every tick.
    ''' </summary>
    Private Shared tempInterval As Integer

    ''' <summary>
    ''' Picks one of three branches from Language, and each branch does the same steps. It clears
    ''' and refills the parity combo with that language's list, refills the baud combo from Bit_C,
    ''' and sets every caption. Clearing first keeps repeated calls from stacking duplicate items.
    ''' The parity text is computed from all three lists plus the current _Parity, whichever list
    ''' was just loaded.
    ''' </summary>
    Public Sub ChangeLanguage()
        If (Language = _Language.Chinese) Then
            Me.ToolStripComboBox2.Items.Clear()
            Me.ToolStripComboBox2.Items.AddRange(Partial_C)
            ToolStripComboBox2.Text = GetDisplayStr(Partial_C, Partial_TW, Partial_E, _Parity)
            Me.ToolStripComboBox1.Items.Clear()
            Me.ToolStripComboBox1.Items.AddRange(Bit_C)
            ' Shows the current rate with a suffix, for example 9600 becomes "9600bps".
            ' ToolStripComboBox1_SelectedIndexChanged reads it back with Val, which stops at the
            ' first non-digit, so the suffix does no harm.
            ToolStripComboBox1.Text = _BaudRate & "bps"
            Me.FileMenu.Text = "文件(&F)"
            Me.NewToolStripMenuItem.Text = "新建配置(&N)"
            Me.OpenToolStripMenuItem.Text = "打开配置(&O)"
            Me.SaveToolStripMenuItem.Text = "保存配置(&S)"
            Me.SaveAsToolStripMenuItem.Text = "配置另存为(&A)"
            Me.打印PToolStripMenuItem.Text = "打印配置(&P)"
            Me.ExitToolStripMenuItem.Text = "退出(&X)"
            Me.ConnectMenu.Text = "连接(&E)"
            Me.PortToolStripMenuItem.Text = "端口(&U)"
            Me.ReadToolStripMenuItem.Text = "读取配置(&R)"
            Me.WriteToolStripMenuItem.Text = "写入配置(&W)"
            Me.写入语言包ToolStripMenuItem.Text = "写入语言包"
            Me.HelpMenu.Text = "帮助(&H)"
            Me.IndexToolStripMenuItem.Text = "目录"
            Me.AboutToolStripMenuItem.Text = "关于(&A) ..."

            Me.ToolStripButton1.ToolTipText = "新建配置"
            Me.OpenToolStripButton.ToolTipText = "打开配置"
            Me.SaveToolStripButton.ToolTipText = "保存配置"
            Me.ReadToolStripButton.ToolTipText = "读取配置"
            Me.WriteToolStripButton.ToolTipText = "写入配置"

            Me.RefreshToolStripButton.Text = "刷新端口 "
            Me.RefreshToolStripButton.ToolTipText = "刷新端口"
            Me.ModAddrToolStripLabel.Text = "模块地址:"
            Me.PortToolStripLabel.Text = "端口:"
            Me.ToolStripLabel4.Text = "配置文件"
            Me.StateToolStripStatusLabel.Text = "通讯状态"
            Me.BtnCancel.Text = "取消"
            Me.Label3.Text = "型号"

        ElseIf (Language = _Language.ChineseTw) Then
            Me.ToolStripComboBox2.Items.Clear()
            Me.ToolStripComboBox2.Items.AddRange(Partial_TW)
            ToolStripComboBox2.Text = GetDisplayStr(Partial_C, Partial_TW, Partial_E, _Parity)
            Me.ToolStripComboBox1.Items.Clear()
            Me.ToolStripComboBox1.Items.AddRange(Bit_C)
            ToolStripComboBox1.Text = _BaudRate & "bps"
            Me.FileMenu.Text = "文件(&F)"
            Me.NewToolStripMenuItem.Text = "新建配置(&N)"
            Me.OpenToolStripMenuItem.Text = "打開配置(&O)"
            Me.SaveToolStripMenuItem.Text = "保存配置(&S)"
            Me.SaveAsToolStripMenuItem.Text = "配置另存爲(&A)"
            Me.打印PToolStripMenuItem.Text = "打印配置(&P)"
            Me.ExitToolStripMenuItem.Text = "退出(&X)"
            Me.ConnectMenu.Text = "連接(&E)"
            Me.PortToolStripMenuItem.Text = "端口(&U)"
            Me.ReadToolStripMenuItem.Text = "讀取配置(&R)"
            Me.WriteToolStripMenuItem.Text = "寫入配置(&W)"
            Me.写入语言包ToolStripMenuItem.Text = "寫入語言包"
            Me.HelpMenu.Text = "幫助(&H)"
            Me.IndexToolStripMenuItem.Text = "目錄"
            Me.AboutToolStripMenuItem.Text = "關于(&A) ..."

            Me.ToolStripButton1.ToolTipText = "新建配置"
            Me.OpenToolStripButton.ToolTipText = "打開配置"
            Me.SaveToolStripButton.ToolTipText = "保存配置"
            Me.ReadToolStripButton.ToolTipText = "讀取配置"
            Me.WriteToolStripButton.ToolTipText = "寫入配置"

            Me.RefreshToolStripButton.Text = "刷新端口 "
            Me.RefreshToolStripButton.ToolTipText = "刷新端口"
            Me.ModAddrToolStripLabel.Text = "模塊地址:"
            Me.PortToolStripLabel.Text = "端口:"
            Me.ToolStripLabel4.Text = "配置文件"
            Me.StateToolStripStatusLabel.Text = "通訊狀態"
            Me.BtnCancel.Text = "取消"
            Me.Label3.Text = "型號"


        Else
            Me.ToolStripComboBox2.Items.Clear()
            Me.ToolStripComboBox2.Items.AddRange(Partial_E)
            ToolStripComboBox2.Text = GetDisplayStr(Partial_C, Partial_TW, Partial_E, _Parity)
            Me.ToolStripComboBox1.Items.Clear()
            Me.ToolStripComboBox1.Items.AddRange(Bit_C)
            ToolStripComboBox1.Text = _BaudRate & "bps"
            Me.FileMenu.Text = "&File"
            Me.NewToolStripMenuItem.Text = "&New"
            Me.OpenToolStripMenuItem.Text = "&Open"
            Me.SaveToolStripMenuItem.Text = "&Save"
            Me.SaveAsToolStripMenuItem.Text = "Save As(&A)"
            Me.打印PToolStripMenuItem.Text = "&Print"
            Me.ExitToolStripMenuItem.Text = "&Exit"
            Me.ConnectMenu.Text = "&Connection"
            Me.PortToolStripMenuItem.Text = "&COM"
            Me.ReadToolStripMenuItem.Text = "&Read Config"
            Me.WriteToolStripMenuItem.Text = "&Write Config"
            Me.写入语言包ToolStripMenuItem.Text = "Language pack"
            Me.HelpMenu.Text = "&Help"
            Me.IndexToolStripMenuItem.Text = "&Content"
            Me.AboutToolStripMenuItem.Text = "&About ..."

            Me.ToolStripButton1.ToolTipText = "New"
            Me.OpenToolStripButton.ToolTipText = "Open"
            Me.SaveToolStripButton.ToolTipText = "Save"
            Me.ReadToolStripButton.ToolTipText = "Read Config"
            Me.WriteToolStripButton.ToolTipText = "Write Config"

            Me.RefreshToolStripButton.Text = "Refurbish"
            Me.RefreshToolStripButton.ToolTipText = "Refurbish COM"
            Me.ModAddrToolStripLabel.Text = "Module Addr:"
            Me.PortToolStripLabel.Text = "COM:"
            Me.ToolStripLabel4.Text = "Config File:"

            Me.StateToolStripStatusLabel.Text = "COM State "
            Me.BtnCancel.Text = "Cancel"
            Me.Label3.Text = "Model"
        End If
        ' Runs after the captions so the tree is rebuilt in the language just selected.
        LoadTree()

    End Sub

    ''' <summary>
    ''' For HAT9420LT, builds three root nodes and their children. The keys are always the
    ''' Simplified Chinese names, and only the displayed text changes per language, so lookups by
    ''' key such as Nodes("交流设置") work in every language. Other configurations delegate to
    ''' CurrentContr.LoadTree, and when CurrentContr is Nothing the tree is left as it was.
    ''' </summary>
    Private Sub LoadTree()
        If (ContrConfigName = "HAT9420LT") Then
            If (Language = _Language.Chinese) Then
                ' Clearing first means the roots added below land at indexes 0, 1 and 2 in add
                ' order; the Item(0..2) lookups and FrmMain_KeyPress, which uses Item(2) as the
                ' calibration root, depend on that.
                TreeView1.Nodes.Clear()
                TreeView1.BeginUpdate()                            '暂时禁用重绘
                TreeView1.Nodes.Add("模块配置", "模块配置")
                With TreeView1.Nodes.Item(0).Nodes
                    .Add("交流设置", "交流设置")
                    .Add("开关设置", "开关设置")
                    .Add("发电机组设置", "发电机组设置")
                    .Add("定时开停机设置", "定时开停机设置")
                    .Add("负载设置", "负载设置")
                    .Add("输入口", "可编程输入设置")
                    .Add("输出口", "可编程输出设置")
                    .Add("模块设置", "模块设置")
                    .Add("网络设置", "网络设置")
                End With

                ' The child collection is found by its key, not by index, so this lookup does not
                ' depend on the order of the siblings added above.
                With TreeView1.Nodes.Item(0).Nodes("交流设置").Nodes
                    .Add("交流设置选项", "选项")
                    .Add("交流设置延时", "延时")
                    .Add("交流设置电压", "电压")
                    .Add("交流设置频率", "频率")
                End With

                With TreeView1.Nodes.Item(0).Nodes("开关设置").Nodes
                    .Add("开关", "开关")
                    .Add("同步", "同步")
                End With

                TreeView1.Nodes.Add("模块监控", "模块监控")
                With TreeView1.Nodes.Item(1).Nodes
                    .Add("实时监控", "实时监控")
                    .Add("电力监控1", "电力监控1")
                    .Add("电力监控2", "电力监控2")
                    .Add("谐波分析", "谐波分析")
                    .Add("历史记录", "历史记录")
                    ' Here the key and the displayed text differ, so anything looking this node up
                    ' must use the key "数据分析", not its caption.
                    .Add("数据分析", "黑匣子")
                End With

                TreeView1.Nodes.Add("模块校准", "模块校准")
                With TreeView1.Nodes.Item(2).Nodes
                    .Add("日期/时间及累计数据", "日期/时间及累计数据")
                    .Add("通讯设置", "通讯设置")
                End With
                TreeView1.EndUpdate()                              '导入完毕再让控件重绘
            ElseIf (Language = _Language.ChineseTw) Then
                TreeView1.Nodes.Clear()
                TreeView1.BeginUpdate()                            '暂时禁用重绘
                ' Same keys as the Simplified branch; only the second argument, the shown text, is
                ' Traditional Chinese.
                TreeView1.Nodes.Add("模块配置", "模塊配置")

                With TreeView1.Nodes.Item(0).Nodes
                    .Add("交流设置", "交流設置")
                    .Add("开关设置", "開關設置")
                    .Add("发电机组设置", "發電機組設置")
                    .Add("定时开停机设置", "定時開停機設置")
                    .Add("负载设置", "負載設置")
                    .Add("输入口", "可程式Aux輸入設定")

                    .Add("输出口", "可程式Aux輸出設定")
                    .Add("模块设置", "模組設定")
                    .Add("网络设置", "網絡設置")
                End With
                With TreeView1.Nodes.Item(0).Nodes("交流设置").Nodes
                    .Add("交流设置选项", "選項")
                    .Add("交流设置延时", "延時")
                    .Add("交流设置电压", "電壓")
                    .Add("交流设置频率", "頻率")
                End With
                With TreeView1.Nodes.Item(0).Nodes("开关设置").Nodes
                    .Add("开关", "開關")
                    .Add("同步", "同步")
                End With
                TreeView1.Nodes.Add("模块监控", "模塊監控")
                With TreeView1.Nodes.Item(1).Nodes
                    .Add("实时监控", "實時監控")
                    .Add("电力监控1", "電力監控1")
                    .Add("电力监控2", "電力監控2")
                    .Add("谐波分析", "諧波分析")
                    .Add("历史记录", "歷史記錄")
                    .Add("数据分析", "黑匣子")

                End With
                TreeView1.Nodes.Add("模块校准", "模塊校準")
                With TreeView1.Nodes.Item(2).Nodes
                    .Add("日期/时间及累计数据", "日期/時間及累計數據")
                    .Add("通讯设置", "通訊設置")
                End With
                TreeView1.EndUpdate()                              '导入完毕再让控件重绘
            Else
                TreeView1.Nodes.Clear()
                TreeView1.BeginUpdate()                            '暂时禁用重绘
                ' English captions over the same Chinese keys, so key-based lookups behave the
                ' same as in the Chinese branches.
                TreeView1.Nodes.Add("模块配置", "Module")

                With TreeView1.Nodes.Item(0).Nodes
                    .Add("交流设置", "AC Config")
                    .Add("开关设置", "Switch Config")
                    .Add("发电机组设置", "Genset Config")
                    .Add("定时开停机设置", "Scheduler Config")
                    .Add("负载设置", "Load Config")
                    .Add("输入口", "Digital Inputs Config")

                    .Add("输出口", "Relay Outputs Config")
                    .Add("模块设置", "Module  Config")
                    .Add("网络设置", "Network Settings")
                End With

                With TreeView1.Nodes.Item(0).Nodes("交流设置").Nodes
                    .Add("交流设置选项", "Options")
                    .Add("交流设置延时", "Delay")
                    .Add("交流设置电压", "Voltage")
                    .Add("交流设置频率", "Frequency")
                End With
                With TreeView1.Nodes.Item(0).Nodes("开关设置").Nodes
                    .Add("开关", "Switch")
                    .Add("同步", "Sync")
                End With

                TreeView1.Nodes.Add("模块监控", "Module Monitoring")

                With TreeView1.Nodes.Item(1).Nodes
                    .Add("实时监控", "Monitoring")
                    .Add("电力监控1", "Electricity Display 1")
                    .Add("电力监控2", "Electricity Display 2")
                    .Add("谐波分析", "Harmonics Analysis")
                    .Add("历史记录", "Historical  Records")
                    .Add("数据分析", "Black Box")

                End With

                TreeView1.Nodes.Add("模块校准", "Module Calibrate")
                With TreeView1.Nodes.Item(2).Nodes
                    .Add("日期/时间及累计数据", "Date/Time and Accumulation")
                    .Add("通讯设置", "Communication")
                End With

                TreeView1.EndUpdate()                              '导入完毕再让控件重绘
            End If
        Else
            ' Non-HAT9420LT configurations let the controller object fill the tree itself.
            If (Not CurrentContr Is Nothing) Then CurrentContr.LoadTree(TreeView1)
        End If
    End Sub

    ''' <summary>
    ''' Watches for the key sequence Ctrl+J then Ctrl+Z. Ctrl+J arrives as a line feed and appends
    ''' "J", Ctrl+Z arrives as character 0x1A and appends "Z", and any other key clears KeyName. For
    ''' example J then Z gives "JZ" and toggles the node, while J, J, Z gives "JJZ" and does not
    ''' match until some other key clears the buffer.
    ''' </summary>
    Private Sub FrmMain_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If (e.KeyChar = ControlChars.Lf) Then
            KeyName = KeyName & "J"
        ElseIf (e.KeyChar = Chr(&H1A)) Then
            KeyName = KeyName & "Z"
        Else
            KeyName = ""
        End If

        If (KeyName = "JZ") Then
            ' Toggles AdjustNode under the third root: it is removed if present, otherwise it gets
            ' a caption in the current language, is added, and is selected.
            If (TreeView1.Nodes.Item(2).Nodes.Contains(AdjustNode)) Then
                AdjustNode.Remove()
            Else
                If (Language = _Language.Chinese) Then
                    AdjustNode.Text = "数据校准"
                ElseIf (Language = _Language.ChineseTw) Then
                    AdjustNode.Text = "數據校準"
                Else
                    AdjustNode.Text = "Module Adjust"
                End If

                TreeView1.Nodes.Item(2).Nodes.Add(AdjustNode)
                TreeView1.SelectedNode = AdjustNode
            End If
            ' Cleared so the next toggle needs the full two-key sequence again.
            KeyName = ""
        End If
    End Sub

    ''' <summary>
    ''' Invoke runs UI_MsgboxShow on the UI thread and blocks the calling thread until it returns;
    ''' on the UI thread itself the method is called directly.
    ''' </summary>
    Private Sub _MsgboxShow(ByVal str As String)
        If (Me.InvokeRequired) Then
            Me.Invoke(New De_MsgboxShow(AddressOf UI_MsgboxShow), New Object() {str})
        Else
            UI_MsgboxShow(str)
        End If
    End Sub

    Private Sub _Set_fr_Form()
        '更新Form框体内容
        If (Me.InvokeRequired) Then
            ' Same marshalling pattern, with no argument passed.
            Me.Invoke(New De_Set_fr_Form(AddressOf UI_Set_fr_Form))
        Else
            UI_Set_fr_Form()
        End If
    End Sub

    Private Sub _ProgressBarShow(ByVal value As Integer)
        '更新进度条
        If (Me.InvokeRequired) Then
            ' The value is boxed into the argument array that Invoke hands to UI_ProgressBarShow.
            Me.Invoke(New De_ProgressBarShow(AddressOf UI_ProgressBarShow), New Object() {value})
        Else
            UI_ProgressBarShow(value)
        End If
    End Sub

    ''' <summary>
    ''' Closes the current child form and shows the default Frm_WriteLanguage instance as a
    ''' maximized MDI child with no control box, then copies its title into Label1.
    ''' </summary>
    Private Sub 写入语言包ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 写入语言包ToolStripMenuItem.Click
        fr.Close()
        fr = Frm_WriteLanguage
        fr.AutoScroll = True
        fr.AutoSize = True
        fr.AutoSizeMode = AutoSizeMode.GrowAndShrink
        fr.MdiParent = Me
        fr.ControlBox = False
        fr.WindowState = FormWindowState.Maximized
        fr.BackColor = Color.White
        fr.Show()
        Label1.Text = fr.Text
    End Sub

    ''' <summary>
    ''' When called from a worker thread it re-invokes itself on the UI thread. There it relocalizes
    ''' everything and selects the first root node.
    ''' </summary>
    Public Sub _ChangeTreeview()
        '更新语言
        If (Me.InvokeRequired) Then
            Me.Invoke(New De_ChangeTreeview(AddressOf _ChangeTreeview))
        Else
            ChangeLanguage()
            TreeView1.SelectedNode = TreeView1.Nodes.Item(0)
        End If
    End Sub

    ''' <summary>
    ''' Switches to Traditional Chinese, rebuilds captions and tree, and expands and selects the
    ''' first root. It then clears the three controller description strings held in Config_string.
    ''' </summary>
    Private Sub 繁体中文ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 繁体中文ToolStripMenuItem.Click
        Language = _Language.ChineseTw
        ChangeLanguage()
        TreeView1.Nodes.Item(0).Expand()
        TreeView1.SelectedNode = TreeView1.Nodes.Item(0)

        '清理上一个产品描述1,2,3
        Config_string.控制器描述1 = ""
        Config_string.控制器描述2 = ""
        Config_string.控制器描述3 = ""
    End Sub

    Private Sub FrmMain_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave

    End Sub

    ''' <summary>
    ''' Polling tick. After a data or port error the interval becomes 50 and times is forced to -1,
    ''' so the model read runs on this tick. Otherwise the interval is 1.
    ''' </summary>
    Public Sub ComTimer_Handler()

        If (ComData_Err Or Com_Err) Then
            TimerMain.Interval = 50
            times = -1
        Else
            TimerMain.Interval = 1
        End If

        '串口定时器回调
        Try
            ' The timer is disabled for the body and re-enabled both at the end and in Catch, so
            ' an exception in one pass does not stop polling.
            TimerMain.Enabled = False
            ' A refresh request is consumed once: the flag is cleared before OpenCom runs.
            If (Com_Refresh = True) Then
                Com_Refresh = False
                '刷新端口
                OpenCom()
            End If

            ' Brings the port back to the rate chosen in the baud combo whenever the two differ.
            If (COM.BaudRate <> _BaudRate) Then
                '波特率分发生成
                debugPrint("开始切换_BaudRate @@@@@@@@@@@@@@@@ .COM.BaudRate" & COM.BaudRate & "_BaudRate" & _BaudRate, False)
                COM.BaudRate = _BaudRate
            End If

            ' Parity is applied the same way, from the index stored by
            ' ToolStripComboBox2_SelectedIndexChanged.
            If (COM.Parity <> _Parity) Then
                COM.Parity = _Parity
                debugPrint("切换了_Parity @@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@", False)
            End If

            If (Com_Err = True) Then '如果通信错误，则全部清零，准备主动发送读取型号指令
                tempInterval = 0
            End If

            ' The model is read when the countdown has run out, or at once after an error (-1).
            debugPrint("主程序读取型号", False)
            ' AndAlso means ReadModuleInfo is only called once the countdown reaches zero or
            ' below. On failure WorkNum is reset, TestConnect is set, and the rate advances 2400 →
            ' 4800 → 9600 → 19200 → 2400; any other rate jumps to 9600. For example a failed read
            ' at 9600 leaves the port at 19200.
            If (times <= 0) AndAlso (Not (ReadModuleInfo())) Then
                WorkNum = 0
                TestConnect = True
                With Define.COM
                    Select Case (.BaudRate)
                        Case (2400)
                            .BaudRate = 4800
                            debugPrint("####切换波特率4800", False)
                        Case (4800)
                            .BaudRate = 9600
                            debugPrint("####切换波特率9600", False)
                        Case (9600)
                            .BaudRate = 19200
                            debugPrint("####切换波特率19200", False)
                        Case (19200)
                            .BaudRate = 2400
                            debugPrint("####切换波特率2400", False)
                        Case Else
                            .BaudRate = 9600
                            debugPrint("####切换波特率9600", False)
                    End Select

                End With

                '没收到，切换波特率，再进入读取型号
            End If

            ' Countdown step: with times = 3 the next ticks give 2, 1, 0, and at 0 the model is
            ' read and times reloads from tempInterval. With tempInterval = 0 the read happens
            ' every tick.
            times = IIf(times <= 0, tempInterval, times - 1)
            ' The main work cycle runs only while the monitored controller is HAT9420LT.
            If (ContrMonitorName = "HAT9420LT") Then
                Call Main_Work.Main_Cycle()
            End If

            TimerMain.Enabled = True
        Catch ex As Exception
            TimerMain.Enabled = True
            debugPrint(Format(Now(), "yyyy-MM-dd HH:mm:ss.fff") & "ComTimer_Handler,异常 重启啦！！！！！！！！！！！！！！！！！！！！！！！！！！！！！！" & ex.ToString, False)

        End Try
    End Sub

    ''' <summary>
    ''' Maps the three HAT660 model names onto the same HAT660 constructor, passing the name
    ''' through. For any other name contr is not assigned, so the caller's ByRef variable keeps its
    ''' previous object.
    ''' </summary>
    Private Sub SetContrClass(ByRef contr As NorleNix.Common, Optional ByVal ifSetContrName As Boolean = True)
        '根据下拉菜单的选择，新建相应类型的contr

        Select Case (ContrMonitorName)
            Case "HAT660S"
                contr = New HAT660.HAT660(ContrMonitorName, ifSetContrName)
            Case "HAT660B"
                contr = New HAT660.HAT660(ContrMonitorName, ifSetContrName)
            Case "HAT660BI"
                contr = New HAT660.HAT660(ContrMonitorName, ifSetContrName)
        End Select
    End Sub


    Private Sub ToolStripComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripComboBox1.SelectedIndexChanged
        ' Val reads the leading digits, so "9600bps" gives 9600.
        _BaudRate = Val(ToolStripComboBox1.Text)
        debugPrint("ToolStripComboBox1.SelectedItem:" & _BaudRate, False)
    End Sub

    Private Sub ToolStripComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripComboBox2.SelectedIndexChanged
        ' The list index is stored as-is and later assigned to COM.Parity, so the item order in
        ' each parity list has to match the numeric parity values.
        _Parity = ToolStripComboBox2.SelectedIndex
        debugPrint("@@@@@@@@@@@@切换Parity为" & _Parity, False)
    End Sub

    Private Sub ToolStripLabel1_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripLabel1.LocationChanged

    End Sub

    Private Sub IpAddr1_IpAddr_ValueChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles IpAddr1.IpAddr_ValueChange


    End Sub

    Private Sub NewToolStripButton_ButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewToolStripButton.ButtonClick
        ' Replays the controller combo handler, which creates a new configuration for the model
        ' shown in ComboBox1.
        ComboBox1_SelectedIndexChanged(ComboBox1, Nothing)
    End Sub

    ''' <summary>
    ''' Focus is moved away from the combo first. The handler exits before the form has finished
    ''' loading, and while Tag is True. Tag is the guard set at the end of this handler, because
    ''' restoring ComboBox1.Text can raise this event again.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        CheckBox1.Focus()

        If (Not isLoad) Then Exit Sub
        If (ComboBox1.Tag) Then Exit Sub

        ' Only "HAT9420LT" creates a controller here; other names fall through to the restore
        ' step.
        Select Case (ComboBox1.Text)
            '处理点击事件
            Case "HAT9420LT"
                NewContr(Enum_ContrName.HAT9420LT, "HAT9420LT", True)
        End Select

        ' The combo is put back to the model recorded in Label2, with Tag raised so the re-entrant
        ' event is ignored.
        ComboBox1.Tag = True
        ComboBox1.Text = Label2.Text        '恢复上一次选择的控制器
        ComboBox1.Tag = False
    End Sub

    Private Sub NewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewToolStripMenuItem.Click
        ' The File menu's New item goes through the same combo handler as the toolbar button.
        ComboBox1_SelectedIndexChanged(ComboBox1, Nothing)
    End Sub

    ''' <summary>
    ''' After the user confirms, hides printing and closes the open child form. It creates a HAT660
    ''' controller for the model, loads its tree, runs ComCheck, and hides and clears the
    ''' config-file box. It then records the model in Label2, which ComboBox1_SelectedIndexChanged
    ''' restores from, and sets ReadUcode and WorkNum to 0. The two handlers below differ only in
    ''' the model string.
    ''' </summary>
    Private Sub HAT660BToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HAT660BToolStripMenuItem.Click
        If (MsgBox(Common.Info(info_Text.新建), MsgBoxStyle.OkCancel + MsgBoxStyle.Exclamation, Common.Info(info_Text.警告)) = MsgBoxResult.Ok) Then
            '禁用打印功能
            Me.打印PToolStripMenuItem.Visible = False
            '新建框体关闭
            If (Not fr Is Nothing) Then
                fr.Close()
            End If

            InitValue(0) = "HAT660B"
            CurrentContr = New HAT660.HAT660(InitValue(0), True)
            CurrentContr.LoadTree(TreeView1)
            ComCheck()
            ToolStripTextBox4.Visible = False
            ToolStripLabel4.Visible = False
            ToolStripTextBox4.Text = ""

            Me.Label2.Text = "HAT660B"
            ComCmd.ReadUcode = True
            WorkNum = 0
        End If
    End Sub

    ''' <summary>
    ''' Same sequence as the HAT660B handler, for the HAT660BI model.
    ''' </summary>
    Private Sub HAT660BIToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HAT660BIToolStripMenuItem.Click
        If (MsgBox(Common.Info(info_Text.新建), MsgBoxStyle.OkCancel + MsgBoxStyle.Exclamation, Common.Info(info_Text.警告)) = MsgBoxResult.Ok) Then
            '禁用打印功能
            Me.打印PToolStripMenuItem.Visible = False
            '新建框体关闭
            If (Not fr Is Nothing) Then
                fr.Close()
            End If

            InitValue(0) = "HAT660BI"
            CurrentContr = New HAT660.HAT660(InitValue(0), True)
            CurrentContr.LoadTree(TreeView1)
            ComCheck()
            ToolStripTextBox4.Visible = False
            ToolStripLabel4.Visible = False
            ToolStripTextBox4.Text = ""

            Me.Label2.Text = "HAT660BI"
            ComCmd.ReadUcode = True
            WorkNum = 0
        End If
    End Sub

    ''' <summary>
    ''' Same sequence as the HAT660B handler, for the HAT660S model.
    ''' </summary>
    Private Sub HAT660SToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HAT660SToolStripMenuItem.Click
        If (MsgBox(Common.Info(info_Text.新建), MsgBoxStyle.OkCancel + MsgBoxStyle.Exclamation, Common.Info(info_Text.警告)) = MsgBoxResult.Ok) Then
            '禁用打印功能
            Me.打印PToolStripMenuItem.Visible = False
            '新建框体关闭
            If (Not fr Is Nothing) Then
                fr.Close()
            End If

            InitValue(0) = "HAT660S"
            CurrentContr = New HAT660.HAT660(InitValue(0), True)
            CurrentContr.LoadTree(TreeView1)
            ComCheck()
            ToolStripTextBox4.Visible = False
            ToolStripLabel4.Visible = False
            ToolStripTextBox4.Text = ""

            Me.Label2.Text = "HAT660S"
            ComCmd.ReadUcode = True
            WorkNum = 0
        End If
    End Sub

    ''' <summary>
    ''' Chains to the New menu item, and from there to the ComboBox1 handler.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        NewToolStripMenuItem_Click(sender, e)
    End Sub
End Class
