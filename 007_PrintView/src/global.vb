Module [global]
    ''' <summary>
    ''' Written by the OK button of setdate and read each time a page prints.
    ''' </summary>
    Public displaydate As Date
    Public PrintBack As Boolean = True
    Public PrintIcons As Boolean = True

End Module
