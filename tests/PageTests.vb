''' <summary>Configuration pages, the scheduler page and the watch page's PF timer rule.</summary>
Public Class PageTests
    <Fact>
    Public Sub ConfigPage_WritesEditedWord_AndShowsStoredWordAfterReload()
        OnUi(Sub()
                 MainForm().NewContr(Enum_ContrName.HAT9420LT, "HAT9420LT", False)
                 Dim g As DataGridView = Grid(Open("开关"))
                 ' Non-numeric input is refused and the cell keeps 50.
                 Edit(g, 2, "x")
                 Assert.Equal(50, CInt(g.Rows(2).Cells(1).Value))
                 Edit(g, 2, "77")
                 ' With ReadValueFlag False, UI_Set_fr_Form copies the page into IndataConfig;
                 ' with True it loads IndataConfig into the page, as the 88 round trip shows.
                 ReadValueFlag = False : UI_Set_fr_Form()
                 Assert.Equal(77US, IndataConfig(37))
                 IndataConfig(37) = 88
                 ReadValueFlag = True : UI_Set_fr_Form()
                 Assert.Equal(88, CInt(g.Rows(2).Cells(1).Value))
             End Sub)
    End Sub

    <Fact>
    Public Sub ConfigPage_EditKept_WhenAnotherNodeIsPicked()
        OnUi(Sub()
                 MainForm().NewContr(Enum_ContrName.HAT9420LT, "HAT9420LT", False)
                 Edit(Grid(Open("开关")), 2, "77")
                 ' Picking another node stores the pending edit into word 37 without an explicit
                 ' write.
                 Open("同步")
                 Assert.Equal(77US, IndataConfig(37))
             End Sub)
    End Sub

    <Fact>
    Public Sub StartStop_MonthMasksAndDays_ReadAndWritten()
        OnUi(Sub()
                 MainForm().NewContr(Enum_ContrName.HAT9420LT, "HAT9420LT", False)
                 ' Word 101 bits 0..2 drive CheckBox3..5, and word 108 bit 0 drives CheckBox31 and
                 ' bit 11 CheckBox42; 5 sets bits 0 and 2, and &H800 sets bit 11.
                 IndataConfig(101) = 5 : IndataConfig(108) = &H800 : IndataConfig(96) = 3 : IndataConfig(111) = 7
                 Dim p As Frm_StartStop = Open("定时开停机设置")
                 Assert.Equal({True, False, True, False, True}, {p.CheckBox3.Checked, p.CheckBox4.Checked, p.CheckBox5.Checked, p.CheckBox31.Checked, p.CheckBox42.Checked})
                 ' Combo indexes are the stored value minus one: 3 gives 2, 7 gives 6; written
                 ' back, index 9 gives 10 and 0 gives 1.
                 Assert.Equal({2, 6}, {p.ComboBox3.SelectedIndex, p.ComboBox8.SelectedIndex})
                 p.CheckBox3.Checked = False : p.CheckBox31.Checked = True
                 p.ComboBox3.SelectedIndex = 9 : p.ComboBox8.SelectedIndex = 0
                 ReadValueFlag = False : UI_Set_fr_Form()
                 ' Unchecking CheckBox3 turns 5 into 4; checking CheckBox31 turns &H800 into
                 ' &H801.
                 Assert.Equal(New UShort() {4, &H801, 10, 1}, {IndataConfig(101), IndataConfig(108), IndataConfig(96), IndataConfig(111)})
                 '只选一个月时重新读入另一个月: 只留下存的那个月 (读入一次; Mono 显示页面时读两次)
                 Dim read As Action = Sub() GetType(Frm_StartStop).GetMethod("ReadValue", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(p, Nothing)
                 ' The private ReadValue is called directly; the first read checks CheckBox3 and
                 ' CheckBox31, and the second read with 2 must clear them.
                 IndataConfig(101) = 1 : IndataConfig(108) = 1 : read()
                 IndataConfig(101) = 2 : IndataConfig(108) = 2 : read()
                 Assert.Equal({False, True, False, True}, {p.CheckBox3.Checked, p.CheckBox4.Checked, p.CheckBox31.Checked, p.CheckBox32.Checked})
             End Sub)
    End Sub

    <Fact>
    Public Sub Watch_ShowsS1PfTimer_OnlyWhilePfInputActive()
        OnUi(Sub()
                 Dim w As frmWatch = Open("实时监控")
                 Language = _Language.ZH_CHN
                 ' Clears the error flags and matches the monitor name to the configuration so the
                 ' watch page shows live values.
                 Com_Err = False : ComData_Err = False : ContrMonitorName = ContrConfigName
                 ModConfig(147) = 11 : RealTimeData(107) = 30 : BitData(5) = 1
                 ' With ModConfig(147) at 11 and bit word 5 set, the label shows the timer in
                 ' register 107 (30 s); clearing the bit must blank it.
                 Assert.True(Pump(Function() w.Label22.Text = "S1 PF输入 30 s"))
                 BitData(5) = 0
                 Assert.True(Pump(Function() w.Label22.Text = "  - - -"))
             End Sub)
    End Sub
End Class
