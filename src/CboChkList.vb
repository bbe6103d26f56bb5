''' <summary>
''' 下拉复选列表: Value 的第 i 位 = 第 i 项选中; 文本框显示选中项, 以逗号分隔.
''' </summary>
Public Class CboChkList
    Inherits System.Windows.Forms.UserControl

    Private WithEvents Txt As New TextBox With {.ReadOnly = True, .Dock = DockStyle.Fill, .BackColor = SystemColors.Window}
    Private WithEvents Lst As New CheckedListBox With {.CheckOnClick = True, .IntegralHeight = False, .Visible = False}
    ''' <summary>
    ''' Bit i of _Value is item i, so only the first 32 items have a bit. Busy is True only while
    ''' the Value setter checks items from code.
    ''' </summary>
    Private _Value As UInteger, Busy As Boolean

    Public Sub New()
        Controls.Add(Txt)
    End Sub

    Public Sub AddRangeItem(ByVal items() As String)
        Lst.Items.AddRange(items)
        ' Reapplies the stored bits, so a Value set before the items were added shows up checked.
        Value = _Value
    End Sub

    Public Property Value As UInteger
        Get
            Return _Value
        End Get
        Set(ByVal v As UInteger)
            _Value = v
            ' Stops Lst_ItemCheck from rewriting _Value while items are checked here. Example: v =
            ' 5 checks items 0 and 2 and clears the rest.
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

    '列表放在所在窗体上, 显示于文本框下方, 失去焦点即收起
    Private Sub Txt_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Txt.Click
        Dim f As Form = FindForm()
        If Lst.Visible OrElse f Is Nothing OrElse Lst.Items.Count = 0 Then Lst.Hide() : Return
        ' Placed on the form, not on this control, so the list can extend below the control; it is
        ' added only once.
        If Lst.Parent IsNot f Then f.Controls.Add(Lst)
        Lst.Bounds = New Rectangle(f.PointToClient(PointToScreen(New Point(0, Height))), New Size(Width, Math.Min(Lst.Items.Count, 12) * Lst.ItemHeight + 6))
        Lst.BringToFront()
        Lst.Show()
        Lst.Focus()
    End Sub

    Private Sub Lst_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles Lst.Leave
        Lst.Hide()
    End Sub

    Private Sub Lst_ItemCheck(ByVal sender As Object, ByVal e As ItemCheckEventArgs) Handles Lst.ItemCheck
        ' ItemCheck fires before the check changes, so e.NewValue gives the new state.
        If Busy OrElse e.Index > 31 Then Return
        If e.NewValue = CheckState.Checked Then
            _Value = _Value Or (1UI << e.Index)
        Else
            _Value = _Value And Not (1UI << e.Index)
        End If
        ShowText()
    End Sub
End Class
