' Stand-in for the maker's shared NorleNix library, which cannot be had: it holds only the shared
' state and the members that the HAT9420LT program calls, written from those callers.
Namespace NorleNix
    Public Class Common

        Public Enum _Language
            ZH_CHN = 0
            CHS = 0
            Chinese = 0
            中文 = 0
            简体中文 = 0
            ZH_TW = 1
            ChineseTw = 1
            繁体 = 1
            繁體中文 = 1
            EN = 2
            English = 2
        End Enum

        Public Shared Language As _Language = _Language.ZH_CHN
        Public Shared ContrConfigName As String = ""
        Public Shared ContrMonitorName As String = ""
        Public Shared ContrMonitorSofVersion As String = ""
        Public Shared ContrMonitorHardVersion As String = ""
        Public Shared ContrMonitorSofVersionDate As String = ""
        Public Shared ContrMonitorHardVersionDate As String = ""
        Public Shared ModuleData(18) As UShort

        Public Shared ModAddr As Byte = 1
        Public Shared ComPort As String = ""
        Public Shared _BaudRate As Integer = 9600
        Public Shared _Parity As Integer = 0
        Public Shared ip1 As Integer = 127
        Public Shared ip2 As Integer = 0
        Public Shared ip3 As Integer = 0
        Public Shared ip4 As Integer = 1
        Public Shared TCP_IP As Boolean
        Public Shared USB_Com As Boolean
        Public Shared TCPClient As ModbusTCP
        Public Shared YzCode As Byte
        Public Shared CRCH As Byte
        Public Shared CRCL As Byte

        Public Shared Com_Err As Boolean = True
        Public Shared ComData_Err As Boolean = True
        Public Shared Com_Hold As Boolean
        Public Shared Com_Refresh As Boolean
        Public Shared TestConnect As Boolean = True
        Public Shared FirstConnect As Boolean

        Public Shared ReadValueFlag As Boolean = True
        Public Shared OperatePower As Integer
        Public Shared OperatePW(1, 1) As String
        Public Shared inPw As Form
        Public Shared userPagePic As Image
        Public Shared 公共故障报警 As Boolean
        Public Shared 公共警告报警 As Boolean

        Public Shared debugFlag As Boolean
        Public Shared debugLogFile As Boolean

        ''' <summary>Builds the tree of another model; the base shows its name alone.</summary>
        Public Overridable Sub LoadTree(ByVal tree As TreeView)
            tree.Nodes.Clear()
            tree.Nodes.Add(ContrConfigName, ContrConfigName)
        End Sub

        Public Overridable Sub TreeViewEvents(ByVal e As TreeViewEventArgs)
        End Sub

        ''' <summary>Another model's file format is not known here, so nothing is saved.</summary>
        Public Overridable Function SaveFile(ByVal FileName As String) As Boolean
            Return False
        End Function
    End Class
End Namespace
