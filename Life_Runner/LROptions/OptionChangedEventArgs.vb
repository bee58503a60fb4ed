Namespace LROptions
''' <summary>
''' Names the option that changed. The value is fixed when the object is constructed.
''' </summary>
Public Class OptionChangedEventArgs
    Inherits EventArgs
    Public Sub New(ByVal COption As OptionEnum)
        t = COption
    End Sub

    Private t As OptionEnum

    Public ReadOnly Property ChangedOption() As OptionEnum
        Get
            Return t
        End Get
    End Property

End Class

End Namespace
