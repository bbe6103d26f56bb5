'文件名：Parameter.vb //显示用字符串表
''' <summary>
''' Display tables, each in three languages (_C simplified, _TW traditional, _E English). The three
''' arrays of one table have the same length and order, because the stored value is the index.
''' </summary>
Module Parameter

    '电源状态 (RealTimeData 88 / 90)
    Public Status_S1_C() As String = {"正常", "欠压", "过压", "欠频", "过频", "缺相", "相序错", "电压不平衡", "正常延时", "异常延时", "无电", "PF输入延时"}
    Public Status_S1_TW() As String = {"正常", "欠壓", "過壓", "欠頻", "過頻", "缺相", "相序錯", "電壓不平衡", "正常延時", "異常延時", "無電", "PF輸入延時"}
    Public Status_S1_E() As String = {"Normal", "Under Volt", "Over Volt", "Under Freq", "Over Freq", "Phase Loss", "Phase Seq Wrong", "Volt Unbalance", "Normal Delay", "Abnormal Delay", "No Power", "PF Input Delay"}
    Public Status_S2_C() As String = Status_S1_C
    Public Status_S2_TW() As String = Status_S1_TW
    Public Status_S2_E() As String = Status_S1_E

    '发电机组状态 (RealTimeData 92)
    Public Status_Gen_C() As String = {"待机", "开机延时", "开机输出", "机组启动中", "机组运行", "停机延时", "散热运行", "停机中", "开机失败", "机组故障", "定时开机", "定时不开机", "试机"}
    Public Status_Gen_TW() As String = {"待機", "開機延時", "開機輸出", "機組啟動中", "機組運行", "停機延時", "散熱運行", "停機中", "開機失敗", "機組故障", "定時開機", "定時不開機", "試機"}
    Public Status_Gen_E() As String = {"Standby", "Start Delay", "Start Output", "Starting", "Running", "Stop Delay", "Cooling", "Stopping", "Start Failure", "Genset Fault", "Scheduled Run", "Scheduled Inhibit", "Test Run"}

    '开关状态 (RealTimeData 94)
    Public Status_ATS_C() As String = {"待机", "S1合闸延时", "S1合闸中", "S1已合闸", "S1分闸延时", "S1分闸中", "S2合闸延时", "S2合闸中", "S2已合闸", "S2分闸延时", "S2分闸中", "分闸位置", "转换间隔延时", "合闸失败", "分闸失败", "强制分断"}
    Public Status_ATS_TW() As String = {"待機", "S1合閘延時", "S1合閘中", "S1已合閘", "S1分閘延時", "S1分閘中", "S2合閘延時", "S2合閘中", "S2已合閘", "S2分閘延時", "S2分閘中", "分閘位置", "轉換間隔延時", "合閘失敗", "分閘失敗", "強制分斷"}
    Public Status_ATS_E() As String = {"Standby", "S1 Close Delay", "Closing S1", "S1 Closed", "S1 Open Delay", "Opening S1", "S2 Close Delay", "Closing S2", "S2 Closed", "S2 Open Delay", "Opening S2", "Both Open", "Transfer Interval", "Close Failure", "Open Failure", "Forced Open"}

    ''' <summary>
    ''' Programmable input functions. 11 and 12 are the S1 / S2 PF inputs (frmWatch tests them).
    ''' </summary>
    Public Input_C() As String = {"未使用", "用户自定义", "S1合闸输入", "S2合闸输入", "分闸输入", "强制分断", "手动模式", "自动模式", "故障复位", "面板锁", _
        "禁止转换", "S1 PF输入", "S2 PF输入", "S1主用", "S2主用", "发电机组1故障", "发电机组2故障", "发电机组1运行", "发电机组2运行", "消防联动", _
        "告警输入", "S1负载过流", "S2负载过流", "S1开关脱扣", "S2开关脱扣", "远程开机(带载)", "远程开机(不带载)", "远程停机", "试灯", "卸载输入", _
        "同步使能", "禁止同步", "绝缘监测低", "母线电压异常", "自投自复", "自投不自复", "S1合闸辅助", "S2合闸辅助", "S1分闸辅助", "S2分闸辅助", _
        "紧急停机", "报警静音", "机组1禁止开机", "机组2禁止开机", "负载端电压正常", "柜门打开"}
    Public Input_TW() As String = {"未使用", "使用者自訂", "S1合閘輸入", "S2合閘輸入", "分閘輸入", "強制分斷", "手動模式", "自動模式", "故障復位", "面板鎖", _
        "禁止轉換", "S1 PF輸入", "S2 PF輸入", "S1主用", "S2主用", "發電機組1故障", "發電機組2故障", "發電機組1運行", "發電機組2運行", "消防聯動", _
        "告警輸入", "S1負載過電流", "S2負載過電流", "S1開關跳脫", "S2開關跳脫", "遠端開機(帶載)", "遠端開機(不帶載)", "遠端停機", "試燈", "卸載輸入", _
        "同步致能", "禁止同步", "絕緣監測低", "母線電壓異常", "自投自復", "自投不自復", "S1合閘輔助", "S2合閘輔助", "S1分閘輔助", "S2分閘輔助", _
        "緊急停機", "報警靜音", "機組1禁止開機", "機組2禁止開機", "負載端電壓正常", "櫃門打開"}
    Public Input_E() As String = {"Not Used", "User Defined", "Close S1 Input", "Close S2 Input", "Open Input", "Forced Open", "Manual Mode", "Auto Mode", "Fault Reset", "Panel Lock", _
        "Transfer Inhibit", "S1 PF Input", "S2 PF Input", "S1 Master", "S2 Master", "Genset 1 Fault", "Genset 2 Fault", "Genset 1 Running", "Genset 2 Running", "Fire Linkage", _
        "Warning Input", "S1 Over Current", "S2 Over Current", "S1 Switch Trip", "S2 Switch Trip", "Remote Start On Load", "Remote Start Off Load", "Remote Stop", "Lamp Test", "Load Shed Input", _
        "Sync Enable", "Sync Inhibit", "Insulation Low", "Bus Volt Abnormal", "Auto Restore", "Non-Restore", "S1 Closed Aux", "S2 Closed Aux", "S1 Open Aux", "S2 Open Aux", _
        "Emergency Stop", "Alarm Mute", "Gen1 Start Inhibit", "Gen2 Start Inhibit", "Load Volt Normal", "Cabinet Door Open"}

    ''' <summary>
    ''' Relay output functions. "遥控输出" (17) makes the output follow the remote on/off commands.
    ''' </summary>
    Public Output_C() As String = {"未使用", "公共报警", "公共警告", "公共故障", "S1合闸输出", "S1分闸输出", "S2合闸输出", "S2分闸输出", "S1正常", "S2正常", _
        "S1异常", "S2异常", "S1合闸状态", "S2合闸状态", "分闸状态", "自动模式", "手动模式", "遥控输出", "发电机组1开机", "发电机组2开机", _
        "卸载输出", "S1主用", "S2主用", "强制分断", "合闸失败", "分闸失败", "开关脱扣", "S1负载过流", "S2负载过流", "电池欠压", _
        "电池过压", "同步失败", "同步中", "两路同时合闸", "S1负载端无电", "S2负载端无电", "绝缘监测低", "母线电压异常", "定时开机", "系统正常", _
        "转换延时中", "发电机组故障", "报警声输出", "风扇控制", "加热器控制"}
    Public Output_TW() As String = {"未使用", "公共報警", "公共警告", "公共故障", "S1合閘輸出", "S1分閘輸出", "S2合閘輸出", "S2分閘輸出", "S1正常", "S2正常", _
        "S1異常", "S2異常", "S1合閘狀態", "S2合閘狀態", "分閘狀態", "自動模式", "手動模式", "遙控輸出", "發電機組1開機", "發電機組2開機", _
        "卸載輸出", "S1主用", "S2主用", "強制分斷", "合閘失敗", "分閘失敗", "開關跳脫", "S1負載過電流", "S2負載過電流", "電池低電壓", _
        "電池過電壓", "同步失敗", "同步中", "兩路同時合閘", "S1負載端無電", "S2負載端無電", "絕緣監測低", "母線電壓異常", "定時開機", "系統正常", _
        "轉換延時中", "發電機組故障", "報警聲輸出", "風扇控制", "加熱器控制"}
    Public Output_E() As String = {"Not Used", "Common Alarm", "Common Warning", "Common Fault", "Close S1 Output", "Open S1 Output", "Close S2 Output", "Open S2 Output", "S1 Normal", "S2 Normal", _
        "S1 Abnormal", "S2 Abnormal", "S1 Closed", "S2 Closed", "Both Open", "Auto Mode", "Manual Mode", "Remote Control", "Genset 1 Start", "Genset 2 Start", _
        "Load Shed", "S1 Master", "S2 Master", "Forced Open", "Close Failure", "Open Failure", "Switch Trip", "S1 Over Current", "S2 Over Current", "Battery Under Volt", _
        "Battery Over Volt", "Sync Failure", "Synchronizing", "Simult. Dual Close", "S1 Load End Dead", "S2 Load End Dead", "Insulation Low", "Bus Volt Abnormal", "Scheduled Run", "System Healthy", _
        "Transfer Delay", "Genset Fault", "Audible Alarm", "Fan Control", "Heater Control"}

    '定时开机: 带载设置
    Public DaiZai_C() As String = {"不带载", "带载"}
    Public DaiZai_TW() As String = {"不帶載", "帶載"}
    Public DaiZai_E() As String = {"Off Load", "On Load"}

    '循环选择: 0 每月(日), 1 每周(星期), 2 每天
    Public Cycle_C() As String = {"每月", "每周", "每天"}
    Public Cycle_TW() As String = {"每月", "每週", "每天"}
    Public Cycle_E() As String = {"Monthly", "Weekly", "Daily"}

    '1..31日
    Public Str_Day_C() As String = Enumerable.Range(1, 31).Select(Function(d) d & "日").ToArray()
    Public Str_Day_TW() As String = Str_Day_C
    Public Str_Day_E() As String = Enumerable.Range(1, 31).Select(Function(d) d & If(d \ 10 = 1, "th", If(d Mod 10 = 1, "st", If(d Mod 10 = 2, "nd", If(d Mod 10 = 3, "rd", "th"))))).ToArray()

    '星期, 0 = 星期日 (与 DayOfWeek 相同)
    Public Str_Week_C() As String = {"星期日", "星期一", "星期二", "星期三", "星期四", "星期五", "星期六"}
    Public Str_Week_TW() As String = Str_Week_C
    Public Str_Week_E() As String = {"Sunday", "Monday", "Tuesday", "Wednesday", "Thursday", "Friday", "Saturday"}

    '校验位, 下标即 System.IO.Ports.Parity 的值 (None, Odd, Even, Mark, Space)
    Public Partial_C() As String = {"无校验", "奇校验", "偶校验", "标记校验", "空格校验"}
    Public Partial_TW() As String = {"無校驗", "奇校驗", "偶校驗", "標記校驗", "空格校驗"}
    Public Partial_E() As String = {"None", "Odd", "Even", "Mark", "Space"}

    '波特率
    Public Bit_C() As String = {"2400bps", "4800bps", "9600bps", "19200bps"}

End Module
