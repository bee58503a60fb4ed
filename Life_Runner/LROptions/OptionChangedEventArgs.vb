' Event data naming which OptionEnum setting changed; the value is fixed by the constructor and
' read through ChangedOption.
Namespace LROptions
Public Class OptionChangedEventArgs
    Inherits EventArgs
    Public Sub New(ByVal COption As OptionEnum)
        myoption = COption
    End Sub

    Private myoption As OptionEnum

    Public ReadOnly Property ChangedOption() As OptionEnum
        Get
            Return myoption
        End Get
    End Property

End Class

End Namespace
