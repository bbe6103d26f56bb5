' Holds the shared plumbing of the configuration tool: startup settings, loading and saving
' parameter files, the serial, USB and TCP link, and the framed Modbus-style exchanges with the
' controller. SysInit or SysInit_back fills the global connection settings and OpenCom opens the
' chosen link. ReadWriteData or ReadWritePic then builds each request, waits for the reply while
' pumping UI events, checks the CRC built by Calc_CRC and ShiftR, and leaves read results in
' InData. These routines share module-level state (CRCH/CRCL, Tmr_Rxd with Tmr_Rxd_Flag, Com_Hold,
' Com_Err and ComData_Err), so overlapping transfers would overwrite each other's state.
' ReadModuleInfo, ReadModulePassword and ReadModuleRCC each issue one read and interpret InData
' straight afterwards, while SaveFile and LoadConfigs move IndataConfig and the start-up picture
' to and from an XML file.
Imports System.Threading
Imports System.IO.Ports
Imports System.Drawing.Printing
Imports System.Timers
Imports NorleNix
Imports System.Xml
Imports System.Text

Module Common

    Public writePicFunc As Boolean = True   '开机界面写
    ''' <summary>
    ''' Members 0 to 3 carry the same numbers as the register values that ReadModuleRCC and
    ''' ReadModuleRCC2 map onto them; 通讯失败 (4) is returned only when the read itself fails.
    ''' </summary>
    Public Enum ReadRCCResult
        遥调遥控使能 = 0
        遥控不使能 = 1
        遥调不使能 = 2
        遥调遥控不使能 = 3
        通讯失败 = 4
    End Enum

