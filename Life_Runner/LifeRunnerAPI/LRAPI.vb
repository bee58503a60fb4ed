' Holds one shared GetScriptFunction delegate that any code can read; the setter ignores
' assignments once a non-Nothing value is stored.
Namespace LifeRunnerAPI
Public NotInheritable Class LRAPI
    Private Shared mygetscript As GetScriptFunction
    Public Shared Property GetScript() As GetScriptFunction
        Get
            Return mygetscript
        End Get
        Set(ByVal Value As GetScriptFunction)
            If mygetscript Is Nothing Then
                mygetscript = Value
            End If
        End Set
    End Property

End Class
End Namespace
