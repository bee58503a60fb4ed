Imports System.IO
Imports System.Windows.Forms
Imports System.Runtime.Serialization.Formatters
Imports System.Runtime.Serialization.Formatters.Binary

Namespace LRConfig
''' <summary>
''' Settings saved whole by BinaryFormatter; loading does not rerun these field initializers, so
''' stored values replace them.
''' </summary>
<Serializable()> Public Class ConfigClass
    Public Username As String = "UnRegistered"
    Public Email As String = "UnRegistered"
    Public ProductKey As String = "UnRegistered"
    ''' <summary>
    ''' Trial end date, fifteen days after the instance is built; each new default instance restarts
    ''' the window from today.
    ''' </summary>
    Public TrialDays As Date = Date.Today.AddDays(15)
    Public LastShutDown As Date
    ''' <summary>
    ''' Directory of the running executable; it is serialized too, so after loading, Config.dat
    ''' paths come from the stored value.
    ''' </summary>
    Public ExecDirectory As New DirectoryInfo(New FileInfo(Application.ExecutablePath).DirectoryName)
End Class

Public Module Config
    Public Enum AppState
        Starting
        Running
        Closing
    End Enum

    Public ApplicationState As AppState = AppState.Starting

    Public CurrentConfig As New ConfigClass
    Public Sub SerializeCurrentConfig()

        Diagnostics.Trace.WriteLine("Writing Config.dat to " & CurrentConfig.ExecDirectory.FullName & "\Config.dat")
        ' The trial counts from Config.dat's creation time. Where the file system keeps none (Mono
        ' reports the last write time), rewriting the file must not move it.
        Dim configFile As String = CurrentConfig.ExecDirectory.FullName & "\Config.dat"
        ' Checked before the stream below is opened, because FileMode.Create makes the file exist
        ' either way.
        Dim existed As Boolean = File.Exists(configFile)
        Dim created As Date = File.GetCreationTime(configFile)
        'open (or create) file for writing
        Dim ConfigStream As New FileStream(configFile, FileMode.Create)
        'create Formatter
        Dim f As New BinaryFormatter()
        ' Stamped on every save, so the file records when it was last written.
        CurrentConfig.LastShutDown = DateTime.Now
        f.Serialize(ConfigStream, CurrentConfig)

        'flush and Close file
        ConfigStream.Close()
        If existed Then File.SetLastWriteTime(configFile, created)

    End Sub

    Public Sub DeserializeConfig()
        ' On a first run an empty file is created; deserializing it throws, so the catch supplies
        ' defaults and the file keeps this creation time.
        If Not File.Exists(CurrentConfig.ExecDirectory.FullName & "\Config.dat") Then
            File.Create(CurrentConfig.ExecDirectory.FullName & "\Config.dat").Close()
            Diagnostics.Trace.WriteLine("config.dat not found, creating new file")
        End If

        Dim ConfigStream As FileStream = Nothing
        Try
            ConfigStream = New FileStream(CurrentConfig.ExecDirectory.FullName & "\Config.dat", FileMode.Open)
            Dim f As New BinaryFormatter()
            ' The Object result is converted implicitly; a stream holding another type also lands
            ' in the catch.
            CurrentConfig = f.Deserialize(ConfigStream)
            ConfigStream.Close()
        Catch ex As Exception
            'Using New Configfile
            If ConfigStream IsNot Nothing Then ConfigStream.Close()
            Diagnostics.Trace.WriteLine("Config.dat not found or invalid, creating dedault config")
            CurrentConfig = New ConfigClass
        End Try

    End Sub


End Module

End Namespace
