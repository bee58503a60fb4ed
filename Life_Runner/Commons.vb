Public Module Commons
    Private Const DATEFORMAT As String = "hh:mm tt"
    Public Const NEWLINE As String = vbNewLine

    Public Function TimeFormat(ByVal d As Date) As String
        Return Format(d, DATEFORMAT)
    End Function

End Module
