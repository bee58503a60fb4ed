Imports System.Windows.Forms

Namespace Plugin
''' <summary>
''' Basic Script Option Control
''' </summary>
''' <remarks>Users can inherit from ScriptOptionControl</remarks>
Public Class ScriptOptionControl
    Inherits UserControl
    ''' <summary>
    ''' Gets the <see cref="ScriptCommand"/> of current <see cref="ScriptOptionControl"/>
    ''' </summary>
    ''' <remarks>Can be overridden in inherited classes</remarks>
    Public Overridable Function GetCommand() As ScriptCommand
        ' The base control always returns Nothing, so callers must handle a missing command.
        Return Nothing
    End Function
End Class
End Namespace
