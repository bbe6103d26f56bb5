'文件名：Define.vb //全局变量定义
Module Define


#Region "错误报警"

    Public IFWriteContrPassword As Boolean                '控制器密码
    Public SoftPassword As UShort = 318
    Public ContrPassword As UShort
    ''' <summary>
    ''' InitStr has seven entries, indices 0 to 6, the same count as InitValue(6), so InitValue(i)
    ''' can hold the value for the name at InitStr(i).
    ''' </summary>
    Public InitStr() As String = {"模块", "语言", "端口", "技术员1", "技术员2", "工程师", "Update"}
    Public InitValue(6) As String

    Public WithEvents CurrentContr As SmartGen.Common
    Public WithEvents CurrentMonitorContr As New SmartGen.Common

    '-----------------------------------------------------
    Public RunTimeH As UShort
    Public RunTimeM As UShort
    Public ComTimerLastTime As Date
    Public ReadModdataCount As Integer              '读模拟量次数
    Public InitConfig() As UShort                       '初始配置记录
    Public IndataConfig() As UShort                     '输入口配置存储
    Public ModConfig() As UShort                        '模拟量配置存储
    ''' <summary>
    ''' VB array bounds are inclusive, so this holds 250 words at indices 0 to 249; BitData below
    ''' likewise holds 11 words.
    ''' </summary>
    Public RealTimeData(249) As UShort                  '实时数据存储
    Public BitData(10) As UShort
    Public GetName() As String
    Public COM As New System.IO.Ports.SerialPort        '串口

    Public InData() As UShort
    Public CancelFlag As Byte = 1
    Public JZCSData() As UShort     '校正参数数据
    Public JZSJData() As UShort     'misc配置
    Public JZDataBuf() As UShort    'buf数据
    Public WriteModaddr As Byte = 0

    Public Frm_MDI As FrmMain                       '主窗口
    Public fr As Form                               '当前页面
    Public WorkNum As Integer                       '工作步骤
    Public isLoadPicture As Boolean                 '已加载开机图片
    Public ProBarCurrentValue As Integer            '进度条当前值
    ''' <summary>
    ''' At 8 words per record, record n starts at index n*8; for example, record 2 occupies indices
    ''' 16 to 23, and the last record (49) occupies 392 to 399.
    ''' </summary>
    Public EventLogData(399) As UShort              '历史记录 50条x8字

    Public Enum Enum_ContrName
        HAT9420LT = 9420
    End Enum

    ''' <summary>
    ''' Section names of the .hgm file, in the order of the PY_* offsets.
    ''' </summary>
    Public Enum BigConfig
        Config_ACVolt
        Config_ATS
        Config_Gens
        Config_Timer
        Config_Load
        Config_Input
        Config_Output
        Config_Module
        Config_Net
    End Enum

    ''' <summary>
    ''' Requests that the communication cycle carries out on its next turn.
    ''' </summary>
    Public Structure ComCmd
        Dim Reserve As Integer
        ''' <summary>
        ''' The request flags and the queue are Shared, so every ComCmd value reads and writes the
        ''' same copies; Reserve is the only per-instance field.
        ''' </summary>
        Public Shared RConfig As Boolean
        Public Shared WConfig As Boolean
        Public Shared ReadUcode As Boolean
        Public Shared ReadEventLog As Boolean
        Public Shared WritePicture As Boolean
        Public Shared WriteLangString As Boolean
        Public Shared ReadAdjust As Boolean
        '遥控/单字写入: {功能码, 地址, 值}
        Public Shared RemoteCmd As New Queue(Of UShort())
    End Structure

    ''' <summary>
    ''' Startup picture: 8 bands of 132 columns, one byte per column of 8 pixels.
    ''' </summary>
    Public Class PicDefine
        Public Shared ListPicDataStr As New List(Of UInteger)
        ''' <summary>
        ''' Bounds (7,131) give 8 x 132 = 1056 bytes, so the picture is 132 columns by 64 pixel
        ''' rows; byte (b, c) covers pixel rows b*8 to b*8+7 of column c.
        ''' </summary>
        Public Shared PicData(7, 131) As Byte
        Public Shared userPagePic As Image
    End Class

    Public Delegate Sub De_MsgboxShow(ByVal str As String)
    Public Delegate Sub De_Set_fr_Form()
    Public Delegate Sub De_ProgressBarShow(ByVal value As Integer)
    Public Delegate Sub De_ChangeTreeview()

#End Region

    Structure _Config_string
        Public 控制器描述1 As String
        Public 控制器描述2 As String
        Public 控制器描述3 As String
    End Structure
    Public Config_string As _Config_string


    ''' <summary>
    ''' Each PY_ constant is the start of its section, and a section's length is the next constant
    ''' minus its own; for example, ATS spans 35 to 71, which is 37 words.
    ''' </summary>
    Public Const PY_ACVolt As Integer = 0

    Public Const PY_ATS As Integer = 35

    Public Const PY_Gens As Integer = 72

    Public Const PY_Timer As Integer = 93

    Public Const PY_Load As Integer = 116

    Public Const PY_Input As Integer = 147

    Public Const PY_Output As Integer = 179

    ''' <summary>
    ''' Module runs from 203 to 258, 56 words, the largest section.
    ''' </summary>
    Public Const PY_Module As Integer = 203

    Public Const PY_Net As Integer = 259

    ''' <summary>
    ''' The Net section takes 293 - 259 = 34 words, so PY_Total is also the full section length.
    ''' </summary>
    Public Const PY_Total As Integer = 293

End Module
