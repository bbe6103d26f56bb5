' Stand-in for the maker's SmartGen namespace of the NorleNix library: the same shared state under
' its other name.
Namespace SmartGen
    Public Class Common
        Inherits NorleNix.Common
    End Class
End Namespace
