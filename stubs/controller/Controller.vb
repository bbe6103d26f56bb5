' Stand-in for the HAT9420LT controller device, which cannot be had: it answers the program's
' Modbus TCP, serial (RTU) and USB requests from registers and flash kept in memory.
' Usage: controller.exe [--tcp 502] [--rtu 5021] [--usb 5020] [--addr 1] [--model 9420]
'        [--dump FILE] [config.hgm]
Module Controller
    ' 保持寄存器: 0..249 实时数据, 3197+i 配置, 9900.. 模块信息, 10000.. 事件记录, 12000.. 校准,
    ' 20000.. 字符; 其余地址为普通存储
    ReadOnly H(65535) As UShort
    ' BitData(0..10), 以线圈 0..175 读出, 每字高字节在前
    ReadOnly Bits(10) As UShort
    ' 闪存: 按字节地址存放; 擦除清掉地址所在区 (到下一个区起点为止)
    ReadOnly Flash As New SortedDictionary(Of Long, Byte)
    ReadOnly Areas() As Long = {&H80C0000, &H80CA000, &H80CB000, &H80D2000}
    ReadOnly Lk As New Object
    Dim ClockOfs As TimeSpan
    Dim DevAddr As Integer = 1
    Dim DumpPath As String = ""
    Dim Dirty As Boolean = True

    Sub Main(ByVal args() As String)
        Dim ports() As Integer = {502, 5021, 5020}
        Dim model As Integer = 9420, hgm As String = ""
        Dim i As Integer = 0
        Do While i < args.Length
            Select Case args(i)
                Case "--tcp" : i += 1 : ports(0) = CInt(args(i))
                Case "--rtu" : i += 1 : ports(1) = CInt(args(i))
                Case "--usb" : i += 1 : ports(2) = CInt(args(i))
                Case "--addr" : i += 1 : DevAddr = CInt(args(i))
                Case "--model" : i += 1 : model = CInt(args(i))
                Case "--dump" : i += 1 : DumpPath = args(i)
                Case Else : hgm = args(i)
            End Select
            i += 1
        Loop
        InitData(model, hgm)
        For k As Integer = 0 To 2
            Dim l As New TcpListener(IPAddress.Loopback, ports(k)), kind As Integer = k
            Try
                l.Start()
            Catch ex As Exception
                Console.Error.WriteLine("controller stand-in: cannot listen on port " & ports(k) & ": " & ex.Message)
                Environment.Exit(1)
            End Try
            Dim t As New Thread(Sub() AcceptLoop(l, kind))
            t.IsBackground = True : t.Start()
        Next
        Console.WriteLine("controller stand-in listening tcp {0} rtu {1} usb {2}", ports(0), ports(1), ports(2))
        Do
            SyncLock Lk
                If Dirty AndAlso DumpPath <> "" Then WriteDump() : Dirty = False
            End SyncLock
            Thread.Sleep(300)
        Loop
    End Sub

    Sub InitData(ByVal model As Integer, ByVal hgm As String)
        ' 模块信息: 5/10 软硬件版本 x10, 7-9/12-14 日期 yy mm dd, 16 型号
        Dim info() As Integer = {0, 0, 0, 0, 0, 10, 0, 24, 3, 15, 10, 0, 23, 11, 8, 0, model, 0, 0}
        For i As Integer = 0 To 18 : H(9900 + i) = info(i) : Next
        H(3197 + 206) = 1234
        If hgm <> "" Then LoadHgm(hgm)
        ' 电量 0..87 (10 温度, 11 电池 x0.1V, 12 湿度), 谐波 150..199
        Dim ac() As Integer = {230, 231, 229, 399, 400, 398, 5000, 120, 118, 121, 25, 245, 45, 950, 1200}
        For i As Integer = 0 To 87 : H(i) = ac(i Mod 15) + i \ 15 : Next
        For i As Integer = 150 To 199 : H(i) = 5 + (i * 7) Mod 30 : Next
        ' 状态码 (程序的状态表): 88/90 S1/S2 0 正常, 92 发电机 0 待机 4 运行, 94 开关 3 S1已合闸 8 S2已合闸 11 分闸位置; 99 自动恢复
        H(94) = 3 : H(99) = 1
        ' 自动, S1 主用; S1/S2 电压正常; S1 合闸; 电池欠压警告; 输入 1 有效
        Bits(0) = &H400 : Bits(1) = &H201 : Bits(2) = 1 : Bits(7) = &H10 : Bits(4) = 8 : Bits(5) = 1
        ' 固定字符 22000.. 及个数 20000; 自定义个数 20001 = 0
        Dim fixedHZ() As Integer = {&H7535, &H538B, &H6D41, &H9891, &H7387, &H5F00, &H5173, &H5408, &H5206, &H673A}
        For i As Integer = 0 To fixedHZ.Length - 1 : H(22000 + i) = fixedHZ(i) : Next
        H(20000) = fixedHZ.Length
        ' 事件记录开始为空
        SyncClock()
        Array.Copy(H, 0, H, 200, 50)
    End Sub

    ' .hgm (XML): Config 下各节 N0000.. 的 Value 属性
    Sub LoadHgm(ByVal path As String)
        Dim doc As New XmlDocument
        doc.Load(path)
        Dim names() As String = {"Config_ACVolt", "Config_ATS", "Config_Gens", "Config_Timer", "Config_Load",
                                 "Config_Input", "Config_Output", "Config_Module", "Config_Net"}
        Dim starts() As Integer = {0, 35, 72, 93, 116, 147, 179, 203, 259}
        Dim counts() As Integer = {35, 37, 21, 23, 31, 32, 24, 56, 34}
        For s As Integer = 0 To 8
            For i As Integer = 0 To counts(s) - 1
                Dim n As XmlNode = doc.SelectSingleNode("//Config/" & names(s) & "/N" & Format(i, "0000"))
                If n IsNot Nothing AndAlso n.Attributes("Value") IsNot Nothing Then
                    H(3197 + starts(s) + i) = CInt(Val(n.Attributes("Value").Value)) And &HFFFF
                End If
            Next
        Next
    End Sub

    Sub AcceptLoop(ByVal l As TcpListener, ByVal kind As Integer)
        Do
            Dim c As TcpClient = l.AcceptTcpClient()
            Dim t As New Thread(Sub() Serve(c, kind))
            t.IsBackground = True : t.Start()
        Loop
    End Sub

    ' kind: 0 = Modbus TCP, 1 = 串口 RTU (只答本机地址或 0), 2 = USB (任意地址)
    Sub Serve(ByVal c As TcpClient, ByVal kind As Integer)
        Dim s As NetworkStream = c.GetStream()
        Dim buf As New List(Of Byte), rd(4095) As Byte, last As Date = Date.Now
        Try
            Do
                Dim n As Integer = s.Read(rd, 0, rd.Length)
                If n <= 0 Then Exit Do
                ' RTU: 超过 500 ms 的静默丢弃残帧
                If kind <> 0 AndAlso (Date.Now - last).TotalMilliseconds > 500 Then buf.Clear()
                last = Date.Now
                buf.AddRange(rd.Take(n))
                Do
                    Dim len As Integer = FrameLen(buf, kind)
                    If len < 0 Then buf.Clear() : Exit Do
                    If len = 0 OrElse buf.Count < len Then Exit Do
                    Dim f() As Byte = buf.GetRange(0, len).ToArray()
                    buf.RemoveRange(0, len)
                    Dim r() As Byte = If(kind = 0, TcpFrame(f), RtuFrame(f, kind))
                    If r IsNot Nothing Then s.Write(r, 0, r.Length)
                Loop
            Loop
        Catch ex As Exception
        End Try
        c.Close()
    End Sub

    ' 帧长: 0 = 还需更多字节, -1 = 无法识别
    Function FrameLen(ByVal b As List(Of Byte), ByVal kind As Integer) As Integer
        If kind = 0 Then Return If(b.Count < 7, 0, 6 + b(4) * 256 + b(5))
        If b.Count < 2 Then Return 0
        Select Case b(1)
            Case 1, 3, 5, 6 : Return 8
            Case 9 : Return 10
            Case 10 : Return If(b.Count < 7, 0, 9 + b(6))
        End Select
        Return -1
    End Function

    ' MBAP 头 + PDU; 回复带相同事务号和单元号
    Function TcpFrame(ByVal f() As Byte) As Byte()
        Dim r() As Byte = Handle(f.Skip(7).ToArray())
        If r Is Nothing Then Return Nothing
        Dim len As Integer = r.Length + 1
        Return New Byte() {f(0), f(1), 0, 0, len >> 8, len And 255, f(6)}.Concat(r).ToArray()
    End Function

    Function RtuFrame(ByVal f() As Byte, ByVal kind As Integer) As Byte()
        Dim n As Integer = f.Length
        Dim crc As Integer = Crc16(f, n - 2)
        If f(n - 2) <> (crc And 255) OrElse f(n - 1) <> (crc >> 8) Then Return Nothing
        ' 地址 0: 程序写字库时用 0 作地址并等回复, 故也回答
        If kind = 1 AndAlso f(0) <> DevAddr AndAlso f(0) <> 0 Then Return Nothing
        Dim r() As Byte = Handle(f.Skip(1).Take(n - 3).ToArray())
        If r Is Nothing Then Return Nothing
        Dim o() As Byte = New Byte() {f(0)}.Concat(r).Concat(New Byte() {0, 0}).ToArray()
        crc = Crc16(o, o.Length - 2)
        o(o.Length - 2) = crc And 255 : o(o.Length - 1) = crc >> 8
        Return o
    End Function

    Function Crc16(ByVal b() As Byte, ByVal n As Integer) As Integer
        Dim crc As Integer = &HFFFF
        For i As Integer = 0 To n - 1
            crc = crc Xor b(i)
            For k As Integer = 0 To 7
                crc = If((crc And 1) = 1, (crc >> 1) Xor &HA001, crc >> 1)
            Next
        Next
        Return crc
    End Function

    Function W(ByVal p() As Byte, ByVal i As Integer) As Integer
        Return p(i) * 256 + p(i + 1)
    End Function

    Function FAddr(ByVal p() As Byte) As Long
        Return CLng(p(1)) << 24 Or CLng(p(2)) << 16 Or CLng(p(3)) << 8 Or p(4)
    End Function

    ' 处理一个 PDU (功能码 + 数据), 返回回复 PDU; Nothing = 不回答
    Function Handle(ByVal p() As Byte) As Byte()
        SyncLock Lk
            If p.Length < 5 Then Return Nothing
            SyncClock()
            Dim a As Integer = W(p, 1), v As Integer = W(p, 3)
            Select Case p(0)
                Case 3
                    ' A read outside these limits gets no reply at all, where a Modbus server
                    ' following the standard answers with exception code 3, so the requester gets
                    ' nothing back.
                    If p.Length <> 5 OrElse v < 1 OrElse v > 125 OrElse a + v > 65536 Then Return Nothing
                    Dim r(1 + 2 * v) As Byte
                    r(0) = 3 : r(1) = 2 * v
                    For i As Integer = 0 To v - 1
                        r(2 + 2 * i) = H(a + i) >> 8 : r(3 + 2 * i) = H(a + i) And 255
                    Next
                    Return r
                Case 1
                    If p.Length <> 5 OrElse v < 1 OrElse v > 2000 Then Return Nothing
                    Dim nb As Integer = (v + 7) \ 8
                    Dim r(1 + nb) As Byte
                    r(0) = 1 : r(1) = nb
                    For j As Integer = 0 To nb - 1
                        Dim b As Integer = a \ 8 + j
                        If b \ 2 <= 10 Then r(2 + j) = If(b Mod 2 = 0, Bits(b \ 2) >> 8, Bits(b \ 2) And 255)
                    Next
                    Return r
                Case 5
                    ' Any value is echoed and accepted here, while the standard allows only FF00
                    ' and 0000 for a single-coil write and answers other values with exception
                    ' code 3.
                    If p.Length <> 5 Then Return Nothing
                    If a >= 200 Then Remote(a, v)
                    Return p
                Case 6
                    If p.Length <> 5 Then Return Nothing
                    H(a) = v
                    If a >= 100 AndAlso a <= 106 Then SetClock()
                    Dirty = True
                    Return p
                Case 9
                    ' 闪存命令: 长度码 0 解锁, 1 擦除, 2 加锁; 回复原样
                    If p.Length <> 7 Then Return Nothing
                    If W(p, 5) = 1 Then EraseArea(FAddr(p)) : Dirty = True
                    Return p
                Case 10
                    ' 写闪存: 4 字节地址, 1 字节个数, 数据; 回复去掉数据
                    If p.Length <> 6 + p(5) Then Return Nothing
                    For i As Integer = 0 To p(5) - 1 : Flash(FAddr(p) + i) = p(6 + i) : Next
                    Dirty = True
                    Return p.Take(6).ToArray()
            End Select
            ' An unsupported function code gets no reply, where the standard answers it with
            ' exception code 1.
            Return Nothing
        End SyncLock
    End Function

    Sub EraseArea(ByVal a As Long)
        Dim e As Long = a + &H10000
        For Each x As Long In Areas
            If x > a AndAlso x < e Then e = x
        Next
        For Each k As Long In Flash.Keys.Where(Function(x) x >= a AndAlso x < e).ToList()
            Flash.Remove(k)
        Next
    End Sub

    Sub SetBit(ByVal w As Integer, ByVal b As Integer, ByVal v As Boolean)
        Bits(w) = If(v, Bits(w) Or (1 << b), Bits(w) And Not (1 << b))
    End Sub

    ' 遥控线圈 200..216 (FF00 = 执行 / 输出开, 0000 = 输出关)
    Sub Remote(ByVal c As Integer, ByVal v As Integer)
        Dim act As Boolean = (v = &HFF00)
        If c > 216 OrElse (c < 210 AndAlso Not act) Then Return
        Select Case c
            Case 200, 201 : SetBit(0, 8, c = 201)
            Case 202, 203 : SetBit(7, 4, c = 202) : SetBit(7, 5, c = 203) : H(94) = If(c = 202, 3, 8)
            Case 204 : SetBit(7, 4, False) : SetBit(7, 5, False) : H(94) = 11
            Case 205 : Bits(3) = 0 : Bits(4) = 0
            Case 206, 207 : SetBit(7, 0, c = 206) : H(92) = If(c = 206, 4, 0)
            Case 208, 209 : SetBit(0, 10, c = 208) : SetBit(0, 11, c = 209)
            Case Else : SetBit(6, c - 210, act)
        End Select
        ' 事件记录: 最新一条在 10000..10007, 旧记录后移 8 个字, 第 51 条丢弃
        Array.Copy(H, 10000, H, 10008, 392)
        Dim rec() As Integer = {c - 199, H(100), H(101), H(102), H(104), H(105), H(106), 0}
        For k As Integer = 0 To 7 : H(10000 + k) = rec(k) : Next
        ' 黑匣子: RealTimeData(0..49) 复制到 200..249
        Array.Copy(H, 0, H, 200, 50)
        Dirty = True
    End Sub

    ' 时钟 100..106: yy mm dd 星期 hh mi ss, 由 PC 时钟加偏移得出
    Sub SyncClock()
        Dim d As Date = Date.Now + ClockOfs
        Dim c() As Integer = {d.Year Mod 100, d.Month, d.Day, d.DayOfWeek, d.Hour, d.Minute, d.Second}
        For i As Integer = 0 To 6 : H(100 + i) = c(i) : Next
    End Sub

    ' 写入一个时钟字后按 100..106 的值重设时钟 (星期由日期算出, 越界值夹到有效范围)
    Sub SetClock()
        Dim y As Integer = 2000 + Math.Min(CInt(H(100)), 99), m As Integer = Math.Max(1, Math.Min(12, CInt(H(101))))
        Dim d As Integer = Math.Max(1, Math.Min(Date.DaysInMonth(y, m), CInt(H(102))))
        Dim t As New Date(y, m, d, Math.Min(CInt(H(104)), 23), Math.Min(CInt(H(105)), 59), Math.Min(CInt(H(106)), 59))
        ClockOfs = t - Date.Now
        SyncClock()
    End Sub

    Function Words(ByVal a As Integer, ByVal n As Integer) As String
        Return String.Join(" ", Enumerable.Range(a, n).Select(Function(i) H(i).ToString()))
    End Function

    ' 文本快照: config (293 字), calib, bits, chars 20000..20010, custom (20004.. 十六进制),
    ' flash <起始地址> <字节数> <十六进制数据> 每段连续区一行
    Sub WriteDump()
        Dim sb As New System.Text.StringBuilder
        sb.AppendLine("config " & Words(3197, 293))
        sb.AppendLine("calib " & Words(12000, 50))
        sb.AppendLine("bits " & String.Join(" ", Bits))
        sb.AppendLine("chars " & Words(20000, 11))
        sb.AppendLine("custom " & String.Join(" ", Enumerable.Range(20004, H(20001)).Select(Function(i) H(i).ToString("X4"))))
        Dim start As Long = -2, prev As Long = -2, hx As New System.Text.StringBuilder
        For Each kv In Flash.Concat({New KeyValuePair(Of Long, Byte)(-5, 0)})
            If kv.Key <> prev + 1 Then
                If start >= 0 Then sb.AppendLine("flash " & start.ToString("X8") & " " & (prev - start + 1) & " " & hx.ToString())
                start = kv.Key : hx.Clear()
            End If
            hx.Append(kv.Value.ToString("X2")) : prev = kv.Key
        Next
        Try
            File.WriteAllText(DumpPath, sb.ToString())
        Catch ex As Exception
        End Try
    End Sub
End Module
