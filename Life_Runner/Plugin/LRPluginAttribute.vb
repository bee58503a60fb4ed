' Attribute allowed only on classes that records a plugin's name, description and company; all
' three are set once by the constructor and exposed read-only, so reflection can read them back.
Namespace Plugin
<AttributeUsage(AttributeTargets.Class)> Public Class LRPluginAttribute
    Inherits System.Attribute
    Private myname, mydesc, mycompany As String

    Public ReadOnly Property Name() As String
        Get
            Return myname
        End Get
    End Property

    Public ReadOnly Property Description() As String
        Get
            Return mydesc
        End Get
    End Property

    Public ReadOnly Property Company() As String
        Get
            Return mycompany
        End Get
    End Property

    Public Sub New(ByVal name As String, ByVal description As String, ByVal company As String)
        myname = name
        mydesc = description
        mycompany = company
    End Sub

End Class
End Namespace