#Region "串口传输定时器"
    ''' <summary>
    ''' Set only by the Tmr_Rxd Elapsed handler and polled by the busy-wait loops in ReadWriteData,
    ''' ReadWritePic and WritePicture; every caller clears it before enabling the timer, so a True
    ''' left over from an earlier wait cannot end a new wait early.
    ''' </summary>
    Public Tmr_Rxd_Flag As Boolean ' 串口传输延时器
    ''' <summary>
    ''' A System.Timers.Timer raises Elapsed on a thread-pool thread, not the UI thread; the handler
    ''' only sets the flag, and the UI-thread loops that poll it keep calling Application.DoEvents
    ''' so the form stays responsive. Callers set Interval right before enabling: 5000 ms for a TCP
    ''' reply, 2110 ms for serial or USB, 100 ms for the pauses in WritePicture.
    ''' </summary>
    Public WithEvents Tmr_Rxd As New Timers.Timer
    Public Sub Tmr_Rxd_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Tmr_Rxd.Elapsed
        Tmr_Rxd_Flag = True
        ' Disabling inside the handler makes each wait one-shot: the flag goes True once per
        ' Enabled = True, and the timer stays quiet until a caller re-arms it.
        Tmr_Rxd.Enabled = False
    End Sub
#End Region

    ''' <summary>
    ''' 系统初始化函数
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SysInit()

        '设置ID
        Dim r As Short = 0
        ' Fills the address picker with slave addresses 1 to 254; BeginUpdate and EndUpdate stop
        ' the control from repainting after each add. Items are appended, not replaced, so each
        ' call adds another 254 entries.
        With FrmMain.ModAddrToolStripComboBox
            .BeginUpdate()
            For r = 1 To 254
                .Items.Add(r)
            Next
            .EndUpdate()
        End With

        debugPrint(Format(Now, "yyyy-MM-dd HH:mm:ss.fff") & "SysInit()开始初始化参数", False)

        ' Every value comes from the application settings store. If any read throws, the Catch
        ' below sets defaults only for the name, address, port, baud rate and language. Passwords,
        ' parity and IP parts keep whatever they held, including values already copied before the
        ' failure.
        Try
            '显示参数配置
            ContrConfigName = My.Settings.ModName
            ModAddr = My.Settings.ModAddr
            Language = My.Settings.Language
            ComPort = My.Settings.ComPort
            ' OperatePW is a two-dimensional table: row 0 takes User1 and User2, and entry (1, 0)
            ' takes Admin.
            OperatePW(0, 0) = My.Settings.User1
            OperatePW(0, 1) = My.Settings.User2
            OperatePW(1, 0) = My.Settings.Admin
            _BaudRate = My.Settings.BaudRate
            _Parity = My.Settings.Parity
            ip1 = My.Settings.ip1
            ip2 = My.Settings.ip2
            ip3 = My.Settings.ip3
            ip4 = My.Settings.ip4
            ' The single Log setting drives both debugFlag and debugLogFile, so they start out
            ' equal; SaveConfig_back writes Log as True only when both are still set.
            debugFlag = My.Settings.Log
            debugLogFile = My.Settings.Log
            debugPrint(Format(Now, "yyyy-MM-dd HH:mm:ss.fff") & "My.Settings.BaudRate" & My.Settings.BaudRate, False)
            debugPrint(Format(Now, "yyyy-MM-dd HH:mm:ss.fff") & "SysInit()初始化参数完毕", False)
        Catch ex As Exception
            debugPrint(Format(Now, "yyyy-MM-dd HH:mm:ss.fff") & "SysInit()初始化参数失败", False)
            ContrConfigName = "HAT880"
            ModAddr = 1
            ComPort = "COM1"
            _BaudRate = 9600
            ' The first two letters of the UI culture name pick the language, so any Chinese
            ' culture such as zh-CN or zh-TW gives ZH_CHN and every other culture gives EN.
            If Mid(Threading.Thread.CurrentThread.CurrentUICulture.CompareInfo.Name, 1, 2) = "zh" Then
                Language = _Language.ZH_CHN
            Else
                Language = _Language.EN
            End If
        End Try
        ' Only 2400, 4800, 9600 and 19200 are accepted, whichever way _BaudRate was filled;
        ' anything else, such as 115200 or 0, is logged and replaced by 9600.
        If _BaudRate <> 2400 And _BaudRate <> 4800 And _BaudRate <> 9600 And _BaudRate <> 19200 Then
            debugPrint(Format(Now, "yyyy-MM-dd HH:mm:ss.fff") & "初始化_BaudRate遇到非法值 " & _BaudRate, False)
            _BaudRate = 9600
        End If


        ' Dumps the resulting connection settings as one tab-separated log entry, so the startup
        ' state can be checked in the debug log.
        debugPrint(Format(Now, "yyyy-MM-dd HH:mm:ss.fff") & vbCrLf & _
                   "ContrConfigName" & vbTab & ContrConfigName & vbCrLf & _
                   "ModAddr" & vbTab & ModAddr & vbCrLf & _
                   "Language" & vbTab & Language & vbCrLf & _
                   "ComPort" & vbTab & ComPort & vbCrLf & _
                   "_BaudRate" & vbTab & _BaudRate & vbCrLf & _
                   "_Parity" & vbTab & _Parity & vbCrLf & _
                   "debugFlag" & vbTab & debugFlag, False)

    End Sub

    ''' <summary>
    ''' Startup path that reads Config.xml instead of the settings store. It first counts running
    ''' processes with this executable's name; with more than one, it shows a message and closes the
    ''' main form, and the statements after that still execute.
    ''' </summary>
    Public Sub SysInit_back()

        Dim ProcessName As String = Process.GetCurrentProcess.ProcessName
        Dim ProcessCount As Integer = System.Diagnostics.Process.GetProcessesByName(ProcessName).Length
        If ProcessCount > 1 Then
            MsgBox(Info(info_Text.应用程序已打开))
            FrmMain.Close()
        End If
        ProcessName = Nothing
        ProcessCount = 0

        '设置ID
        Dim r As Short = 0
        With FrmMain.ModAddrToolStripComboBox
            .BeginUpdate()
            For r = 1 To 254
                .Items.Add(r)
            Next
            .EndUpdate()
        End With

        '读取配置文件
        Dim FName As String = My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "\Config.xml"
        ' The all-users application data folder is tried first and the program folder second;
        ' SaveConfig_back always writes to the first location, so once it has run, that copy is
        ' the one loaded.
        If System.IO.File.Exists(FName) = False Then
            FName = Application.StartupPath & "\Config.xml"
        End If
        ' Any missing element makes SelectSingleNode return Nothing, and the following InnerText
        ' access throws and jumps to the defaults below; elements read before the missing one keep
        ' their loaded values. Val turns non-numeric text into 0, so a bad ModAddr or BaudRate
        ' loads as 0 without an exception.
        Try


            Dim xmlDoc As XmlDocument = New XmlDocument
            xmlDoc.Load(FName)
            Dim xn As XmlNode

            '显示参数配置
            xn = xmlDoc.SelectSingleNode("//ModName")
            ContrConfigName = xn.InnerText

            xn = xmlDoc.SelectSingleNode("//ModAddr")
            ModAddr = Val(xn.InnerText)

            xn = xmlDoc.SelectSingleNode("//Language")
            Language = Val(xn.InnerText)

            xn = xmlDoc.SelectSingleNode("//ComPort")
            ComPort = xn.InnerText

            xn = xmlDoc.SelectSingleNode("//User1")
            OperatePW(0, 0) = xn.InnerText

            xn = xmlDoc.SelectSingleNode("//User2")
            OperatePW(0, 1) = xn.InnerText

            xn = xmlDoc.SelectSingleNode("//Admin")
            OperatePW(1, 0) = xn.InnerText

            xn = xmlDoc.SelectSingleNode("//BaudRate")
            _BaudRate = Val(xn.InnerText)

            xn = xmlDoc.SelectSingleNode("//Parity")
            _Parity = Val(xn.InnerText)

            ' Log is the only optional element. When it is absent, or its text is not true (any
            ' case, surrounding spaces ignored), the debug flags are left as they were rather than
            ' cleared.
            xn = xmlDoc.SelectSingleNode("//Log")
            If xn IsNot Nothing Then
                If xn.InnerText.ToLower.Trim = "true" Then
                    debugFlag = True
                    debugLogFile = True
                End If
            End If

        Catch ex As Exception
            ContrConfigName = "HAT880"
            ModAddr = 1
            ComPort = "COM1"
            _BaudRate = 9600
            If Mid(Threading.Thread.CurrentThread.CurrentUICulture.CompareInfo.Name, 1, 2) = "zh" Then
                Language = _Language.ZH_CHN
            Else
                Language = _Language.EN
            End If
        End Try

    End Sub


    ''' <summary>
    ''' Writes the connection settings to Config.xml in the all-users data folder, replacing any
    ''' existing file. BaudRate and Parity come from the port object COM, not from _BaudRate and
    ''' _Parity, so the file records what the port was last configured with. Numeric fields are
    ''' written as converted text and read back by SysInit_back through Val.
    ''' </summary>
    Public Sub SaveConfig_back()
        Dim FName As String = My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData & "\Config.xml"
        debugPrint("关闭窗口时,保存文件在" & FName, False)
        Using writer As XmlWriter = XmlWriter.Create(FName)
            writer.WriteStartElement("Config")

            writer.WriteElementString("ModName", ContrConfigName)
            writer.WriteElementString("ModAddr", ModAddr)
            writer.WriteElementString("Language", Language)
            writer.WriteElementString("ComPort", ComPort)
            writer.WriteElementString("User1", OperatePW(0, 0))
            writer.WriteElementString("User2", OperatePW(0, 1))
            writer.WriteElementString("Admin", OperatePW(1, 0))
            writer.WriteElementString("BaudRate", COM.BaudRate)
            writer.WriteElementString("Parity", COM.Parity)
            debugPrint("@@@@@@@@@@@@保存Parity为" & COM.Parity, False)
            ' Log is True only when both debug flags are on; turning either one off at run time
            ' persists as False.
            If debugFlag And debugLogFile Then
                writer.WriteElementString("Log", "True")
            Else
                writer.WriteElementString("Log", "False")
            End If

            writer.WriteEndElement()
            writer.Flush()
        End Using
    End Sub

    ''' <summary>
    ''' 保存配置文件到指定文件
    ''' </summary>
    ''' <param name="FileName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SaveFile(ByVal FileName As String) As Boolean
        ' Returns False without writing when the name is shorter than five characters or does not
        ' end in .hgm in any letter case. For example, a.hgm has length 5, and Mid from position 2
        ' for four characters yields .hgm.
        If Len(FileName) < 5 Then Exit Function
        If LCase(Mid(FileName, Len(FileName) - 3, 4)) <> ".hgm" Then Exit Function
        ' ReadValueFlag is cleared before the form is copied into IndataConfig; WriteConfig below
        ' reads only that array, never the controls.
        ReadValueFlag = False
        UI_Set_fr_Form() '设置参数值,模板到数组
        Dim settings As XmlWriterSettings = New XmlWriterSettings()
        settings.Indent = True
        ' The layout is a Controller root holding Info, then Config with one child per parameter
        ' block, then ConfigNames with the three descriptions and the PicData element nested
        ' inside it. LoadConfigs finds every part with // queries, so nesting depth does not
        ' matter to it, but block names and the order of N entries inside each block do.
        Using writer As XmlWriter = XmlWriter.Create(FileName, settings)
            writer.WriteStartElement("Controller")
            writer.WriteStartElement("Info")
            writer.WriteElementString("Version", Application.ProductVersion)
            writer.WriteElementString("ConName", ContrConfigName)
            writer.WriteEndElement()
            writer.WriteStartElement("Config")
            ' Each block is named after its BigConfig member and holds Count + 1 entries starting
            ' at IndataConfig(offset), because WriteConfig loops 0 To Count inclusive;
            ' Config_ACVolt with 34 therefore writes N0000 to N0034, 35 values. The offsets and
            ' counts must match the RConfig calls in LoadConfigs exactly.
            WriteConfig(writer, [Enum].GetName(GetType(BigConfig), BigConfig.Config_ACVolt), PY_ACVolt, 34)
            WriteConfig(writer, [Enum].GetName(GetType(BigConfig), BigConfig.Config_ATS), PY_ATS, 36)
            WriteConfig(writer, [Enum].GetName(GetType(BigConfig), BigConfig.Config_Gens), PY_Gens, 20)
            WriteConfig(writer, [Enum].GetName(GetType(BigConfig), BigConfig.Config_Timer), PY_Timer, 22)
            WriteConfig(writer, [Enum].GetName(GetType(BigConfig), BigConfig.Config_Load), PY_Load, 30)
            WriteConfig(writer, [Enum].GetName(GetType(BigConfig), BigConfig.Config_Input), PY_Input, 31)
            WriteConfig(writer, [Enum].GetName(GetType(BigConfig), BigConfig.Config_Output), PY_Output, 23)
            WriteConfig(writer, [Enum].GetName(GetType(BigConfig), BigConfig.Config_Module), PY_Module, 55)
            WriteConfig(writer, [Enum].GetName(GetType(BigConfig), BigConfig.Config_Net), PY_Net, 33)
            writer.WriteEndElement()
            writer.WriteStartElement("ConfigNames")
            writer.WriteElementString("Description1", Config_string.控制器描述1)
            writer.WriteElementString("Description2", Config_string.控制器描述2)
            writer.WriteElementString("Description3", Config_string.控制器描述3)
            '写入开机图片
            writer.WriteStartElement("PicData")
            ' Each picture value is rewritten as exactly six hex digits and concatenated without
            ' separators: 255 becomes FF, is padded to 000000FF and is cut to 0000FF. Right keeps
            ' only the last six digits, and LoadConfigs splits the string back every six
            ' characters, so the width must stay six on both sides.
            Dim value As New StringBuilder
            For Each item As String In PicDefine.ListPicDataStr
                item = Hex(Val(item))
                item = "000000" & item
                item = Right(item, 6)
                value.Append(item)

            Next
            ' The whole picture goes into one Value attribute of a single N001 child; LoadConfigs
            ' reads the first child of PicData, whatever its name.
            writer.WriteStartElement("N001")
            writer.WriteAttributeString("Value", value.ToString)
            writer.WriteEndElement()
            writer.WriteEndElement()

            ' These two closes end ConfigNames and then Controller; PicData and its child were
            ' already closed just above.
            writer.WriteEndElement()
            writer.WriteEndElement()
            writer.Flush()
        End Using
        ' An exception from XmlWriter is not caught here, so it reaches the caller instead of
        ' producing False.
        Return True
    End Function

    ''' <summary>
    ''' Writes Count + 1 child elements, each named N plus a four-digit index and holding the raw
    ''' IndataConfig value as its Value attribute; for PY 100 and Count 2 it writes N0000, N0001 and
    ''' N0002 from entries 100 to 102.
    ''' </summary>
    Private Sub WriteConfig(ByVal writer As XmlWriter, ByVal strName As String, ByVal PY As Short, ByVal Count As Integer)
        writer.WriteStartElement(strName)
        For i As Integer = 0 To Count
            writer.WriteStartElement("N" & Format(i, "0000"))
            writer.WriteAttributeString("Value", IndataConfig(PY + i))
            writer.WriteEndElement()
        Next
        writer.WriteEndElement()
    End Sub
    ''' <summary>
    ''' 加载启动时配置文件名称
    ''' </summary>
    ''' <param name="FileName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function LoadConfigsName(ByVal FileName As String) As String
        ' Returns the trimmed ConName text of a parameter file, or Nothing after an error box when
        ' the file cannot be loaded, is not XML, or has no ConName element (that case fails on
        ' xn.InnerText and lands in the same Catch).
        LoadConfigsName = Nothing
        Dim xmlDoc As XmlDocument = New XmlDocument
        Try
            xmlDoc.Load(FileName)
            Dim xn As XmlNode
            xn = xmlDoc.SelectSingleNode("//ConName")
            LoadConfigsName = Trim(xn.InnerText)
        Catch ex As Exception
            MsgBox(Info(info_Text.打开文件时出错), MsgBoxStyle.Exclamation, Info(info_Text.提示))
            Return Nothing
        Finally
            xmlDoc = Nothing
        End Try
    End Function

    ''' <summary>
    ''' 加载配置文件
    ''' </summary>
    ''' <param name="FileName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function LoadConfigs(ByVal FileName As String) As Boolean
        Dim r As Integer = 0
        Dim xmlDoc As XmlDocument = New XmlDocument
        Try
            xmlDoc.Load(FileName)
            Dim xn As XmlNode
            xn = xmlDoc.SelectSingleNode("//ConName")
            Dim conName As String = Trim(xn.InnerText)
            ' A file is accepted when its trimmed ConName equals either one fixed literal or the
            ' name currently in ContrConfigName, compared exactly and case-sensitively. An
            ' accepted file then replaces ContrConfigName with its own name.
            If conName <> "HAT9420LT" AndAlso conName <> ContrConfigName Then
                MsgBox(Info(info_Text.文件类型错误), MsgBoxStyle.Exclamation, Info(info_Text.提示))
                Return False
            End If
            If conName <> ContrConfigName Then
                ContrConfigName = conName
            End If

            ' Block names, offsets and counts mirror the WriteConfig calls in SaveFile. If any
            ' block is missing, RConfig throws and the outer Catch returns False, but blocks read
            ' before it stay written into IndataConfig.
            RConfig(xmlDoc, [Enum].GetName(GetType(BigConfig), BigConfig.Config_ACVolt), PY_ACVolt, 34)
            RConfig(xmlDoc, [Enum].GetName(GetType(BigConfig), BigConfig.Config_ATS), PY_ATS, 36)
            RConfig(xmlDoc, [Enum].GetName(GetType(BigConfig), BigConfig.Config_Gens), PY_Gens, 20)
            RConfig(xmlDoc, [Enum].GetName(GetType(BigConfig), BigConfig.Config_Timer), PY_Timer, 22)
            RConfig(xmlDoc, [Enum].GetName(GetType(BigConfig), BigConfig.Config_Load), PY_Load, 30)
            RConfig(xmlDoc, [Enum].GetName(GetType(BigConfig), BigConfig.Config_Input), PY_Input, 31)
            RConfig(xmlDoc, [Enum].GetName(GetType(BigConfig), BigConfig.Config_Output), PY_Output, 23)
            RConfig(xmlDoc, [Enum].GetName(GetType(BigConfig), BigConfig.Config_Module), PY_Module, 55)
            RConfig(xmlDoc, [Enum].GetName(GetType(BigConfig), BigConfig.Config_Net), PY_Net, 33)
            '加载文本
            Try
                ' Descriptions and the picture sit in their own Try with an empty Catch. A file
                ' without Description elements or with broken picture data still returns True with
                ' its parameter blocks loaded, and descriptions read before the failure stay set.
                xn = xmlDoc.SelectSingleNode("//Description1")
                Config_string.控制器描述1 = xn.InnerText.Trim
                xn = xmlDoc.SelectSingleNode("//Description2")
                Config_string.控制器描述2 = xn.InnerText.Trim
                xn = xmlDoc.SelectSingleNode("//Description3")
                Config_string.控制器描述3 = xn.InnerText.Trim
                ' The stored picture list is cleared before PicData is examined, so a file without
                ' usable picture data leaves ListPicDataStr empty instead of holding the previous
                ' picture.
                PicDefine.ListPicDataStr.Clear()

                xn = xmlDoc.SelectSingleNode("//PicData")

                Dim Vl As String = ""
                ' Without a PicData element Vl stays empty, and the length test below skips all
                ' picture work; isLoadPicture is still reset to False first.
                If xn IsNot Nothing Then
                    Vl = xn.ChildNodes(0).Attributes("Value").Value
                End If

                '加载开机图片
                isLoadPicture = False
                ' A full picture is 1056 values of six hex digits, 6336 characters. Any string
                ' over 5000 characters is parsed as exactly 1056 groups, and a shorter one is
                ' ignored. CUInt with the &H prefix turns each group into a number, for example
                ' 0000FF into 255.
                If Vl.Length > 5000 Then
                    For i As Integer = 0 To 1055
                        PicDefine.ListPicDataStr.Add(CUInt("&H" & Vl.Substring(i * 6, 6)))
                    Next

                    ' The 132 by 64 bitmap matches the PicData layout of 8 bands of 132 column
                    ' bytes, each byte giving 8 vertically stacked pixels.
                    Dim bitmap As New Bitmap(132, 64)
                    Dim index As Integer = 0
                    ' Values are copied band by band, so list entry index maps to PicData(index \
                    ' 132, index Mod 132); for example, entry 133 lands in band 1, column 1.
                    For D As Integer = 0 To 7
                        For n As Integer = 0 To 131
                            PicDefine.PicData(D, n) = PicDefine.ListPicDataStr(index)
                            index += 1
                        Next
                    Next
                    '显示图片
                    Try
                        For r = 0 To 7
                            For i As Integer = 0 To 131
                                ' Bit k of the column byte in band r sets pixel row r * 8 + k,
                                ' black when the bit is 1 and white when it is 0. For example,
                                ' byte 5 (binary 101) in band 2 darkens rows 16 and 18 of that
                                ' column.
                                Dim c As Byte = PicDefine.PicData(r, i)
                                For k As Integer = 0 To 7
                                    If BitDataN(c, k) Then
                                        bitmap.SetPixel(i, (r * 8 + k), Color.Black)
                                    Else
                                        bitmap.SetPixel(i, (r * 8 + k), Color.White)
                                    End If
                                Next
                            Next
                        Next
                        ' The same Bitmap instance is handed to both holders, and isLoadPicture
                        ' turns True only after every pixel has been drawn.
                        NorleNix.Common.userPagePic = bitmap
                        PicDefine.userPagePic = bitmap

                        isLoadPicture = True

                    Catch ex As Exception

                    End Try

                End If


            Catch ex As Exception

            End Try

            Return True

        Catch ex As Exception
            ' Reached for load errors, a missing ConName, a missing parameter block, or a block
            ' child without a Value attribute; xmlDoc is released in Finally either way.
            MsgBox(Info(info_Text.打开文件时出错), MsgBoxStyle.Exclamation, Info(info_Text.提示))
            Return False
        Finally
            xmlDoc = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Tests one bit of D. Only the low four bits of d1 are used, so positions wrap at 16 and d1 =
    ''' 17 tests bit 1. LoadConfigs calls it with positions 0 to 7.
    ''' </summary>
    Public Function BitDataN(ByVal D As UInt16, ByVal d1 As UInt16) As Boolean
        BitDataN = (((D >> (d1 And &HF)) And &H1) = 1)
    End Function

    ''' <summary>
    ''' 读取Xml配置到指定变量
    ''' </summary>
    ''' <param name="xmlDoc"></param>
    ''' <param name="strName"></param>
    ''' <param name="PY"></param>
    ''' <param name="Count"></param>
    ''' <remarks></remarks>
    Private Sub RConfig(ByVal xmlDoc As XmlDocument, ByVal strName As String, ByVal PY As Short, ByVal Count As Integer)
        ' Children are taken in document order, not by their N names. Each Value goes through Val,
        ' so non-numeric text gives 0, and values are stored from IndataConfig(PY) upward. Reading
        ' stops after Count + 1 children, matching WriteConfig; a block with fewer children leaves
        ' the remaining entries unchanged, and a missing block leaves xn Nothing so the loop
        ' throws to the caller.
        Dim xn As XmlNode
        xn = xmlDoc.SelectSingleNode("//" & strName)

        Dim index As Integer = 0
        For Each item As XmlNode In xn.ChildNodes
            IndataConfig(PY + index) = Val(item.Attributes("Value").Value)
            index += 1
            If index > Count Then Exit Sub
        Next

    End Sub

    ''' <summary>
    ''' 输出信息文本
    ''' </summary>
    ''' <param name="inftxt"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Info(ByVal inftxt As info_Text) As String
        ' Picks the message table for the current Language, and inftxt indexes the chosen array
        ' directly. ZH_TW reads info_Text_TW, and every value other than the two Chinese ones
        ' falls back to the English table.
        If Language = _Language.ZH_CHN Then
            Return info_Text_C(inftxt)
        ElseIf Language = _Language.ZH_TW Then
            Return info_Text_TW(inftxt)
        Else
            Return info_Text_E(inftxt)
        End If
    End Function

    ''' <summary>
    ''' Returns True when the link chosen by ComPort is ready. On Error sends any exception in the
    ''' three branches to ErrCom, which closes the serial port, shows the error text, sets Com_Err
    ''' and returns False.
    ''' </summary>
    Public Function OpenCom() As Boolean
        On Error GoTo ErrCom
        ' TCP/IP mode first frees the serial port and clears USB_Com. A connected client is
        ' reused, and a client still connecting makes the function leave with the default False
        ' and Com_Err unchanged. Any other existing client is disconnected and replaced.
        If ComPort = "TCP/IP" Then

            If COM.IsOpen Then COM.Close()
            USB_Com = False
            If TCPClient IsNot Nothing Then
                If TCPClient.Connected Then
                    Com_Err = False
                    Return True
                Else
                    If TCPClient.AsynConnecting Then Exit Function
                    TCPClient.DisConnect()
                    TCPClient = Nothing

                End If
            End If
            '创建TCP连接
            ' Modbus TCP uses port 502.
            TCPClient = New ModbusTCP(FrmMain.IpAddr1.IpAddress, 502)
            ' True here means Connect returned without an exception; ReadWriteData still checks
            ' TCPClient.Connected before each attempt and ends the transfer when it is False.
            TCPClient.Connect()
            Com_Err = False
            Return True
        ElseIf ComPort = "USB" Then

            ' USB mode only releases the serial port and does not set USB_Com here; the reports
            ' themselves are exchanged by WriteReport and ReadReport inside the transfer routines.
            If COM.IsOpen Then COM.Close()
            '打开USB端口
            Com_Err = False
            Return True
        Else
            ' In serial mode a port already open under the requested name is reused, and one open
            ' under another name is closed and reopened below. When the port is closed, Com_Err is
            ' set and the name is unchanged, the function returns False without trying again, so a
            ' failed port is retried only after ComPort changes or Com_Err is cleared elsewhere.
            If COM.IsOpen Then
                If COM.PortName <> ComPort Then
                    COM.Close()
                Else
                    Com_Err = False
                    Return True
                End If
            ElseIf Com_Err And COM.PortName = ComPort Then
                Exit Function
            End If
            COM.PortName = ComPort
            ' Only the port name and two stop bits are set here; baud rate and parity are whatever
            ' COM already holds.
            COM.StopBits = IO.Ports.StopBits.Two
            COM.Open()
            Com_Err = False
            Return True
        End If
        Exit Function
