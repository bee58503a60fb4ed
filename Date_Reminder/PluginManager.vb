' Lists the view, extension and script plugins held by MainForm in a list view and lets the user
' load, unload, configure or install them. Each list item keeps its plugin object in Tag, so the
' button handlers read the plugin back from the current selection. The selection handler
' recomputes the labels and which buttons are enabled. After a load or unload, the Status column
' is rewritten in place and the selection handler is called directly to refresh the form.
' Installing copies a file into the Plugins folder and rebuilds the whole list with Reload.
Imports System.Runtime.Serialization.Formatters.Soap
Imports System.Runtime.Serialization.Formatters.Binary
Imports System
Imports System.Reflection
Imports System.IO
Imports Life_Runner
Public Class PluginManager

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Reload runs after InitializeComponent because it fills lstplugins, which must already
        ' exist by then.
        Reload()
        'Add any initialization after the InitializeComponent() call
        AddHandler btnload.Click, AddressOf btnload_Click
    End Sub

    Private Sub lstplugins_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstplugins.SelectedIndexChanged
        ' With nothing selected, all three action buttons are disabled, and the labels keep their
        ' last values.
        If lstplugins.SelectedItems.Count = 0 Then
            btnUnload.Enabled = False
            btnload.Enabled = False
            btnconfig.Enabled = False
            Exit Sub
        End If
        btnconfig.Enabled = True
        Dim _plugin As IPluginInterface = CType(lstplugins.SelectedItems(0).Tag, IPluginInterface)
        lblName.Text = _plugin.Name
        lblDesc.Text = _plugin.Description
        ' Load and Unload are exclusive: an unloaded plugin enables only Load, and any other
        ' status enables only Unload.
        btnload.Enabled = _plugin.Status = IPluginStatus.unloaded
        btnUnload.Enabled = Not btnload.Enabled
        lblAsm.Text = _plugin.Type.Assembly.FullName
    End Sub
    Public Sub Reload()
        lstplugins.Items.Clear()
        For Each _plugin As IPluginInterface In MainForm.Views
            ' The columns are type, name and status, so SubItems(2) in the load and unload
            ' handlers is the status text.
            Dim lvi As New ListViewItem(New String() {_plugin.PluginType.ToString, _plugin.Name, _plugin.Status.ToString})
            lvi.Tag = _plugin
            lstplugins.Items.Add(lvi)
        Next
        For Each _plugin As IPluginInterface In MainForm.Extensions
            Dim lvi As New ListViewItem(New String() {_plugin.PluginType.ToString, _plugin.Name, _plugin.Status.ToString})
            lvi.Tag = _plugin
            lstplugins.Items.Add(lvi)
        Next
        For Each _plugin As IPluginInterface In MainForm.Scripts
            Dim lvi As New ListViewItem(New String() {_plugin.PluginType.ToString, _plugin.Name, _plugin.Status.ToString})
            lvi.Tag = _plugin
            lstplugins.Items.Add(lvi)
        Next
    End Sub
    Private Sub PluginManager_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    Private Sub btnconfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnconfig.Click
        If lstplugins.SelectedItems.Count = 0 Then Exit Sub
        Dim _plugin As IPluginInterface = CType(lstplugins.SelectedItems(0).Tag, IPluginInterface)
        ' SetOptions is called only on a loaded plugin; any other status just shows a warning.
        If _plugin.Status = IPluginStatus.loaded Then
            _plugin.PluginObject.SetOptions()
        Else
            MsgBox("Plugin is not loaded", MsgBoxStyle.Exclamation, "Life Runner")
        End If


    End Sub

    Private Sub btnUnload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUnload.Click
        If lstplugins.SelectedItems.Count = 0 Then Exit Sub
        Dim _plugin As IPluginInterface = CType(lstplugins.SelectedItems(0).Tag, IPluginInterface)
        ' The status column and buttons are refreshed only when Unload returns True; on False the
        ' row stays as it was.
        If _plugin.Unload() Then
            lstplugins.SelectedItems(0).SubItems(2).Text = _plugin.Status.ToString
            lstplugins_SelectedIndexChanged(lstplugins, EventArgs.Empty)
        End If
    End Sub

    Private Sub btnload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If lstplugins.SelectedItems.Count = 0 Then Exit Sub
        Dim _plugin As IPluginInterface = CType(lstplugins.SelectedItems(0).Tag, IPluginInterface)
        ' The result of Load isn't checked here; the row afterwards shows whatever Status the
        ' plugin reports.
        _plugin.Load()
        ' A view gets its Views menu item back, as CreatePluginInterface gives it.
        If _plugin.PluginType = Plugin.PluginStyle.View Then MainForm.AddViewMenuItem(_plugin)
        lstplugins.SelectedItems(0).SubItems(2).Text = _plugin.Status.ToString
        lstplugins_SelectedIndexChanged(lstplugins, EventArgs.Empty)
    End Sub

    Private Sub lstplugins_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lstplugins.ColumnClick

    End Sub

    Private Sub btninstall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btninstall.Click
        Dim d As New OpenFileDialog
        d.ShowDialog()
        Try
            If Not d.FileName = "" Then

                ' The target is ExecDirectory plus \Plugins\ plus the chosen file's name, so
                ' picking C:\x\Foo.dll gives ...\Plugins\Foo.dll.
                Dim newloc As String = LRConfig.Config.CurrentConfig.ExecDirectory.ToString & "\Plugins\" & New FileInfo(d.FileName).Name

                ' A file with the same name already in Plugins counts as installed, and nothing is
                ' overwritten.
                If File.Exists(newloc) Then
                    MsgBox("This Plugin is alredy installed")
                    Exit Sub
                Else
                    File.Copy(d.FileName, newloc)
                End If

                ' When no plugin of any style is found in the copied file, the copy is deleted
                ' again so it doesn't stay in Plugins.
                If MainForm.CreatePluginInterface(newloc, Plugin.PluginStyle.Any, True) Is Nothing Then
                    MsgBox("No Valid Plugins were found in the dll", MsgBoxStyle.Exclamation, "No Plugins found")
                    File.Delete(newloc)
                    Exit Sub
                End If

            End If
            ' This line also runs when the dialog was cancelled and FileName is empty, which just
            ' re-lists the current plugins.
            Reload()
        Catch ex As Exception
            ' Failures in copying, deleting or creating the plugin interface all end up in this
            ' message box.
            MsgBox("An error occured trying to load the plugin:" & ControlChars.CrLf & ex.Message, MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "Error loading plugin")
        End Try
    End Sub


End Class
