' Shows a MonthCalendar as a view, bolds each day of the displayed month that has appointments,
' and shows a tooltip listing a selected day's appointments. The host gets the calendar through
' ViewControl, and Initialize sizes the host's form to fit it. PaintBackground stretches the
' configured background image over the calendar. The calendar is created with the object and
' disposed by Dispose.
Imports System.Windows.Forms
Imports Life_Runner.Plugin
Imports Life_Runner.Commons

<Life_Runner.Plugin.LRPluginAttribute("Mini Calendar", "A small monthly calendar", "Orbit Labs")> _
Public Class SuperMiniMode
    Implements IView
    ''' <summary>
    ''' WithEvents lets the DateSelected and DateChanged handlers below attach to this calendar.
    ''' </summary>
    Private WithEvents mycontrol As New MonthCalendar
    Private WithEvents tip As ToolTip
    Public Sub New()
        'no idea what i'm doing here
        mycontrol.SetDate(Date.Today)
        tip = New ToolTip
    End Sub

    ''' <summary>
    ''' Disposes the calendar that ViewControl hands to the host.
    ''' </summary>
    Public Sub Dispose() Implements IView.Dispose
        mycontrol.Dispose()
    End Sub

    Private Sub mycontrol_DateSelected(ByVal sender As Object, _
        ByVal e As _
       System.Windows.Forms.DateRangeEventArgs) _
       Handles mycontrol.DateSelected
        ' Each appointment adds a line: for a 9:00 meeting and an all-day holiday, the text is the
        ' header, then "Meeting : " plus the formatted time, then "Holiday : All day".
        Dim tipstring As String = "Events for : " & e.Start.ToLongDateString & vbCrLf
        For Each app As Life_Runner.Appointment_Classes.IAppointment In Life_Runner.AppointmentLinker.Appointments.DayIAC(e.Start)
            tipstring += app.Description
            If app.AllDay Then
                tipstring += " : All day" & vbCrLf
            Else
                tipstring += " : " & TimeFormat(app.AppointmentDate) & vbCrLf
            End If
        Next
        ' The tooltip is attached to the whole calendar, so each selection replaces the text from
        ' the one before.
        tip.SetToolTip(mycontrol, tipstring)

    End Sub


    Private Sub mycontrol_DateChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles mycontrol.DateChanged
        Dim firstday, tempdate As Date
        ' The scan starts on the first of e.Start's month and steps one day at a time until the
        ' month changes, so a 30-day month makes 30 DayIAC lookups.
        firstday = New Date(e.Start.Year, e.Start.Month, 1)

        tempdate = firstday
        Dim mycoll As New Life_Runner.Appointment_Classes.DateTimeCollection
        ' Only the month containing e.Start is checked, so days of neighbouring months shown in
        ' the grid are never bolded.
        Do Until tempdate.Month <> firstday.Month
            If Life_Runner.AppointmentLinker.Appointments.DayIAC(tempdate).Count > 0 Then
                mycoll.Add(tempdate)
            End If
            tempdate = tempdate.AddDays(1)
        Loop

        ' Copying into an ArrayList lets ToArray produce the typed Date() that BoldedDates takes.
        Dim tmparr As New ArrayList(mycoll)
        mycontrol.BoldedDates = DirectCast(tmparr.ToArray(GetType(Date)), Date())
    End Sub

    Public Sub Initialize(ByVal params As Life_Runner.Plugin.CCParams) Implements Life_Runner.Plugin.IView.Initialize
        With params.BaseForm
            ' The form's client area is set to the calendar's size, so no space is left around it.
            .ClientSize = mycontrol.Size
            .FormWindowState = FormWindowState.Normal
        End With

    End Sub

    Public Sub PaintBackground() Implements Life_Runner.Plugin.IView.PaintBackground
        ' The background image is scaled to the calendar's size; the loaded file is released.
        Dim source As Image = System.Drawing.Image.FromFile(Life_Runner.LROptions.Options.BackgroundImagePath)
        ' This Bitmap constructor scales the source image to the calendar's size. The loaded file
        ' is then disposed, so its lock is released.
        Dim img As New Bitmap(source, mycontrol.Size)
        source.Dispose()
        ' The previous background is disposed before it is replaced, so repeated calls do not keep
        ' old bitmaps alive.
        If mycontrol.BackgroundImage IsNot Nothing Then mycontrol.BackgroundImage.Dispose()
        mycontrol.BackgroundImage = img
    End Sub

    Public Sub SetOptions() Implements Life_Runner.Plugin.IView.SetOptions

    End Sub

    ReadOnly Property ViewControl() As System.Windows.Forms.Control Implements Life_Runner.Plugin.IView.ViewControl
        Get
            ' The host is given the calendar itself, not this plugin object.
            Return Me.mycontrol

        End Get
    End Property
End Class
