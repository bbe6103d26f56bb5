''' <summary>
''' 写入语言包: 打开文本语言文件 (每行一个菜单字符串), 编辑后写入控制器
''' (新字点阵 WriteFlashZK, 字符码 WriteUcode, 字符串 WriteFlashString, 由通讯周期完成).
''' </summary>
Public Class Frm_WriteLanguage
    Inherits Form
    Private PnlTop As New Panel With {.Dock = DockStyle.Top, .Height = 40}
    Private WithEvents BtnOpen As New Button With {.Location = New Point(8, 8), .Size = New Size(90, 26)}
    Private WithEvents BtnWrite As New Button With {.Location = New Point(106, 8), .Size = New Size(90, 26)}
    Private LblFile As New Label With {.Location = New Point(210, 13), .AutoSize = True}
    Private DataGridView1 As New DataGridView With {.Dock = DockStyle.Fill, .Size = New Size(640, 420),
        .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .RowHeadersVisible = False,
        .BackgroundColor = Color.White}

    Public Sub New()
        DataGridView1.Columns.Add("No", "")
        DataGridView1.Columns.Add("Str", "")
        DataGridView1.Columns(0).ReadOnly = True
        DataGridView1.Columns(0).Width = 70
        DataGridView1.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        PnlTop.Controls.AddRange(New Control() {BtnOpen, BtnWrite, LblFile})
        Controls.Add(DataGridView1)
        Controls.Add(PnlTop)
        Text = Txt3("写入语言包", "寫入語言包", "Language pack")
        BtnOpen.Text = Txt3("打开", "打開", "Open")
        BtnWrite.Text = Txt3("写入", "寫入", "Write")
        DataGridView1.Columns(0).HeaderText = Txt3("序号", "序號", "No.")
        DataGridView1.Columns(1).HeaderText = Txt3("字符串", "字串", "String")
    End Sub

    Private Sub Frm_WriteLanguage_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        '先读字库字符表, 写入时 StrWord 为最新
        ComCmd.ReadUcode = True
    End Sub

    Private Sub BtnOpen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnOpen.Click
        Dim ofd As New OpenFileDialog With {.Filter = "Text (*.txt)|*.txt|All (*.*)|*.*"}
        If ofd.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
        Dim b() As Byte = IO.File.ReadAllBytes(ofd.FileName)
        Dim s As String
        '优先 UTF-8, 不合法时按系统默认编码
        Try
            s = New System.Text.UTF8Encoding(False, True).GetString(b)
        Catch ex As Exception
            s = System.Text.Encoding.Default.GetString(b)
        End Try
        Dim lines() As String = s.TrimStart(ChrW(&HFEFF)).Replace(vbCr, "").Split(vbLf)
        Dim n As Integer = lines.Length
        If n > 0 AndAlso lines(n - 1) = "" Then n -= 1
        ZK.LanguagePath = ofd.FileName
        ZK.LanguageNameStr = IO.Path.GetFileNameWithoutExtension(ofd.FileName)
        LblFile.Text = ofd.FileName
        DataGridView1.Rows.Clear()
        For i As Integer = 0 To n - 1
            DataGridView1.Rows.Add(i + 1, lines(i))
        Next
    End Sub

    Private Sub BtnWrite_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnWrite.Click
        DataGridView1.EndEdit()
        If DataGridView1.Rows.Count = 0 Then Exit Sub
        If Com_Err Then
            MsgBox(Info(info_Text.未连接), MsgBoxStyle.Exclamation, Info(info_Text.提示))
            Exit Sub
        End If
        If ComCmd.ReadUcode Then
            MsgBox(Txt3("正在读取字库, 请稍后再写入", "正在讀取字庫, 請稍後再寫入", "Reading the character table, please try again shortly"),
                   MsgBoxStyle.Information, Info(info_Text.提示))
            Exit Sub
        End If
        '每行 22 字节编码追加到 MenuString, 新字收入 StrWord
        ZK.MenuString = ""
        For Each r As DataGridViewRow In DataGridView1.Rows
            WriteZiKu(CStr(r.Cells(1).Value & ""))
        Next
        ComCmd.WriteLangString = True
    End Sub
End Class
