''' <summary>
''' 参数编辑: 名称, 数值框, 范围, 显示文字. CValue 为原始值, 数值框显示 CValue / CNTScale.
''' </summary>
Public Class EditConfig_
    Inherits System.Windows.Forms.UserControl

    Public Enum CVType
        正常显示
        不显示
    End Enum

    Public Event CValueChange(ByVal sender As Object, ByVal e As EventArgs)

    Private WithEvents Num As New NumericUpDown
    Private LblName As New Label, LblRange As New Label, LblView As New Label
    ''' <summary>
    ''' _Value is the raw value and may lie outside the allowed range; the box shows _Value / _Scale
    ''' clamped to _Min.._Max. _Scale is never 0.
    ''' </summary>
    Private _Value As Long, _Scale As Long = 1, _Min As Decimal = 0, _Max As Decimal = 65535
    ''' <summary>
    ''' Busy is True only while Apply updates the box, so Num_ValueChanged ignores those changes.
    ''' </summary>
    Private _NumMove As Long, _RangeMove As Long, _ViewStyle As CVType, Busy As Boolean

    Public Property CTrackMax As Integer
    Public Property CTrackMin As Integer
    Public Property CUnit As String

    Public Sub New()
        Controls.AddRange(New Control() {LblName, Num, LblRange, LblView})
        ' Raises the box's limit to 65535 before any range is set.
        Num.Maximum = _Max
        Arrange()
    End Sub

    '位置: 名称 | 数值框(右移 CNumRightMove) | 范围(右移 CRangeRightMove) | 显示
    Private Sub Arrange()
        LblName.SetBounds(0, 6, 130, 18)
        Num.SetBounds(130 + CInt(_NumMove), 3, 100, 22)
        ' Each offset shifts its own control and everything to the right of it. Example:
        ' CNumRightMove = 20 puts the box at x = 150 and the range label at 256.
        LblRange.SetBounds(Num.Right + 6 + CInt(_RangeMove), 6, 140, 18)
        LblView.SetBounds(LblRange.Right + 6, 6, 240, 18)
    End Sub

    '范围在使用时才限制, 故 CValue 可以先于 CNumMax/CNumMin 设置
    Private Sub Apply()
        Busy = True
        Num.Minimum = _Min
        ' Maximum is kept at least Minimum, so a maximum set below the minimum collapses the range
        ' to the minimum.
        Num.Maximum = Math.Max(_Min, _Max)
        ' Clamping changes only the box, not _Value. Example: _Value = 5000 with scale 10 and
        ' maximum 300 shows 300; raising the maximum to 600 later shows 500.
        Num.Value = Math.Min(Num.Maximum, Math.Max(Num.Minimum, CDec(_Value) / _Scale))
        Busy = False
    End Sub

    Private Sub Num_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Num.ValueChanged
        If Busy Then Return
        ' A user edit is converted back to the raw value. Example: 23.5 with scale 10 stores 235.
        _Value = CLng(Num.Value * _Scale)
        RaiseEvent CValueChange(Me, EventArgs.Empty)
    End Sub

    Public Property CValue As Long
        Get
            ' Read from the box, so a clamped value reads back clamped (3000 in the example
            ' above), not as it was set.
            Return CLng(Num.Value * _Scale)
        End Get
        Set(ByVal value As Long)
            _Value = value
            Apply()
            ' Raised on every set, even when the value is unchanged.
            RaiseEvent CValueChange(Me, EventArgs.Empty)
        End Set
    End Property

    Public Property CNTScale As Long
        Get
            Return _Scale
        End Get
        Set(ByVal value As Long)
            ' Zero becomes 1, so Apply never divides by zero.
            _Scale = IIf(value = 0, 1, value)
            Apply()
        End Set
    End Property

    Public Property CNumMax As Decimal
        Get
            Return _Max
        End Get
        Set(ByVal value As Decimal)
            _Max = value
            Apply()
        End Set
    End Property

    Public Property CNumMin As Decimal
        Get
            Return _Min
        End Get
        Set(ByVal value As Decimal)
            _Min = value
            Apply()
        End Set
    End Property

    Public Property CNumIncrement As Decimal
        Get
            Return Num.Increment
        End Get
        Set(ByVal value As Decimal)
            Num.Increment = value
        End Set
    End Property

    Public Property CNumPoint As Integer
        Get
            Return Num.DecimalPlaces
        End Get
        Set(ByVal value As Integer)
            Num.DecimalPlaces = value
        End Set
    End Property

    Public Property CNumRightMove As Long
        Get
            Return _NumMove
        End Get
        Set(ByVal value As Long)
            _NumMove = value
            Arrange()
        End Set
    End Property

    Public Property CRangeRightMove As Long
        Get
            Return _RangeMove
        End Get
        Set(ByVal value As Long)
            _RangeMove = value
            Arrange()
        End Set
    End Property

    Public Property CName As String
        Get
            Return LblName.Text
        End Get
        Set(ByVal value As String)
            LblName.Text = value
        End Set
    End Property

    Public Property CRange As String
        Get
            Return LblRange.Text
        End Get
        Set(ByVal value As String)
            LblRange.Text = value
        End Set
    End Property

    Public Property CView As String
        Get
            Return LblView.Text
        End Get
        Set(ByVal value As String)
            LblView.Text = value
        End Set
    End Property

    Public Property CViewStyle As CVType
        Get
            Return _ViewStyle
        End Get
        Set(ByVal value As CVType)
            _ViewStyle = value
            ' The label is hidden for any style other than 正常显示.
            LblView.Visible = (value = CVType.正常显示)
        End Set
    End Property
End Class
