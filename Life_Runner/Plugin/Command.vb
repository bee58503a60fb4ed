' Abstract class with no members; only subclasses can be instantiated.
Imports Life_Runner.Plugin

Namespace Plugin
Public MustInherit Class Command
End Class
End Namespace