ErrCom:
        COM.Close()
        MsgBox(Err.Description, MsgBoxStyle.Exclamation)
        Com_Err = True
        Return False
    End Function
    ''' <summary>
    ''' 读写数据
    ''' </summary>
    ''' <param name="Addr">从机地址</param>
    ''' <param name="FunNum">读写功能码</param>
    ''' <param name="StartAddr">数据起始地址</param>
    ''' <param name="DataLeng">读写数据长度</param>
    ''' <param name="ByteNum">读取域不加0地址时需写入此值（用于时钟的设置）一般情况下不需要写</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ReadWriteData(ByVal Addr As Byte, ByVal FunNum As Byte, _
                                  ByVal StartAddr As UInt16, ByVal DataLeng As UInt16, _
                                  Optional ByVal ByteNum As UInt16 = 0, _
                                  Optional ByVal BarValueStart As Integer = -1, _
                                  Optional ByVal BarValueEnd As Integer = 100) As Boolean
        debugPrint("#############800" & COM.BaudRate, False)
        Dim BarValue As Integer
        ' Cmd is reused for the request and then resized for the reply. PackLen is the register
        ' count of the current chunk, Rdt the number of registers already transferred, SendLen the
        ' number of payload bytes expected, and ValIndex the offset where that payload starts in
        ' the reply frame.
        Dim Cmd() As Byte, PackLen As UInt16, SendLen As UInt16, PackLenMax As UInt16
        Dim T As UInt16, Rdt As UInt16
        Dim RDFrame As Boolean, TryNum As Int16
        Dim ValIndex As Byte
        Dim TotalDL As UInt16
        debugPrint(Format(Now, "yyyy-MM-dd HH:mm:ss.fff") & " " & _
                   "ReadWriteData" & "功能码" & FunNum & "起始地址" & vbTab & StartAddr & "长度" & DataLeng, False)
        Rdt = 0
        SendLen = 0
        ValIndex = 3

        ' TotalDL keeps the full request length for the progress bar, because DataLeng itself
        ' shrinks by one chunk after each successful chunk.
        TotalDL = DataLeng
        On Error GoTo ExitTransfer

        ' Com_Hold stays True for the whole exchange and is cleared only at ExitTransfer.
        Com_Hold = True
        ' After a failed ReadModuleInfo sets TestConnect, every transfer gets a single attempt so
        ' that probing an absent device fails fast; otherwise there are three. TryNum is set once
        ' per call, so failed attempts in every chunk draw on the same budget.
        If TestConnect Then
            TryNum = 1
        Else
            TryNum = 3
        End If
        Do
            ' Over USB the address byte is replaced by the rolling counter YzCode, which steps
            ' 254, 255, 1, 2, so each chunk's request carries a new value from 1 to 255. Retries
            ' of a chunk reuse its value, and chunks are limited to 93 registers instead of 120.
            If USB_Com Then
                PackLenMax = 93
                If YzCode = 255 Then YzCode = 0
                YzCode = YzCode + 1
                Addr = YzCode
            Else
                PackLenMax = 120
            End If

            ' Only function 3 is capped at PackLenMax. For example, 250 registers over serial go
            ' out as 120, 120 and 10 registers at StartAddr, +120 and +240.
            If DataLeng > PackLenMax And FunNum = 3 Then
                PackLen = PackLenMax
            Else
                PackLen = DataLeng
            End If
            ' While ComCmd.ReadEventLog is set, the bar ignores position and creeps up by 7 per
            ' chunk until it passes 90, then sits at 96: for example, 84 becomes 91, and the next
            ' chunk shows 96.
            If ComCmd.ReadEventLog Then
                If BarValue < 90 Then
                    BarValue += (7)
                Else
                    BarValue = 96
                End If
                SetProgressBarValue(BarValue)

            Else
                ' The linear bar is drawn only when the caller passes a start of 0 or more; the
                ' default -1 leaves the bar untouched.
                If BarValueStart >= 0 And BarValueEnd <= 100 Then
                    ' Progress is linear in the registers already read. With start 0, end 100, Rdt
                    ' 120 and TotalDL 250, the bar shows 48.
                    BarValue = ((BarValueEnd - BarValueStart) * Rdt) / TotalDL + BarValueStart
                    SetProgressBarValue(BarValue)
                End If
            End If
            Do
                If TryNum < 3 Then
                    debugPrint(Format(Now, "yyyy-MM-dd HH:mm:ss.fff") & "@@@@@@@@@@@@@@@@@@@@@@@@@@@ReadWriteData的ReTryNum值是" & TryNum, False)
                End If
                RDFrame = False
                ' Each attempt first abandons the whole transfer when OpenCom has flagged the
                ' port, or when a TCP client exists but has lost its connection.
                If Com_Err Then GoTo ExitTransfer
                If Not USB_Com And TCP_IP Then
                    If TCPClient IsNot Nothing Then
                        If TCPClient.Connected = False Then GoTo ExitTransfer
                    End If
                End If
                ' A function 6 request always recomputes ByteNum, so a caller-supplied value is
                ' ignored for it.
                If FunNum = 6 Then ByteNum = 0
                ' ByteNum is the expected reply length. Function 1 expects 6 bytes for up to 8
                ' bits, 7 for up to 16, and otherwise one byte per started group of 8 plus 5, so
                ' 20 bits give 3 + 5 = 8. Functions 3 and 4 expect two bytes per register plus 5,
                ' so 10 registers give 25 with SendLen 20. Functions 5 and 6 expect the 8-byte
                ' echo and take two payload bytes from offset 4.
                If ByteNum = 0 Then
                    If FunNum = 1 Then
                        If PackLen <= 8 Then
                            ByteNum = 6
                        ElseIf PackLen > 8 And PackLen <= 16 Then
                            ByteNum = 7
                        Else
                            ByteNum = (PackLen \ 8) + IIf((PackLen Mod 8) <> 0, 1, 0) + 5
                        End If
                        SendLen = ByteNum - 5
                        ValIndex = 3
                    ElseIf (FunNum = 3) Or (FunNum = 4) Then
                        ByteNum = PackLen * 2 + 5
                        SendLen = ByteNum - 5
                        ValIndex = 3
                    ElseIf FunNum = 5 Then
                        ByteNum = 8
                        SendLen = ByteNum - 6
                        ValIndex = 4
                    ElseIf FunNum = 6 Then
                        ByteNum = 8
                        SendLen = ByteNum - 6
                        ValIndex = 4
                    End If
                Else
                    ' A caller-supplied ByteNum is taken as the full reply length. Function 12
                    ' replies are treated as a 2-byte header and all others as a 3-byte header,
                    ' each followed by the payload and 2 CRC bytes.
                    If FunNum = 12 Then
                        SendLen = ByteNum - 4
                        ValIndex = 2
                    Else
                        SendLen = ByteNum - 5
                        ValIndex = 3
                    End If
                End If
                ' The request is always eight bytes: address, function, the start register
                ' advanced by Rdt, the 16-bit count field, then the CRC low byte before the high
                ' byte. The count field carries DataLeng, which is where a function 6 request
                ' carries the register value.
                ReDim Cmd(7)
                Cmd(0) = Addr : Cmd(1) = FunNum : Cmd(2) = (StartAddr + Rdt) >> 8 : Cmd(3) = (StartAddr + Rdt) And 255
                Cmd(4) = PackLen >> 8 : Cmd(5) = PackLen And 255
                ' CRCH and CRCL are module-level accumulators that Calc_CRC never resets, so they
                ' must be set to FF before each frame is fed in.
                CRCH = &HFF : CRCL = &HFF
                Calc_CRC(Cmd(0)) : Calc_CRC(Cmd(1)) : Calc_CRC(Cmd(2)) : Calc_CRC(Cmd(3)) : Calc_CRC(Cmd(4)) : Calc_CRC(Cmd(5))
                Cmd(6) = CRCL : Cmd(7) = CRCH
                If TCP_IP = False Then
                    debugPrint(Format(Now, "yyyy-MM-dd HH:mm:ss.fff") & "ReadWriteData" & IIf(USB_Com, "USB", "COM") & "发送数据" & vbTab & ByteArray2HexString(Cmd), False)
                End If
                ' USB sends one report per request and abandons the transfer when WriteReport
                ' returns 0. Serial discards stale bytes in both directions before writing, so
                ' that BytesToRead below counts only this reply.
                If USB_Com Then
                    If WriteReport(Cmd) = 0 Then
                        debugPrint(Format(Now, "yyyy-MM-dd HH:mm:ss.fff") & "ReadWriteDataUSB发送数据失败", False)
                        GoTo ExitTransfer
                    End If
                ElseIf TCP_IP = False Then
                    debugPrint("发送波特率" & COM.BaudRate, False)
                    COM.WriteTimeout = 1000
                    COM.ReadTimeout = 2000
                    COM.DiscardOutBuffer()
                    COM.DiscardInBuffer()
                    COM.Write(Cmd, 0, 6 + 2)
                Else
                    If TCPClient Is Nothing Then
                        GoTo ExitTransfer
                    End If
                    debugPrint(Format(Now, "yyyy-MM-dd HH:mm:ss.fff") & "ReadWriteData" & vbTab & "TCP_IP发送数据" & vbTab & "起始地址：" & StartAddr + Rdt & "功能码：" & FunNum & "数据长度：" & PackLen, False)
                    ' TCP hands the address, count and function to the client, then polls
                    ' ReadSuccess for up to 5 s. A timeout retries the same chunk until TryNum
                    ' runs out; on success Cmd is replaced by ReadData.
                    TCPClient.WriteAsyncData(StartAddr + Rdt, PackLen, FunNum, Nothing)
                    Tmr_Rxd_Flag = False
                    Tmr_Rxd.Interval = 5000
                    Tmr_Rxd.Enabled = True
                    Do While Tmr_Rxd_Flag = False
                        If TCPClient IsNot Nothing Then
                            If TCPClient.ReadSuccess Then
                                Cmd = TCPClient.ReadData
                                Exit Do
                            End If
                        End If
                        Application.DoEvents()
                    Loop
                    If Tmr_Rxd_Flag Then
                        TryNum = TryNum - 1
                        If TryNum <= 0 Then
                            GoTo ExitTransfer
                        Else
                            Continue Do
                        End If
                    Else
                        Tmr_Rxd.Enabled = False
                    End If

                End If
                ' ByteNum is still 0 here only for a function code other than 1, 3, 4, 5 or 6 with
                ' no caller-supplied length. In that case no reply is awaited, and the call
                ' returns RDFrame, which is False at this point.
                If ByteNum = 0 Then Return RDFrame ' 不需返回值时直接返回
                ' For serial and USB the buffer is resized to the exact reply length, which also
                ' zeroes it; over TCP, Cmd keeps the array returned by ReadData.
                If Not TCP_IP Then ReDim Cmd(ByteNum - 1)


                ' The reply wait is about 2.1 s. Serial waits until exactly ByteNum bytes are
                ' buffered, so a reply of any other length counts as no reply and costs one
                ' attempt.
                Tmr_Rxd_Flag = False
                Tmr_Rxd.Interval = 2110
                Tmr_Rxd.Enabled = True
                ' USB waits for ReadReport to fill Cmd. If the timer expires first, the frame
                ' still goes to the CRC check below, which decides whether the attempt succeeds.
                If USB_Com Then
                    Do While Tmr_Rxd_Flag = False
                        If ReadReport(Cmd) Then Exit Do
                        Application.DoEvents()
                    Loop
                    Tmr_Rxd.Enabled = False
                ElseIf TCP_IP = False Then
                    Do While Tmr_Rxd_Flag = False
                        If COM.BytesToRead = ByteNum Then Exit Do
                        Application.DoEvents()
                    Loop
                    Tmr_Rxd.Enabled = False
                    If COM.BytesToRead = ByteNum Then
                        COM.Read(Cmd, 0, ByteNum)
                    Else
                        TryNum = TryNum - 1
                        debugPrint(Format(Now, "yyyy-MM-dd HH:mm:ss.fff") & "数据失败Com口没有回数据", False)
                        If TryNum <= 0 Then
                            GoTo ExitTransfer
                        Else
                            Continue Do
                        End If
                    End If
                End If
                debugPrint(Format(Now, "yyyy-MM-dd HH:mm:ss.fff") & "ReadWriteData收到数据" & vbTab & ByteArray2HexString(Cmd), False)
                If TryNum < 3 Then
                    debugPrint(Format(Now, "yyyy-MM-dd HH:mm:ss.fff") & "ReadWriteData的ReTryNum值是" & TryNum, False)
                End If
                ' Serial and USB replies are CRC-checked over every byte except the last two,
                ' which must hold the low and then the high CRC byte.
                If USB_Com = True Or TCP_IP = False Then
                    CRCH = &HFF : CRCL = &HFF
                    For T = 0 To ByteNum - 3 : Calc_CRC(Cmd(T)) : Next
                    ' Payload bytes are joined in big-endian pairs into InData from index Rdt, and
                    ' ReDim Preserve grows the array so earlier chunks stay. For SendLen 20 and
                    ' Rdt 120, InData becomes 130 long and entries 120 to 129 are filled. The
                    ' array is grown before the CRC test, so a rejected frame still leaves it
                    ' enlarged.
                    If SendLen > 1 Then
                        ReDim Preserve InData(SendLen / 2 - 1 + Rdt)
                        If Cmd(ByteNum - 2) = CRCL And Cmd(ByteNum - 1) = CRCH Then
                            For T = 0 To SendLen - 1 Step 2
                                InData(T / 2 + Rdt) = Cmd(T + ValIndex)
                                InData(T / 2 + Rdt) = (InData(T / 2 + Rdt) << 8) + Cmd(T + ValIndex + 1)
                            Next
                            RDFrame = True
                        End If
                    ElseIf SendLen = 1 Then
                        ' A single payload byte, as in a coil read of up to 8 bits, replaces
                        ' InData with one entry holding that byte; Rdt is not applied.
                        ReDim Preserve InData(0)
                        If Cmd(ByteNum - 2) = CRCL And Cmd(ByteNum - 1) = CRCH Then
                            InData(0) = Cmd(ValIndex) : RDFrame = True
                        End If
                    End If
                ElseIf TCP_IP = True Then
                    ' Over TCP the register bytes are read from index 0 of the received array,
                    ' treating it as bare payload, and the frame is accepted without any check.
                    ReDim Preserve InData(SendLen / 2 - 1 + Rdt)
                    For T = 0 To SendLen - 1 Step 2
                        InData(T \ 2 + Rdt) = Cmd(T)
                        InData(T \ 2 + Rdt) = (InData(T \ 2 + Rdt) << 8) + Cmd(T + 1)
                    Next
                    RDFrame = True

                End If

                If RDFrame Then
                    debugPrint(Format(Now, "yyyy-MM-dd HH:mm:ss.fff") & "校验成功", False)
                Else
                    debugPrint(Format(Now, "yyyy-MM-dd HH:mm:ss.fff") & "校验失败#######################################################################################################################", False)
                End If
                ' A good frame leaves the retry loop. A bad one costs an attempt, and when none
                ' are left the whole transfer ends with RDFrame False.
                If RDFrame Then Exit Do
                TryNum = TryNum - 1
                If TryNum <= 0 Then GoTo ExitTransfer

            Loop

            ' After a successful chunk, a request longer than PackLenMax moves on: Rdt advances by
            ' one chunk, DataLeng shrinks, and ByteNum is reset so the next reply length is
            ' recomputed. Functions 1, 5 and 6 always finish after one frame.
            If DataLeng > PackLenMax And (FunNum <> 1) And FunNum <> 5 And FunNum <> 6 Then
                Rdt = Rdt + PackLenMax
                DataLeng = DataLeng - PackLenMax
                ByteNum = 0
            Else
                Exit Do
            End If
        Loop
