''' <summary>
''' The communication cycle: the main timer calls Main_Cycle after each module-info read. It carries
''' out one pending request of ComCmd per turn, else refreshes the monitoring data.
''' </summary>
Module Main_Work
    '主窗口在加载时交给这里的界面回调
    Public ProgressBarShow As De_ProgressBarShow
    Public MsgboxShow As De_MsgboxShow
    Public Set_fr_Form As De_Set_fr_Form

    Private Const ConfigAddr As UShort = 3197
    Private Const WorkMonitor As Integer = 1

    Public Sub SetProgressBarValue(ByVal value As Integer)
        ProBarCurrentValue = value
        If ProgressBarShow IsNot Nothing Then ProgressBarShow(value)
    End Sub

    Private Sub ShowMsg(ByVal str As String)
        If MsgboxShow IsNot Nothing Then MsgboxShow(str)
    End Sub

    Public Sub Main_Cycle()
        If WorkNum = 0 Then
            '新连接：读控制器当前配置和字库
            If ReadWords(ConfigAddr, PY_Total, ModConfig) Then
                ComCmd.ReadUcode = True
                WorkNum = WorkMonitor
            End If
            Exit Sub
        End If
        If ComCmd.ReadUcode Then
            ReadUcode()
        ElseIf ComCmd.RConfig Then
            ReadConfig()
        ElseIf ComCmd.WConfig Then
            WriteConfig()
        ElseIf ComCmd.WriteLangString Then
            WriteLanguage()
        ElseIf ComCmd.ReadEventLog Then
            If ReadWords(10000, 400, EventLogData) Then ComCmd.ReadEventLog = False
            SetProgressBarValue(-1)
        ElseIf ComCmd.ReadAdjust Then
            If ReadWords(12000, 50, JZCSData) Then ComCmd.ReadAdjust = False
        ElseIf ComCmd.RemoteCmd.Count > 0 Then
            Dim c() As UShort = ComCmd.RemoteCmd.Dequeue()
            '遥控命令先查遥控使能, 校准字先查遥调使能; 不使能时丢弃排队的命令
            Dim rcc As ReadRCCResult = ReadRCCResult.遥调遥控使能
            If c(0) = 5 Then
                rcc = ReadModuleRCC()
            ElseIf c(1) >= 12000 Then
                rcc = ReadModuleRCC2()
            End If
            If rcc = ReadRCCResult.通讯失败 Or rcc = ReadRCCResult.遥调遥控不使能 Or rcc = IIf(c(0) = 5, ReadRCCResult.遥控不使能, ReadRCCResult.遥调不使能) Then
                ComCmd.RemoteCmd.Clear()
                ShowMsg(Info(IIf(rcc = ReadRCCResult.通讯失败, info_Text.通讯失败, IIf(c(0) = 5, info_Text.遥控不使能, info_Text.遥调不使能))))
            ElseIf Not ReadWriteData(ModAddr, c(0), c(1), c(2)) Then
                ShowMsg(Info(info_Text.写入数据失败))
            End If
        Else
            Monitor()
        End If
    End Sub

    ''' <summary>Reads Count holding words from StartAddr into Target, in chunks, stopping on Cancel.</summary>
    Private Function ReadWords(ByVal StartAddr As UShort, ByVal Count As Integer, ByVal Target() As UShort, Optional ByVal ShowBar As Boolean = False) As Boolean
        Dim done As Integer = 0
        Do While done < Count
            If ShowBar And CancelFlag = 0 Then Return False
            Dim n As Integer = Math.Min(120, Count - done)
            If Not ReadWriteData(ModAddr, 3, StartAddr + done, n) Then Return False
            Array.Copy(InData, 0, Target, done, n)
            done += n
            If ShowBar Then SetProgressBarValue(done * 100 \ Count)
        Loop
        Return True
    End Function

    Private Sub Monitor()
        If Not ReadWords(0, 250, RealTimeData) Then Exit Sub
        If Not ReadWriteData(ModAddr, 1, 0, 176) Then Exit Sub
        Array.Copy(InData, 0, BitData, 0, BitData.Length)
        公共故障报警 = (BitData(3) And &HFF36) <> 0 Or (BitData(4) And &HFC0) <> 0
        公共警告报警 = (BitData(4) And &HC03F) <> 0
    End Sub

    '读字库：固定字数(20000)、自定义字数(20001)、固定字Ucode(22000..)、自定义字Ucode(20004..)
    Private Sub ReadUcode()
        If Not ReadWriteData(ModAddr, 3, ZK.ChineseUcodeRead_Addr, 2) Then Exit Sub
        Dim fixedNum As Integer = InData(0), customNum As Integer = InData(1)
        Dim codes(fixedNum + customNum - 1) As UShort
        If fixedNum > 0 AndAlso Not ReadWords(ZK.DefaultUcodeRead_Addr, fixedNum, codes) Then Exit Sub
        Dim custom(customNum - 1) As UShort
        If customNum > 0 AndAlso Not ReadWords(ZK.ChineseUcodeWrite_Addr, customNum, custom) Then Exit Sub
        Array.Copy(custom, 0, codes, fixedNum, customNum)
        Dim sb As New Text.StringBuilder
        For Each code As UShort In codes
            sb.Append(ChrW(code))
        Next
        ZK.StrWord = sb.ToString
        ZK.ZK_Num_FixedHZ = fixedNum
        ZK.ZK_Num_CustomHZ = customNum
        ZK.ZK_Num_CountHZ = fixedNum + customNum
        ZK.StrDefaultNum = fixedNum + customNum
        ZK.WriteNewChinese = False
        ComCmd.ReadUcode = False
    End Sub

    Private Sub ReadConfig()
        CancelFlag = 1
        SetProgressBarValue(0)
        '读到的配置在全部读完后才替换 IndataConfig, 取消或失败时保持原样
        Dim buf(PY_Total - 1) As UShort
        If ReadWords(ConfigAddr, PY_Total, buf, True) Then
            buf.CopyTo(IndataConfig, 0)
            buf.CopyTo(ModConfig, 0)
            Config_string_Conversion_B()
            ReadValueFlag = True
            If Set_fr_Form IsNot Nothing Then Set_fr_Form()
            SetProgressBarValue(-1)
            ShowMsg(Info(info_Text.模块配置读取完成))
        Else
            SetProgressBarValue(-1)
            ShowMsg(Info(IIf(CancelFlag = 0, info_Text.操作已取消, info_Text.读取数据失败)))
        End If
        ComCmd.RConfig = False
        WorkNum = WorkMonitor
    End Sub

    Private Sub WriteConfig()
        ComCmd.WConfig = False
        WorkNum = WorkMonitor
        CancelFlag = 1
        Select Case ReadModulePassword()
            Case ReadPWResult.通讯失败
                ShowMsg(Info(info_Text.通讯失败))
                Exit Sub
            Case ReadPWResult.密码错误
                ShowMsg(Info(info_Text.密码错误))
                Exit Sub
        End Select
        SetProgressBarValue(0)
        '描述中的新字先写入字库
        Config_string_Conversion_A()
        If Not WriteNewGlyphs() Then Exit Sub
        For i As Integer = 0 To PY_Total - 1
            If CancelFlag = 0 Then
                SetProgressBarValue(-1)
                ShowMsg(Info(info_Text.操作已取消))
                Exit Sub
            End If
            If i = 206 And Not IFWriteContrPassword Then Continue For
            If Not ReadWriteData(ModAddr, 6, ConfigAddr + i, IndataConfig(i)) Then
                SetProgressBarValue(-1)
                ShowMsg(Info(info_Text.写入数据失败))
                Exit Sub
            End If
            SetProgressBarValue(i * 100 \ PY_Total)
        Next
        IFWriteContrPassword = False
        If isLoadPicture Then
            ComCmd.WritePicture = True
            If Not WritePicture() Then
                SetProgressBarValue(-1)
                ShowMsg(Info(info_Text.写入数据失败))
                Exit Sub
            End If
        End If
        IndataConfig.CopyTo(ModConfig, 0)
        SetProgressBarValue(-1)
        ShowMsg(Info(info_Text.模块配置写入完成))
    End Sub

    '写入语言包：新字点阵、字的Ucode、菜单字符串
    Private Sub WriteLanguage()
        SetProgressBarValue(0)
        If WriteNewGlyphs() Then
            WriteFlashString()
            If WorkNum = 0 Then ShowMsg(Info(info_Text.写入数据失败))
        End If
        ComCmd.WriteLangString = False
        SetProgressBarValue(-1)
        WorkNum = WorkMonitor
    End Sub

    '新收的字先写点阵再写 Ucode; 点阵写入失败时报错并返回 False
    Private Function WriteNewGlyphs() As Boolean
        If Not ZK.WriteNewChinese Then Return True
        WriteFlashZK()
        If WorkNum = 0 Then
            SetProgressBarValue(-1)
            ShowMsg(Info(info_Text.写入数据失败))
            Return False
        End If
        WriteUcode()
        ZK.WriteNewChinese = False
        Return True
    End Function

    Public Sub UI_MsgboxShow(ByVal str As String)
        MsgBox(str, MsgBoxStyle.Information, Info(info_Text.提示))
    End Sub

    Public Sub UI_ProgressBarShow(ByVal value As Integer)
        Frm_MDI.ToolStripProgressBar1.Visible = value >= 0
        Frm_MDI.BtnCancel.Visible = value >= 0
        If value >= 0 Then
            Frm_MDI.ToolStripProgressBar1.Value = Math.Min(value, 100)
            '取消按钮显示在状态栏的进度条右边
            Frm_MDI.BtnCancel.Location = New Point(Frm_MDI.ToolStripProgressBar1.Bounds.Right + 4, Frm_MDI.StatusStrip.Bottom - Frm_MDI.BtnCancel.Height)
        End If
    End Sub

    ''' <summary>Shows the current page again, so it reads (ReadValueFlag) or writes its controls.</summary>
    Public Sub UI_Set_fr_Form()
        If fr IsNot Nothing AndAlso Not fr.IsDisposed AndAlso fr.Visible Then
            fr.Visible = False
            fr.Visible = True
        End If
    End Sub

    Public Sub debugPrint(ByVal str As String, ByVal always As Boolean)
        If Not (debugFlag Or always) Then Exit Sub
        Console.WriteLine(str)
        If debugLogFile Then IO.File.AppendAllText(IO.Path.Combine(Application.StartupPath, "debug.log"), str & vbCrLf)
    End Sub

    Public Function getContrType(ByVal code As UShort) As String
        If [Enum].IsDefined(GetType(Enum_ContrName), CInt(code)) Then Return [Enum].GetName(GetType(Enum_ContrName), CInt(code))
        Return "Unknown(" & code & ")"
    End Function
End Module

Public Class SharedFun
    ''' <summary>A signed monitoring word shown with the given number of decimals.</summary>
    Public Shared Function GetMonitorValue(ByVal value As UShort, Optional ByVal decimals As Integer = 0) As String
        Return Format(Cint16(value) / 10 ^ decimals, IIf(decimals > 0, "0." & New String("0"c, decimals), "0"))
    End Function
End Class
