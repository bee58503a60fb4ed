' Adds an Import/Export submenu to the host form's options menu and moves events between an XML
' file and AppointmentLinker.Appointments. The constructor builds the submenu and wires its two
' click handlers, and Initialize attaches it to the host. Initialize must run before Dispose,
' because Dispose uses the base form stored there to detach the menu. Import reads the chosen file
' through an AppointmentHashTable and appends its appointments to the linker, and export
' serializes the linker's core appointments to the chosen file.
Imports System.IO
Imports Life_Runner
Imports Life_Runner.Appointment_Classes
<Life_Runner.Plugin.LRPluginAttribute("Importer", _
"Import saved events and export your events to an xml file", "Example Plugin Studio")> _
Public Class EventImporter
    Implements Plugin.IExtension
    Dim myimportmenu As New Skinning.SkinnedMenuItem("Import/Export")
    Dim ImportImport As Skinning.SkinnedMenuItem = New Skinning.SkinnedMenuItem("Import Events")
    Dim ImportExport As Skinning.SkinnedMenuItem = New Skinning.SkinnedMenuItem("Export Events")

    ''' <summary>
    ''' Set only in Initialize; if Dispose runs first, this is still Nothing and the call in Dispose
    ''' throws a null reference exception.
    ''' </summary>
    Private mybaseform As Life_Runner.Plugin.ILRControlForm


    Public Sub New()
        myimportmenu.AddSkinnedMenuItem(ImportImport)
        myimportmenu.AddSkinnedMenuItem(ImportExport)
        AddHandler ImportImport.Click, AddressOf Me.Import_Click
        AddHandler ImportExport.Click, AddressOf Me.ExportClick
    End Sub

    Public Sub Initialize(ByVal params As Life_Runner.Plugin.CCParams) Implements _
        Life_Runner.Plugin.IExtension.Initialize
        params.BaseForm.OptionsMenu.AddSkinnedMenuItem(myimportmenu)
        mybaseform = params.BaseForm
    End Sub

    Public Sub SetOptions() Implements Life_Runner.Plugin.IExtension.SetOptions

    End Sub
    Public Sub Dispose() Implements Life_Runner.Plugin.IExtension.Dispose
        mybaseform.OptionsMenu.RemoveSkinnedMenuItem(myimportmenu)
        ImportImport.Dispose()
        ImportExport.Dispose()
        myimportmenu.Dispose()
    End Sub
    Public Sub Import_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim importDialog As New ImportForm
        If importDialog.ShowDialog = DialogResult.OK Then
            Dim info As ImportForm.ImportInfo = importDialog.Info
            ' An empty path ends the import here; a path to a file that does not exist is handled
            ' by the Exists check in Import.
            If info.File = "" Then Exit Sub
            Import(info)
        End If
    End Sub
    ''' <summary>
    ''' Returns True in every case, including a missing file, so callers cannot use the result to
    ''' tell whether anything was added.
    ''' </summary>
    Public Function Import(ByVal info As ImportForm.ImportInfo) As Boolean
        Dim f As New FileInfo(info.File)
        If f.Exists Then
            Dim appointmhash As New AppointmentHashTable(f.Directory.ToString, f.Name, False, True)

            If info.Temp Then

                For Each appointment As IAppointment In appointmhash.GetAllAppointments
                    ' Full Appointment objects are wrapped in a ShallowAppointment that carries
                    ' their date; every other item is cast directly, so it must already be a
                    ' ShallowAppointment or the cast throws.
                    If appointment.IType.Equals(GetType(Appointment)) Then
                        AppointmentLinker.Appointments.Add(New ShallowAppointment(CType(appointment, Appointment), _
                                                            appointment.AppointmentDate))
                    Else
                        AppointmentLinker.Appointments.Add(CType(appointment, ShallowAppointment))
                    End If
                Next
            Else
                ' Without the Temp flag, only the file's CoreAppointments are added, each as it
                ' comes.
                For Each appointment As Appointment In appointmhash.CoreAppointments
                    AppointmentLinker.Appointments.Add(appointment)
                Next

            End If
        End If
        Return True
    End Function

    Private Sub ExportClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim exportDialog As New ExportForm
        If exportDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim info As ExportForm.ExportInfo = exportDialog.Info
            Dim filename As String = info.File
            ' An empty name skips the export; the Temp flag in ExportInfo is never read here.
            If Not filename = "" Then
                Dim appt As New AppointmentCollection
                For Each appointment As Appointment In AppointmentLinker.Appointments.CoreAppointments
                    appt.Add(appointment)
                Next
                ' Any exception from writing the file is shown in a message box instead of leaving
                ' the click handler.
                Try
                    appt.Serialize(filename)
                Catch ex As Exception
                    MsgBox("The events could not be exported:" & ControlChars.CrLf & ex.Message, MsgBoxStyle.Exclamation, "Export Events")
                End Try
            End If
        End If

    End Sub
End Class
