''' <summary>Language pack and descriptions: character encoding rules, and a language pack written to the stand-in.</summary>
Public Class LanguageTests
    Implements IClassFixture(Of Device)
    ''' <summary>
    ''' One Device instance is shared by every test in this class through the xUnit class fixture.
    ''' </summary>
    Private ReadOnly d As Device

    Public Sub New(ByVal d As Device)
        Me.d = d
    End Sub

    <Fact>
    Public Sub Description_EncodedThenDecoded_GivesTextBack()
        OnUi(Sub()
                 MainForm()
                 ZK.StrWord = "电压"
                 string_Conversion_A("A电流B", 239)
                 ' 电压 already holds 电, so encoding the description adds only 流 to the end of the
                 ' character table.
                 Assert.Equal("电压流", ZK.StrWord)
                 Assert.Equal("A电流B", string_Conversion_B(239))
                 '第 20 字节起的汉字放不下, 读回时略去
                 string_Conversion_A(New String("A"c, 19) & "电", 239)
                 Assert.Equal(New String("A"c, 19), string_Conversion_B(239))
                 ' The flag is cleared so that a character added above does not leave it set for
                 ' later tests.
                 ZK.WriteNewChinese = False
             End Sub)
    End Sub

    <Fact>
    Public Sub MenuString_PaddedTo22Bytes_AndCutAt22()
        ZK.MenuString = "" : ZK.StrWord = "电"
        WriteZiKu("A电")
        WriteZiKu(New String("x"c, 25))
        WriteZiKu(New String("x"c, 21) & "电")
        ' Each call appends exactly 22 bytes. "A电" gives 41, FA 00 and 19 spaces (20). Twenty-five
        ' x's are cut to 22. Twenty-one x's leave one byte, too few for the two-byte 电, so 电 is
        ' dropped and one space pads the string. That gives 22 + 21 = 43 bytes of 78 before the
        ' last space.
        Assert.Equal("41FA00" & String.Concat(Enumerable.Repeat("20", 19)) & String.Concat(Enumerable.Repeat("78", 43)) & "20", ZK.MenuString)
    End Sub

    <Fact>
    Public Sub Glyphs_BuiltInBelowU3000()
        ' Each glyph is 24 bytes, shown as 48 hex digits. U+2103 and U+2109 have built-in bitmaps,
        ' while the letter A gives all zeros.
        Assert.Equal("020502F804020202040E8000000000000102020202010000", GetZiku(&H2103))
        Assert.Equal("0609090601FF212173070000000000000407040000000000", GetZiku(&H2109))
        Assert.Equal(New String("0"c, 48), GetZiku(&H41))
    End Sub

    <Fact>
    Public Sub LanguagePack_StringsLandInFlash_NewCharacterCodesReadBack()
        OnUi(Sub()
                 d.Connect()
                 Dim fixedChars As String = ZK.StrWord
                 ZK.MenuString = ""
                 For i As Integer = 1 To 11 : WriteZiKu("Menu " & i) : Next
                 WriteZiKu("新" & fixedChars.Substring(0, 1))
                 Assert.True(ZK.WriteNewChinese)
                 WriteUcode()
                 ' After the new character's code is sent, one main cycle is expected to read the
                 ' character table back with 新 appended after the fixed characters.
                 Main_Work.Main_Cycle()
                 Assert.Equal(fixedChars & "新", ZK.StrWord)
                 '写字符串: 同 WriteFlashString 的擦除与写入 (其结尾的 MsgBox 会挡住测试)
                 Assert.True(ReadWriteZiKu(0, 9, ZK.StringPosition_Addr, 1))
                 Assert.True(ReadWriteZiKu(0, 10, ZK.StringPosition_Addr, ZK.MenuString.Length \ 2, ZK.MenuString))
                 Assert.True(d.HasLine("flash 080CB000 " & ZK.MenuString.Length \ 2 & " " & ZK.MenuString))
                 '全部重写: 点阵从第一个字起写, 与字符序号一致
                 ZK.StrWord = ChrW(&H2103) & ChrW(&H2109)
                 WriteFlashZK(True)
                 ' Two glyphs of 24 bytes each are expected as one 48-byte run from the start of
                 ' the glyph area, the first glyph first, matching their order in StrWord.
                 Assert.True(d.HasLine("flash 080C0000 48 " & GetZiku(&H2103) & GetZiku(&H2109)))
             End Sub)
    End Sub
End Class
