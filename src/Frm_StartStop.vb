''' <summary>
''' Edits two timed schedules, a scheduled-run section and an inhibit section, whose settings live
''' in the shared IndataConfig array at indices 93–101 and 108–115. On load the combo boxes are
''' filled in the current language, Linguister sets the captions, and ReadValue copies the stored
''' values into the controls. WriteValue copies them back in the same layout when the form closes,
''' and also whenever the form becomes visible while ReadValueFlag is false. The Reading field stops
''' the month handlers from forcing a box back on while ReadValue is loading values. The two period
''' combo boxes switch the day picker between a day list, a weekday checklist and a disabled state.
''' </summary>
Public Class Frm_StartStop
    '读入配置时为 True: 月份框按存的值设置, 不补回最后一个月
    Private Reading As Boolean
    Private Sub Frm_StartStop_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.EnabledChanged

       
    End Sub

    Private Sub Frm_StartStop_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Closing always commits the current control state to IndataConfig, because there is no
        ' cancel path. Edits are therefore kept even if the user only looked at the form.
        Call WriteValue()
    End Sub

 
    '********************************************************************************************************
    '* 函数名称: Frm_StartStop_Load
    '* 输    入:
    '* 输    出:
    '* 功能描述: 窗体加载
    '********************************************************************************************************
    ' 
    Private Sub Frm_StartStop_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer

        ' Item order in every list must match the indices stored in IndataConfig, because
        ' ReadValue assigns the stored numbers straight to SelectedIndex. Only the item text
        ' depends on the language.
        If SmartGen.Common.Language = SmartGen.Common._Language.中文 Then
            '===================================
            '===================================
            '循环时间
            '===================================
            Me.ComboBox1.Items.AddRange(Parameter.DaiZai_C)    '工作
            Me.ComboBox2.Items.AddRange(Parameter.Cycle_C)    '循环选择
            Me.ComboBox3.Items.AddRange(Parameter.Str_Day_C)   '开始时刻(日)
            Me.ComboBox4.BeginUpdate()    '开始时刻(时)
            ' Hours 0 to 23 are added in order, so SelectedIndex equals the hour. For example,
            ' index 7 is the item for hour 7.
            For i = 0 To 23
                Me.ComboBox4.Items.Add(CStr(i) & "时")
            Next
            Me.ComboBox4.EndUpdate()
            Me.ComboBox5.BeginUpdate()    '开始时刻(分)
            ' Minutes 0 to 59 are added in order, so SelectedIndex equals the minute, as with the
            ' hours.
            For i = 0 To 59
                Me.ComboBox5.Items.Add(CStr(i) & "分")
            Next
            Me.ComboBox5.EndUpdate()

            Me.ComboBox9.Items.AddRange(Parameter.Cycle_C)    '循环选择
            Me.ComboBox8.Items.AddRange(Parameter.Str_Day_C)   '停机时刻(日)
            Me.ComboBox6.BeginUpdate()    '停机时刻(时)
            For i = 0 To 23
                Me.ComboBox6.Items.Add(CStr(i) & "时")
            Next
            Me.ComboBox6.EndUpdate()
            Me.ComboBox7.BeginUpdate()    '停机时刻(分)
            For i = 0 To 59
                Me.ComboBox7.Items.Add(CStr(i) & "分")
            Next
            Me.ComboBox7.EndUpdate()
            '===================================
            Me.CboChkList1.AddRangeItem(Parameter.Str_Week_C) '以下复合型
            Me.CboChkList2.AddRangeItem(Parameter.Str_Week_C) '以下复合型
            '===================================
        ElseIf SmartGen.Common.Language = SmartGen.Common._Language.繁体 Then
            Me.ComboBox1.Items.AddRange(Parameter.DaiZai_TW)    '工作
            Me.ComboBox2.Items.AddRange(Parameter.Cycle_TW)    '循环选择
            Me.ComboBox3.Items.AddRange(Parameter.Str_Day_TW)   '开始时刻(日)
            Me.ComboBox4.BeginUpdate()    '开始时刻(时)
            For i = 0 To 23
                Me.ComboBox4.Items.Add(CStr(i) & "時")
            Next
            Me.ComboBox4.EndUpdate()
            Me.ComboBox5.BeginUpdate()    '开始时刻(分)
            For i = 0 To 59
                Me.ComboBox5.Items.Add(CStr(i) & "分")
            Next
            Me.ComboBox5.EndUpdate()

            Me.ComboBox9.Items.AddRange(Parameter.Cycle_TW)    '循环选择
            Me.ComboBox8.Items.AddRange(Parameter.Str_Day_TW)   '停机时刻(日)
            Me.ComboBox6.BeginUpdate()    '停机时刻(时)
            For i = 0 To 23
                Me.ComboBox6.Items.Add(CStr(i) & "時")
            Next
            Me.ComboBox6.EndUpdate()
            Me.ComboBox7.BeginUpdate()    '停机时刻(分)
            For i = 0 To 59
                Me.ComboBox7.Items.Add(CStr(i) & "分")
            Next
            Me.ComboBox7.EndUpdate()
            '===================================
            Me.CboChkList1.AddRangeItem(Parameter.Str_Week_TW) '以下复合型
            Me.CboChkList2.AddRangeItem(Parameter.Str_Week_TW) '以下复合型
            '===================================
        Else
            '===================================
            Me.ComboBox1.Items.AddRange(Parameter.DaiZai_E)    '工作
            Me.ComboBox2.Items.AddRange(Parameter.Cycle_E)    '循环选择
            Me.ComboBox3.Items.AddRange(Parameter.Str_Day_E)   '开始时刻(日)
            Me.ComboBox4.BeginUpdate()    '开始时刻(时)
            For i = 0 To 23
                ' The English branch adds the integers themselves rather than suffixed strings.
                ' SelectedIndex still equals the hour or minute, so the stored values mean the
                ' same in every language.
                Me.ComboBox4.Items.Add(i)
            Next
            Me.ComboBox4.EndUpdate()
            Me.ComboBox5.BeginUpdate()    '开始时刻(分)
            For i = 0 To 59
                Me.ComboBox5.Items.Add(i)
            Next
            Me.ComboBox5.EndUpdate()

            Me.ComboBox9.Items.AddRange(Parameter.Cycle_E)    '循环选择
            Me.ComboBox8.Items.AddRange(Parameter.Str_Day_E)   '停机时刻(日)
            Me.ComboBox6.BeginUpdate()    '停机时刻(时)
            For i = 0 To 23
                Me.ComboBox6.Items.Add(i)
            Next
            Me.ComboBox6.EndUpdate()
            Me.ComboBox7.BeginUpdate()    '停机时刻(分)
            For i = 0 To 59
                Me.ComboBox7.Items.Add(i)
            Next
            Me.ComboBox7.EndUpdate()
            '===================================
            Me.CboChkList1.AddRangeItem(Parameter.Str_Week_E) '以下复合型
            Me.CboChkList2.AddRangeItem(Parameter.Str_Week_E) '以下复合型
            '===================================
        End If

        Call Linguister()
        ' This must run after the lists are filled. Setting SelectedIndex to a stored value beyond
        ' the item count throws, and ReadValue's Catch would then skip every field that follows.
        Call ReadValue()

    End Sub

    '********************************************************************************************************
    '* 函数名称: ReadValue
    '* 输    入:
    '* 输    出:
    '* 功能描述: 读取配置
    '********************************************************************************************************
    ' 
    Private Sub ReadValue()
        ' Setting Checked below fires the month handlers. With Reading True they accept an
        ' all-unchecked set instead of forcing the changed box back on. The flag is cleared after
        ' the Try, so a caught exception still resets it.
        Reading = True
        Try
            Dim Temp As Integer = 0

            ' Index 101 is a 12-bit month mask, with bit 0 for CheckBox3 through bit 11 for
            ' CheckBox14, in the caption order January to December. For example, &H805 (2053)
            ' checks January, March and December. Bits above 11 are ignored.
            Temp = IndataConfig(101)
            Me.CheckBox3.Checked = CBool(Temp And &H1L)
            Me.CheckBox4.Checked = CBool(Temp And &H2L)
            Me.CheckBox5.Checked = CBool(Temp And &H4L)
            Me.CheckBox6.Checked = CBool(Temp And &H8L)
            Me.CheckBox7.Checked = CBool(Temp And &H10L)
            Me.CheckBox8.Checked = CBool(Temp And &H20L)
            Me.CheckBox9.Checked = CBool(Temp And &H40L)
            Me.CheckBox10.Checked = CBool(Temp And &H80L)
            Me.CheckBox11.Checked = CBool(Temp And &H100L)
            Me.CheckBox12.Checked = CBool(Temp And &H200L)
            Me.CheckBox13.Checked = CBool(Temp And &H400L)
            Me.CheckBox14.Checked = CBool(Temp And &H800L)


            ' Index 108 uses the same 12-bit layout for the inhibit months, with bit 0 for
            ' CheckBox31 through bit 11 for CheckBox42.
            Temp = IndataConfig(108)
            Me.CheckBox31.Checked = CBool(Temp And &H1L)
            Me.CheckBox32.Checked = CBool(Temp And &H2L)
            Me.CheckBox33.Checked = CBool(Temp And &H4L)
            Me.CheckBox34.Checked = CBool(Temp And &H8L)
            Me.CheckBox35.Checked = CBool(Temp And &H10L)
            Me.CheckBox36.Checked = CBool(Temp And &H20L)
            Me.CheckBox37.Checked = CBool(Temp And &H40L)
            Me.CheckBox38.Checked = CBool(Temp And &H80L)
            Me.CheckBox39.Checked = CBool(Temp And &H100L)
            Me.CheckBox40.Checked = CBool(Temp And &H200L)
            Me.CheckBox41.Checked = CBool(Temp And &H400L)
            Me.CheckBox42.Checked = CBool(Temp And &H800L)


            ' Only a stored 1 checks the box. When the state changes, CheckBox1_CheckedChanged
            ' enables or disables Panel3 to match.
            Me.CheckBox1.Checked = IndataConfig(93) = 1
            ' Stored values are used directly as indices. -1 clears the selection, but any other
            ' out-of-range value throws and ends the read early. Setting ComboBox2 also fires its
            ' handler, which lays out the day controls for the stored period.
            Me.ComboBox1.SelectedIndex = IndataConfig(94)
            Me.ComboBox2.SelectedIndex = IndataConfig(95)
            ' The day is stored 1-based and the list is 0-based. A stored 1 selects the first
            ' entry, and a stored 0 gives -1, meaning no selection.
            Me.ComboBox3.SelectedIndex = IndataConfig(96) - 1
            Me.CboChkList1.Value = IndataConfig(97)
            Me.ComboBox4.SelectedIndex = IndataConfig(98)
            Me.ComboBox5.SelectedIndex = IndataConfig(99)
            ' Setting CValue raises CValueChange, whose handler refreshes the displayed text
            ' through Common.DisplayTime_min.
            Me.EditConfig_1.CValue = IndataConfig(100)

            Me.CheckBox2.Checked = IndataConfig(109) = 1
            Me.ComboBox9.SelectedIndex = IndataConfig(110)
            Me.ComboBox8.SelectedIndex = IndataConfig(111) - 1
            Me.CboChkList2.Value = IndataConfig(112)
            Me.ComboBox6.SelectedIndex = IndataConfig(113)
            Me.ComboBox7.SelectedIndex = IndataConfig(114)
            Me.EditConfig_2.CValue = IndataConfig(115)

        Catch ex As Exception
            ' After a failure the fields set before the error keep their new values. The rest keep
            ' whatever they held before.
            MsgBox(Me.Text & " - ReadValue() Error!", MsgBoxStyle.Information, "提示")
        End Try
        Reading = False

    End Sub

    '********************************************************************************************************
    '* 函数名称: WriteValue
    '* 输    入:
    '* 输    出:
    '* 功能描述: 写入配置
    '********************************************************************************************************
    ' 
    Private Sub WriteValue()
        ' This mirrors ReadValue index for index. Any change to the layout must be made in both
        ' methods and in the month handlers.
        Try
            Dim Temp As Integer = 0

            ' The mask is built by OR-ing one bit per checked month. January, March and December
            ' give &H1 Or &H4 Or &H800 = &H805.
            If Me.CheckBox3.Checked Then Temp = Temp Or &H1L
            If Me.CheckBox4.Checked Then Temp = Temp Or &H2L
            If Me.CheckBox5.Checked Then Temp = Temp Or &H4L
            If Me.CheckBox6.Checked Then Temp = Temp Or &H8L
            If Me.CheckBox7.Checked Then Temp = Temp Or &H10L
            If Me.CheckBox8.Checked Then Temp = Temp Or &H20L
            If Me.CheckBox9.Checked Then Temp = Temp Or &H40L
            If Me.CheckBox10.Checked Then Temp = Temp Or &H80L
            If Me.CheckBox11.Checked Then Temp = Temp Or &H100L
            If Me.CheckBox12.Checked Then Temp = Temp Or &H200L
            If Me.CheckBox13.Checked Then Temp = Temp Or &H400L
            If Me.CheckBox14.Checked Then Temp = Temp Or &H800L
            ' The mask is written even when it is 0. The month handlers prevent 0 only for
            ' interactive unchecking.
            IndataConfig(101) = Temp

            ' Temp must be reset here, or the inhibit mask at 108 would also carry the run months
            ' just written to 101.
            Temp = 0
            If Me.CheckBox31.Checked Then Temp = Temp Or &H1L
            If Me.CheckBox32.Checked Then Temp = Temp Or &H2L
            If Me.CheckBox33.Checked Then Temp = Temp Or &H4L
            If Me.CheckBox34.Checked Then Temp = Temp Or &H8L
            If Me.CheckBox35.Checked Then Temp = Temp Or &H10L
            If Me.CheckBox36.Checked Then Temp = Temp Or &H20L
            If Me.CheckBox37.Checked Then Temp = Temp Or &H40L
            If Me.CheckBox38.Checked Then Temp = Temp Or &H80L
            If Me.CheckBox39.Checked Then Temp = Temp Or &H100L
            If Me.CheckBox40.Checked Then Temp = Temp Or &H200L
            If Me.CheckBox41.Checked Then Temp = Temp Or &H400L
            If Me.CheckBox42.Checked Then Temp = Temp Or &H800L
            IndataConfig(108) = Temp

            ' The box is stored as 1 or 0, which matches ReadValue's test for exactly 1.
            IndataConfig(93) = IIf(Me.CheckBox1.Checked, 1, 0)
            ' With no selection SelectedIndex is -1, and that is stored. ReadValue can assign -1
            ' back as no selection.
            IndataConfig(94) = Me.ComboBox1.SelectedIndex
            IndataConfig(95) = Me.ComboBox2.SelectedIndex
            ' Adding 1 undoes the subtraction in ReadValue, so the day stays 1-based in storage.
            ' No selection is stored as 0.
            IndataConfig(96) = Me.ComboBox3.SelectedIndex + 1
            ' The checklist's integer is stored as is, so its encoding is whatever CboChkList
            ' defines.
            IndataConfig(97) = Me.CboChkList1.Value
            IndataConfig(98) = Me.ComboBox4.SelectedIndex
            IndataConfig(99) = Me.ComboBox5.SelectedIndex
            IndataConfig(100) = Me.EditConfig_1.CValue

            ' The inhibit block follows the same rules as the run block above: a 1/0 flag, a
            ' 0-based period, a 1-based day, raw checklist and time values.
            IndataConfig(109) = IIf(Me.CheckBox2.Checked, 1, 0)
            IndataConfig(110) = Me.ComboBox9.SelectedIndex
            IndataConfig(111) = Me.ComboBox8.SelectedIndex + 1
            IndataConfig(112) = Me.CboChkList2.Value
            IndataConfig(113) = Me.ComboBox6.SelectedIndex
            IndataConfig(114) = Me.ComboBox7.SelectedIndex
            IndataConfig(115) = Me.EditConfig_2.CValue
        Catch ex As Exception
            MsgBox(Me.Text & " - WriteValue() Error!", MsgBoxStyle.Information, "提示")
        End Try
    End Sub
    '********************************************************************************************************
    '* 函数名称: Linguister
    '* 输    入:
    '* 输    出:
    '* 功能描述: 语言切换:中文，英语
    '********************************************************************************************************
    ' 
    Private Sub Linguister()
        ' There are three branches. Any language value other than the two Chinese variants falls
        ' through to English.
        If SmartGen.Common.Language = SmartGen.Common._Language.中文 Then
            Me.CheckBox1.Text = "定时巡检开机"
            Me.Label1.Text = "带载设置"
            Me.Label2.Text = "循环选择"
            Me.Label3.Text = "开机时刻(日)"
            Me.Label4.Text = "开机时刻(时)"
            Me.Label5.Text = "开机时刻(分)"
            Me.EditConfig_1.CName = "持续时间"

            Me.CheckBox2.Text = "定时不开机"
            Me.Label9.Text = "循环选择"
            Me.Label8.Text = "不开机时刻(日)"
            Me.Label6.Text = "不开机时刻(时)"
            Me.Label7.Text = "不开机时刻(分)"
            Me.EditConfig_2.CName = "持续时间"

            ' Caption order must follow bit order. CheckBox3 is bit 0 (January) through CheckBox14
            ' at bit 11 (December), or the labels would not match the stored mask.
            Me.CheckBox3.Text = "1月"
            Me.CheckBox4.Text = "2月"
            Me.CheckBox5.Text = "3月"
            Me.CheckBox6.Text = "4月"
            Me.CheckBox7.Text = "5月"
            Me.CheckBox8.Text = "6月"
            Me.CheckBox9.Text = "7月"
            Me.CheckBox10.Text = "8月"
            Me.CheckBox11.Text = "9月"
            Me.CheckBox12.Text = "10月"
            Me.CheckBox13.Text = "11月"
            Me.CheckBox14.Text = "12月"

            ' The inhibit month boxes use the same caption order, matching bits 0 to 11 of index
            ' 108.
            Me.CheckBox31.Text = "1月"
            Me.CheckBox32.Text = "2月"
            Me.CheckBox33.Text = "3月"
            Me.CheckBox34.Text = "4月"
            Me.CheckBox35.Text = "5月"
            Me.CheckBox36.Text = "6月"
            Me.CheckBox37.Text = "7月"
            Me.CheckBox38.Text = "8月"
            Me.CheckBox39.Text = "9月"
            Me.CheckBox40.Text = "10月"
            Me.CheckBox41.Text = "11月"
            Me.CheckBox42.Text = "12月"

        ElseIf SmartGen.Common.Language = SmartGen.Common._Language.繁体 Then
            Me.CheckBox1.Text = "定時巡檢开机"
            Me.Label1.Text = "帶載設置"
            Me.Label2.Text = "循環選擇"
            Me.Label3.Text = "開機時刻(日)"
            Me.Label4.Text = "開機時刻(時)"
            Me.Label5.Text = "開機時刻(分)"
            Me.EditConfig_1.CName = "持續時間"

            Me.CheckBox2.Text = "定時不開機"
            Me.Label9.Text = "循環選擇"
            Me.Label8.Text = "不開機時刻(日)"
            Me.Label6.Text = "不開機時刻(時)"
            Me.Label7.Text = "不開機時刻(分)"
            Me.EditConfig_2.CName = "持續時間"

            Me.CheckBox3.Text = "1月"
            Me.CheckBox4.Text = "2月"
            Me.CheckBox5.Text = "3月"
            Me.CheckBox6.Text = "4月"
            Me.CheckBox7.Text = "5月"
            Me.CheckBox8.Text = "6月"
            Me.CheckBox9.Text = "7月"
            Me.CheckBox10.Text = "8月"
            Me.CheckBox11.Text = "9月"
            Me.CheckBox12.Text = "10月"
            Me.CheckBox13.Text = "11月"
            Me.CheckBox14.Text = "12月"

            Me.CheckBox31.Text = "1月"
            Me.CheckBox32.Text = "2月"
            Me.CheckBox33.Text = "3月"
            Me.CheckBox34.Text = "4月"
            Me.CheckBox35.Text = "5月"
            Me.CheckBox36.Text = "6月"
            Me.CheckBox37.Text = "7月"
            Me.CheckBox38.Text = "8月"
            Me.CheckBox39.Text = "9月"
            Me.CheckBox40.Text = "10月"
            Me.CheckBox41.Text = "11月"
            Me.CheckBox42.Text = "12月"
        Else
            ' The English caption "Monthly/Weekly" reflects that Label3 labels either ComboBox3 or
            ' CboChkList1, depending on the period chosen in ComboBox2.
            Me.CheckBox1.Text = "Schedule Work"
            Me.Label1.Text = "Schedule Load"
            Me.Label2.Text = "Schedule Period"
            Me.Label3.Text = "Monthly/Weekly"
            Me.Label4.Text = "Hours"
            Me.Label5.Text = "Minutes"
            Me.EditConfig_1.CName = "Work Time"

            Me.CheckBox2.Text = "Gen Inhibit Work"
            Me.Label9.Text = "Inhibit Period"
            Me.Label8.Text = "Monthly/Weekly"
            Me.Label6.Text = "Hours"
            Me.Label7.Text = "Minutes"
            Me.EditConfig_2.CName = "Inhibit Rest Time"

            Me.CheckBox3.Text = "Jan."
            Me.CheckBox4.Text = "Feb."
            Me.CheckBox5.Text = "Mar."
            Me.CheckBox6.Text = "Apr."
            Me.CheckBox7.Text = "May."
            Me.CheckBox8.Text = "Jun."
            Me.CheckBox9.Text = "Jul."
            Me.CheckBox10.Text = "Aug."
            Me.CheckBox11.Text = "Sept."
            Me.CheckBox12.Text = "Oct."
            Me.CheckBox13.Text = "Nov."
            Me.CheckBox14.Text = "Dec."

            Me.CheckBox31.Text = "Jan."
            Me.CheckBox32.Text = "Feb."
            Me.CheckBox33.Text = "Mar."
            Me.CheckBox34.Text = "Apr."
            Me.CheckBox35.Text = "May."
            Me.CheckBox36.Text = "Jun."
            Me.CheckBox37.Text = "Jul."
            Me.CheckBox38.Text = "Aug."
            Me.CheckBox39.Text = "Sept."
            Me.CheckBox40.Text = "Oct."
            Me.CheckBox41.Text = "Nov."
            Me.CheckBox42.Text = "Dec."
        End If
    End Sub


    ''' <summary>
    ''' Period index 0 shows the enabled day list and Panel6. Index 1 swaps in the weekday checklist
    ''' and hides Panel6. Index 2 shows the day list disabled and dims its label. Any other index,
    ''' such as -1, leaves the layout as it was.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        Select Case Me.ComboBox2.SelectedIndex
            Case 0
                Me.Label3.Enabled = True
                Me.ComboBox3.Visible = True
                Me.ComboBox3.Enabled = True
                Me.CboChkList1.Visible = False
                Me.Panel6.Visible = True
            Case 1
                Me.Label3.Enabled = True
                Me.ComboBox3.Visible = False
                Me.CboChkList1.Visible = True
                Me.Panel6.Visible = False
            Case 2
                Me.Label3.Enabled = False
                Me.ComboBox3.Visible = True
                Me.ComboBox3.Enabled = False
                Me.CboChkList1.Visible = False
                Me.Panel6.Visible = False
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' This is the inhibit counterpart of ComboBox2's handler, with the same three layouts applied
    ''' to Label8, ComboBox8, CboChkList2 and Panel7.
    ''' </summary>
    Private Sub ComboBox9_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox9.SelectedIndexChanged
        Select Case Me.ComboBox9.SelectedIndex
            Case 0
                Me.Label8.Enabled = True
                Me.ComboBox8.Visible = True
                Me.ComboBox8.Enabled = True
                Me.CboChkList2.Visible = False
                Me.Panel7.Visible = True
            Case 1
                Me.Label8.Enabled = True
                Me.ComboBox8.Visible = False
                Me.CboChkList2.Visible = True
                Me.Panel7.Visible = False
            Case 2
                Me.Label8.Enabled = False
                Me.ComboBox8.Visible = True
                Me.ComboBox8.Enabled = False
                Me.CboChkList2.Visible = False
                Me.Panel7.Visible = False
            Case Else
        End Select

    End Sub

    Private Sub EditConfig_1_CValueChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles EditConfig_1.CValueChange
        ' Each value change, including the one made by ReadValue, refreshes the displayed text
        ' from the numeric value via Common.DisplayTime_min.
        Me.EditConfig_1.CView = Common.DisplayTime_min(CInt(Me.EditConfig_1.CValue))
    End Sub

    Private Sub EditConfig_2_CValueChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles EditConfig_2.CValueChange
        Me.EditConfig_2.CView = Common.DisplayTime_min(CInt(Me.EditConfig_2.CValue))
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        ' Unchecking only greys out the run settings. Their values are kept and still written by
        ' WriteValue.
        Me.Panel3.Enabled = Me.CheckBox1.Checked
    End Sub
    Private Sub CheckBox2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
        ' As with Panel3, disabling Panel4 greys out the inhibit settings but leaves their values
        ' stored.
        Me.Panel4.Enabled = Me.CheckBox2.Checked
    End Sub

    Private Sub Frm_StartStop_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        ' Only showing the form acts; hiding it does nothing. ReadValueFlag sets the direction of
        ' the copy on each show.
        If Me.Visible Then
            ' When True, the controls are reloaded from IndataConfig, which discards any unsaved
            ' control state. When False, the current controls are pushed into IndataConfig
            ' instead.
            If SmartGen.Common.ReadValueFlag Then
                Call ReadValue()
            Else
                Call WriteValue()
            End If
        End If
    End Sub

    ''' <summary>
    ''' One handler serves all twelve run-month boxes and recomputes the whole mask for display on
    ''' every change. Forcing a box back on below raises this handler again. That nested call finds
    ''' a box checked, so it only recomputes the mask.
    ''' </summary>
    Private Sub RunMonth_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox3.CheckedChanged, CheckBox4.CheckedChanged, CheckBox5.CheckedChanged, CheckBox6.CheckedChanged, CheckBox7.CheckedChanged, CheckBox8.CheckedChanged, CheckBox9.CheckedChanged, CheckBox10.CheckedChanged, CheckBox11.CheckedChanged, CheckBox12.CheckedChanged, CheckBox13.CheckedChanged, CheckBox14.CheckedChanged
        Dim CheckBox As System.Windows.Forms.CheckBox
        Dim Temp As Integer = 0

        ' The cast assumes the sender is one of the CheckBoxes listed in Handles. The forced
        ' re-check applies to the box the user just cleared.
        CheckBox = CType(sender, System.Windows.Forms.CheckBox)
        ' Unchecking the last checked month is undone, so this handler never leaves the set empty.
        ' ReadValue sets the boxes as stored, so a stored mask of 0 leaves the set empty.
        If Not Reading And Not CheckBox.Checked And (Not (Me.CheckBox3.Checked Or Me.CheckBox4.Checked Or Me.CheckBox5.Checked Or Me.CheckBox6.Checked Or Me.CheckBox7.Checked Or Me.CheckBox8.Checked Or Me.CheckBox9.Checked Or Me.CheckBox10.Checked Or Me.CheckBox11.Checked Or Me.CheckBox12.Checked Or Me.CheckBox13.Checked Or Me.CheckBox14.Checked)) Then CheckBox.Checked = True

        ' The same bit mapping as WriteValue is used, so Label10 shows the value that would be
        ' stored at index 101.
        If Me.CheckBox3.Checked Then Temp = Temp Or &H1L
        If Me.CheckBox4.Checked Then Temp = Temp Or &H2L
        If Me.CheckBox5.Checked Then Temp = Temp Or &H4L
        If Me.CheckBox6.Checked Then Temp = Temp Or &H8L
        If Me.CheckBox7.Checked Then Temp = Temp Or &H10L
        If Me.CheckBox8.Checked Then Temp = Temp Or &H20L
        If Me.CheckBox9.Checked Then Temp = Temp Or &H40L
        If Me.CheckBox10.Checked Then Temp = Temp Or &H80L
        If Me.CheckBox11.Checked Then Temp = Temp Or &H100L
        If Me.CheckBox12.Checked Then Temp = Temp Or &H200L
        If Me.CheckBox13.Checked Then Temp = Temp Or &H400L
        If Me.CheckBox14.Checked Then Temp = Temp Or &H800L
        ' The mask is shown in decimal. For example, January and December give 1 Or 2048 = 2049.
        Me.Label10.Text = CStr(Temp)
    End Sub

    ''' <summary>
    ''' This handler works like the run-month handler above, but for CheckBox31 to CheckBox42, the
    ''' mask at index 108 and Label11.
    ''' </summary>
    Private Sub InhibitMonth_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox31.CheckedChanged, CheckBox32.CheckedChanged, CheckBox33.CheckedChanged, CheckBox34.CheckedChanged, CheckBox35.CheckedChanged, CheckBox36.CheckedChanged, CheckBox37.CheckedChanged, CheckBox38.CheckedChanged, CheckBox39.CheckedChanged, CheckBox40.CheckedChanged, CheckBox41.CheckedChanged, CheckBox42.CheckedChanged
        Dim CheckBox As System.Windows.Forms.CheckBox
        Dim Temp As Integer = 0

        CheckBox = CType(sender, System.Windows.Forms.CheckBox)
        ' Unchecking the last checked inhibit month is undone, so the set is never left empty by
        ' user action. While Reading is True, a stored mask of 0 is still shown as all unchecked.
        If Not Reading And Not CheckBox.Checked And (Not (Me.CheckBox31.Checked Or Me.CheckBox32.Checked Or Me.CheckBox33.Checked Or Me.CheckBox34.Checked Or Me.CheckBox35.Checked Or Me.CheckBox36.Checked Or Me.CheckBox37.Checked Or Me.CheckBox38.Checked Or Me.CheckBox39.Checked Or Me.CheckBox40.Checked Or Me.CheckBox41.Checked Or Me.CheckBox42.Checked)) Then CheckBox.Checked = True

        ' The bits match WriteValue's layout for index 108, from bit 0 for CheckBox31 to bit 11
        ' for CheckBox42.
        If Me.CheckBox31.Checked Then Temp = Temp Or &H1L
        If Me.CheckBox32.Checked Then Temp = Temp Or &H2L
        If Me.CheckBox33.Checked Then Temp = Temp Or &H4L
        If Me.CheckBox34.Checked Then Temp = Temp Or &H8L
        If Me.CheckBox35.Checked Then Temp = Temp Or &H10L
        If Me.CheckBox36.Checked Then Temp = Temp Or &H20L
        If Me.CheckBox37.Checked Then Temp = Temp Or &H40L
        If Me.CheckBox38.Checked Then Temp = Temp Or &H80L
        If Me.CheckBox39.Checked Then Temp = Temp Or &H100L
        If Me.CheckBox40.Checked Then Temp = Temp Or &H200L
        If Me.CheckBox41.Checked Then Temp = Temp Or &H400L
        If Me.CheckBox42.Checked Then Temp = Temp Or &H800L
        ' The inhibit mask is shown in decimal, as Label10 shows the run mask.
        Me.Label11.Text = CStr(Temp)
    End Sub

    Private Sub Panel1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.MouseEnter, Panel1.MouseEnter, Panel2.MouseEnter, Panel3.MouseEnter, Panel4.MouseEnter, Panel5.MouseEnter, Panel6.MouseEnter, Panel7.MouseEnter, GroupBox1.MouseEnter, GroupBox2.MouseEnter
        ' Moving the pointer onto the form, any of these panels or either group box moves keyboard
        ' focus to CheckBox1, away from whichever control held it.
        Me.CheckBox1.Focus()
    End Sub
End Class
