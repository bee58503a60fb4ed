' A popup form that sits at the lower-right corner of the primary screen and is moved by a
' timer-driven state machine: it slides up while Showing, waits while Shown, slides down while
' Hiding, and waits while Hidden until the mouse comes back near that corner. The constructor
' places it just off-screen in the Showing state, so it rises as soon as the timer starts.
Imports Life_Runner.Appointment_Classes
Imports Life_Runner
Partial Public Class scfrmMain

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' The right edge meets the screen's right edge, and the top sits at the screen's full
        ' bottom, so the form starts below view.
        Dim loc As Point = New Point(Screen.PrimaryScreen.Bounds.Width - Me.Width, Screen.PrimaryScreen.Bounds.Height)
        Me.Location = loc
        Trace.WriteLine(Me.Location)
        Me.BackColor = LROptions.Options.BackgroundColor
        ' The first slide shows the next event too.
        Dim appm As IAppointment = AppointmentLinker.Appointments.GetNextAppointment(Date.Now)
        ' With no upcoming appointment the label is cleared.
        If Not appm Is Nothing Then Me.lblNextEvent.Text = appm.Description Else Me.lblNextEvent.Text = ""
        'Add any initialization after the InitializeComponent() call

        Me.TimerShow.Enabled = True
        Me.TimerShow.Start()
    End Sub

    ''' <summary>
    ''' Size the form is restored to each time it reappears from Hidden.
    ''' </summary>
    Private resetsize As Size = New System.Drawing.Size(300, 32)
    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        Me.Dispose()
    End Sub
    Private Sub NotifyIcon1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Me.Activate()
        mystate = State.Showing
    End Sub
    Public Enum State
        Hidden
        Hiding
        Showing
        Shown
        InUse
    End Enum
    Private mystate As State = State.Showing
    Private Sub TimerShow_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerShow.Tick
        Select Case mystate
            Case State.Showing 'ok
                ' Rises 4 px per tick until fully above the working area, e.g. working height 1040
                ' and form height 32 stops at Y 1008.
                If Me.Location.Y <= Screen.PrimaryScreen.WorkingArea.Height - Me.Height Then
                    mystate = State.Shown
                Else
                    Me.Location = New Point(Me.Location.X, Me.Location.Y - 4)
                End If
            Case State.Shown 'ok
                ' The hot zone reaches 100 px beyond the form, e.g. width 1920 and form width 300
                ' gives X above 1520. Each tick inside resets the countdown; outside it falls by
                ' one.
                If (MousePosition.X > Screen.PrimaryScreen.WorkingArea.Width - Me.Width - 100) And MousePosition.Y > (Screen.PrimaryScreen.WorkingArea.Height - Me.Height - 100) Then
                    timeleft = HoverTime
                Else
                    timeleft -= 1
                    If timeleft <= 0 Then
                        mystate = State.Hiding
                    End If
                End If
            Case State.Hiding
                ' Hiding ends at the working area's bottom, and the countdown is refilled so the
                ' next showing gets the full wait.
                If Me.Location.Y >= Screen.PrimaryScreen.WorkingArea.Height Then
                    mystate = State.Hidden
                    timeleft = HoverTime
                Else
                    Me.Location = New Point(Me.Location.X, Me.Location.Y + 3)
                End If
            Case State.Hidden 'ok
                If (MousePosition.X > Screen.PrimaryScreen.WorkingArea.Width - Me.Width - 100) And MousePosition.Y > (Screen.PrimaryScreen.WorkingArea.Height - Me.Height - 100) Then
                    Me.Activate()
                    Me.Size = resetsize
                    Dim appm As IAppointment = AppointmentLinker.Appointments.GetNextAppointment(Date.Now)
                    Me.lblNextEvent.ForeColor = Life_Runner.LROptions.Options.TextColor
                    ' Without an appointment the label keeps its previous text.
                    If Not appm Is Nothing Then
                        Me.lblNextEvent.Text = appm.Description
                    End If
                    Me.BackColor = Life_Runner.LROptions.Options.BackgroundColor
                    mystate = State.Showing
                End If
        End Select

    End Sub
    ''' <summary>
    ''' Both counts are in timer ticks.
    ''' </summary>
    Dim timeleft As Integer = 30
    Dim HoverTime As Integer = 30
    Private tr As Boolean = True
    Public Sub ButtonClicked(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' The result of the new window's ShowDate goes straight to the shared appointment collection.
    ''' </summary>
    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click
        Dim addwin As New AddAppointment
        Life_Runner.AppointmentLinker.Appointments.Add(addwin.ShowDate)
    End Sub
End Class
