' A monitoring page for a two-source switch: it shows status captions in simplified Chinese,
' traditional Chinese or English, and sends remote commands. The three caption tables are
' parallel. The UseStr enum gives a row position, and GetStr resolves that row through
' GetDisplayStr. Control texts come from "|"-separated Tags, which ApplyLanguage applies
' recursively on Load. Command and output buttons do not write to the device directly: each click
' queues a function-5 coil write for the communication cycle. Timer1 runs only while the form is
' visible, and it stops when the form closes.
Partial Public Class frmWatch
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Simplified Chinese captions, 61 rows (0..60). Rows 19, 31, 42, 46 and 55 must stay where the
    ''' explicit UseStr values pin them, and the same row must be added or removed in all three
    ''' tables.
    ''' </summary>
    Private UseStr_C() As String = New String() {"警告报警", "S1电压状态", "S2电压状态", "可编程输入口1", "可编程输入口2", "可编程输入口3", "可编程输入口4", "可编程输入口5", "可编程输入口6", "可编程输入口7", "可编程输入口8", "可编程输入口9", "可编程输入口10", "可编程输入口11", "可编程输入口12", "可编程输入口13", "可编程输入口14", "可编程输入口15", "可编程输入口16", _
            "故障报警", "S1负载过流警告", "S2负载过流警告", "强制分断警告报警", "电池欠压警告", "电池过压警告", "同步失败警告", "开关输出电压异常故障", "S1合闸失败", "S1分闸失败", "S2合闸失败", "S2分闸失败", "S1负载过流故障", "S2负载过流故障", "强制分断故障报警", "S1发电机组故障", "S2发电机组故障", "开关脱扣报警", "同步失败故障", "两路同时合闸故障", "S1负载端无电故障", "S2负载端无电故障", "开关输出电压异常警告", "S1开关脱扣报警", "S2开关脱扣报警", "绝缘监测低报警", "母线电压异常警告", "S1开关合闸状态", "S2开关合闸状态", "可编程输出口1", "可编程输出口2", "可编程输出口3", "可编程输出口4", "可编程输出口5", "可编程输出口6", "可编程输出口7", "自投自复", "自投不自复", "互为备用：有效", "互为备用：无效", "S1开关脱扣报警", "S2开关脱扣报警"}
    ''' <summary>
    ''' Traditional Chinese captions, in the same row order as UseStr_C. Each entry must sit at the
    ''' same index as its simplified and English counterparts.
    ''' </summary>
    Private UseStr_TW() As String = New String() {"警告報警", "S1電壓狀態", "S2電壓狀態", "可編程輸入口1", "可編程輸入口2", "可編程輸入口3", "可編程輸入口4", "可編程輸入口5", "可編程輸入口6", "可編程輸入口7", "可編程輸入口8", "可編程輸入口9", "可編程輸入口10", "可編程輸入口11", "可編程輸入口12", "可編程輸入口13", "可編程輸入口14", "可編程輸入口15", "可編程輸入口16", _
            "故障報警", "S1負載過電流警告", "S2負載過電流警告", "強制分斷警告報警", "電池低電壓警告", "電池過電壓警告", "同步失敗警告", "開關輸出電壓異常故障", "S1投入失敗", "S1切離失敗", "S2投入失敗", "S2切離失敗", "S1負載過電流故障", "S2負載過電流故障", "強制分斷故障報警", "S1發電機故障", "S2發電機故障", "開關跳脫警報", "同步失敗故障", "兩路同時合閘故障", "S1負載端無電故障", "S2負載端無電故障", "開關輸出電壓異常警告", "S1开关脱扣报警", "S2开关脱扣报警", "绝缘监测低报警", "母線電壓異常警告", "S1開關合閘狀態", "S2開關合閘狀態", "可編程輸出口1", "可編程輸出口2", "可編程輸出口3", "可編程輸出口4", "可編程輸出口5", "可編程輸出口6", "可編程輸出口7", "自投自復", "自投不自復", "互為備用:有效", "互為備用:無效", "S1開關脫扣報警", "S2開關脫扣報警"}
    ''' <summary>
    ''' English captions in the same row order. Rows 59 and 60 repeat the text of rows 42 and 43.
    ''' </summary>
    Private UseStr_E() As String = New String() {"Warn Alarm", "S1 Voltage Status", "S2 Voltage Status", "Digital Input 1", "Digital Input 2", "Digital Input 3", "Digital Input 4", "Digital Input 5", "Digital Input 6", "Digital Input 7", "Digital Input 8", "Digital Input 9", "Digital Input 10", "Digital Input 11", "Digital Input 12", "Digital Input 13", "Digital Input 14", "Digital Input 15", "Digital Input 16", _
            "Fault Alarm", "S1 Over Current Warn", "S2 Over Current Warn", "Forced Open Warn", "Battery Under Volt ", "Battery Over Volt ", "Sync Fail Warn", "SW Output Volt Fault", "S1 Failed to Close", "S1 Failed to Open ", "S2 Failed to Close ", "S2 Failed to Open ", "S1 Over Current Fault", "S2 Over Current Fault", "Forced Open Fault", "S1 Genset Fault", "S2 Genset Fault", "Switch Trip Alarm", "Sync Fail Fault", "Simult. Dual Close", "S1 Load End Dead", "S2 Load End Dead", "SW Output Volt Warn", "S1 Switch Trip Alarm", "S2 Switch Trip Alarm", "InsulationDetectorLow", "Bus Volt Abnormal", "S1 Close Status", "S2 Close Status", "Relay Output 1", "Relay Output 2", "Relay Output 3", "Relay Output 4", "Relay Output 5", "Relay Output 6", "Relay Output 7", "AutoTrans./Res.", "AutoTrans/NonRes", "Each Backup:Active", "Each Backup:Inactive", "S1 Switch Trip Alarm", "S2 Switch Trip Alarm"}

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Rows of UseStr_C/_TW/_E in table order; names follow the row text, except where the page
    ''' code names a row by its meaning (46/47, 31..35, 57/58, and 59/60 as the second trip rows).
    ''' </summary>
    Public Enum UseStr
        警告报警
        S1电压状态
        S2电压状态
        可编程输入口1
        可编程输入口2
        可编程输入口3
        可编程输入口4
        可编程输入口5
        可编程输入口6
        可编程输入口7
        可编程输入口8
        可编程输入口9
        可编程输入口10
        可编程输入口11
        可编程输入口12
        可编程输入口13
        可编程输入口14
        可编程输入口15
        可编程输入口16
        故障报警 = 19
        S1负载过流警告
        S2负载过流警告
        强制分断警告报警
        电池欠压警告
        电池过压警告
        同步失败警告
        开关输出电压异常故障
        S1合闸失败
        S1分闸失败
        S2合闸失败
        S2分闸失败
        ''' <summary>
        ''' This explicit value restates the position already reached by counting, so an inserted or
        ''' missing member above here shows up as a shift in later members.
        ''' </summary>
        S1负载过流跳闸 = 31
        S2负载过流跳闸
        强制分断故障
        G1发电机组故障
        G2发电机组故障
        开关脱扣报警
        同步失败故障
        两路同时合闸故障
        S1负载端无电故障
        S2负载端无电故障
        开关输出电压异常警告
        S1开关脱扣报警 = 42
        S2开关脱扣报警
        绝缘监测低报警
        母线电压异常警告
        QS1开关合闸状态 = 46
        QS2开关合闸状态
        可编程输出口1
        可编程输出口2
        可编程输出口3
        可编程输出口4
        可编程输出口5
        可编程输出口6
        可编程输出口7
        自投自复 = 55
        自投不自复
        互为备用_有效
        互为备用_无效
        ''' <summary>
        ''' Enum names must be unique, so the repeated trip rows 59/60 carry a _2 suffix.
        ''' </summary>
        S1开关脱扣报警_2
        S2开关脱扣报警_2
    End Enum

    ''' <summary>
    ''' Output function (index of Parameter.Output_*) that makes an output follow remote commands.
    ''' </summary>
    Private Shared ReadOnly RemoteOutFun As Integer = Array.IndexOf(Parameter.Output_C, "遥控输出")

    ''' <summary>
    ''' All three tables are passed with the same row, so one UseStr member yields the matching
    ''' entry in whichever language GetDisplayStr picks.
    ''' </summary>
    Private Function GetStr(ByVal s As UseStr) As String
        Return CStr(GetDisplayStr(UseStr_C, UseStr_TW, UseStr_E, s))
    End Function

    ''' <summary>
    ''' Shows an output's on/off pair only while that output (function word ModConfig(index)) is a
    ''' remote-control output.
    ''' </summary>
    Private Sub RemoteOutput(ByVal index As Integer, ByVal btnOn As Button, ByVal btnOff As Button)
        ' Array.IndexOf gives -1 when "遥控输出" is absent from Parameter.Output_C. In that case the
        ' pair is hidden unless the function word also equals -1.
        Dim show As Boolean = (ModConfig(index) = RemoteOutFun)
        btnOn.Visible = show
        btnOff.Visible = show
    End Sub

    '线圈写入 (fn 5) 交给通讯周期; 遥控使能由通讯周期在发送前检查 (ReadModuleRCC)
    Private Sub SendRemote(ByVal coil As UShort, ByVal value As UShort)
        ' The array holds the function code, coil address and value in that order, and the
        ' communication cycle decides when it is sent.
        ComCmd.RemoteCmd.Enqueue(New UShort() {5, coil, value})
    End Sub

    '遥控命令: 自动 200, 手动 201, 合S1 202, 合S2 203, 分闸 204, 复位 205, 开机 206, 停机 207, S1主用 208, S2主用 209
    Private Sub Command_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonAuto.Click, ButtonManual.Click, ButtonS1.Click, ButtonS2.Click, ButtonOpen.Click, ButtonReset.Click, ButtonGenStart.Click, ButtonGenStop.Click, Label87.Click, ButtonS2Main.Click, Label88.Click
        ' ctls and coils are matched by position. Label87 sends 208, while ButtonS2Main and
        ' Label88 both send 209. For example, ButtonOpen is at index 4, so it sends coil 204.
        Dim ctls() As Object = {ButtonAuto, ButtonManual, ButtonS1, ButtonS2, ButtonOpen, ButtonReset, ButtonGenStart, ButtonGenStop, Label87, ButtonS2Main, Label88}
        Dim coils() As UShort = {200, 201, 202, 203, 204, 205, 206, 207, 208, 209, 209}
        ' Only the on value FF00 is sent, so each command is a single pulse with no matching off
        ' write.
        SendRemote(coils(Array.IndexOf(ctls, sender)), &HFF00US)
    End Sub

    '遥控输出 1..7 (线圈 210..216): 每对第一个为闭合 (FF00), 第二个为断开 (0000)
    Private Sub Output_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Btn_11.Click, Btn_12.Click, Button1.Click, Button2.Click, Button3.Click, Button4.Click, Button5.Click, Button6.Click, Button7.Click, Button8.Click, Button9.Click, Button10.Click, Button14.Click, Button13.Click
        ' Buttons are listed in on/off pairs, and Button14 comes before Button13, so Button14 is
        ' the "on" button of output 7.
        Dim btns() As Object = {Btn_11, Btn_12, Button1, Button2, Button3, Button4, Button5, Button6, Button7, Button8, Button9, Button10, Button14, Button13}
        Dim i As Integer = Array.IndexOf(btns, sender)
        ' Integer division gives the output and parity gives the state. For example, Button3 is at
        ' index 4, giving coil 210+2=212 with value FF00; Button13 is at index 13, giving coil 216
        ' with value 0.
        SendRemote(CUShort(210 + i \ 2), If(i Mod 2 = 0, &HFF00US, 0US))
    End Sub

    Private Sub frmWatch_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseEnter, Panel11.MouseEnter, GroupBox4.MouseEnter
        ' Focus leaves the remote buttons, so Enter or Space cannot repeat a command.
        Me.CheckBox1.Focus()
    End Sub

    Private Sub frmWatch_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Tag texts are applied first, and the two alarm headings are then set from the caption
        ' tables. The timer starts only after all texts are in place.
        ApplyLanguage(Me)
        Label57.Text = GetStr(UseStr.警告报警)
        Label10.Text = GetStr(UseStr.故障报警)
        Timer1.Start()
    End Sub

    ''' <summary>
    ''' Sets the text of every control whose Tag is "简体|繁體|English" (see InitializeComponent).
    ''' </summary>
    Private Sub ApplyLanguage(ByVal parent As Control)
        For Each c As Control In parent.Controls
            ' TryCast yields Nothing for a missing or non-string Tag, so such controls keep their
            ' designer text.
            Dim t As String = TryCast(c.Tag, String)
            If t IsNot Nothing AndAlso t.Contains("|") Then
                ' The Tag needs three parts; with a single "|", s(2) is out of range.
                Dim s() As String = t.Split("|"c)
                c.Text = Txt3(s(0), s(1), s(2))
            End If
            ' The recursion runs whether or not this control had a Tag, so controls nested in
            ' panels and group boxes are reached.
            ApplyLanguage(c)
        Next
    End Sub

    Private Sub frmWatch_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Stopping the timer here prevents further refresh ticks after the form has closed.
        Timer1.Stop()
    End Sub

    ''' <summary>
    ''' Showing the page again re-enables the timer, so refreshing resumes without another Load.
    ''' </summary>
    Private Sub frmWatch_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        ' A hidden page does not refresh.
        Timer1.Enabled = Me.Visible
    End Sub

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block ensures the base form is disposed even if disposing the component
        ' container throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer
End Class
