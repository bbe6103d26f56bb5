' Collects the non-ASCII characters used in configuration text into one shared character table,
' encodes text so that each table character becomes a two-byte index, and sends glyph bitmaps,
' code points and encoded menu text to a device's flash. WriteZiKu and string_Conversion_A add
' characters to ZK.StrWord and set WriteNewChinese. WriteFlashZK turns characters into 24-byte
' glyphs through GetZiku, WriteUcode sends their code points, and WriteFlashString sends the
' accumulated ZK.MenuString. Each flash write runs unlock, erase, write and lock through
' ReadWriteZiKu with 100 ms pauses, and a failed step sets WorkNum to 0 and abandons the rest.
' string_Conversion_B reverses the packing and needs the same StrWord to resolve indexes.
Imports System.IO
Imports NorleNix

Module Mod_RWWord
    ''' <summary>
    ''' Only the Shared members are used, so the structure acts as module-wide state shared by every
    ''' routine below. The address constants name flash locations and word addresses on the device.
    ''' </summary>
    Public Structure ZK
        '需要写入字库的字
        Public Shared MenuString As String
        ''' <summary>
        ''' A Structure must declare at least one instance member, and this is the only one here.
        ''' </summary>
        Dim Reserve As Integer
        '字库里面的所有字组成的字符串
        Public Shared StrWord As String
        '存储所有Ucode码
        Public Shared StrWordUcode As String
        '字库固定存储中文数量长度
        Public Shared StrDefaultNum As UInt16
        '字库自定义汉字Dtring数量
        Public Shared ZK_Num_CustomHZ As Integer
        '字库固定汉字Dtring数量
        Public Shared ZK_Num_FixedHZ As Integer
        '字库总字Dtring数量
        Public Shared ZK_Num_CountHZ As Integer
        '从ModuleAddr地址读取到的汉字  存储起始地址
        Public Const ChineseUcodeRead_Addr As ULong = 20000
        '从ModuleAddr地址读取到的默认的Ucode  存储起始地址
        Public Const DefaultUcodeRead_Addr As ULong = 22000
        '字库位置
        Public Const StringPosition_Addr As ULong = &H80CB000
        '写入汉字时的Ucode  存储起始地址
        Public Const ChineseUcodeWrite_Addr As ULong = 20004
        '汉字点阵开始位置
        Public Const ChinesePoint_Addr As ULong = &H80C0000
        '图片
        Public Const Pic_Addr As ULong = &H80D2000
        '写入其他字符时起始地址
        Public Const OtherChar_Addr As ULong = &H80CA000
        '是否写入字库 不用写入其他配置
        Public Shared WriteZiKuFlag As Boolean = True
        '是否写入其他 不用写入字库
        Public Shared WriteOther As Boolean = False

        ''' <summary>
        ''' Hex text of glyph bytes, two characters per byte and 48 per glyph. WriteFlashZK builds
        ''' it and empties it after a complete write.
        ''' </summary>
        Public Shared ByteNum As String = ""
        Public Shared WStrWordUcodeFlag As Boolean
        ''' <summary>
        ''' Set whenever a character is appended to StrWord. WriteFlashZK checks it after reWriteAll
        ''' and before WriteOther.
        ''' </summary>
        Public Shared WriteNewChinese As Boolean

        Public Shared WritingLang As Boolean
        Public Shared WritingZK As Boolean
        Public Shared LanguagePath As String
        Public Shared LanguageNameStr As String
        ''' <summary>
        ''' True while WriteFlashZK runs, and reset only when that routine reaches its end.
        ''' </summary>
        Public Shared NowWriteZK As Boolean
    End Structure

    Public Sub ClrFlashZK()

    End Sub

    ''' <summary>
    ''' Picks one branch by priority. reWriteAll rebuilds every glyph; otherwise WriteNewChinese
    ''' sends only glyphs past StrDefaultNum; otherwise WriteOther resends ByteNum as it stands.
    ''' With none of them set, nothing is sent.
    ''' </summary>
    Public Sub WriteFlashZK(Optional reWriteAll As Boolean = False)
        '写入字库
        Dim WriteAddr As UShort

        ZK.NowWriteZK = True

        If (reWriteAll = True) Then
            '清空字符串
            ZK.ByteNum = ""

            '写入汉字  不比固定的字库多
            For WriteAddr = 1 To Len(ZK.StrWord)
                ' Each character adds 48 hex characters, so a 300-character StrWord gives 14400
                ' characters, sent as 7200 bytes.
                ZK.ByteNum += GetZiku(AscW(Mid(ZK.StrWord, WriteAddr, 1)))
                debugPrint(Format(Now, "yyyy-MM-dd HH:mm:ss.fff ") & "发现字 " & Mid(ZK.StrWord, WriteAddr, 1), False)

            Next WriteAddr

            debugPrint(Format(Now, "yyyy-MM-dd HH:mm:ss.fff") & "WriteFlashZK" & "写汉字", False)
            '解锁
            debugPrint(Format(Now, "yyyy-MM-dd HH:mm:ss.fff") & "WriteFlashZK" & "解锁", False)

            ' Unlock, erase and lock are all function 9 commands aimed at ChinesePoint_Addr. They
            ' are told apart only by the length field: 0, 1 and 2.
            If ReadWriteZiKu(0, 9, ZK.ChinesePoint_Addr, 0, "0") = False Then
                WorkNum = 0
                Exit Sub
            End If
            System.Threading.Thread.Sleep(100)

            '擦除
            debugPrint(Format(Now, "yyyy-MM-dd HH:mm:ss.fff") & "WriteFlashZK" & "擦除", False)
            If ReadWriteZiKu(0, 9, ZK.ChinesePoint_Addr, 1, "0") = False Then
                WorkNum = 0
                Exit Sub
            End If

            '写入
            System.Threading.Thread.Sleep(100)

            ' The full set is written from the first glyph, so character p of StrWord lands at
            ' &H80C0000 + (p - 1) * 24. The length is in bytes, two hex characters each.
            If ReadWriteZiKu(0, 10, ZK.ChinesePoint_Addr, Len(ZK.ByteNum) / 2, ZK.ByteNum) = False Then
                WorkNum = 0
                Exit Sub
            End If

            System.Threading.Thread.Sleep(100)

            debugPrint(Format(Now, "yyyy-MM-dd HH:mm:ss.fff") & "WriteFlashZK" & "加锁", False)
            '加锁命令
            If ReadWriteZiKu(0, 9, ZK.ChinesePoint_Addr, 2, "0") = False Then
                WorkNum = 0
                Exit Sub
            End If

        ElseIf ZK.WriteNewChinese = True Then
            '清空字符串
            ZK.ByteNum = ""

            '写入汉字  不比固定的字库多
            For WriteAddr = 1 To Len(ZK.StrWord)
                ' Positions 1 to StrDefaultNum are treated as already on the device. With
                ' StrDefaultNum 100 and 103 characters, only positions 101 to 103 add glyphs: 144
                ' hex characters, or 72 bytes. If none qualify, ByteNum stays empty and the write
                ' below carries zero bytes.
                If WriteAddr > ZK.StrDefaultNum Then
                    ZK.ByteNum += GetZiku(AscW(Mid(ZK.StrWord, WriteAddr, 1)))
                    debugPrint(Format(Now, "yyyy-MM-dd HH:mm:ss.fff ") & "发现新字 " & Mid(ZK.StrWord, WriteAddr, 1), False)
                End If
            Next WriteAddr

            debugPrint(Format(Now, "yyyy-MM-dd HH:mm:ss.fff") & "WriteFlashZK" & "写汉字", False)
            '解锁
            debugPrint(Format(Now, "yyyy-MM-dd HH:mm:ss.fff") & "WriteFlashZK" & "解锁", False)

            If ReadWriteZiKu(0, 9, ZK.ChinesePoint_Addr, 0, "0") = False Then
                WorkNum = 0
                Exit Sub
            End If
            System.Threading.Thread.Sleep(100)

            '擦除
            debugPrint(Format(Now, "yyyy-MM-dd HH:mm:ss.fff") & "WriteFlashZK" & "擦除", False)
            If ReadWriteZiKu(0, 9, ZK.ChinesePoint_Addr, 1, "0") = False Then
                WorkNum = 0
                Exit Sub
            End If

            '写入
            System.Threading.Thread.Sleep(100)

            ' Only characters past StrDefaultNum were collected above, so they go after the glyphs
            ' already counted: with 100 fixed and 5 custom characters the write starts at
            ' &H80C0000 + 105 * 24 = &H80C09D8.
            If ReadWriteZiKu(0, 10, ZK.ChinesePoint_Addr + (ZK.ZK_Num_FixedHZ + ZK.ZK_Num_CustomHZ) * 24, Len(ZK.ByteNum) / 2, ZK.ByteNum) = False Then
                WorkNum = 0
                Exit Sub
            End If

            System.Threading.Thread.Sleep(100)


            debugPrint(Format(Now, "yyyy-MM-dd HH:mm:ss.fff") & "WriteFlashZK" & "加锁", False)
            '加锁命令
            If ReadWriteZiKu(0, 9, ZK.ChinesePoint_Addr, 2, "0") = False Then
                WorkNum = 0
                Exit Sub
            End If

        ElseIf ZK.WriteOther = True Then
            ' ByteNum is not rebuilt in this branch, so whatever the caller left in it is written
            ' twice: once after the counted glyphs and once at OtherChar_Addr. Both writes sit
            ' inside a single unlock, erase and lock.
            debugPrint(Format(Now, "yyyy-MM-dd HH:mm:ss.fff") & "WriteFlashZK" & "解锁", False)
            '解锁
            If ReadWriteZiKu(0, 9, ZK.ChinesePoint_Addr, 0, "0") = False Then
                WorkNum = 0
                Exit Sub
            End If
            System.Threading.Thread.Sleep(100)


            debugPrint(Format(Now, "yyyy-MM-dd HH:mm:ss.fff") & "WriteFlashZK" & "擦除", False)
            '擦除
            If ReadWriteZiKu(0, 9, ZK.ChinesePoint_Addr, 1, "0") = False Then
                WorkNum = 0
                Exit Sub
            End If
            System.Threading.Thread.Sleep(100)


            '写入
            If ReadWriteZiKu(0, 10, ZK.ChinesePoint_Addr + (ZK.ZK_Num_FixedHZ + ZK.ZK_Num_CustomHZ) * 24, Len(ZK.ByteNum) / 2, ZK.ByteNum) = False Then
                WorkNum = 0
                Exit Sub
            End If

            System.Threading.Thread.Sleep(100)

            '写入其他字符
            debugPrint(Format(Now, "yyyy-MM-dd HH:mm:ss.fff") & "WriteFlashZK" & "写字符", False)
            If ReadWriteZiKu(0, 10, ZK.OtherChar_Addr, Len(ZK.ByteNum) / 2, ZK.ByteNum) = False Then
                WorkNum = 0
                Exit Sub
            End If
            System.Threading.Thread.Sleep(100)

            debugPrint(Format(Now, "yyyy-MM-dd HH:mm:ss.fff") & "WriteFlashZK" & "加锁", False)
            '加锁命令
            If ReadWriteZiKu(0, 9, ZK.ChinesePoint_Addr, 2, "0") = False Then
                WorkNum = 0
                Exit Sub
            End If

        End If
        ' Reached only when no step failed. ByteNum is emptied so that the next call starts a
        ' fresh hex string.
        ZK.ByteNum = ""
        ZK.NowWriteZK = False
    End Sub
    ''' <summary>
    ''' Looks up the 24-byte bitmap for one UTF-16 code unit and returns it as 48 upper-case hex
    ''' characters. Every failure path returns 48 zeros, a blank glyph, instead of raising.
    ''' </summary>
    Public Function GetZiku(ByVal StrUcode As UShort) As String
        '根据汉字的unicode码(16位二进制码)，获取汉字的字库码(32位二进制码)
        Dim HZK() As Byte
        Dim i As Integer
        Dim ByteLocate As UInteger
        Dim b As Byte
        Dim FileLen As Long

        GetZiku = ""

        Dim sbTmp As New Text.StringBuilder
        Dim bA(23) As Byte
        i = 0

        Try
            ' These two code points lie below &H3000, which the file does not cover, so their
            ' bitmaps are kept inline.
            If StrUcode = &H2103 Then
                GetZiku = "020502F804020202040E8000000000000102020202010000"

                Exit Function
            ElseIf StrUcode = &H2109 Then
                GetZiku = "0609090601FF212173070000000000000407040000000000"
                Exit Function

            End If

            ' The font file starts at &H3000, so any other lower code point, including ASCII, gets
            ' a blank glyph.
            If StrUcode < &H3000 Then
                GetZiku = "000000000000000000000000000000000000000000000000"
                Exit Function
            End If

            ' Glyphs are stored back to back, 24 bytes each. For example, &H4E00 gives (&H4E00 -
            ' &H3000) * 24 = 7680 * 24 = 184320.
            ByteLocate = (StrUcode - &H3000) * 24

            Dim path As String
            ' The file is opened and read whole on every call, so a full rebuild reads it once per
            ' character.
            path = Application.StartupPath & "\hzk12f_600P.dat"

            If (System.IO.File.Exists(path) = True) Then
                Dim fs As System.IO.FileStream
                fs = New System.IO.FileStream(path, FileMode.Open, FileAccess.Read)
                FileLen = fs.Length
                ReDim HZK(FileLen - 1)

                fs.Read(HZK, 0, HZK.Length)
                fs.Close()

                ' Offsets past the end give a blank glyph. An offset within the last 23 bytes
                ' passes this test but makes the copy below throw, and the Catch turns that into a
                ' blank glyph too.
                If ByteLocate >= HZK.Length Then
                    GetZiku = "000000000000000000000000000000000000000000000000"
                    Exit Function
                End If

                i = 0
                Do While i <= 23


                    bA(i) = HZK(ByteLocate + i)
                    i = i + 1

                Loop

                b = 0
                ' Hex of a byte yields one or two digits, so each byte becomes exactly two
                ' characters: 5 becomes 05 and 171 becomes AB.
                Do While b <= 23
                    If Len(Hex(bA(b))) = 1 Then
                        sbTmp.Append("0" & Hex(bA(b)))
                    ElseIf Len(Hex(bA(b))) = 2 Then
                        sbTmp.Append(Hex(bA(b)))
                    End If
                    b = b + 1
                Loop
                GetZiku = sbTmp.ToString
            Else

                ' A missing font file shows a message on each call, which during a full rebuild
                ' means once per character.
                MsgBox(Common.Info(info_Text.缺少字库文件_请与厂家联系))

                GetZiku = "000000000000000000000000000000000000000000000000"
            End If

        Catch ex As Exception
            GetZiku = "000000000000000000000000000000000000000000000000"
        End Try

    End Function

    ''' <summary>
    ''' Sends the count of table characters past the fixed set, then the code point of each
    ''' character past StrDefaultNum, one word per character.
    ''' </summary>
    Public Sub WriteUcode()

        Dim WriteAddr As Integer
        Dim Tmp As String

        '把Ucode码转换成 写入WriteAddr的大小 并写入
        '写自定义汉字个数
        debugPrint(Format(Now, "yyyy-MM-dd HH:mm:ss.fff") & "WriteUcode" & "写入汉字的个数", False)
        ' The count is Len(StrWord) minus ZK_Num_FixedHZ, written one word past
        ' ChineseUcodeRead_Addr. With 105 characters and 100 fixed, it sends 5.
        ReadWriteData(0, 6, ZK.ChineseUcodeRead_Addr + 1, Len(ZK.StrWord) - ZK.ZK_Num_FixedHZ, 0, -1, 100)

        ' Holds one slot per character past StrDefaultNum. With 105 characters and StrDefaultNum
        ' 100 the bounds are 0 to 4. With exactly StrDefaultNum characters the upper bound is -1,
        ' which gives an empty array.
        Dim bWriteWord(Len(ZK.StrWord) - 1 - ZK.StrDefaultNum) As UInt16

        debugPrint(Format(Now, "yyyy-MM-dd HH:mm:ss.fff") & "WriteUcode" & "写Ucode码", False)
        '清空字符串
        ZK.StrWordUcode = ""
        Tmp = ""

        '写入汉字的unicode码
        For WriteAddr = 1 To Len(ZK.StrWord)
            If WriteAddr > ZK.StrDefaultNum Then
                ' Produces four hex digits, then swaps the two bytes so the low byte comes first:
                ' &H4E2D becomes 4E2D and then 2D4E. StrWordUcode is only tested below for being
                ' non-empty.
                Tmp = Microsoft.VisualBasic.Right("0000" & Hex(AscW(Mid(ZK.StrWord, WriteAddr, 1))), 4)
                Tmp = Microsoft.VisualBasic.Right(Tmp, 2) & Microsoft.VisualBasic.Left(Tmp, 2)
                ZK.StrWordUcode = ZK.StrWordUcode + Tmp

                ' Position StrDefaultNum + 1 maps to slot 0.
                bWriteWord(WriteAddr - ZK.StrDefaultNum - 1) = AscW(Mid(ZK.StrWord, WriteAddr, 1))
            End If
        Next WriteAddr

        '写UNIcode
        If Len(ZK.StrWordUcode) > 0 Then

            debugPrint(Format(Now, "yyyy-MM-dd HH:mm:ss.fff") & "WriteUcode" & "写数据", False)
            For WriteAddr = 0 To bWriteWord.Length - 1
                ' Code points go to consecutive word addresses after those already used. With 5
                ' custom characters, the first goes to 20004 + 5 = 20009. A failed word shows a
                ' message and sets WorkNum to 0, but the loop still tries the rest.
                If ReadWriteData(ModAddr, 6, (ZK.ChineseUcodeWrite_Addr + ZK.ZK_Num_CustomHZ + WriteAddr), bWriteWord(WriteAddr), 0, -1, 100) = False Then
                    MsgBox(Common.Info(info_Text.写入数据失败))
                    debugPrint(Format(Now, "yyyy-MM-dd HH:mm:ss.fff@@@@@@@@@@@@@@@@@@@@@@@@") & "WriteUcode" & "写入数据失败", False)
                    WorkNum = 0
                End If
            Next WriteAddr

        End If

        '写入字库Ucode
        ZK.WStrWordUcodeFlag = False
        ComCmd.ReadUcode = True

    End Sub
    ''' <summary>
    ''' Writes the whole of ZK.MenuString at StringPosition_Addr with the same unlock, erase, write
    ''' and lock sequence. On success it resets the progress bar and reports completion. MenuString
    ''' itself is left as it is; this module only ever appends to it.
    ''' </summary>
    Public Sub WriteFlashString()
        '解锁
        debugPrint(Format(Now, "yyyy-MM-dd HH:mm:ss.fff") & "WriteFlashString" & "解锁", False)
        If ReadWriteZiKu(0, 9, ZK.StringPosition_Addr, 0, "0") = False Then
            WorkNum = 0
            Exit Sub
        End If
        System.Threading.Thread.Sleep(100)


        '擦除
        debugPrint(Format(Now, "yyyy-MM-dd HH:mm:ss.fff") & "WriteFlashString" & "擦除", False)
        If ReadWriteZiKu(0, 9, ZK.StringPosition_Addr, 1, "0") = False Then
            WorkNum = 0
            Exit Sub
        End If
        System.Threading.Thread.Sleep(100)


        '写入字库字符串信息
        debugPrint(Format(Now, "yyyy-MM-dd HH:mm:ss.fff") & "WriteFlashString" & "写入数据", False)

        ' MenuString is hex text, so its length halves to a byte count. Each field from WriteZiKu
        ' adds up to 44 characters, or 22 bytes.
        If ReadWriteZiKu(0, 10, ZK.StringPosition_Addr, Len(ZK.MenuString) / 2, ZK.MenuString) = False Then
            MsgBox(Common.Info(info_Text.写入数据失败))
            debugPrint(Format(Now, "yyyy-MM-dd HH:mm:ss.fff@@@@@@@@@@@@@@@@@@@@@@@@") & "WriteFlashString" & "写入数据失败", False)
            WorkNum = 0
            Exit Sub
        End If
        System.Threading.Thread.Sleep(100)

        '加锁命令
        debugPrint(Format(Now, "yyyy-MM-dd HH:mm:ss.fff") & "WriteFlashString" & "加锁", False)
        If ReadWriteZiKu(0, 9, ZK.StringPosition_Addr, 2, "0") = False Then
            WorkNum = 0
            Exit Sub
        End If

        Main_Work.SetProgressBarValue(-1)
        MsgBox(Common.Info(info_Text.模块配置写入完成))
        ZK.ByteNum = ""


    End Sub
    ''' <summary>
    ''' Each description first goes through WriteZiKu with LabelStr True, which only registers new
    ''' characters and leaves MenuString untouched. string_Conversion_A then packs it into ten words
    ''' starting at 229, 239 and 249, the same blocks Config_string_Conversion_B reads back.
    ''' </summary>
    Public Sub Config_string_Conversion_A()
        '将菜单控制页需写入的语言文字转换为控制矩阵16位整数

        WriteZiKu(Config_string.控制器描述1, True)
        string_Conversion_A(Config_string.控制器描述1, 229)

        WriteZiKu(Config_string.控制器描述2, True)
        string_Conversion_A(Config_string.控制器描述2, 239)

        WriteZiKu(Config_string.控制器描述3, True)
        string_Conversion_A(Config_string.控制器描述3, 249)

    End Sub
    ''' <summary>
    ''' Registers characters of DataGridstr in StrWord. Unless LabelStr is True, it also appends the
    ''' text's encoding to MenuString as a fixed 22-byte field: table characters become four hex
    ''' digits from FA00 upward, and others become two hex digits of their Asc code.
    ''' </summary>
    Public Sub WriteZiKu(ByVal DataGridstr As String, Optional ByVal LabelStr As Boolean = False)
        'ByVal DataGridstr As String 表格控件Dtring单元赋值
        'ByVal LabelStr As String 文本框控件Dtring单元赋值

        Dim bAddr As Integer
        Dim bChar As String = ""

        Dim fir As Integer
        If Len(DataGridstr) > 0 Then

            ' Length is counted in bytes of Encoding.Default, not in characters, so a character
            ' that encodes to two bytes counts twice.
            fir = System.Text.Encoding.Default.GetBytes(DataGridstr).Length
            debugPrint("字符长度是" & fir, False)
            If fir > 22 Then           '无论半角和全角字符，每个都按一个字符计算，最多计算22个字符
                ' Starting at 11 characters suffices, since 11 characters of at most two bytes
                ' cannot pass 22 bytes. If the next character jumps the count from 21 to 23 bytes,
                ' the text is cut to 21 bytes and a space fills the 22nd.
                For bAddr = 11 To 22

                    fir = System.Text.Encoding.Default.GetBytes(Microsoft.VisualBasic.Left(DataGridstr, bAddr)).Length
                    If fir = 22 Then
                        DataGridstr = Microsoft.VisualBasic.Left(DataGridstr, bAddr)
                        Exit For
                    ElseIf fir > 22 Then

                        DataGridstr = Microsoft.VisualBasic.Left(DataGridstr, bAddr - 1) & " "
                        Exit For
                    End If

                Next
            Else
                If LabelStr = False Then
                    ' Pads with spaces up to 22 bytes, so a 10-byte text gets 12 spaces. Label
                    ' text is left unpadded.
                    For bAddr = fir To 21
                        DataGridstr = DataGridstr + " "
                    Next
                End If


            End If

            '写入汉字
            For bAddr = 1 To Len(DataGridstr)

                '写入汉字
                Dim hstr As String
                hstr = Mid(DataGridstr, bAddr, 1)
                '汉字保存到StrWord
                If (Asc(hstr) < 0) Or (AscW(hstr) >= 128) Then
                    ' Characters below 247, and any whose Asc code is 128, stay out of the table;
                    ' all others are appended once. Text comparison means a character that matches
                    ' an existing entry without regard to case counts as already present.
                    If (Asc(hstr) = 128) Or (AscW(hstr) < 247) Then
                    ElseIf InStr(ZK.StrWord, hstr, CompareMethod.Text) = 0 Then
                        ZK.StrWord = ZK.StrWord + hstr
                        ZK.WriteNewChinese = True
                    End If
                End If

                If LabelStr = False Then
                    ' A table position p is sent as Hex(64000 + p - 1), so p = 1 gives FA00 and p
                    ' = 5 gives FA04. The first byte is therefore always at least &HFA, which is
                    ' how string_Conversion_B spots an index. Positions up to 1536 fit in four
                    ' digits.
                    If InStr(ZK.StrWord, hstr, CompareMethod.Text) > 0 Then
                        '对汉字在StrWord中的位置进行转换
                        bChar = bChar + Hex(InStr(ZK.StrWord, hstr, CompareMethod.Text) + 64000 - 1)
                    Else
                        bChar = bChar + Microsoft.VisualBasic.Right("0" + Hex(Asc(hstr)), 2)
                    End If
                End If

            Next bAddr

        Else    '无汉字则不处理
            ' An empty text still produces a full field of 22 space bytes, unless LabelStr is
            ' True.
            If LabelStr = False Then
                    For bAddr = 1 To 22
                        bChar = bChar + "20"
                    Next bAddr
            End If

        End If
        If LabelStr = False Then
            ' Caps the field at 44 hex characters, 22 bytes, and drops anything past that.
            If bChar.Length > 44 Then
                bChar = Strings.Left(bChar, 44)
            End If
            debugPrint(bChar, False)
            ZK.MenuString = ZK.MenuString & bChar
        End If

    End Sub
    ''' <summary>
    ''' Encodes inString into ten words of Define.IndataConfig starting at N, two bytes per word
    ''' with the first byte in the low half. Unlike WriteZiKu, it adds to the table any character
    ''' from 250 up, or with a negative Asc code, by itself.
    ''' </summary>
    Public Sub string_Conversion_A(ByVal inString As String, ByVal N As UInt16)

        '窗选，将s中的语言文字转换为控制矩阵16位整数！！！！！！！
        Dim i As Short
        Dim sAddr As Short
        Dim s1 As String
        Dim pos As Integer

        s1 = ""

        If Len(inString) > 0 Then
            '把汉字的位置转换过来
            For sAddr = 1 To Len(inString)
                '写入汉字
                Dim hstr As String
                hstr = Mid(inString, sAddr, 1)

                '写入汉字
                If (AscW(hstr) >= 250) Or Asc(hstr) < 0 Then

                    pos = InStr(ZK.StrWord, hstr, CompareMethod.Text)
                    If pos > 0 Then
                        '对汉字在StrWord中的位置进行转换
                        s1 = s1 + Hex(64000 + pos - 1)
                    Else
                        ZK.StrWord = ZK.StrWord + hstr
                        ' The index is resolved after the append, so a new character gets its
                        ' final position at once: appending to a 7-character table gives position
                        ' 8, encoded as FA07.
                        pos = InStr(ZK.StrWord, hstr, CompareMethod.Text)
                        '对汉字在StrWord中的位置进行转换
                        s1 = s1 + Hex(64000 + pos - 1)
                        ZK.WriteNewChinese = True

                    End If

                Else
                    ' Other characters become one byte of their Asc code, with a leading zero for
                    ' codes below 16.
                    s1 = s1 + Microsoft.VisualBasic.Right("0" + Hex(Asc(hstr)), 2)

                End If
            Next sAddr

            ' Pads with 20 (space) bytes up to 20 bytes, or 40 hex characters. The words below
            ' read only those first 40, so longer text is cut.
            If Len(s1) / 2 < 20 Then
                For i = (Len(s1) / 2 + 1) To 20
                    s1 = s1 & "20"
                Next i
            End If

            For i = 0 To 9
                ' Word i takes byte pair i with the first byte low. For example, 4142 from AB
                ' becomes &H42 * 256 + &H41 = &H4241.
                Define.IndataConfig(N + i) = Val("&H" & Mid(s1, i * 4 + 1 + 2, 2)) * 256 + Val("&H" & Mid(s1, i * 4 + 1, 2))
            Next i
        Else
            For i = 0 To 9
                ' An empty text fills all ten words with two spaces each.
                Define.IndataConfig(N + i) = &H2020
            Next i
        End If
        '汉字替换代码结束
    End Sub
    Public Sub Config_string_Conversion_B()
        '将控制矩阵16位整数转换为语言文字
        Config_string.控制器描述1 = string_Conversion_B(229)
        Config_string.控制器描述2 = string_Conversion_B(239)
        Config_string.控制器描述3 = string_Conversion_B(249)

    End Sub
    ''' <summary>
    ''' Unpacks ten words starting at N into 20 bytes, low byte first, and decodes them. Bytes from
    ''' &amp;HFA up start a two-byte table index, 0 ends the text, and anything else is one
    ''' character via Chr.
    ''' </summary>
    Public Function string_Conversion_B(ByVal N As Short) As String
        '将控制矩阵16位整数转换为语言文字

        If ZK.StrWord = "" Then
            ' Without a table no index can be resolved, so a placeholder is returned.
            Return "***"
        End If


        Dim i As Integer
        Dim j As Integer
        Dim c(19) As Byte
        For i = 0 To 9
            c(2 * i) = Define.IndataConfig(N + i) And &HFF
            c(2 * i + 1) = (Define.IndataConfig(N + i) >> 8) And &HFF
        Next i
        Dim s As String
        s = ""
        For i = 0 To 19
            If (c(i) >= 250) Then
                ' A glyph index started in the last byte lost its second byte to the 20-byte
                ' limit, so the text ends before it.
                If i = 19 Then Exit For
                ' Reverses the 64000 + p - 1 encoding: bytes FA 04 give (250 - 250) * 256 + 4 + 1
                ' = 5, the fifth table character. An index beyond the table becomes a space.
                j = (c(i) - 250) * 256 + c(i + 1) + 1
                If j <= Len(ZK.StrWord) Then
                    s = s + Mid(ZK.StrWord, j, 1)
                Else
                    s = s + " "
                End If
                ' Skips the index's second byte, which the loop would otherwise read as a
                ' character.
                i = i + 1
            ElseIf c(i) = 0 Then
                ' A 0 byte ends the text, so all-zero words give an empty description.
                Exit For
            Else
                s = s + Chr(c(i))
            End If
        Next i

        ' Trim removes the space padding added during encoding.
        Return Trim(s)
    End Function
    ''' <summary>
    ''' Sends one flash command (FunNum 9), or writes ByteLen bytes given as hex in ByteStr (FunNum
    ''' 10). Writes are split into chunks, and a chunk is resent when its reply is missing or bad.
    ''' The retry budget of three is shared by all chunks of one call, since RepeatNum is set only
    ''' once. ComData_Err is set to the opposite of the returned result.
    ''' </summary>
    Public Function ReadWriteZiKu(ByVal Addr As Byte, ByVal FunNum As Byte, ByVal StartAddr As ULong, ByVal ByteLen As Integer, Optional ByVal ByteStr As String = "0") As Boolean
        '写 FunNum = 10
        '解锁 FunNum = 9, ByteLen = 0
        '擦除 FunNum = 9, ByteLen = 1,
        '加锁 FunNum = 9, ByteLen = 2,

        'FunNum = 9 StartAddr = 字库命令区  ByteLen = 0（解锁），1（擦除）, 2（加锁）
        'FunNum = 10 StartAddr = 写入的起始数据地址   ByteLen = 写入的长度  ByteStr = 写入的数据
        Dim sendBytes() As Byte
        Dim ByteLenMax As UShort
        Dim bAddr As UShort
        Dim bTmp As UShort
        Dim ReadSuccess As Boolean
        Dim RepeatNum As Byte
        Dim Num As UShort
        Dim RepeatCount As Long

        debugPrint("#######字库操作", False)
        debugPrint(Format(Now, "yyyy-MM-dd HH:mm:ss.fff") & "ReadWriteZiKu" & "功能码" & FunNum & "起始地址" & vbTab & StartAddr & "长度" & ByteLen & "内容" & ByteStr, False)
        ReDim sendBytes(0)

        ByteLenMax = 0
        RepeatNum = 3
        Num = 0
        ' Any runtime error, such as bad hex in ByteStr or a port exception, jumps to ExitZiKu and
        ' returns the current ReadSuccess.
        On Error GoTo ExitZiKu

        ' Com_Hold stays True for the whole exchange and is cleared only at ExitZiKu.
        Com_Hold = True
        Do
            ' Each chunk advances the progress bar while it is below 95: by 3 during language
            ' string writes and by 5 otherwise.
            If ProBarCurrentValue < 95 Then
                If ComCmd.WriteLangString = True Then
                    Main_Work.SetProgressBarValue(ProBarCurrentValue + 3)
                Else
                    Main_Work.SetProgressBarValue(ProBarCurrentValue + 5)
                End If

            End If

            ' Chunk size is 240 bytes, or 52 over USB, where the device address and YzCode are
            ' also forced to 0. For example, 500 bytes over serial go as 240, 240 and 20 at
            ' offsets 0, 240 and 480.
            ByteLenMax = 240

            If USB_Com Then
                ByteLenMax = 52
                Addr = 0
                YzCode = 0
            End If

            If ByteLen > ByteLenMax Then
                bTmp = ByteLenMax
            Else
                bTmp = ByteLen
            End If

            Do
                ReadSuccess = False
                If Com_Err Then GoTo ExitZiKu
                If Not USB_Com And TCP_IP Then
                    If TCPClient IsNot Nothing AndAlso Not TCPClient.Connected Then
                        GoTo ExitZiKu
                    End If
                End If
                If FunNum = 9 Then
                    ' Command frame, 10 bytes: address, function, the start address in four bytes
                    ' high byte first, and the length field high byte first. The CRC follows, low
                    ' byte then high byte, computed over the first eight bytes from an initial
                    ' &HFF/&HFF.
                    ReDim sendBytes(9)
                    sendBytes(0) = Addr
                    sendBytes(1) = FunNum
                    sendBytes(2) = StartAddr >> 24
                    sendBytes(3) = (StartAddr >> 16) And &HFF
                    sendBytes(4) = (StartAddr >> 8) And &HFF
                    sendBytes(5) = StartAddr And &HFF
                    sendBytes(6) = (bTmp >> 8)
                    sendBytes(7) = bTmp And &HFF
                    CRCH = &HFF
                    CRCL = &HFF
                    For bAddr = 0 To 7
                        Calc_CRC(sendBytes(bAddr))
                    Next bAddr
                    sendBytes(8) = CRCL
                    sendBytes(9) = CRCH
                ElseIf FunNum = 10 Then
                    ' Write frame, 9 + bTmp bytes. The start address advances by Num for each
                    ' chunk, and one count byte (which 240 fits) precedes the data and CRC. With
                    ' ByteLen 0, a frame with count 0 and no data is still sent.
                    ReDim sendBytes(7 + bTmp + 1)
                    sendBytes(0) = Addr
                    sendBytes(1) = FunNum
                    sendBytes(2) = (StartAddr + Num) >> 24
                    sendBytes(3) = ((StartAddr + Num) >> 16) And &HFF
                    sendBytes(4) = ((StartAddr + Num) >> 8) And &HFF
                    sendBytes(5) = (StartAddr + Num) And &HFF
                    sendBytes(6) = bTmp
                    For bAddr = 0 To bTmp - 1
                        ' Chunk data starts Num * 2 characters into ByteStr, so ByteStr must hold
                        ' at least 2 * ByteLen hex characters.
                        sendBytes(7 + bAddr) = CByte("&h" & ByteStr.Substring(2 * bAddr + Num * 2, 2))
                    Next
                    CRCH = &HFF
                    CRCL = &HFF
                    For bAddr = 0 To 6 + bTmp
                        Calc_CRC(sendBytes(bAddr))
                    Next bAddr
                    sendBytes(7 + bTmp) = CRCL
                    sendBytes(8 + bTmp) = CRCH
                End If
                debugPrint(Format(Now, "yyyy-MM-dd HH:mm:ss.fff") & "ReadWriteZiKu" & IIf(USB_Com, "USB", "COM") & "发送数据" & vbTab & ByteArray2HexString(sendBytes), False)
                If USB_Com Then
                    If USB_HID.WriteReport(sendBytes) = 0 Then
                        debugPrint(Format(Now, "yyyy-MM-dd HH:mm:ss.fff") & "ReadWriteZiKu" & "USB发送数据失败", False)
                        GoTo ExitZiKu
                    End If

                Else
                    If Not TCP_IP Then
                        COM.WriteTimeout = 1000
                        COM.ReadTimeout = 2000
                        COM.DiscardOutBuffer()
                        COM.DiscardInBuffer()
                        COM.Write(sendBytes, 0, sendBytes.Length)
                    Else
                        If TCPClient Is Nothing Then
                            GoTo ExitZiKu
                        End If
                        ' Over TCP, each frame waits 300 ms before it is sent. Only command frames
                        ' then wait, up to the Tmr_Rxd interval, for a reply; a missed reply uses
                        ' one retry and resends.
                        System.Threading.Thread.Sleep(300)


                        debugPrint(Format(Now, "yyyy-MM-dd HH:mm:ss.fff") & "ReadWriteData" & vbTab & "TCP_IP" & "发送数据" & vbTab & "起始地址：" & StartAddr + Num & "功能码：" & FunNum & "数据长度：" & bTmp, False)

                        TCPClient.WriteAsyncData(StartAddr + Num, bTmp, FunNum, sendBytes)

                        If FunNum <> 10 Then
                            Tmr_Rxd_Flag = False
                            Tmr_Rxd.Interval = 5000
                            Tmr_Rxd.Enabled = True

                            Do While Not Tmr_Rxd_Flag

                                If TCPClient IsNot Nothing Then
                                    If TCPClient.ReadSuccess Then
                                        sendBytes = TCPClient.ReadData
                                        Exit Do
                                    End If
                                End If
                                Application.DoEvents()
                            Loop

                            If Tmr_Rxd_Flag Then
                                RepeatNum -= 1
                                If RepeatNum <= 0 Then
                                    GoTo ExitZiKu
                                End If
                                Continue Do
                            End If
                        Else

                            debugPrint(Format(Now, "yyyy-MM-dd HH:mm:ss.fff"), False)
                        End If
                        Tmr_Rxd.Enabled = False

                    End If
                End If

                ' The send buffer is reused for the reply and sized to the expected answer: 10
                ' bytes for a command, 9 for a write.
                If FunNum = 9 Then
                    ReDim sendBytes(9)
                ElseIf FunNum = 10 Then
                    ReDim sendBytes(8)
                End If
                ' Ticks are 100 ns, so 20000000 ticks gives a 2-second reply timeout for both USB
                ' and serial.
                RepeatCount = Now().Ticks
                If USB_Com Then
                    Do
                        If USB_HID.ReadReport(sendBytes) Then
                            Exit Do
                        End If
                        If ((Now().Ticks - RepeatCount) > 20000000) Then
                            debugPrint("接收超时", False)
                            Exit Do
                        End If
                    Loop
                Else
                    If Not TCP_IP Then
                        Do
                            ' Serial replies are accepted only when exactly the expected number of
                            ' bytes is waiting. A timeout uses one retry and resends the same
                            ' chunk.
                            If COM.BytesToRead = sendBytes.Length Then
                                Exit Do
                            Else
                                If ((Now().Ticks - RepeatCount) > 20000000) Then
                                    debugPrint("接收超时", False)
                                    Exit Do
                                End If
                            End If
                        Loop
                        If COM.BytesToRead = sendBytes.Length Then
                            COM.Read(sendBytes, 0, sendBytes.Length)
                        Else
                            RepeatNum -= 1
                            debugPrint(Format(Now, "yyyy-MM-dd HH:mm:ss.fff") & "数据失败Com口没有回数据", False)
                            If RepeatNum <= 0 Then
                                GoTo ExitZiKu
                            Else
                                Continue Do
                            End If
                        End If

                    End If
                End If
                debugPrint(Format(Now, "yyyy-MM-dd HH:mm:ss.fff") & "ReadWriteZiKu" & "收到数据" & vbTab & ByteArray2HexString(sendBytes), False)
                ' Write frames and TCP exchanges count as successful once they get here, without a
                ' CRC check. Only command replies over serial or USB are verified.
                If FunNum = 10 Or TCP_IP Then
                    ReadSuccess = True
                    Exit Do
                End If
                CRCH = &HFF
                CRCL = &HFF
                For bAddr = 0 To sendBytes.Length - 3
                    Calc_CRC(sendBytes(bAddr))
                Next bAddr
                ' The reply's last two bytes must match the CRC of the rest, low byte first. A
                ' mismatch uses one retry.
                If sendBytes(sendBytes.Length - 2) = CRCL And sendBytes(sendBytes.Length - 1) = CRCH Then
                    ReadSuccess = True
                    Exit Do
                End If
                RepeatNum -= 1
                If RepeatNum <= 0 Then
                    GoTo ExitZiKu
                End If
            Loop
            ' After a good reply, the next chunk starts ByteLenMax bytes further on, both in the
            ' flash address and in ByteStr.
            If ByteLen > ByteLenMax Then
                Num = Num + ByteLenMax
                ByteLen = ByteLen - ByteLenMax
            Else
                Exit Do
            End If
        Loop

ExitZiKu:
        If Not ReadSuccess Then
            ComData_Err = True
        Else
            ComData_Err = False
        End If
        Com_Hold = False
        Return ReadSuccess
    End Function


End Module
