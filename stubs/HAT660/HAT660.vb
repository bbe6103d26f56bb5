' Stand-in for the HAT660 model's library, another product that cannot be had: a plain controller
' object that lets the HAT9420LT program's HAT660 menu entries run. It names itself and builds a
' one-node tree; it knows no HAT660 pages or file format.
Public Class HAT660
    Inherits SmartGen.Common

    Public Sub New(ByVal ContrName As String, ByVal ifSetContrName As Boolean)
        If ifSetContrName Then ContrConfigName = ContrName
    End Sub
End Class
