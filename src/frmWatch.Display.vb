' Refreshes the monitoring form from the controller's live data on every Timer1 tick. The handler
' first checks the communication error flags and whether the monitored controller name matches the
' configured one; if either check fails, it resets every indicator, label and alarm list to a
' neutral state and returns. Otherwise it reads the shared RealTimeData, BitData, ModConfig and
' ModuleData arrays to draw the source LEDs, switch images, status texts with timers, PF
' countdowns, warning and fault lists, programmable inputs and outputs, and module version and
' clock. GetStr, GetDisplayStr, BitState, SetLed, SetInput and RemoteOutput turn codes and bits
' into text and images, and SmartGen.Common.Language picks the language for hard-coded strings.
Imports SmartGen

Partial Public Class frmWatch
  Inherits System.Windows.Forms.Form

  '定时器
  Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
    ' Or evaluates all three conditions, so any one of them sends the tick down the reset path. A
    ' model mismatch is handled the same way as a link error, so data from a different controller
    ' model is never drawn with this form's layout.
    If SmartGen.Common.ComData_Err = True Or SmartGen.Common.Com_Err = True Or SmartGen.Common.ContrMonitorName <> SmartGen.Common.ContrConfigName Then
      ' Disabling Panel11 blocks its controls while there is no valid data. The normal path below
      ' turns it back on at the next good tick.
      Panel11.Enabled = False

      PicLed1.Image = My.Resources.c1
      PicLed2.Image = My.Resources.c1
      PictureBox57.Image = My.Resources.Gray_ULight
      PictureBox61.Image = My.Resources.Gray_ULight

      PM1.Image = My.Resources.开关_竖上左开
      PM2.Image = My.Resources.开关_竖上右开

      Label87.Visible = False
      Label88.Visible = False
      Label89.Visible = False
      Label17.Visible = False

      Panel3.Visible = False
      Panel4.Visible = False

      lbl_Status_S1.Text = "  - - -"
      lbl_Status_S2.Text = "  - - -"
      lbl_Status_ATS.Text = "  - - -"
      lbl_Status_Gen.Text = "  - - -"
      Label22.Text = "  - - -"
      Label23.Text = "  - - -"

      ' With no live configuration, each input label falls back to its generic name. The normal
      ' path replaces these with the configured function names taken from ModConfig.
      Label65.Text = GetStr(UseStr.可编程输入口1)
      Label64.Text = GetStr(UseStr.可编程输入口2)
      Label63.Text = GetStr(UseStr.可编程输入口3)
      Label62.Text = GetStr(UseStr.可编程输入口4)
      Label28.Text = GetStr(UseStr.可编程输入口5)
      Label29.Text = GetStr(UseStr.可编程输入口6)
      Label30.Text = GetStr(UseStr.可编程输入口7)
      Label31.Text = GetStr(UseStr.可编程输入口8)
      Label32.Text = GetStr(UseStr.可编程输入口9)
      Label33.Text = GetStr(UseStr.可编程输入口10)
      Label34.Text = GetStr(UseStr.可编程输入口11)
      Label35.Text = GetStr(UseStr.可编程输入口12)
      Label36.Text = GetStr(UseStr.可编程输入口13)
      Label37.Text = GetStr(UseStr.可编程输入口14)
      Label38.Text = GetStr(UseStr.可编程输入口15)
      Label39.Text = GetStr(UseStr.可编程输入口16)

      Label61.Text = GetStr(UseStr.QS1开关合闸状态)
      Label60.Text = GetStr(UseStr.QS2开关合闸状态)

      ' Every PictureBox in Panel5 gets the open image, so a newly added input picture in that
      ' panel is reset here without further code. The loop casts each child to PictureBox, so any
      ' other control type in the panel would raise an invalid cast.
      For Each pic As PictureBox In Panel5.Controls
        pic.Image = My.Resources.开关_断
      Next

      Label74.Text = GetStr(UseStr.可编程输出口1)
      Label73.Text = GetStr(UseStr.可编程输出口2)
      Label72.Text = GetStr(UseStr.可编程输出口3)
      Label71.Text = GetStr(UseStr.可编程输出口4)
      Label70.Text = GetStr(UseStr.可编程输出口5)
      Label69.Text = GetStr(UseStr.可编程输出口6)
      Label24.Text = GetStr(UseStr.可编程输出口7)

      ' Panel2 is handled the same way for the outputs, with every picture set to the unlit image.
      For Each pic As PictureBox In Panel2.Controls
        pic.Image = My.Resources.Gray_ULight
      Next

      Label75.Text = "---"
      Label66.Text = "---"
      Label59.Text = "---"
      Label58.Text = "---"
      Label54.Text = "---"
      Label84.Text = "---"
      Label85.Text = "---"
      Label86.Text = "---"
      Label21.Text = "---"

      ' Both alarm lists are emptied. On the next good tick, the count comparison below refills
      ' them.
      ListBox1.Items.Clear()
      ListBox2.Items.Clear()

      ' Returning here skips all data reads. The arrays may hold stale or foreign values while the
      ' link is bad or the model differs.
      Exit Sub
    End If

    Panel11.Enabled = True
    Label87.Visible = True
    Label88.Visible = True
    Label89.Visible = True
    ' If RealTimeData(99) is 1, Label89 shows the auto-transfer/auto-restore text and Label17 is
    ' hidden. Any other value shows the non-restore text, and Label17 then reports the
    ' mutual-backup state from RealTimeData(97).
    If RealTimeData(99) = 1 Then
      Label89.Text = GetStr(UseStr.自投自复)
      Label17.Visible = False
    Else
      Label89.Text = GetStr(UseStr.自投不自复)
      Label17.Visible = True
      If RealTimeData(97) = 1 Then
        Label17.Text = GetStr(UseStr.互为备用_有效)
      Else
        Label17.Text = GetStr(UseStr.互为备用_无效)
      End If
    End If

    ' BitData(1) bit 0 and BitData(2) bit 0 drive the two source LEDs. BitData(7) bits 4 and 5
    ' pick the closed or open image for PM1 and PM2, and SetInput reads those same two bits
    ' further down.
    If BitState(BitData(1), 0) = True Then
        PicLed1.Image = My.Resources.c2
    Else
        PicLed1.Image = My.Resources.c1
    End If
    If BitState(BitData(7), 4) = True Then
        PM1.Image = My.Resources.开关_竖上左合
    Else
        PM1.Image = My.Resources.开关_竖上左开
    End If

    If BitState(BitData(2), 0) = True Then
        PicLed2.Image = My.Resources.c2
    Else
        PicLed2.Image = My.Resources.c1
    End If
    If BitState(BitData(7), 5) = True Then
        PM2.Image = My.Resources.开关_竖上右合
    Else
        PM2.Image = My.Resources.开关_竖上右开
    End If

    ' Bit 8 of BitData(0) lights exactly one of the two indicators. When the bit is set,
    ' PictureBox61 is lit; when it is clear, PictureBox57 is lit.
    If BitState(BitData(0), 8) = True Then
        PictureBox57.Image = My.Resources.Gray_ULight
        PictureBox61.Image = My.Resources.LED亮
    Else
        PictureBox57.Image = My.Resources.LED亮
        PictureBox61.Image = My.Resources.Gray_ULight
    End If

    ' The bit is stored in Tag first so the language branches below only decide the wording. Bit
    ' 10 drives Label87 and bit 11 drives Label88.
    If BitState(BitData(0), 10) = True Then
        Label87.Tag = True
    Else
        Label87.Tag = False
    End If
    ' Simplified and Traditional Chinese get their own literals. Every other language falls
    ' through to the English pair.
    If SmartGen.Common.Language = SmartGen.Common._Language.简体中文 Then
        Label87.Text = IIf(CBool(Label87.Tag), "主用", "备用") '主用（Up）或备用（Down）
    ElseIf SmartGen.Common.Language = SmartGen.Common._Language.繁體中文 Then
        Label87.Text = IIf(CBool(Label87.Tag), "主用", "備用") '主用（Up）或备用（Down）
    Else
        Label87.Text = IIf(CBool(Label87.Tag), "Master", " Slave") '主用（Up）或备用（Down）
    End If

    If BitState(BitData(0), 11) = True Then
      Label88.Tag = True
    Else
      Label88.Tag = False
    End If
    If SmartGen.Common.Language = SmartGen.Common._Language.简体中文 Then
      Label88.Text = IIf(CBool(Label88.Tag), "主用", "备用") '主用（Up）或备用（Down）
    ElseIf SmartGen.Common.Language = SmartGen.Common._Language.繁體中文 Then
      Label88.Text = IIf(CBool(Label88.Tag), "主用", "備用") '主用（Up）或备用（Down）
    Else
      Label88.Text = IIf(CBool(Label88.Tag), "Master", " Slave") '主用（Up）或备用（Down）
    End If

    'S1状态显示
    If RealTimeData(89) = 0 Then
        ' RealTimeData(88) selects the status text and RealTimeData(89) holds its timer. A zero
        ' timer shows the text alone. When bit 15 is set, the low 15 bits are a count of minutes:
        ' &H8005 masks to 5 and is passed to DisplayTime_min. When bit 15 is clear, the whole word
        ' is passed to DisplayTime_sec as seconds.
        lbl_Status_S1.Text = GetDisplayStr(Parameter.Status_S1_C, Parameter.Status_S1_TW, Parameter.Status_S1_E, RealTimeData(88))
    Else
        If BitState(RealTimeData(89), 15) = True Then
            lbl_Status_S1.Text = GetDisplayStr(Parameter.Status_S1_C, Parameter.Status_S1_TW, Parameter.Status_S1_E, RealTimeData(88)) & " " & DisplayTime_min(RealTimeData(89) And &H7FFF) '分钟
        Else
            lbl_Status_S1.Text = GetDisplayStr(Parameter.Status_S1_C, Parameter.Status_S1_TW, Parameter.Status_S1_E, RealTimeData(88)) & " " & DisplayTime_sec(RealTimeData(89))  '描述65-秒
        End If
    End If

    'S2状态显示
    If RealTimeData(91) = 0 Then
        ' S2 repeats the S1 pattern using text word 90 and timer word 91.
        lbl_Status_S2.Text = GetDisplayStr(Parameter.Status_S2_C, Parameter.Status_S2_TW, Parameter.Status_S2_E, RealTimeData(90))
    Else
        If BitState(RealTimeData(91), 15) = True Then
            lbl_Status_S2.Text = GetDisplayStr(Parameter.Status_S2_C, Parameter.Status_S2_TW, Parameter.Status_S2_E, RealTimeData(90)) & " " & DisplayTime_min(RealTimeData(91) And &H7FFF) '分钟
        Else
            lbl_Status_S2.Text = GetDisplayStr(Parameter.Status_S2_C, Parameter.Status_S2_TW, Parameter.Status_S2_E, RealTimeData(90)) & " " & DisplayTime_sec(RealTimeData(91)) '描述65-秒
        End If
    End If

    'G1状态显示
    If RealTimeData(93) = 0 Then
        ' The generator status uses words 92 and 93 with the same timer encoding.
        lbl_Status_Gen.Text = GetDisplayStr(Parameter.Status_Gen_C, Parameter.Status_Gen_TW, Parameter.Status_Gen_E, RealTimeData(92))
    Else
        If BitState(RealTimeData(93), 15) = True Then
            lbl_Status_Gen.Text = GetDisplayStr(Parameter.Status_Gen_C, Parameter.Status_Gen_TW, Parameter.Status_Gen_E, RealTimeData(92)) & " " & DisplayTime_min(RealTimeData(93) And &H7FFF) '分钟
        Else
            lbl_Status_Gen.Text = GetDisplayStr(Parameter.Status_Gen_C, Parameter.Status_Gen_TW, Parameter.Status_Gen_E, RealTimeData(92)) & " " & DisplayTime_sec(RealTimeData(93))  '描述65-秒
        End If
    End If

    'ATS状态显示
    If RealTimeData(95) = 0 Then
        ' The ATS status uses words 94 and 95 with the same zero, minutes and seconds rule.
        lbl_Status_ATS.Text = GetDisplayStr(Parameter.Status_ATS_C, Parameter.Status_ATS_TW, Parameter.Status_ATS_E, RealTimeData(94))
    Else
        If BitState(RealTimeData(95), 15) = True Then
            lbl_Status_ATS.Text = GetDisplayStr(Parameter.Status_ATS_C, Parameter.Status_ATS_TW, Parameter.Status_ATS_E, RealTimeData(94)) & " " & DisplayTime_min(RealTimeData(95) And &H7FFF) '分钟
        Else
            lbl_Status_ATS.Text = GetDisplayStr(Parameter.Status_ATS_C, Parameter.Status_ATS_TW, Parameter.Status_ATS_E, RealTimeData(94)) & " " & DisplayTime_sec(RealTimeData(95))  '描述65-秒
        End If
    End If

    '控制单元温度-湿度-电池电压
    Label84.Text = SharedFun.GetMonitorValue(RealTimeData(10)) & "℃"
    ' Temperature, humidity and battery voltage come from words 10, 12 and 11, and only a unit
    ' suffix is appended here. The voltage call passes an extra argument of 1 that the other two
    ' calls omit.
    Label85.Text = SharedFun.GetMonitorValue(RealTimeData(12)) & "%"
    Label86.Text = SharedFun.GetMonitorValue(RealTimeData(11), 1) & "V"
    '----------------------------------------------------------------------

    Dim bHasPF As Boolean = False
    ' The S1 PF countdown is shown only when RealTimeData(107) is positive and at least one input
    ' slot is both configured with 11 and active. Slot k pairs ModConfig(147 + 2k) with BitData(5)
    ' bit k for k from 0 to 15; for example, slot 2 checks ModConfig(151) and bit 2. The ElseIf
    ' chain stops at the first match.
    If RealTimeData(107) > 0 Then
      If ModConfig(147) = 11 And BitState(BitData(5), 0) Then
        bHasPF = True
      ElseIf ModConfig(149) = 11 And BitState(BitData(5), 1) Then
        bHasPF = True
      ElseIf ModConfig(151) = 11 And BitState(BitData(5), 2) Then
        bHasPF = True
      ElseIf ModConfig(153) = 11 And BitState(BitData(5), 3) Then
        bHasPF = True
      ElseIf ModConfig(155) = 11 And BitState(BitData(5), 4) Then
        bHasPF = True
      ElseIf ModConfig(157) = 11 And BitState(BitData(5), 5) Then
        bHasPF = True
      ElseIf ModConfig(159) = 11 And BitState(BitData(5), 6) Then
        bHasPF = True
      ElseIf ModConfig(161) = 11 And BitState(BitData(5), 7) Then
        bHasPF = True
      ElseIf ModConfig(163) = 11 And BitState(BitData(5), 8) Then
        bHasPF = True
      ElseIf ModConfig(165) = 11 And BitState(BitData(5), 9) Then
        bHasPF = True
      ElseIf ModConfig(167) = 11 And BitState(BitData(5), 10) Then
        bHasPF = True
      ElseIf ModConfig(169) = 11 And BitState(BitData(5), 11) Then
        bHasPF = True
      ElseIf ModConfig(171) = 11 And BitState(BitData(5), 12) Then
        bHasPF = True
      ElseIf ModConfig(173) = 11 And BitState(BitData(5), 13) Then
        bHasPF = True
      ElseIf ModConfig(175) = 11 And BitState(BitData(5), 14) Then
        bHasPF = True
      ElseIf ModConfig(177) = 11 And BitState(BitData(5), 15) Then
        bHasPF = True
      End If

      ' If a configured slot is active, the text shows the raw RealTimeData(107) value followed by
      ' " s". Otherwise, or when the count is zero, the placeholder stays.
      If bHasPF Then
        If SmartGen.Common.Language = SmartGen.Common._Language.简体中文 Then
          Label22.Text = "S1 PF输入 " & RealTimeData(107) & " s"
        ElseIf SmartGen.Common.Language = SmartGen.Common._Language.繁體中文 Then
          Label22.Text = "S1 PF輸入 " & RealTimeData(107) & " s"
        Else
          Label22.Text = "S1 PF " & RealTimeData(107) & " s"
        End If
      Else
        Label22.Text = "  - - -"
      End If
    Else
      Label22.Text = "  - - -"
    End If

    ' bHasPF must be cleared before reuse; otherwise a true result from the S1 scan would make S2
    ' show its countdown whenever word 108 is positive.
    bHasPF = False
    ' S2 runs the same slot scan, looking for configuration value 12 and counting from
    ' RealTimeData(108).
    If RealTimeData(108) > 0 Then
      If ModConfig(147) = 12 And BitState(BitData(5), 0) Then
        bHasPF = True
      ElseIf ModConfig(149) = 12 And BitState(BitData(5), 1) Then
        bHasPF = True
      ElseIf ModConfig(151) = 12 And BitState(BitData(5), 2) Then
        bHasPF = True
      ElseIf ModConfig(153) = 12 And BitState(BitData(5), 3) Then
        bHasPF = True
      ElseIf ModConfig(155) = 12 And BitState(BitData(5), 4) Then
        bHasPF = True
      ElseIf ModConfig(157) = 12 And BitState(BitData(5), 5) Then
        bHasPF = True
      ElseIf ModConfig(159) = 12 And BitState(BitData(5), 6) Then
        bHasPF = True
      ElseIf ModConfig(161) = 12 And BitState(BitData(5), 7) Then
        bHasPF = True
      ElseIf ModConfig(163) = 12 And BitState(BitData(5), 8) Then
        bHasPF = True
      ElseIf ModConfig(165) = 12 And BitState(BitData(5), 9) Then
        bHasPF = True
      ElseIf ModConfig(167) = 12 And BitState(BitData(5), 10) Then
        bHasPF = True
      ElseIf ModConfig(169) = 12 And BitState(BitData(5), 11) Then
        bHasPF = True
      ElseIf ModConfig(171) = 12 And BitState(BitData(5), 12) Then
        bHasPF = True
      ElseIf ModConfig(173) = 12 And BitState(BitData(5), 13) Then
        bHasPF = True
      ElseIf ModConfig(175) = 12 And BitState(BitData(5), 14) Then
        bHasPF = True
      ElseIf ModConfig(177) = 12 And BitState(BitData(5), 15) Then
        bHasPF = True
      End If

      If bHasPF Then
        If SmartGen.Common.Language = SmartGen.Common._Language.简体中文 Then
          Label23.Text = "S2 PF输入 " & RealTimeData(108) & " s"
        ElseIf SmartGen.Common.Language = SmartGen.Common._Language.繁體中文 Then
          Label23.Text = "S2 PF輸入 " & RealTimeData(108) & " s"
        Else
          Label23.Text = "S2 PF " & RealTimeData(108) & " s"
        End If
      Else
        Label23.Text = "  - - -"
      End If
    Else
      Label23.Text = "  - - -"
    End If

    '（遥信时，控制单元的面板指示灯与面板一致）
    Panel3.Visible = True
    ' Panels 3 and 4 are made visible again here because the reset path hides them.
    Panel4.Visible = True

    ' The same six PictureBox-to-number pairings are used for unit 1 and unit 2, so the two
    ' front-panel LED rows stay aligned.
    SetLed(1, 9, PictureBox1, False)
    SetLed(1, 10, PictureBox2, False)
    SetLed(1, 13, PictureBox3, False)
    SetLed(1, 14, PictureBox4, False)
    SetLed(1, 11, PictureBox5, False)
    SetLed(1, 12, PictureBox6, False)

    SetLed(2, 9, PictureBox28, False)
    SetLed(2, 10, PictureBox16, False)
    SetLed(2, 13, PictureBox15, False)
    SetLed(2, 14, PictureBox14, False)
    SetLed(2, 11, PictureBox13, False)
    SetLed(2, 12, PictureBox12, False)

    ' 警告报警
    Dim warnList As New List(Of String)()
    If BitState(BitData(4), 0) Then warnList.Add(GetStr(UseStr.S1负载过流警告))
    If BitState(BitData(4), 1) Then warnList.Add(GetStr(UseStr.S2负载过流警告))
    If BitState(BitData(4), 2) Then warnList.Add(GetStr(UseStr.强制分断警告报警))
    If BitState(BitData(4), 3) Then warnList.Add(GetStr(UseStr.电池欠压警告))
    If BitState(BitData(4), 4) Then warnList.Add(GetStr(UseStr.电池过压警告))
    If BitState(BitData(4), 5) Then warnList.Add(GetStr(UseStr.同步失败警告))
    If BitState(BitData(4), 15) Then warnList.Add(GetStr(UseStr.开关输出电压异常警告))
    If BitState(BitData(4), 14) Then warnList.Add(GetStr(UseStr.母线电压异常警告))

    ' The ListBox is cleared and refilled only when the count changes or an expected string is
    ' missing. An unchanged alarm set is left as it is, which keeps the list from being reset on
    ' every tick.
    If warnList.Count <> ListBox1.Items.Count Then
      ListBox1.Items.Clear()
      ListBox1.Items.AddRange(warnList.ToArray())
    Else
      For Each item In warnList
        If Not ListBox1.Items.Contains(item) Then
          ListBox1.Items.Clear()
          ListBox1.Items.AddRange(warnList.ToArray())
          Exit For
        End If
      Next
    End If

    ' While any warning is listed, each tick swaps the header between yellow and white, so the
    ' header blinks at the timer rate. With no warnings the header shows (0) and stays white.
    If ListBox1.Items.Count > 0 Then
      Label57.Text = GetStr(UseStr.警告报警) & "(" & ListBox1.Items.Count & ")"  '添加集合计数
      If Label57.BackColor <> Color.Yellow Then
        Label57.BackColor = Color.Yellow
      Else
        Label57.BackColor = Color.White
      End If
    Else
      Label57.Text = GetStr(UseStr.警告报警) & "(0)"  '添加集合计数
      Label57.BackColor = Color.White
    End If

    ' 故障报警
    warnList.Clear()
    If BitState(BitData(3), 1) Then warnList.Add(GetStr(UseStr.S1合闸失败))
    If BitState(BitData(3), 2) Then warnList.Add(GetStr(UseStr.S1分闸失败))
    If BitState(BitData(3), 4) Then warnList.Add(GetStr(UseStr.S2合闸失败))
    If BitState(BitData(3), 5) Then warnList.Add(GetStr(UseStr.S2分闸失败))
    If BitState(BitData(3), 8) Then warnList.Add(GetStr(UseStr.S1负载过流跳闸))
    If BitState(BitData(3), 9) Then warnList.Add(GetStr(UseStr.S2负载过流跳闸))
    If BitState(BitData(3), 10) Then warnList.Add(GetStr(UseStr.强制分断故障))
    If BitState(BitData(3), 11) Then warnList.Add(GetStr(UseStr.G1发电机组故障))
    If BitState(BitData(3), 12) Then warnList.Add(GetStr(UseStr.G2发电机组故障))
    If BitState(BitData(3), 13) Then warnList.Add(GetStr(UseStr.开关脱扣报警))
    If BitState(BitData(3), 14) Then warnList.Add(GetStr(UseStr.同步失败故障))
    If BitState(BitData(3), 15) Then warnList.Add(GetStr(UseStr.两路同时合闸故障))
    If BitState(BitData(4), 6) Then warnList.Add(GetStr(UseStr.S1负载端无电故障))
    If BitState(BitData(4), 7) Then warnList.Add(GetStr(UseStr.S2负载端无电故障))
    If BitState(BitData(4), 8) Then warnList.Add(GetStr(UseStr.开关输出电压异常故障))
    If BitState(BitData(4), 9) Then warnList.Add(GetStr(UseStr.S1开关脱扣报警))
    If BitState(BitData(4), 10) Then warnList.Add(GetStr(UseStr.S2开关脱扣报警))
    If BitState(BitData(4), 11) Then warnList.Add(GetStr(UseStr.绝缘监测低报警))

    ' The fault ListBox uses the same change check as the warning list.
    If warnList.Count <> ListBox2.Items.Count Then
      ListBox2.Items.Clear()
      ListBox2.Items.AddRange(warnList.ToArray())
    Else
      For Each item In warnList
        If Not ListBox2.Items.Contains(item) Then
          ListBox2.Items.Clear()
          ListBox2.Items.AddRange(warnList.ToArray())
          Exit For
        End If
      Next
    End If

    ' The fault header blinks red and white while faults exist, following the same rule as the
    ' warning header.
    If ListBox2.Items.Count > 0 Then
      Label10.Text = GetStr(UseStr.故障报警) & "(" & ListBox2.Items.Count & ")"  '添加集合计数
      If Label10.BackColor <> Color.Red Then
        Label10.BackColor = Color.Red
      Else
        Label10.BackColor = Color.White
      End If
    Else
      Label10.Text = GetStr(UseStr.故障报警) & "(0)"  '添加集合计数
      Label10.BackColor = Color.White
    End If
    '---------------------------------------------------------------------------------------------------------------
    If ModConfig(7) = 3 Then
      Button11.Visible = True
      Button12.Visible = True
      If SmartGen.Common.Language = SmartGen.Common._Language.简体中文 Then
          ButtonGenStart.Text = "机组1开机"
          ButtonGenStop.Text = "机组1停机"
      ElseIf SmartGen.Common.Language = SmartGen.Common._Language.繁體中文 Then
          ButtonGenStart.Text = "機組1開機"
          ButtonGenStop.Text = "機組1停機"
      Else
          ButtonGenStart.Text = "GenSet 1 Start"
          ButtonGenStop.Text = "GenSet 1 Stop"
      End If
    Else
      Button11.Visible = False
      Button12.Visible = False
    End If

    ' Each input label shows the function configured in the same ModConfig slot (147, 149, … 177)
    ' that the PF scan above reads. This keeps each label, its PF match and its state bit on the
    ' same slot.
    Label65.Text = GetDisplayStr(Parameter.Input_C, Parameter.Input_TW, Parameter.Input_E, ModConfig(147))
    Label64.Text = GetDisplayStr(Parameter.Input_C, Parameter.Input_TW, Parameter.Input_E, ModConfig(149))
    Label63.Text = GetDisplayStr(Parameter.Input_C, Parameter.Input_TW, Parameter.Input_E, ModConfig(151))
    Label62.Text = GetDisplayStr(Parameter.Input_C, Parameter.Input_TW, Parameter.Input_E, ModConfig(153))
    Label28.Text = GetDisplayStr(Parameter.Input_C, Parameter.Input_TW, Parameter.Input_E, ModConfig(155))
    Label29.Text = GetDisplayStr(Parameter.Input_C, Parameter.Input_TW, Parameter.Input_E, ModConfig(157))
    Label30.Text = GetDisplayStr(Parameter.Input_C, Parameter.Input_TW, Parameter.Input_E, ModConfig(159))
    Label31.Text = GetDisplayStr(Parameter.Input_C, Parameter.Input_TW, Parameter.Input_E, ModConfig(161))
    Label32.Text = GetDisplayStr(Parameter.Input_C, Parameter.Input_TW, Parameter.Input_E, ModConfig(163))
    Label33.Text = GetDisplayStr(Parameter.Input_C, Parameter.Input_TW, Parameter.Input_E, ModConfig(165))
    Label34.Text = GetDisplayStr(Parameter.Input_C, Parameter.Input_TW, Parameter.Input_E, ModConfig(167))
    Label35.Text = GetDisplayStr(Parameter.Input_C, Parameter.Input_TW, Parameter.Input_E, ModConfig(169))
    Label36.Text = GetDisplayStr(Parameter.Input_C, Parameter.Input_TW, Parameter.Input_E, ModConfig(171))
    Label37.Text = GetDisplayStr(Parameter.Input_C, Parameter.Input_TW, Parameter.Input_E, ModConfig(173))
    Label38.Text = GetDisplayStr(Parameter.Input_C, Parameter.Input_TW, Parameter.Input_E, ModConfig(175))
    Label39.Text = GetDisplayStr(Parameter.Input_C, Parameter.Input_TW, Parameter.Input_E, ModConfig(177))

    Label61.Text = GetStr(UseStr.QS1开关合闸状态)
    Label60.Text = GetStr(UseStr.QS2开关合闸状态)

    ' SetInput for BitData(5) bits 0 to 15 follows the slot order of the labels above. The last
    ' two calls reuse BitData(7) bits 4 and 5, which also drive PM1 and PM2, for the QS1 and QS2
    ' closed-state inputs.
    SetInput(5, 0, PictureBox37)
    SetInput(5, 1, PictureBox36)
    SetInput(5, 2, PictureBox35)
    SetInput(5, 3, PictureBox34)
    SetInput(5, 4, PictureBox9)
    SetInput(5, 5, PictureBox21)
    SetInput(5, 6, PictureBox22)
    SetInput(5, 7, PictureBox23)
    SetInput(5, 8, PictureBox24)
    SetInput(5, 9, PictureBox25)
    SetInput(5, 10, PictureBox26)
    SetInput(5, 11, PictureBox27)
    SetInput(5, 12, PictureBox29)
    SetInput(5, 13, PictureBox30)
    SetInput(5, 14, PictureBox31)
    SetInput(5, 15, PictureBox38)
    SetInput(7, 4, PictureBox33)
    SetInput(7, 5, PictureBox32)

    ' The seven output labels read the output configuration from ModConfig at even indices 180 to
    ' 192.
    Label74.Text = GetDisplayStr(Parameter.Output_C, Parameter.Output_TW, Parameter.Output_E, ModConfig(180))
    Label73.Text = GetDisplayStr(Parameter.Output_C, Parameter.Output_TW, Parameter.Output_E, ModConfig(182))
    Label72.Text = GetDisplayStr(Parameter.Output_C, Parameter.Output_TW, Parameter.Output_E, ModConfig(184))
    Label71.Text = GetDisplayStr(Parameter.Output_C, Parameter.Output_TW, Parameter.Output_E, ModConfig(186))
    Label70.Text = GetDisplayStr(Parameter.Output_C, Parameter.Output_TW, Parameter.Output_E, ModConfig(188))
    Label69.Text = GetDisplayStr(Parameter.Output_C, Parameter.Output_TW, Parameter.Output_E, ModConfig(190))
    Label24.Text = GetDisplayStr(Parameter.Output_C, Parameter.Output_TW, Parameter.Output_E, ModConfig(192))

    ' These output LEDs pass True as the last argument, while the panel LEDs above pass False.
    ' BitData(7) is also read here, at bits 0 and 2.
    SetLed(6, 0, PictureBox79, True)
    SetLed(6, 1, PictureBox78, True)
    SetLed(6, 2, PictureBox77, True)
    SetLed(6, 3, PictureBox76, True)
    SetLed(6, 4, PictureBox75, True)
    SetLed(6, 5, PictureBox74, True)
    SetLed(6, 6, PictureBox7, True)
    SetLed(7, 0, PictureBox10, True)
    SetLed(7, 2, PictureBox11, True)

    ' Each call passes an output's ModConfig index, the same one its label uses, with the button
    ' pair for that output. Adding an output therefore needs a matching label, LED and
    ' RemoteOutput line.
    RemoteOutput(180, Btn_11, Btn_12)
    RemoteOutput(182, Button1, Button2)
    RemoteOutput(184, Button3, Button4)
    RemoteOutput(186, Button5, Button6)
    RemoteOutput(188, Button7, Button8)
    RemoteOutput(190, Button9, Button10)
    RemoteOutput(192, Button14, Button13)

    ' On this path the monitored name always equals the configured name, because a mismatch would
    ' have exited above.
    Label75.Text = SmartGen.Common.ContrMonitorName
    ' Version words are stored scaled by 10, so ModuleData(5) = 12 is shown as "V1.2". The two
    ' date-style labels show three words, each zero-padded to two digits and joined by dashes.
    Label66.Text = "V" & Format(SmartGen.Common.ModuleData(5) / 10, "0.0")
    Label59.Text = Format(SmartGen.Common.ModuleData(7), "00") & "-" & Format(SmartGen.Common.ModuleData(8), "00") & "-" & Format(SmartGen.Common.ModuleData(9), "00")
    Label58.Text = "V" & Format(SmartGen.Common.ModuleData(10) / 10, "0.0")
    Label54.Text = Format(SmartGen.Common.ModuleData(12), "00") & "-" & Format(SmartGen.Common.ModuleData(13), "00") & "-" & Format(SmartGen.Common.ModuleData(14), "00")
    ' The clock label puts "20" in front of the two-digit year word, giving 20YY-MM-DD(n)
    ' hh:mm:ss. Word 103 is shown unpadded in the parentheses.
    Label21.Text = "20" & Format(RealTimeData(100), "00") & "-" & Format(RealTimeData(101), "00") & "-" & Format(RealTimeData(102), "00") & "(" & RealTimeData(103) & ") " & Format(RealTimeData(104), "00") & ":" & Format(RealTimeData(105), "00") & ":" & Format(RealTimeData(106), "00")

  End Sub

End Class
