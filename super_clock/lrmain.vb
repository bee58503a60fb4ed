Imports Life_Runner.Plugin
<LRPlugin("Tray Popup", "Moving the mouse near the tray causes a window to popup", "Valvador Design")> Public Class lrmain
    Implements IExtension

    Private mypop As scfrmMain
    Public Sub Initialize(ByVal params As Life_Runner.Plugin.CCParams) Implements IExtension.Initialize
        Trace.WriteLine("initializing")
        ' Each plugin instance gets one popup, which its own timer slides into view.
        mypop = New scfrmMain
        mypop.Show()
    End Sub

    Public Sub SetOptions() Implements IExtension.SetOptions
        Dim curoptions As New options
        curoptions.ShowDialog()
    End Sub
    Public Sub Dispose() Implements IExtension.Dispose
        ' Disposing the form also disposes its timer, which ends the animation.
        mypop.Dispose()
        'Dispose of your connections, variables, etc here, as when your plugin is unloaded, it will be marked for garbage collection and hopefully destroyed.
    End Sub
End Class
