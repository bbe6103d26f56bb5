''' <summary>Rules the program rests on: CRC, bit tests, value and time formats, reverse-logic output LEDs.</summary>
Public Class RuleTests
    <Fact>
    Public Sub Crc_OfKnownFrame()
        ' The CRC registers start at FF FF for each frame; 01 03 00 00 00 01 yields low byte 84
        ' and high byte 0A.
        CRCH = &HFF : CRCL = &HFF
        For Each b As Byte In {1, 3, 0, 0, 0, 1} : Calc_CRC(b) : Next
        Assert.Equal(New Byte() {&H84, &HA}, {CRCL, CRCH})
    End Sub

    <Theory, InlineData(17, True), InlineData(16, False)>
    Public Sub BitState_WrapsAt16(ByVal bit As Integer, ByVal expected As Boolean)
        ' The bit index is taken modulo 16: 17 tests bit 1 of 2 (set), 16 tests bit 0 (clear).
        Assert.Equal(expected, BitState(2, bit))
    End Sub

    <Theory, InlineData(1234, "12.34"), InlineData(&H84D2, "123.4")>
    Public Sub Current_ScaleByBit15(ByVal v As Integer, ByVal s As String)
        ' Bit 15 chooses one decimal instead of two: &H84D2 without bit 15 is 1234 and shows
        ' 123.4.
        Assert.Equal(s, Calc_Current(v))
    End Sub

    <Theory, InlineData(999, "9.99"), InlineData(1234, "12.3"), InlineData(12345, "123")>
    Public Sub Point_DecimalsByRange(ByVal v As Integer, ByVal s As String)
        ' 999 keeps two decimals, 1234 one and 12345 none.
        Assert.Equal(s, Calc_Point(v))
    End Sub

    <Fact>
    Public Sub DisplayTimes()
        ' 1505 min = 1440 + 60 + 5 and 90061 s = 86400 + 3600 + 60 + 1; nonzero results end with a
        ' space, zero gives a bare unit.
        Assert.Equal({"0min", "1d 1h 5min ", "0s", "1d 1h 1min 1s "}, {DisplayTime_min(0), DisplayTime_min(1505), DisplayTime_sec(0), DisplayTime_sec(90061)})
    End Sub

    <Fact>
    Public Sub OutputLed_ReverseLogicLitWhenBitClear()
        OnUi(Sub()
                 Dim pic As New PictureBox With {.Visible = False}
                 BitData(6) = 0
                 ' With bit word 6 clear, output 32 shows the LED while output 5 hides it.
                 SetLedOutPut(32, 1, 6, 0, pic)
                 Assert.True(pic.Visible)
                 SetLedOutPut(5, 1, 6, 0, pic)
                 Assert.False(pic.Visible)
             End Sub)
    End Sub
End Class
