Partial Class frmWatch
    Inherits System.Windows.Forms.Form

    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Btn_12 As System.Windows.Forms.Button
    Friend WithEvents Btn_11 As System.Windows.Forms.Button
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents PicLed1 As System.Windows.Forms.PictureBox
    Friend WithEvents LabelLoad As System.Windows.Forms.Label
    Friend WithEvents PictureBox61 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox57 As System.Windows.Forms.PictureBox
    Friend WithEvents PicLed2 As System.Windows.Forms.PictureBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox74 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox75 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox76 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox77 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox78 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox79 As System.Windows.Forms.PictureBox
    Friend WithEvents Label88 As System.Windows.Forms.Label
    Friend WithEvents Label87 As System.Windows.Forms.Label
    Friend WithEvents Label89 As System.Windows.Forms.Label
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonGenStop As System.Windows.Forms.Button
    Friend WithEvents ButtonGenStart As System.Windows.Forms.Button
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents PictureBox11 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox10 As System.Windows.Forms.PictureBox
    Friend WithEvents ButtonS2 As System.Windows.Forms.Button
    Friend WithEvents ButtonS1 As System.Windows.Forms.Button
    Friend WithEvents ButtonOpen As System.Windows.Forms.Button
    Friend WithEvents ButtonManual As System.Windows.Forms.Button
    Friend WithEvents ButtonAuto As System.Windows.Forms.Button
    Friend WithEvents ButtonReset As System.Windows.Forms.Button
    Friend WithEvents PictureBox18 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox20 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox19 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox8 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox17 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox56 As System.Windows.Forms.PictureBox
    Friend WithEvents PM2 As System.Windows.Forms.PictureBox
    Friend WithEvents PM1 As System.Windows.Forms.PictureBox
    Friend WithEvents ButtonS2Main As System.Windows.Forms.Button
    Friend WithEvents Button11, Button12, Button13, Button14 As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Panel3, Panel4, Panel5 As System.Windows.Forms.Panel
    Friend WithEvents ListBox1, ListBox2 As System.Windows.Forms.ListBox
    Friend WithEvents lbl_Status_S1, lbl_Status_S2, lbl_Status_ATS, lbl_Status_Gen As System.Windows.Forms.Label
    Friend WithEvents Label10, Label21, Label22, Label23, Label24, Label54, Label57, Label58, Label59, Label66, Label75, Label84, Label85, Label86 As System.Windows.Forms.Label
    Friend WithEvents Label28, Label29, Label30, Label31, Label32, Label33, Label34, Label35, Label36, Label37, Label38, Label39 As System.Windows.Forms.Label
    Friend WithEvents Label60, Label61, Label62, Label63, Label64, Label65, Label69, Label70, Label71, Label72, Label73, Label74 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1, PictureBox2, PictureBox3, PictureBox4, PictureBox5, PictureBox6, PictureBox7, PictureBox9 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox12, PictureBox13, PictureBox14, PictureBox15, PictureBox16 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox21, PictureBox22, PictureBox23, PictureBox24, PictureBox25, PictureBox26, PictureBox27, PictureBox28, PictureBox29 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox30, PictureBox31, PictureBox32, PictureBox33, PictureBox34, PictureBox35, PictureBox36, PictureBox37, PictureBox38 As System.Windows.Forms.PictureBox

    ''' <summary>
    ''' 页面布局 (约 1000x650): 左 单线图、状态、警告/故障列表; 中 输入口、温湿度、型号、时钟;
    ''' 右 输出口与遥控、版本. Tag 为 "简体|繁體|English" 的控件由 Load 按语言设置文字.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer1.Interval = 500
        Me.SuspendLayout()

        '---- 单线图: 电源灯、主备用、面板指示灯、开关、母线、负载 ----
        Me.Label25 = NewLabel(Me, 40, 10, 90, "S1电源|S1電源|S1 Source")
        Me.PicLed1 = NewPic(Me, 60, 32, 40, 40)
        Me.Label87 = NewLabel(Me, 108, 42, 60, , True)
        Me.Label26 = NewLabel(Me, 300, 10, 90, "S2电源|S2電源|S2 Source")
        Me.PicLed2 = NewPic(Me, 320, 32, 40, 40)
        Me.Label88 = NewLabel(Me, 368, 42, 60, , True)
        Me.Label87.Cursor = Cursors.Hand
        Me.Label88.Cursor = Cursors.Hand
        Me.Panel3 = NewPanel(Me, 20, 78, 144, 22)
        Me.Panel4 = NewPanel(Me, 280, 78, 144, 22)
        Me.PictureBox1 = NewPic(Me.Panel3, 0, 0, 20, 20)
        Me.PictureBox2 = NewPic(Me.Panel3, 24, 0, 20, 20)
        Me.PictureBox3 = NewPic(Me.Panel3, 48, 0, 20, 20)
        Me.PictureBox4 = NewPic(Me.Panel3, 72, 0, 20, 20)
        Me.PictureBox5 = NewPic(Me.Panel3, 96, 0, 20, 20)
        Me.PictureBox6 = NewPic(Me.Panel3, 120, 0, 20, 20)
        Me.PictureBox28 = NewPic(Me.Panel4, 0, 0, 20, 20)
        Me.PictureBox16 = NewPic(Me.Panel4, 24, 0, 20, 20)
        Me.PictureBox15 = NewPic(Me.Panel4, 48, 0, 20, 20)
        Me.PictureBox14 = NewPic(Me.Panel4, 72, 0, 20, 20)
        Me.PictureBox13 = NewPic(Me.Panel4, 96, 0, 20, 20)
        Me.PictureBox12 = NewPic(Me.Panel4, 120, 0, 20, 20)
        Me.PictureBox8 = NewLine(79, 104, 2, 26)
        Me.PictureBox17 = NewLine(339, 104, 2, 26)
        Me.PM1 = NewPic(Me, 56, 130, 48, 64)
        Me.PM2 = NewPic(Me, 316, 130, 48, 64)
        Me.PictureBox18 = NewLine(79, 194, 2, 26)
        Me.PictureBox19 = NewLine(339, 194, 2, 26)
        Me.PictureBox20 = NewLine(79, 220, 262, 2)
        Me.PictureBox56 = NewLine(209, 222, 2, 28)
        Me.LabelLoad = NewLabel(Me, 170, 252, 80, "负载|負載|Load")
        Me.LabelLoad.TextAlign = ContentAlignment.MiddleCenter
        Me.Label89 = NewLabel(Me, 140, 140, 140)
        Me.Label17 = NewLabel(Me, 140, 164, 140)

        '---- 模式灯与机组开机信号 ----
        Me.PictureBox57 = NewPic(Me, 20, 282, 20, 20)
        Me.Label7 = NewLabel(Me, 42, 282, 60, "自动|自動|Auto")
        Me.PictureBox61 = NewPic(Me, 110, 282, 20, 20)
        Me.Label8 = NewLabel(Me, 132, 282, 60, "手动|手動|Manual")
        Me.PictureBox10 = NewPic(Me, 200, 282, 20, 20)
        Me.Label18 = NewLabel(Me, 222, 282, 120, "机组1开机信号|機組1開機信號|Gen 1 Start")
        Me.PictureBox11 = NewPic(Me, 345, 282, 20, 20)
        Me.Label19 = NewLabel(Me, 367, 282, 120, "机组2开机信号|機組2開機信號|Gen 2 Start")

        '---- 状态 ----
        Me.Label11 = NewLabel(Me, 10, 312, 95, "S1状态|S1狀態|S1 Status")
        Me.lbl_Status_S1 = NewLabel(Me, 105, 312, 385, , True)
        Me.Label12 = NewLabel(Me, 10, 336, 95, "S2状态|S2狀態|S2 Status")
        Me.lbl_Status_S2 = NewLabel(Me, 105, 336, 385, , True)
        Me.Label46 = NewLabel(Me, 10, 360, 95, "机组状态|機組狀態|Genset Status")
        Me.lbl_Status_Gen = NewLabel(Me, 105, 360, 385, , True)
        Me.Label47 = NewLabel(Me, 10, 384, 95, "开关状态|開關狀態|Switch Status")
        Me.lbl_Status_ATS = NewLabel(Me, 105, 384, 385, , True)
        Me.Label22 = NewLabel(Me, 10, 408, 235, , True)
        Me.Label23 = NewLabel(Me, 255, 408, 235, , True)

        '---- 警告与故障列表 ----
        Me.Label57 = NewLabel(Me, 10, 436, 235)
        Me.Label10 = NewLabel(Me, 255, 436, 235)
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.ListBox1.SetBounds(10, 458, 235, 180)
        Me.ListBox2 = New System.Windows.Forms.ListBox()
        Me.ListBox2.SetBounds(255, 458, 235, 180)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.ListBox2)

        '---- 输入口: Panel5 只放输入指示图片 ----
        NewLabel(Me, 500, 8, 240, "输入口状态|輸入口狀態|Inputs")
        Me.Panel5 = NewPanel(Me, 500, 32, 24, 18 * 24)
        InRow(Me.PictureBox37, Me.Label65, 0)
        InRow(Me.PictureBox36, Me.Label64, 1)
        InRow(Me.PictureBox35, Me.Label63, 2)
        InRow(Me.PictureBox34, Me.Label62, 3)
        InRow(Me.PictureBox9, Me.Label28, 4)
        InRow(Me.PictureBox21, Me.Label29, 5)
        InRow(Me.PictureBox22, Me.Label30, 6)
        InRow(Me.PictureBox23, Me.Label31, 7)
        InRow(Me.PictureBox24, Me.Label32, 8)
        InRow(Me.PictureBox25, Me.Label33, 9)
        InRow(Me.PictureBox26, Me.Label34, 10)
        InRow(Me.PictureBox27, Me.Label35, 11)
        InRow(Me.PictureBox29, Me.Label36, 12)
        InRow(Me.PictureBox30, Me.Label37, 13)
        InRow(Me.PictureBox31, Me.Label38, 14)
        InRow(Me.PictureBox38, Me.Label39, 15)
        InRow(Me.PictureBox33, Me.Label61, 16)
        InRow(Me.PictureBox32, Me.Label60, 17)

        '---- 温度、湿度、电池电压、型号、时钟 ----
        Me.Label48 = NewLabel(Me, 500, 474, 95, "温度|溫度|Temperature")
        Me.Label84 = NewLabel(Me, 595, 474, 145, , True)
        Me.Label49 = NewLabel(Me, 500, 498, 95, "湿度|濕度|Humidity")
        Me.Label85 = NewLabel(Me, 595, 498, 145, , True)
        Me.Label50 = NewLabel(Me, 500, 522, 95, "电池电压|電池電壓|Battery Volt")
        Me.Label86 = NewLabel(Me, 595, 522, 145, , True)
        Me.Label51 = NewLabel(Me, 500, 546, 95, "控制器型号|控制器型號|Model")
        Me.Label75 = NewLabel(Me, 595, 546, 145, , True)
        NewLabel(Me, 500, 570, 95, "控制器时间|控制器時間|Clock")
        Me.Label21 = NewLabel(Me, 595, 570, 145, , True)

        '---- 输出口与遥控: Panel11 (联机时可用); Panel2 只放输出指示灯 ----
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.GroupBox4.SetBounds(750, 8, 240, 432)
        Me.GroupBox4.Tag = "输出口与遥控|輸出口與遙控|Outputs && Remote Control"
        Me.Controls.Add(Me.GroupBox4)
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.Panel11.Dock = DockStyle.Fill
        Me.GroupBox4.Controls.Add(Me.Panel11)
        Me.Panel2 = NewPanel(Me.Panel11, 4, 6, 20, 7 * 26)
        OutRow(Me.PictureBox79, Me.Label74, Me.Btn_11, Me.Btn_12, 0)
        OutRow(Me.PictureBox78, Me.Label73, Me.Button1, Me.Button2, 1)
        OutRow(Me.PictureBox77, Me.Label72, Me.Button3, Me.Button4, 2)
        OutRow(Me.PictureBox76, Me.Label71, Me.Button5, Me.Button6, 3)
        OutRow(Me.PictureBox75, Me.Label70, Me.Button7, Me.Button8, 4)
        OutRow(Me.PictureBox74, Me.Label69, Me.Button9, Me.Button10, 5)
        OutRow(Me.PictureBox7, Me.Label24, Me.Button14, Me.Button13, 6)
        Me.ButtonAuto = NewButton(4, 196, "自动|自動|Auto")
        Me.ButtonManual = NewButton(118, 196, "手动|手動|Manual")
        Me.ButtonS1 = NewButton(4, 230, "S1合闸|S1合閘|Close S1")
        Me.ButtonS2 = NewButton(118, 230, "S2合闸|S2合閘|Close S2")
        Me.ButtonOpen = NewButton(4, 264, "分闸|分閘|Open")
        Me.ButtonReset = NewButton(118, 264, "故障复位|故障復位|Fault Reset")
        Me.ButtonGenStart = NewButton(4, 298, "机组开机|機組開機|GenSet Start")
        Me.ButtonGenStop = NewButton(118, 298, "机组停机|機組停機|GenSet Stop")
        Me.Button11 = NewButton(4, 332, "机组2开机|機組2開機|GenSet 2 Start")
        Me.Button12 = NewButton(118, 332, "机组2停机|機組2停機|GenSet 2 Stop")
        Me.Button11.Visible = False
        Me.Button12.Visible = False
        Me.ButtonS2Main = NewButton(4, 366, "S2主用|S2主用|S2 Master")

        '---- 版本 ----
        NewLabel(Me, 750, 450, 110, "软件版本|軟體版本|Software Version")
        Me.Label66 = NewLabel(Me, 860, 450, 130, , True)
        NewLabel(Me, 750, 474, 110, "软件日期|軟體日期|Software Date")
        Me.Label59 = NewLabel(Me, 860, 474, 130, , True)
        NewLabel(Me, 750, 498, 110, "硬件版本|硬體版本|Hardware Version")
        Me.Label58 = NewLabel(Me, 860, 498, 130, , True)
        NewLabel(Me, 750, 522, 110, "硬件日期|硬體日期|Hardware Date")
        Me.Label54 = NewLabel(Me, 860, 522, 130, , True)

        '焦点停放处: 鼠标进入页面时接收焦点, 以免回车/空格再次按下遥控按钮
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.CheckBox1.SetBounds(0, 0, 0, 0)
        Me.CheckBox1.TabStop = False
        Me.Controls.Add(Me.CheckBox1)

        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1000, 650)
        Me.BackColor = Color.White
        Me.Name = "frmWatch"
        Me.Text = "实时监控"
        Me.ResumeLayout(False)
    End Sub

    Private Function NewLabel(ByVal parent As Control, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, Optional ByVal texts As String = Nothing, Optional ByVal border As Boolean = False) As Label
        Dim l As New Label()
        l.SetBounds(x, y, w, 20)
        l.TextAlign = ContentAlignment.MiddleLeft
        l.Tag = texts
        If border Then l.BorderStyle = BorderStyle.Fixed3D
        parent.Controls.Add(l)
        Return l
    End Function

    Private Function NewPic(ByVal parent As Control, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer) As PictureBox
        Dim p As New PictureBox()
        p.SetBounds(x, y, w, h)
        p.SizeMode = PictureBoxSizeMode.Zoom
        parent.Controls.Add(p)
        Return p
    End Function

    '单线图的连线
    Private Function NewLine(ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer) As PictureBox
        Dim p As PictureBox = NewPic(Me, x, y, w, h)
        p.BackColor = Color.Black
        Return p
    End Function

    Private Function NewPanel(ByVal parent As Control, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer) As Panel
        Dim p As New Panel()
        p.SetBounds(x, y, w, h)
        parent.Controls.Add(p)
        Return p
    End Function

    '遥控按钮 (放在 Panel11)
    Private Function NewButton(ByVal x As Integer, ByVal y As Integer, ByVal texts As String, Optional ByVal w As Integer = 112, Optional ByVal h As Integer = 30) As Button
        Dim b As New Button()
        b.SetBounds(x, y, w, h)
        b.Tag = texts
        Me.Panel11.Controls.Add(b)
        Return b
    End Function

    '输入口一行: 图片放 Panel5, 标签在其右侧
    Private Sub InRow(ByRef pic As PictureBox, ByRef lbl As Label, ByVal row As Integer)
        pic = NewPic(Me.Panel5, 0, row * 24, 22, 22)
        lbl = NewLabel(Me, 528, 33 + row * 24, 212)
    End Sub

    '输出口一行: 指示灯放 Panel2; 标签与开/关按钮 (仅遥控输出时显示) 放 Panel11
    Private Sub OutRow(ByRef pic As PictureBox, ByRef lbl As Label, ByRef btnOn As Button, ByRef btnOff As Button, ByVal row As Integer)
        pic = NewPic(Me.Panel2, 0, row * 26, 20, 20)
        lbl = NewLabel(Me.Panel11, 28, 6 + row * 26, 108)
        btnOn = NewButton(138, 4 + row * 26, "闭合|閉合|On", 45, 24)
        btnOff = NewButton(185, 4 + row * 26, "断开|斷開|Off", 45, 24)
        btnOn.Visible = False
        btnOff.Visible = False
    End Sub
End Class
