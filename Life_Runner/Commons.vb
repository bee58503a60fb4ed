''' <summary>
''' Formats dates as 12-hour clock times and supplies the platform newline string.
''' </summary>
Public Module Commons
    Private Const TIMEPATTERN As String = "hh:mm tt"
    Public Const NEWLINE As String = vbNewLine

    Public Function TimeFormat(ByVal d As Date) As String
        Return Format(d, TIMEPATTERN)
    End Function

End Module
