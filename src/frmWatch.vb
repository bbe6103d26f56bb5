Partial Public Class frmWatch
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The three label tables run in parallel, each with 61 entries in the same order: 0 heads the
    ''' warnings, 1–2 are S1/S2 voltage, 3–18 the sixteen inputs, 19 heads the faults, 48–54 the
    ''' seven outputs, 55–58 the operating modes. An entry added or moved in one table must change
    ''' at the same index in all three.
    ''' </summary>
    Private UseStr_C() As String = New String() {"警告报警", "S1电压状态", "S2电压状态", "可编程输入口1", "可编程输入口2", "可编程输入口3", "可编程输入口4", "可编程输入口5", "可编程输入口6", "可编程输入口7", "可编程输入口8", "可编程输入口9", "可编程输入口10", "可编程输入口11", "可编程输入口12", "可编程输入口13", "可编程输入口14", "可编程输入口15", "可编程输入口16", _
            "故障报警", "S1负载过流警告", "S2负载过流警告", "强制分断警告报警", "电池欠压警告", "电池过压警告", "同步失败警告", "开关输出电压异常故障", "S1合闸失败", "S1分闸失败", "S2合闸失败", "S2分闸失败", "S1负载过流故障", "S2负载过流故障", "强制分断故障报警", "S1发电机组故障", "S2发电机组故障", "开关脱扣报警", "同步失败故障", "两路同时合闸故障", "S1负载端无电故障", "S2负载端无电故障", "开关输出电压异常警告", "S1开关脱扣报警", "S2开关脱扣报警", "绝缘监测低报警", "母线电压异常警告", "S1开关合闸状态", "S2开关合闸状态", "可编程输出口1", "可编程输出口2", "可编程输出口3", "可编程输出口4", "可编程输出口5", "可编程输出口6", "可编程输出口7", "自投自复", "自投不自复", "互为备用：有效", "互为备用：无效", "S1开关脱扣报警", "S2开关脱扣报警"}
    ''' <summary>
    ''' Traditional Chinese labels, indexed like the Simplified table.
    ''' </summary>
    Private UseStr_TW() As String = New String() {"警告報警", "S1電壓狀態", "S2電壓狀態", "可編程輸入口1", "可編程輸入口2", "可編程輸入口3", "可編程輸入口4", "可編程輸入口5", "可編程輸入口6", "可編程輸入口7", "可編程輸入口8", "可編程輸入口9", "可編程輸入口10", "可編程輸入口11", "可編程輸入口12", "可編程輸入口13", "可編程輸入口14", "可編程輸入口15", "可編程輸入口16", _
            "故障報警", "S1負載過電流警告", "S2負載過電流警告", "強制分斷警告報警", "電池低電壓警告", "電池過電壓警告", "同步失敗警告", "開關輸出電壓異常故障", "S1投入失敗", "S1切離失敗", "S2投入失敗", "S2切離失敗", "S1負載過電流故障", "S2負載過電流故障", "強制分斷故障報警", "S1發電機故障", "S2發電機故障", "開關跳脫警報", "同步失敗故障", "兩路同時合閘故障", "S1負載端無電故障", "S2負載端無電故障", "開關輸出電壓異常警告", "S1开关脱扣报警", "S2开关脱扣报警", "绝缘监测低报警", "母線電壓異常警告", "S1開關合閘狀態", "S2開關合閘狀態", "可編程輸出口1", "可編程輸出口2", "可編程輸出口3", "可編程輸出口4", "可編程輸出口5", "可編程輸出口6", "可編程輸出口7", "自投自復", "自投不自復", "互為備用:有效", "互為備用:無效", "S1開關脫扣報警", "S2開關脫扣報警"}
    ''' <summary>
    ''' English labels, indexed like the Chinese tables.
    ''' </summary>
    Private UseStr_E() As String = New String() {"Warn Alarm", "S1 Voltage Status", "S2 Voltage Status", "Digital Input 1", "Digital Input 2", "Digital Input 3", "Digital Input 4", "Digital Input 5", "Digital Input 6", "Digital Input 7", "Digital Input 8", "Digital Input 9", "Digital Input 10", "Digital Input 11", "Digital Input 12", "Digital Input 13", "Digital Input 14", "Digital Input 15", "Digital Input 16", _
            "Fault Alarm", "S1 Over Current Warn", "S2 Over Current Warn", "Forced Open Warn", "Battery Under Volt ", "Battery Over Volt ", "Sync Fail Warn", "SW Output Volt Fault", "S1 Failed to Close", "S1 Failed to Open ", "S2 Failed to Close ", "S2 Failed to Open ", "S1 Over Current Fault", "S2 Over Current Fault", "Forced Open Fault", "S1 Genset Fault", "S2 Genset Fault", "Switch Trip Alarm", "Sync Fail Fault", "Simult. Dual Close", "S1 Load End Dead", "S2 Load End Dead", "SW Output Volt Warn", "S1 Switch Trip Alarm", "S2 Switch Trip Alarm", "InsulationDetectorLow", "Bus Volt Abnormal", "S1 Close Status", "S2 Close Status", "Relay Output 1", "Relay Output 2", "Relay Output 3", "Relay Output 4", "Relay Output 5", "Relay Output 6", "Relay Output 7", "AutoTrans./Res.", "AutoTrans/NonRes", "Each Backup:Active", "Each Backup:Inactive", "S1 Switch Trip Alarm", "S2 Switch Trip Alarm"}

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes the base form dispose even if disposing the components throws.
        Try
            ' Components are released only on an explicit Dispose, and the container stays Nothing
            ' when the designer created none.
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
