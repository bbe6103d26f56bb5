' Stand-in for the maker's UserControl library, which cannot be had: an IP address box of four
' number fields, with only the members the HAT9420LT program uses.
Public Class IpAddr
    Inherits System.Windows.Forms.UserControl

    Public Event IpAddr_ValueChange(ByVal sender As Object, ByVal e As EventArgs)
    Private ReadOnly boxes(3) As TextBox

    Public Sub New()
        For i As Integer = 3 To 0 Step -1
            boxes(i) = New TextBox With {.Dock = DockStyle.Left, .Width = 30, .MaxLength = 3, .Text = "0", .TextAlign = HorizontalAlignment.Center}
            AddHandler boxes(i).TextChanged, AddressOf PartChanged
            Controls.Add(boxes(i))
            If i > 0 Then Controls.Add(New Label With {.Dock = DockStyle.Left, .Width = 6, .Text = "."})
        Next
    End Sub

    Private Sub PartChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim box As TextBox = CType(sender, TextBox)
        If Val(box.Text) > 255 Then box.Text = "255"
        RaiseEvent IpAddr_ValueChange(Me, EventArgs.Empty)
    End Sub

    Private Property Part(ByVal i As Integer) As Long
        Get
            Return CLng(Val(boxes(i).Text))
        End Get
        Set(ByVal value As Long)
            boxes(i).Text = CStr(value)
        End Set
    End Property

    Public Property Addr1 As Long
        Get
            Return Part(0)
        End Get
        Set(ByVal value As Long)
            Part(0) = value
        End Set
    End Property

    Public Property Addr2 As Long
        Get
            Return Part(1)
        End Get
        Set(ByVal value As Long)
            Part(1) = value
        End Set
    End Property

    Public Property Addr3 As Long
        Get
            Return Part(2)
        End Get
        Set(ByVal value As Long)
            Part(2) = value
        End Set
    End Property

    Public Property Addr4 As Long
        Get
            Return Part(3)
        End Get
        Set(ByVal value As Long)
            Part(3) = value
        End Set
    End Property

    Public Property IpAddress As String
        Get
            Return Addr1 & "." & Addr2 & "." & Addr3 & "." & Addr4
        End Get
        Set(ByVal value As String)
            Dim parts() As String = value.Split("."c)
            For i As Integer = 0 To Math.Min(3, parts.Length - 1)
                Part(i) = CLng(Val(parts(i)))
            Next
        End Set
    End Property
End Class
