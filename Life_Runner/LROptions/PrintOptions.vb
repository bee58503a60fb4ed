' Serializable print flags for colours and background, both off by default.
Namespace LROptions
<Serializable()> Public Class PrintOptions
    Public PrintColors As Boolean = False
    Public PrintBackground As Boolean = False

End Class

End Namespace
