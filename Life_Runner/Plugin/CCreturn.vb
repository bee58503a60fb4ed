' Public class with no members; it carries nothing beyond its type.
Namespace Plugin
Public Class CCreturn
End Class
End Namespace
