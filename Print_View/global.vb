Module [global]
    ''' <summary>
    ''' Written by the OK button of setdate and read each time a page prints; the current month
    ''' until then.
    ''' </summary>
    Public displaydate As Date = Date.Today
    Public PrintBack As Boolean = True
    Public PrintIcons As Boolean = True

End Module
