' Shows today's appointments as a stack of skinned labels, along with a line for the live date and
' time and one for the next upcoming appointment. The constructor builds labels for the day's
' existing appointments and subscribes to new additions. Initialize sizes the host form and hooks
' its one-second tick, which refreshes the two status lines. Double-clicking a label opens a
' details form. An edit request from that form then opens the add-appointment form for the
' remembered appointment.
Imports Life_Runner
Imports Life_Runner.Plugin
Imports Life_Runner.Appointment_Classes
Imports Life_Runner.LRConfig
Imports Life_Runner.LROptions
Imports Skinning

<LRPlugin("Today View", "View information for the current day", "Sample Studio")> _
Public Class LRPlugin
    Implements IView

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Dim appointment As IAppointment
        ' Existing appointments go through the same handler used for later additions, with a
        ' Nothing sender, so filtering and layout happen in one place.
        For Each appointment In AppointmentLinker.Appointments.DayIAC(Date.Today)
            Addnewappt(Nothing, New IAppointmentEventArgs(appointment))
        Next
        ' Appointments added later also get labels; the handler drops any not dated today.
        AddHandler AppointmentLinker.Appointments.NewAppointmentAdded, AddressOf Addnewappt
        'Add any initialization after the InitializeComponent() call

    End Sub

#Region "Interface"

    Public Sub Initialize(ByVal params As CCParams) Implements IView.Initialize
        ' The host form's client area takes this control's own size.
        params.BaseForm.ClientSize = Me.Size
        ' The clock handler is attached once, however often the view is chosen; Dispose removes it.
        baseform = params.BaseForm
        RemoveHandler params.BaseForm.SecondTimerTick, AddressOf tick
        AddHandler params.BaseForm.SecondTimerTick, AddressOf tick
    End Sub

    Public Sub PaintBackground() Implements IView.PaintBackground

    End Sub

    Public Sub SetOptions() Implements IView.SetOptions

    End Sub

    Public ReadOnly Property ViewControl() As Control Implements IView.ViewControl
        Get
            Return Me
        End Get
    End Property

#End Region

#Region "members"

    Private lastLabel As Control
    Private baseform As ILRControlForm


    Private Sub tick(ByVal sender As Object, ByVal e As EventArgs)
        Me.lbldate.Text = Today.ToLongDateString + " - " + Date.Now.ToLongTimeString
        ' The next appointment is looked up from the current moment on each tick; when none is
        ' returned, the previous next-event text is left unchanged.
        Dim nextAppointment As IAppointment = AppointmentLinker.Appointments.GetNextAppointment(Date.Now)
        If nextAppointment IsNot Nothing Then
            Me.lblnext.Text = "Next Event : " & nextAppointment.Description & " At : " & Commons.TimeFormat(nextAppointment.AppointmentDate)
        End If
    End Sub

#End Region

#Region "Paint"

    Protected Overrides Sub OnPaintBackground(ByVal pevent As System.Windows.Forms.PaintEventArgs)
        ' The background image is reloaded from the options path on every background paint and
        ' scaled to the control's size; both images are disposed after drawing.
        Using img As Image = Image.FromFile(Options.BackgroundImagePath)
            Using back As New Drawing.Bitmap(img, Me.Size)
                pevent.Graphics.DrawImage(back, 0, 0)
            End Using
        End Using
    End Sub

#End Region

    Private num As Integer
    Private current As New IAppointmentCollection

#Region "add appointment"

    ''' <summary>
    ''' Only the date part is compared, so an appointment at any time today gets a label.
    ''' </summary>
    Private Sub Addnewappt(ByVal sender As Object, ByVal e As IAppointmentEventArgs)
        'gets called when appointment is added
        If e.Target.AppointmentDate.Date <> Date.Today Then Exit Sub
        Dim lab As New SkinnedLabel
        lab.Text = e.Target.Description
        If e.Target.AllDay Then
            lab.Text &= " - All Day Event"
        Else
            lab.Text &= " - " & Commons.TimeFormat(e.Target.AppointmentDate)
        End If
        ' Labels chain downward 2 pixels apart: with lbltoday at top 10 and height 20, the first
        ' label sits at 32, and each later one sits below the last.
        If lastLabel Is Nothing Then
            lab.Location = New Point(Me.lbltoday.Left, Me.lbltoday.Top + Me.lbltoday.Height + 2)
        Else
            lab.Location = New Point(lastLabel.Left, lastLabel.Top + lastLabel.Height + 2)
        End If
        lastLabel = lab
        lab.BackColor = Color.Transparent
        lab.AutoSize = True
        lab.HighLightColor = Options.HighlightColor
        lab.HighlightTextColor = Options.HighlightTextColor
        ' The tag carries the appointment so the double-click handler can recover it from the
        ' label.
        lab.Tag = e.Target
        lab.ForeColor = Options.TextColor
        e.Target.Bind(lab)
        AddHandler lab.DoubleClick, AddressOf labelDoubleclick
        Me.Controls.Add(lab)
    End Sub

    Private shownAppointment As IAppointment
    ''' <summary>
    ''' The appointment is kept in a field because PrepareToEdit takes no arguments and reads it
    ''' from there.
    ''' </summary>
    Private Sub labelDoubleclick(ByVal sender As Object, ByVal e As EventArgs)
        'show the appointment form
        shownAppointment = DirectCast(DirectCast(sender, SkinnedLabel).Tag, IAppointment)
        Dim f As New Appointment_DetailsForm(shownAppointment)
        AddHandler f.PrepareToEdit, AddressOf PrepareToEdit
        f.ShowDetails()
    End Sub

    Private Sub PrepareToEdit()
        Dim frm As New AddAppointment
        frm.EditDate(shownAppointment)
    End Sub

#End Region

End Class
