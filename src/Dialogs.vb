''' <summary>
''' 小对话框: 写配置警告 FrmWarning, 密码输入 InPW, 关于 frmAbout; 配置打印预览 PrintConfig.
''' </summary>
Module DialogText
    '按当前语言取文字 (简体, 繁体, 英文)
    Public Function Txt3(ByVal c As String, ByVal tw As String, ByVal e As String) As String
        ' Only the two Chinese settings pick their own text; any other Language value gets the
        ' English string.
        If Language = _Language.ZH_CHN Then Return c
        If Language = _Language.ZH_TW Then Return tw
        Return e
    End Function

    '对话框的确定/取消按钮
    Public Function NewDlgButton(ByVal dlg As Form, ByVal x As Integer, ByVal y As Integer, ByVal isOK As Boolean) As Button
        Dim b As New Button With {.Location = New Point(x, y), .Size = New Size(80, 26)}
        ' The OK button gets no DialogResult here, so each caller decides whether clicking it
        ' closes the dialog. The Cancel button closes with Cancel and is also the form's
        ' CancelButton, so Escape does the same.
        If isOK Then
            b.Text = Txt3("确定", "確定", "OK")
        Else
            b.Text = Txt3("取消", "取消", "Cancel")
            b.DialogResult = DialogResult.Cancel
            dlg.CancelButton = b
        End If
        dlg.Controls.Add(b)
        Return b
    End Function

    Public Sub SetDlgStyle(ByVal dlg As Form, ByVal w As Integer, ByVal h As Integer)
        dlg.FormBorderStyle = FormBorderStyle.FixedDialog
        dlg.MaximizeBox = False
        dlg.MinimizeBox = False
        dlg.ShowInTaskbar = False
        dlg.StartPosition = FormStartPosition.CenterScreen
        dlg.ClientSize = New Size(w, h)
    End Sub
End Module

''' <summary>
''' 写入配置前的警告; 已加载开机图片时一并显示 (132x64 放大两倍).
''' </summary>
Public Class FrmWarning
    Inherits Form

    Public Sub New()
        ' The enlarged image is shown only when a picture has been loaded and userPagePic exists.
        Dim showPic As Boolean = isLoadPicture AndAlso PicDefine.userPagePic IsNot Nothing
        Dim y As Integer = 16
        Text = Info(info_Text.警告)
        Controls.Add(New PictureBox With {.Image = SystemIcons.Warning.ToBitmap, .Location = New Point(16, y), .Size = New Size(32, 32)})
        Dim lbl As New Label With {.Text = Info(info_Text.确认将配置写入模块_非专业人员请勿操作), .Location = New Point(60, y),
                                   .MaximumSize = New Size(230, 0), .AutoSize = True}
        Controls.Add(lbl)
        ' The buttons go below whichever is lower: the 32-pixel icon plus a gap, or the wrapped
        ' label. Example: a label ending at 70 gives y = max(56, 82) = 82.
        y = Math.Max(y + 40, lbl.Bottom + 12)
        If showPic Then
            '最近邻放大, 点阵不模糊
            Dim bmp As New Bitmap(264, 128)
            Using g As Graphics = Graphics.FromImage(bmp)
                g.InterpolationMode = Drawing2D.InterpolationMode.NearestNeighbor
                g.PixelOffsetMode = Drawing2D.PixelOffsetMode.Half
                g.DrawImage(PicDefine.userPagePic, 0, 0, 264, 128)
            End Using
            ' The box is two pixels larger than the bitmap in each direction, which leaves room
            ' for the single border.
            Controls.Add(New PictureBox With {.Image = bmp, .Location = New Point(20, y), .Size = New Size(266, 130),
                                              .BorderStyle = BorderStyle.FixedSingle})
            y += 142
        End If
        NewDlgButton(Me, 60, y, True).DialogResult = DialogResult.OK
        '回车默认取消, 防止误写
        AcceptButton = NewDlgButton(Me, 166, y, False)
        SetDlgStyle(Me, 306, y + 40)
    End Sub
End Class

