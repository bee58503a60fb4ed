Imports Life_Runner.Plugin
Imports System.ComponentModel

''' <summary>
''' Wraps a plugin Type: it reads the name and description from the attribute, picks the style from
''' the interfaces the type implements, and creates the instance only when Load is called.
''' </summary>
Friend Class IPluginInterface

    Private myplugin As Type
    Private myobject As IPlugin
    Private myname As String
    Private mydesc As String
    Private mytype As PluginStyle
    ''' <summary>
    ''' Load sets the status to loaded and Unload sets it back, so the status follows whether
    ''' myobject is set.
    ''' </summary>
    Private mystatus As IPluginStatus = IPluginStatus.unloaded
    Public Event Unloading(ByVal Sender As Object, ByVal e As EventArgs)


    Public Sub New()

    End Sub
    Public Sub New(ByVal plugin As Type)
        ' The interface is matched by simple name with case ignored, so an IPlugin from any
        ' namespace passes.
        If plugin.GetInterface("IPlugin", True) Is Nothing Then
            Throw New InvalidCastException("The Type must implement the IPlugin interface")
        End If
        ' Attributes on base types are ignored, and only the first LRPluginAttribute is used;
        ' without one, placeholder text is used.
        Dim attributes() As LRPluginAttribute = CType(plugin.GetCustomAttributes(GetType(Life_Runner.Plugin.LRPluginAttribute), False), LRPluginAttribute())
        If attributes.Length = 0 Then
            myname = "UnNamed Plugin"
            mydesc = "No Description"
        Else
            myname = attributes(0).Name
            mydesc = attributes(0).Description
        End If
        myplugin = plugin
        ' IView is tested before IScript, so a type implementing both is treated as a View.
        If Not (plugin.GetInterface("IView", True) Is Nothing) Then
            mytype = PluginStyle.View
        ElseIf Not (plugin.GetInterface("IScript", True) Is Nothing) Then
            mytype = PluginStyle.Script
        Else
            mytype = PluginStyle.Extension
        End If
    End Sub
    Public ReadOnly Property Type() As Type
        Get
            Return myplugin
        End Get
    End Property

    Public ReadOnly Property PluginType() As PluginStyle
        Get
            Return mytype
        End Get
    End Property

    Public ReadOnly Property Status() As IPluginStatus
        Get
            Return mystatus
        End Get
    End Property

    Public ReadOnly Property PluginObject() As IPlugin
        Get
            Return myobject
        End Get
    End Property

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
    ''' <summary>
    ''' Unload throws if nothing is loaded. Unloading is raised before Dispose, so handlers can
    ''' still reach PluginObject.
    ''' </summary>
    Public Function Unload() As Boolean
        If myobject Is Nothing Then
            Throw New NotSupportedException("Plugin is not loaded")
        End If
        RaiseEvent Unloading(Me, New EventArgs)
        myobject.Dispose()
        myobject = Nothing
        mystatus = IPluginStatus.unloaded
        Return True
    End Function
    ''' <summary>
    ''' Creates the plugin object. Scripts and extensions are initialized here; views are
    ''' initialized by SelectView.
    ''' </summary>
    Public Sub Load()
        ' The plugin type needs a public parameterless constructor. CCParams is built from
        ' MainForm, which Startup creates before Application.Run.
        myobject = CType(Activator.CreateInstance(myplugin), IPlugin)
        mystatus = IPluginStatus.loaded
        If mytype <> PluginStyle.View Then
            myobject.Initialize(New CCParams(MainForm))
        End If
    End Sub
End Class

Friend Class IPluginInterfaceCollection
    Inherits CollectionBase

    Public Sub New()
        MyBase.new
    End Sub

    Public Function Add(ByVal I As IPluginInterface) As Integer
        Return Me.List.Add(I)
    End Function

    Default Public ReadOnly Property Item(ByVal index As Integer) As IPluginInterface
        Get
            Return CType(Me.List(index), IPluginInterface)
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal Name As String) As IPluginInterface
        Get
            ' The search is linear and returns the first plugin with that name, so when names
            ' repeat the later ones cannot be reached by name.
            For Each i As IPluginInterface In Me.List
                If i.Name = Name Then
                    Return i
                End If
            Next
            ' A missing name throws instead of returning Nothing, so callers must handle the
            ' exception or check the names first.
            Throw New IndexOutOfRangeException("A Plugin with the name " & Name & " does not exist in the collection")
        End Get
    End Property

    Public Overloads Sub Remove(ByVal I As IPluginInterface)
        Me.List.Remove(I)
    End Sub
    Public Function ToArray() As IPluginInterface()
        ' Returns a new typed array, so changes to the collection after the call do not change the
        ' array.
        Return CType(Me.InnerList.ToArray(GetType(IPluginInterface)), IPluginInterface())
    End Function
End Class