' Every path except the early return above ends here. ComData_Err mirrors the outcome and Com_Hold
' is released; on success InData holds all registers read, indexed from the first requested
' register.
ExitTransfer:
        If Not RDFrame Then
            ComData_Err = True
        Else
            ComData_Err = False
        End If
        Com_Hold = False
        Return RDFrame

    End Function

    ''' <summary>
    ''' Adds one byte to the CRC held in CRCH:CRCL. The byte is XORed into the low half; then, eight
    ''' times, the 16-bit value is shifted right one bit and, when the bit shifted out was 1, XORed
    ''' with A001 hex (A0 into the high byte, 01 into the low). This is the CRC-16 used by Modbus
    ''' RTU, started from FFFF, with CRCL sent first.
    ''' </summary>
    Public Sub Calc_CRC(ByVal Va As Byte)
        Dim TD As Integer
        CRCL = CRCL Xor Va
        For TD = 0 To 7
            If (CRCL And 1) = 1 Then
                ShiftR(CRCH, CRCL) : CRCH = CRCH Xor 160 : CRCL = CRCL Xor 1
            Else : ShiftR(CRCH, CRCL)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Shifts the 16-bit value VH:VL right by one, carrying bit 0 of VH into bit 7 of VL: VH 01, VL
    ''' 00 becomes VH 00, VL 80.
    ''' </summary>
    Public Sub ShiftR(ByRef VH As Byte, ByRef VL As Byte)
        VL = VL \ 2
        If (VH And 1) = 1 Then VL = (VL Or 128)
        VH = VH \ 2
    End Sub

    ''' <summary>
    ''' 十进制转为可表达负数的整型
    ''' </summary>
    ''' <param name="Data"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Cint32(ByVal Data As UInt32) As Int32
        ' Reinterprets an unsigned 32-bit value as two's complement. Values from 2147483648 up are
        ' reduced by 2^32, so 4294967295 gives -1 and 2147483648 gives -2147483648.
        If Data >= 2147483648.0 Then
            Cint32 = Data - 4294967296.0
        Else : Cint32 = CInt(Data)
        End If
    End Function

    ''' <summary>
    ''' 十六进制转为可表达负数的整型 FFFF转换为-1
    ''' </summary>
    ''' <param name="Data"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Cint16(ByVal Data As UInt16) As Int16
        ' Applies the same reinterpretation to 16 bits: values of 8000 hex and above lose 10000
        ' hex, so FFFF gives -1 and 8000 gives -32768, while smaller values pass through.
        If Data >= (&H7FFF + 1) Then
            Cint16 = Data - (&HFFFF + 1)
        Else : Cint16 = Data
        End If
    End Function

    ''' <summary>
    ''' 负数转换成uint16
    ''' </summary>
    ''' <param name="Data"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Cuint16(ByVal Data As Int16) As UInt16
        ' Inverse of Cint16: negative values gain 65536, so -1 becomes 65535 and -32768 becomes
        ' 32768.
        If Data < 0 Then
            Cuint16 = 65536 + Data
        Else
            Cuint16 = Data
        End If
    End Function
    ''' <summary>
    ''' 计算电流值
    ''' </summary>
    ''' <param name="Data">AC框图上电流值.当高位为0时,0.00A为单位,高位为1时 0.0 A为单位</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Calc_Current(ByVal Data As UInt16) As String
        ' The top bit chooses the scale: 1234 shows as 12.34, while 8000 hex plus 1234 (33002) is
        ' masked to 1234 and shows as 123.4.
        If Data < &H8000 Then
            Return Format(Data / 100, "0.00")
        Else : Return Format((Data And &H7FFF) / 10, "0.0")
        End If
    End Function

    ''' <summary>
    ''' 判断数据Data的第D位是否为1
    ''' </summary>
    ''' <param name="Data"></param>
    ''' <param name="D"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function BitState(ByVal Data As UInt16, ByVal D As UInt16) As Boolean
        ' Bit positions wrap at 16 through Mod 16, so D = 18 tests the same bit as D = 2; for
        ' example, Data 5 has bits 0 and 2 set.
        Return (((Data >> (D Mod 16)) And &H1) = 1)
    End Function
    ''' <summary>
    ''' 设置LED状态
    ''' </summary>
    ''' <param name="N">InData()中参数的位置</param>
    ''' <param name="N1">bit位</param>
    ''' <param name="Pic">LED颜色类型</param>
    ''' <remarks></remarks>
    Public Sub SetLed(ByVal N As UInt16, ByVal N1 As UInt16, ByRef Pic As PictureBox, Optional ByVal IsShow As Boolean = False)
        ' A set bit shows the lit image and forces the box visible. A clear bit either swaps in
        ' the unlit image and leaves Visible as it was (IsShow True) or hides the box, so with
        ' IsShow True this method never hides it.
        If BitState(BitData(N), N1) Then
            Pic.Visible = True
            Pic.Image = My.Resources.LED亮
        Else
            If IsShow Then
                Pic.Image = My.Resources.Green_Ulight
            Else
                Pic.Visible = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' 设置输入口输出情况
    ''' </summary>
    ''' <param name="N"></param>
    ''' <param name="N1"></param>
    ''' <param name="Pic"></param>
    ''' <remarks></remarks>
    Public Sub SetInput(ByVal N As UInt16, ByVal N1 As UInt16, ByRef Pic As PictureBox)
        ' Chooses between the closed and open switch images with the same bit test; Visible is
        ' never changed here.
        If BitState(BitData(N), N1) Then
            Pic.Image = My.Resources.开关_合
        Else
            Pic.Image = My.Resources.开关_断
        End If
    End Sub

    ''' <summary>
    ''' 设置输出点情况
    ''' </summary>
    ''' <param name="N">InData()中参数的位置</param>
    ''' <param name="N1">bit位</param>
    ''' <param name="Pic">图片名称</param>
    ''' <remarks></remarks>
    Public Sub SetLedOutPut(ByVal OptionValue As UInt16, ByVal OutPutType As UInt16, _
                            ByVal N As UInt16, ByVal N1 As UInt16, _
                            ByRef Pic As PictureBox, _
                            Optional ByVal IsShow As Boolean = False)
        ' For output type 1 combined with option code 32, 47, 48 or 107, the bit is read inverted,
        ' so a clear bit lights the LED; every other combination behaves exactly like SetLed.
        If OutPutType = 1 And (OptionValue = 32 Or _
                        OptionValue = 47 Or _
                        OptionValue = 48 Or _
                        OptionValue = 107) Then
            '反逻辑输出
            If BitState(BitData(N), N1) = False Then
                Pic.Visible = True
                Pic.Image = My.Resources.LED亮
            Else
                If IsShow Then
                    Pic.Image = My.Resources.Green_Ulight
                Else
                    Pic.Visible = False
                End If
            End If
        Else
            If BitState(BitData(N), N1) Then
                Pic.Visible = True
                Pic.Image = My.Resources.LED亮

            Else
                If IsShow Then
                    Pic.Image = My.Resources.Green_Ulight
                Else
                    Pic.Visible = False
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' 计算小数点
    ''' </summary>
    ''' <param name="Data"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Calc_Point(ByVal Data As UInt16) As String
        ' Always divides by 100 and shows fewer decimals as the value grows: 123 shows 1.23, 1234
        ' shows 12.3 (rounded by Format), and 12345 shows 123 through integer division.
        If Data <= 999 Then
            Return Format(Data / 100, "0.00")
        ElseIf Data <= 9999 Then
            Return Format(Data / 100, "0.0")
        ElseIf Data <= 99999 Then
            Return CStr(Data \ 100)
        Else : Return "--"
        End If
    End Function

    ''' <summary>
    ''' 设置combobox的下拉宽度
    ''' </summary>
    ''' <param name="Com"></param>
    ''' <remarks></remarks>
    Public Sub SetCombobox_DroplistWidth(ByVal Com As ComboBox)
        ' Widens the drop-down list to fit the longest item text, adding the vertical scrollbar
        ' width when there are more items than MaxDropDownItems; the list is never made narrower
        ' than its current DropDownWidth. If measuring an item throws, the widest width found so
        ' far is still applied, and the Graphics object is disposed in both cases.
        Dim dropWidth As Short = Com.DropDownWidth, tmpWidth As Short = 0
        Dim dropFont As Drawing.Font = Com.Font, dropGraph As Drawing.Graphics = Com.CreateGraphics
        Dim scrollHit As Integer
        scrollHit = IIf(Com.Items.Count > Com.MaxDropDownItems, _
                                          SystemInformation.VerticalScrollBarWidth, 0)
        Try
            For Each itmtmp As String In Com.Items
                If itmtmp IsNot Nothing Then
                    tmpWidth = CShort(dropGraph.MeasureString(itmtmp.Trim, dropFont).Width + scrollHit)
                    If dropWidth < tmpWidth Then dropWidth = tmpWidth
                End If
            Next
            Com.DropDownWidth = dropWidth
        Catch ex As Exception
            Com.DropDownWidth = dropWidth
        End Try
        dropGraph.Dispose()

    End Sub

    Public Function DisplayTime_min(ByVal mins As Integer) As String
        ' Splits minutes into days, hours and minutes (the remainder kept in secs is the minute
        ' part) and lists only non-zero parts, each followed by a space. For example, 1500 yields
        ' 1d 1h plus a trailing space, 0 yields 0min, and a negative input yields an empty string.
        If mins = 0 Then
            Return "0min"
        End If
        Dim secs As Integer = mins Mod 60
        Dim hour = (mins \ 60) Mod 24
        Dim day = ((mins \ 60) \ 24)

        Dim s As String = ""
        If day > 0 Then s += day & "d "
        If hour > 0 Then s += hour & "h "
        If secs > 0 Then s += secs & "min "

        Return s
    End Function

    Public Function DisplayTime_sec(ByVal secs As Integer) As String
        ' Uses the same layout for seconds with an extra seconds part: 3725 yields 1h 2min 5s and
        ' 90061 yields 1d 1h 1min 1s, each with a trailing space.
        If secs = 0 Then
            Return "0s"
        End If
        Dim s1 As Integer = secs Mod 60
        Dim mins = (secs \ 60) Mod 60
        Dim hour = ((secs \ 60) \ 60) Mod 24
        Dim day = (((secs \ 60) \ 60) \ 24)

        Dim s As String = ""
        If day > 0 Then s += day & "d "
        If hour > 0 Then s += hour & "h "
        If mins > 0 Then s += mins & "min "

        If s1 > 0 Then s += s1 & "s "

        Return s
    End Function

    ''' <summary>
    ''' 在各语言中显示对应的文字
    ''' </summary>
    ''' <param name="Str_C"></param>
    ''' <param name="Str_TW"></param>
    ''' <param name="Str_E"></param>
    ''' <param name="Index"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetDisplayStr(ByVal Str_C() As String, ByVal Str_TW() As String, _
                                  ByVal Str_E() As String, ByVal Index As Integer)
        ' Only the length of Str_C is checked, and an Index past it returns the six-asterisk
        ' placeholder, so Str_TW and Str_E must be at least as long as Str_C. The language is read
        ' through the fully qualified common module path, not the unqualified Language used by
        ' Info.
        If Index > Str_C.Length - 1 Then
            Return "******"
        Else
            If NorleNix.Common.Language = _Language.ZH_CHN Then
                Return Str_C(Index)
            ElseIf NorleNix.Common.Language = _Language.ZH_TW Then
                Return Str_TW(Index)
            Else
                Return Str_E(Index)
            End If
        End If
    End Function

    ''' <summary>
    ''' 将字节数组转为16进制字符串格式
    ''' </summary>
    ''' <param name="data"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ByteArray2HexString(ByVal data() As Byte) As String
        Dim tmpStr As String
        Dim rsltStr As String = ""
        Dim ByteData As Byte
        ' Each byte becomes two upper-case hex digits preceded by a space, so bytes 1, 3 and 171
        ' give " 01 03 AB"; Nothing or an empty array gives an empty string.
        If data Is Nothing = False AndAlso data.Length > 0 Then
            For Each ByteData In data
                tmpStr = Hex(ByteData)
                If tmpStr.Length = 1 Then
                    tmpStr = "0" & tmpStr
                End If
                rsltStr += " " & tmpStr
            Next
        End If
        Return rsltStr
    End Function


    ''' <summary>
    ''' 读写开机界面
    ''' </summary>
    ''' <param name="Addr">地址码</param>
    ''' <param name="FunNum">功能码</param>
    ''' <param name="StartAddr">起始地址</param>
    ''' <param name="ByteLen">字节长度</param>
    ''' <param name="ByteStr">写的内容</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ReadWritePic(ByVal Addr As Byte, ByVal FunNum As Byte, _
                                 ByVal StartAddr As UInt64, ByVal ByteLen As Integer, Optional ByVal ByteStr As String = "0", Optional ByVal BarValueStart As Integer = -1, Optional ByVal BarValueEnd As Integer = 100) As Boolean

        ' Sends picture commands with a four-byte address. Function 9 is a single 10-byte command
        ' whose count field carries ByteLen; function 10 writes ByteLen bytes taken from the hex
        ' string ByteStr in chunks of at most 240 bytes (52 over USB). It shares Com_Hold,
        ' CRCH/CRCL, Tmr_Rxd and the retry pattern with ReadWriteData but writes nothing into
        ' InData.
        debugPrint("#######开机界面操作", False)
        Dim BarValue As UInt16
        Dim Cmd() As Byte, PackLen As UInt16, PackLenMax As UInt16
        Dim Je As UInt16, T As UInt16, Rdt As UInt16
        Dim RDFrame As Boolean, TryNum As Byte
        Dim ts As Int64
        Dim BarValue2 As Integer, TotalDL As Integer
        debugPrint(Format(Now, "yyyy-MM-dd HH:mm:ss.fff") & _
                   "ReadWritePic" & "功能码" & FunNum & "起始地址" & vbTab & StartAddr & "长度" & ByteLen & "内容" & ByteStr, False)

        ReDim Cmd(0)

        Rdt = 0
        Je = 0
        ' Three attempts are shared by all chunks of the call, whatever TestConnect says.
        TryNum = 3

        TotalDL = ByteLen
        On Error GoTo ExitTransfer

        Com_Hold = True
        Do
            If ComCmd.WritePicture Then
                PackLenMax = 120 * 2
            Else
                PackLenMax = 120 * 2 '点阵屏幕一行5字节，24行对应120字节，若分两次发240字节
            End If
            ' USB overrides the chunk size with 52 bytes and sends with both the address and
            ' YzCode set to 0.
            If USB_Com Then
                PackLenMax = 52
                Addr = 0
                YzCode = 0
            End If
            ' For example, 1056 bytes over serial go out as 240, 240, 240, 240 and 96 bytes at
            ' StartAddr and offsets +240, +480, +720 and +960.
            If ByteLen > PackLenMax Then
                PackLen = PackLenMax
            Else
                PackLen = ByteLen
            End If

            If BarValueStart >= 0 And BarValueEnd <= 100 Then
                BarValue = ((BarValueEnd - BarValueStart) * Rdt) / TotalDL + BarValueStart
                SetProgressBarValue(BarValue)
            End If
            Do
                ComCmd.WritePicture = False
                If Com_Err Then GoTo ExitTransfer
                If Not USB_Com And TCP_IP Then
                    If TCPClient IsNot Nothing Then
                        If TCPClient.Connected = False Then GoTo ExitTransfer
                    End If
                End If
                If FunNum = 9 Then
                    ReDim Cmd(9)
                    ' Function 9 always uses the unadjusted StartAddr as four big-endian bytes
                    ' followed by a two-byte count, so WritePicture can pass 0, 1 and 2 as ByteLen
                    ' to vary only that count field.
                    Cmd(0) = Addr : Cmd(1) = FunNum : Cmd(2) = StartAddr >> 24 : Cmd(3) = (StartAddr >> 16) And 255
                    Cmd(4) = (StartAddr >> 8) And 255 : Cmd(5) = StartAddr And 255
                    Cmd(6) = PackLen >> 8 : Cmd(7) = PackLen And 255  '数据个数
                    CRCH = &HFF : CRCL = &HFF
                    For Je = 0 To 7 : Calc_CRC(Cmd(Je)) : Next
                    Cmd(8) = CRCL : Cmd(9) = CRCH
                ElseIf FunNum = 10 Then
                    ' A function 10 frame holds the address, the function, the four-byte address
                    ' advanced by Rdt, a one-byte count, PackLen data bytes and the CRC, PackLen +
                    ' 9 bytes in all. Data byte i comes from character (Rdt + i) * 2 of ByteStr,
                    ' so ByteStr must hold two hex digits per byte with no separators; the chunk
                    ' at Rdt 240 starts reading at character 480.
                    ReDim Cmd(7 + PackLen + 1)
                    Cmd(0) = Addr : Cmd(1) = FunNum : Cmd(2) = (StartAddr + Rdt) >> 24 : Cmd(3) = ((StartAddr + Rdt) >> 16) And 255
                    Cmd(4) = ((StartAddr + Rdt) >> 8) And 255 : Cmd(5) = (StartAddr + Rdt) And 255
                    Cmd(6) = CByte(PackLen) '数据个数
                    If PackLen = 0 Then
                        Cmd(7) = CByte("&h" & ByteStr.Substring(Rdt * 2, 2))
                    ElseIf PackLen >= 1 Then
                        Dim tmpIndex As UInt16
                        For tmpIndex = 0 To PackLen - 1
                            Cmd(7 + tmpIndex) = CByte("&h" & ByteStr.Substring((tmpIndex * 2) + (Rdt * 2), 2))
                        Next
                    End If
                    CRCH = &HFF : CRCL = &HFF
                    For Je = 0 To 6 + PackLen : Calc_CRC(Cmd(Je)) : Next
                    Cmd(7 + PackLen) = CRCL : Cmd(8 + PackLen) = CRCH
                End If
                ' From the second chunk on, the bar shows the share already sent: with TotalDL
                ' 1056 and 816 bytes left, 100 - 77.3 is stored as 23.
                If (TotalDL <> 0) And (TotalDL <> ByteLen) Then
                    BarValue2 = 100 - ((ByteLen * 100) / TotalDL)
                    SetProgressBarValue(BarValue2)
                    debugPrint("ByteLen数值" & ByteLen, False)
                    debugPrint("TotalDL数值" & TotalDL, False)
                End If
                debugPrint(Format(Now, "yyyy-MM-dd HH:mm:ss.fff") & "ReadWritePic" & "发送数据" & vbTab & ByteArray2HexString(Cmd), False)

                If USB_Com Then
                    If WriteReport(Cmd) = 0 Then
                        GoTo ExitTransfer
                    End If
                ElseIf TCP_IP = False Then
                    debugPrint("发送波特率" & COM.BaudRate, False)
                    COM.WriteTimeout = 1000
                    COM.ReadTimeout = 2000
                    COM.DiscardOutBuffer()
                    COM.DiscardInBuffer()
                    ' ReadWriteData always writes eight bytes, but here the whole frame is written
                    ' because function 10 frames vary in length.
                    COM.Write(Cmd, 0, Cmd.Length)
                Else
                    If TCPClient Is Nothing Then
                        GoTo ExitTransfer
                    End If
                    ' Over TCP each request waits 100 ms before it is handed to the client. Only
                    ' requests other than function 10 wait for ReadData, up to 5 s with retries; a
                    ' function 10 write counts as done once it is queued.
                    Thread.Sleep(100)
                    debugPrint(Format(Now, "yyyy-MM-dd HH:mm:ss.fff") & "ReadWritePic" & vbTab & "TCP_IP发送数据" & vbTab & "起始地址：" & StartAddr + Rdt & "功能码：" & FunNum & "数据长度：" & PackLen, False)
                    TCPClient.WriteAsyncData(StartAddr + Rdt, PackLen, FunNum, Cmd)
                    If FunNum <> 10 Then
                        Tmr_Rxd_Flag = False
                        Tmr_Rxd.Interval = 5000
                        Tmr_Rxd.Enabled = True
                        Do While Tmr_Rxd_Flag = False
                            If TCPClient IsNot Nothing Then
                                If TCPClient.ReadSuccess Then
                                    Cmd = TCPClient.ReadData
                                    Exit Do
                                End If
                            End If
                            Application.DoEvents()
                        Loop
                        If Tmr_Rxd_Flag Then
                            TryNum = TryNum - 1
                            If TryNum <= 0 Then
                                GoTo ExitTransfer
                            Else
                                Continue Do
                            End If
                        End If
                    End If
                    Tmr_Rxd.Enabled = False

                End If

                ' Serial and USB replies are expected at fixed lengths: 10 bytes for function 9
                ' and 9 bytes for function 10.
                If (TCP_IP = False) Then

                    If FunNum = 9 Then
                        ReDim Cmd(9)
                    ElseIf FunNum = 10 Then
                        ReDim Cmd(8)
                    End If

                End If
                ' Timeouts here use DateTime ticks instead of Tmr_Rxd; the loops below spin for up
                ' to 2 s (2 × 10,000,000 ticks) without calling DoEvents.
                Dim timeOld As DateTime = Now
                ts = timeOld.Ticks
                If USB_Com Then
                    Do
                        If ReadReport(Cmd) Then
                            ' A USB reply whose bytes 1 to 6 are all zero is read once more after
                            ' 200 ms, and whatever that second read leaves in Cmd is used.
                            If (Cmd(1) = 0) And (Cmd(2) = 0) And (Cmd(3) = 0) And (Cmd(4) = 0) And (Cmd(5) = 0) And (Cmd(6) = 0) Then
                                Thread.Sleep(200)

                                debugPrint(Format(Now, "yyyy-MM-dd HH:mm:ss.fff") & "ReadWritePic 收到全0数据, 则等待200ms再接收一次", False)
                                ReadReport(Cmd)
                            End If
                            Exit Do
                        Else
                            timeOld = Now
                            If (timeOld.Ticks - ts) > (2 * TimeSpan.TicksPerSecond) Then
                                debugPrint("接收超时", False)
                                Exit Do
                            End If
                        End If

                    Loop
                ElseIf TCP_IP = False Then
                    Do
                        If COM.BytesToRead = Cmd.Length Then
                            Exit Do
                        Else
                            timeOld = Now
                            If (timeOld.Ticks - ts) > (2 * TimeSpan.TicksPerSecond) Then
                                debugPrint("接收超时", False)
                                Exit Do
                            End If
                        End If

                    Loop

                    ' Serial needs exactly the expected byte count; anything else costs one
                    ' attempt and repeats the same chunk.
                    If COM.BytesToRead = Cmd.Length Then
                        COM.Read(Cmd, 0, Cmd.Length)
                    Else
                        TryNum = TryNum - 1
                        If TryNum <= 0 Then
                            GoTo ExitTransfer
                        Else
                            Continue Do
                        End If
                    End If
                End If
                debugPrint(Format(Now, "yyyy-MM-dd HH:mm:ss.fff") & "ReadWritePic收到数据" & vbTab & ByteArray2HexString(Cmd), False)

                ' Function 10 replies and all TCP replies are accepted without checking; only
                ' function 9 over serial or USB is CRC-checked against its last two bytes.
                If (FunNum = 10) Or TCP_IP Then

                    RDFrame = True
                    Exit Do

                Else
                    CRCH = &HFF : CRCL = &HFF
                    For T = 0 To Cmd.Length - 3 : Calc_CRC(Cmd(T)) : Next

                    If (Cmd(Cmd.Length - 2) = CRCL) And (Cmd(Cmd.Length - 1) = CRCH) Then
                        RDFrame = True
                        Exit Do
                    Else
                        TryNum = TryNum - 1
                        If TryNum <= 0 Then
                            GoTo ExitTransfer
                        Else : Continue Do
                        End If
                    End If
                End If

            Loop
            ' After an accepted chunk, Rdt moves on by PackLenMax and ByteLen shrinks; the last,
            ' partial chunk ends the loop.
            If ByteLen > PackLenMax Then
                Rdt = Rdt + PackLenMax
                ByteLen = ByteLen - PackLenMax

            Else
                Exit Do

            End If

        Loop