''' <summary>
''' 控制器密码输入: 输入值等于 ContrPassword 才返回 OK.
''' </summary>
Public Class InPW
    Inherits Form
    Private lblPrompt As New Label With {.Location = New Point(16, 16), .AutoSize = True}
    ''' <summary>
    ''' Takes at most five characters, and the KeyPress handler below lets only digits and control
    ''' keys such as Backspace through.
    ''' </summary>
    Private WithEvents TextBox1 As New TextBox With {.Location = New Point(16, 40), .Width = 200, .PasswordChar = "*"c, .MaxLength = 5}
    Private BtnOK, BtnCancel As Button

    Public Sub New()
        Controls.Add(lblPrompt)
        Controls.Add(TextBox1)
        BtnOK = NewDlgButton(Me, 30, 76, True)
        BtnCancel = NewDlgButton(Me, 126, 76, False)
        AcceptButton = BtnOK
        SetDlgStyle(Me, 232, 114)
        ' Wired by hand because BtnOK is created in the constructor and is not declared
        ' WithEvents. It has no DialogResult, so a wrong password leaves the dialog open.
        AddHandler BtnOK.Click, AddressOf BtnOK_Click
    End Sub

    '同一实例可反复弹出 (inPw): 每次显示时按当前语言刷新文字并清空输入
    Private Sub InPW_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        If Not Visible Then Exit Sub
        Text = Txt3("密码", "密碼", "Password")
        lblPrompt.Text = Txt3("请输入控制器密码:", "請輸入控制器密碼:", "Enter the controller password:")
        BtnOK.Text = Txt3("确定", "確定", "OK")
        BtnCancel.Text = Txt3("取消", "取消", "Cancel")
        TextBox1.Clear()
        TextBox1.Select()
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox1.KeyPress
        '只许数字
        If Not Char.IsDigit(e.KeyChar) AndAlso Not Char.IsControl(e.KeyChar) Then e.Handled = True
    End Sub

    Private Sub BtnOK_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' An empty box is rejected explicitly because Val gives 0 for it. Val ignores leading
        ' zeros, so "00123" matches a password of 123.
        If TextBox1.Text <> "" AndAlso Val(TextBox1.Text) = ContrPassword Then
            DialogResult = DialogResult.OK
        Else
            MsgBox(Info(info_Text.密码错误), MsgBoxStyle.Exclamation, Info(info_Text.提示))
            TextBox1.SelectAll()
            TextBox1.Select()
        End If
    End Sub
End Class

''' <summary>
''' 关于: 程序版本与已连接模块的型号、版本.
''' </summary>
Public Class frmAbout
    Inherits Form
    Private lblInfo As New Label With {.Location = New Point(20, 20), .AutoSize = True}
    Private BtnOK As Button

    Public Sub New()
        Controls.Add(lblInfo)
        BtnOK = NewDlgButton(Me, 120, 110, True)
        BtnOK.DialogResult = DialogResult.OK
        AcceptButton = BtnOK
        ' The single button is both accept and cancel, so Enter and Escape both close the dialog.
        CancelButton = BtnOK
        SetDlgStyle(Me, 320, 148)
    End Sub

    Private Sub frmAbout_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        If Not Visible Then Exit Sub
        ' The model and version lines show "---" whenever the link or its data is flagged in
        ' error.
        Dim ok As Boolean = Not (Com_Err Or ComData_Err)
        Text = Txt3("关于", "關於", "About")
        BtnOK.Text = Txt3("确定", "確定", "OK")
        lblInfo.Text = Application.ProductName & "  V" & Application.ProductVersion & vbCrLf & vbCrLf &
            Txt3("控制器型号: ", "控制器型號: ", "Controller: ") & If(ok, ContrMonitorName, "---") & vbCrLf &
            Txt3("软件版本: ", "軟體版本: ", "Software: ") &
            If(ok, ContrMonitorSofVersion & "  " & ContrMonitorSofVersionDate, "---") & vbCrLf &
            Txt3("硬件版本: ", "硬體版本: ", "Hardware: ") &
            If(ok, ContrMonitorHardVersion & "  " & ContrMonitorHardVersionDate, "---")
    End Sub
End Class

''' <summary>
''' 配置打印预览: 各段名称及 "Nxxxx = 值".
''' </summary>
Public Module PrintConfig
    ''' <summary>
    ''' Section s covers IndataConfig indexes Starts(s) through Starts(s + 1) - 1. PY_Total is used
    ''' only as the end of the last section, so the nine starts before it give nine sections.
    ''' </summary>
    Private ReadOnly Starts() As Integer = {PY_ACVolt, PY_ATS, PY_Gens, PY_Timer, PY_Load, PY_Input, PY_Output, PY_Module, PY_Net, PY_Total}
    Private Lines As New List(Of String)
    Private LineNo As Integer

    Public Sub ShowPreview()
        Lines.Clear()
        Lines.Add(ContrConfigName & "    " & Format(Now, "yyyy-MM-dd HH:mm"))
        ' s runs over the nine sections, and its value also picks the section heading from the
        ' BigConfig enum.
        For s As Integer = 0 To 8
            Lines.Add("")
            Lines.Add("[" & [Enum].GetName(GetType(BigConfig), s) & "]")
            For i As Integer = 0 To Starts(s + 1) - Starts(s) - 1
                ' Numbering restarts in each section. Example: the eighth value of a section
                ' prints as "    N0007 = " followed by the value.
                Lines.Add("    N" & Format(i, "0000") & " = " & IndataConfig(Starts(s) + i))
            Next
        Next
        Try
            Using doc As New System.Drawing.Printing.PrintDocument, dlg As New PrintPreviewDialog
                ' LineNo goes back to 0 whenever a print run begins, because the preview renders
                ' every page and printing from the preview starts again at the first line.
                AddHandler doc.BeginPrint, Sub() LineNo = 0
                AddHandler doc.PrintPage, AddressOf PrintPage
                dlg.Document = doc
                dlg.Width = 800
                dlg.Height = 600
                dlg.ShowDialog()
            End Using
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Info(info_Text.提示))
        End Try
    End Sub

    Private Sub PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Using f As New Font("Courier New", 10)
            Dim h As Single = f.GetHeight(e.Graphics)
            Dim y As Single = e.MarginBounds.Top
            ' A line is drawn only if it fits wholly above the bottom margin. Example: with a
            ' 16-unit line height and a 1000-unit margin area, 62 lines fit on a page.
            While LineNo < Lines.Count AndAlso y + h <= e.MarginBounds.Bottom
                e.Graphics.DrawString(Lines(LineNo), f, Brushes.Black, e.MarginBounds.Left, y)
                y += h
                LineNo += 1
            End While
        End Using
        ' Pages go on until every line has been drawn, with LineNo carried from one PrintPage call
        ' to the next.
        e.HasMorePages = LineNo < Lines.Count
    End Sub
End Module
