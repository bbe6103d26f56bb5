''' <summary>
''' 下拉复选列表: Value 的第 i 位 = 第 i 项选中; 文本框显示选中项, 以逗号分隔.
''' </summary>
Public Class CboChkList
    Inherits System.Windows.Forms.UserControl

    Private WithEvents Txt As New TextBox With {.ReadOnly = True, .Dock = DockStyle.Fill, .BackColor = SystemColors.Window}
    Private WithEvents Lst As New CheckedListBox With {.CheckOnClick = True, .BorderStyle = BorderStyle.None}
    Private Host As New ToolStripControlHost(Lst) With {.AutoSize = False, .Margin = Padding.Empty, .Padding = Padding.Empty}
    Private Drop As New ToolStripDropDown With {.Padding = Padding.Empty}
    Private _Value As UInteger, Busy As Boolean

    Public Sub New()
        Controls.Add(Txt)
        Drop.Items.Add(Host)
    End Sub

    Public Sub AddRangeItem(ByVal items() As String)
        Lst.Items.AddRange(items)
        Value = _Value
    End Sub

    Public Property Value As UInteger
        Get
            Return _Value
        End Get
        Set(ByVal v As UInteger)
            _Value = v
            Busy = True
            For i As Integer = 0 To Math.Min(Lst.Items.Count, 32) - 1
                Lst.SetItemChecked(i, (v >> i And 1UI) <> 0)
            Next
            Busy = False
            ShowText()
        End Set
    End Property

    Private Sub ShowText()
        Dim s As New List(Of String)
        For i As Integer = 0 To Math.Min(Lst.Items.Count, 32) - 1
            If (_Value >> i And 1UI) <> 0 Then s.Add(CStr(Lst.Items(i)))
        Next
        Txt.Text = String.Join(",", s.ToArray)
    End Sub

    Private Sub Txt_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Txt.Click
        If Lst.Items.Count = 0 Then Return
        Host.Size = New Size(Width, Math.Min(Lst.Items.Count, 12) * Lst.ItemHeight + 6)
        Lst.Size = Host.Size
        Drop.Show(Me, 0, Height)
    End Sub

    Private Sub Lst_ItemCheck(ByVal sender As Object, ByVal e As ItemCheckEventArgs) Handles Lst.ItemCheck
        If Busy OrElse e.Index > 31 Then Return
        If e.NewValue = CheckState.Checked Then
            _Value = _Value Or (1UI << e.Index)
        Else
            _Value = _Value And Not (1UI << e.Index)
        End If
        ShowText()
    End Sub
End Class