' This is the same exit as in ReadWriteData: ComData_Err mirrors RDFrame and Com_Hold is released.
ExitTransfer:
        If Not RDFrame Then
            ComData_Err = True
        Else
            ComData_Err = False
        End If
        Com_Hold = False
        Return RDFrame

    End Function


    ''' <summary>
    ''' bit3
    ''' </summary>
    ''' <remarks></remarks>
    Public Function WritePicture() As Boolean

        ' Uploads PicData as a fixed sequence at ZK.Pic_Addr: function 9 with count 0, function 9
        ' with count 1, the picture bytes with function 10, then function 9 with count 2, with a
        ' 100 ms pause between steps. A failed step stops the sequence and returns False, leaving
        ' the progress bar where it was; only full success resets it with -1.
        SetProgressBarValue(0)
        Dim xb As Integer, yb As Integer
        Dim str As String = ""
        ' Entries are written band by band as two hex digits each, so the 8 by 132 layout used in
        ' LoadConfigs becomes a 2112-character string; Right keeps only the low two digits of any
        ' larger value.
        For xb = 0 To PicDefine.PicData.GetLength(0) - 1
            For yb = 0 To PicDefine.PicData.GetLength(1) - 1
                str = str & (Microsoft.VisualBasic.Right("0" & Hex(PicDefine.PicData(xb, yb)), 2))
            Next
        Next

        If Not ReadWritePic(ModAddr, 9, ZK.Pic_Addr, 0, , , 100) Then Return False
        ' The pauses reuse Tmr_Rxd and its flag with a 100 ms interval and pump UI events
        ' meanwhile; the transfer routines have returned by then, so the shared timer is free.
        Tmr_Rxd_Flag = False
        Tmr_Rxd.Interval = 100
        Tmr_Rxd.Enabled = True
        Do While Tmr_Rxd_Flag = False
            Application.DoEvents()
        Loop
        Tmr_Rxd.Enabled = False

        If Not ReadWritePic(ModAddr, 9, ZK.Pic_Addr, 1, , , 100) Then Return False
        Tmr_Rxd_Flag = False
        Tmr_Rxd.Interval = 100
        Tmr_Rxd.Enabled = True
        Do While Tmr_Rxd_Flag = False
            Application.DoEvents()
        Loop
        Tmr_Rxd.Enabled = False

        ' Len(str) / 2 is the byte count, so ReadWritePic splits the picture into 240-byte chunks
        ' (52 over USB).
        If Not ReadWritePic(ModAddr, 10, ZK.Pic_Addr, Len(str) / 2, str, , 100) Then Return False
        Tmr_Rxd_Flag = False
        Tmr_Rxd.Interval = 100
        Tmr_Rxd.Enabled = True
        Do While Tmr_Rxd_Flag = False
            Application.DoEvents()
        Loop
        Tmr_Rxd.Enabled = False
        If Not ReadWritePic(ModAddr, 9, ZK.Pic_Addr, 2, , , 100) Then Return False
        SetProgressBarValue(-1)
        Return True
    End Function

    Public Function ReadModuleInfo() As Boolean
        ' Reads 19 registers from 9900 in one request. A failure sets TestConnect, which cuts
        ' every later ReadWriteData to one attempt until a successful read here clears it again.
        ReadModuleInfo = False
        If ReadWriteData(ModAddr, 3, 9900, 19, , , 100) = False Then
            TestConnect = True
        Else
            TestConnect = False

            ReadModuleInfo = True
            ' InData is copied in full into ModuleData, which must be at least as long. Entry 16
            ' gives the controller type through getContrType, and entries 5 and 10 are versions in
            ' tenths (12 shows V1.2). Entries 7 to 9 and 12 to 14 become two-digit parts joined by
            ' hyphens, so 21, 3 and 9 give 21-03-09.
            InData.CopyTo(ModuleData, 0)
            ContrMonitorName = getContrType(ModuleData(16))
            ContrMonitorSofVersion = "V" & Format(ModuleData(5) / 10, "0.0")
            ContrMonitorHardVersion = "V" & Format(ModuleData(10) / 10, "0.0")
            ContrMonitorSofVersionDate = Format(ModuleData(7), "00") & "-" & Format(ModuleData(8), "00") & "-" & Format(ModuleData(9), "00")
            ContrMonitorHardVersionDate = Format(ModuleData(12), "00") & "-" & Format(ModuleData(13), "00") & "-" & Format(ModuleData(14), "00")


        End If

    End Function

    ''' <summary>
    ''' 弹出密码输入框
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function showPassWordInput() As Boolean
        ' Returns True unless the dialog was needed and not confirmed. Only OperatePower 0 or 2
        ' shows the shared password dialog, modal and topmost; any other level passes straight
        ' through.
        showPassWordInput = True
        If OperatePower = 0 Or OperatePower = 2 Then
            NorleNix.Common.inPw.TopMost = True
            If NorleNix.Common.inPw.ShowDialog() <> Windows.Forms.DialogResult.OK Then
                Return False
            End If
        End If
    End Function

    ''' <summary>
    ''' 检查sender中字符串长度不能超 MaxBytes个字节, 超长时截断控件Text的值
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="MaxByte"></param>
    ''' <remarks></remarks>
    Public Sub ChkTxtMaxByte(ByVal sender As Object, Optional ByVal MaxByte As Integer = 20)
        ' Byte length is measured with the system default code page, so a character that encodes
        ' to two bytes counts twice. When over the limit, it tries prefixes from MaxByte / 2
        ' characters upward and keeps the first that reaches exactly MaxByte bytes, or one
        ' character less when a prefix overshoots. With MaxByte 20 and 15 two-byte characters, the
        ' 10-character prefix is 20 bytes and is kept.
        If System.Text.Encoding.Default.GetBytes(sender.Text).Length > MaxByte Then
            For i As Integer = Int(MaxByte / 2) To MaxByte
                Dim intLength As Integer = System.Text.Encoding.Default.GetBytes(Left(sender.Text, i)).Length
                If intLength = MaxByte Then
                    sender.Text = Left(sender.Text, i)
                    Exit Sub
                ElseIf intLength > MaxByte Then
                    sender.Text = Left(sender.Text, i - 1)
                    Exit Sub
                End If
            Next
        End If
        ' sender is late-bound, so it must expose Text and SelectionStart as a TextBox does; the
        ' caret moves to the end in every case, including after truncation.
        sender.SelectionStart = sender.Text.Length
    End Sub

    ''' <summary>
    ''' '读模块密码
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum ReadPWResult
        通讯失败 = 0
        密码正确 = 1
        密码错误 = 2
    End Enum

    ''' <summary>
    ''' Reads the single register 3403 into ContrPassword. A match with SoftPassword returns 密码正确 at
    ''' once; otherwise a new InPW dialog decides, with OK counted as 密码正确 and any other result as
    ''' 密码错误. A failed read returns 通讯失败 and leaves ContrPassword unchanged.
    ''' </summary>
    Public Function ReadModulePassword() As ReadPWResult
        '读模块密码
        If Not ReadWriteData(ModAddr, 3, 3403, 1, , , 100) Then Return ReadPWResult.通讯失败
        ContrPassword = InData(0)
        If (ContrPassword <> SoftPassword) Then
            Dim frm As New InPW
            If frm.ShowDialog() = DialogResult.OK Then
                Return ReadPWResult.密码正确
            Else
                Return ReadPWResult.密码错误
            End If
        End If
        Return ReadPWResult.密码正确
    End Function

    ''' <summary>
    ''' Reads register 3411 and maps 0, 1 and 2 to the matching members. Any other value, not only
    ''' 3, maps to 遥调遥控不使能, and 通讯失败 is returned only when the read itself fails.
    ''' </summary>
    Public Function ReadModuleRCC() As ReadRCCResult
        If Not ReadWriteData(ModAddr, 3, 3411, 1, , , 100) Then Return ReadRCCResult.通讯失败
        '0－遥控遥调都使能 1－遥控不使能 2－遥调不使能 3－遥控遥调都不使能
        If InData(0) = 0 Then
            Return ReadRCCResult.遥调遥控使能   '遥控遥调都使能
        ElseIf InData(0) = 1 Then
            Return ReadRCCResult.遥控不使能  '遥控不使能"

        ElseIf InData(0) = 2 Then
            Return ReadRCCResult.遥调不使能   '遥调不使能"
        Else   '遥控遥调都不使能"
            Return ReadRCCResult.遥调遥控不使能
        End If
    End Function

    ''' <summary>
    ''' Applies the same mapping as ReadModuleRCC to register 3412.
    ''' </summary>
    Public Function ReadModuleRCC2() As ReadRCCResult
        If Not ReadWriteData(ModAddr, 3, 3412, 1, , , 100) Then Return ReadRCCResult.通讯失败
        '0－遥控遥调都使能 1－遥控不使能 2－遥调不使能 3－遥控遥调都不使能
        If InData(0) = 0 Then
            Return ReadRCCResult.遥调遥控使能   '遥控遥调都使能
        ElseIf InData(0) = 1 Then
            Return ReadRCCResult.遥控不使能  '遥控不使能"

        ElseIf InData(0) = 2 Then
            Return ReadRCCResult.遥调不使能   '遥调不使能"
        Else   '遥控遥调都不使能"
            Return ReadRCCResult.遥调遥控不使能
        End If
    End Function

    ''' <summary>
    ''' 恢复初始密码
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub RestoreInitPassword()
        ' Only entry 206 of IndataConfig is set back to its InitConfig value, and
        ' IFWriteContrPassword is cleared; nothing is sent to the device here.
        IFWriteContrPassword = False
        '更新相关的数组
        IndataConfig(206) = InitConfig(206)
    End Sub

End Module
