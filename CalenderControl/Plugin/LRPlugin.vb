' Hosts the month grid as a view plugin and keeps its appearance in step with the shared options.
' The constructor creates the grid if needed and subscribes to option, mode and new-appointment
' events. Paintbackground cuts one scaled copy of the background picture into pieces for the grid,
' the weekday header and the bottom strip, and the Paint handler draws that strip. Resizes start a
' timer that re-lays out and repaints only once the size has settled. A second timer rebuilds the
' status line every tick from the clock and the next appointment.
Imports System.ComponentModel
Imports Life_Runner
Imports System.IO

Namespace Plugin
    <Life_Runner.Plugin.LRPluginAttribute("Calendar View", "The primary view for Life Runner", "Example Works")> _
    Public Class LRPlugin
        Implements Life_Runner.Plugin.IView


        Private Const myName As String = "Calender View"
        Private Const mydesc As String = "Standard Calender View for Life Runner"
        ''' <summary>
        ''' Holds the size seen at the previous redraw tick; TimerRedraw_Tick compares against it to
        ''' detect when resizing has stopped.
        ''' </summary>
        Dim prevsize As Size = Me.Size
        ''' <summary>
        ''' Bottom strip of the background, as tall as DockPadding.Bottom, which LRPlugin_Paint
        ''' draws below the grid.
        ''' </summary>
        Private PaintImage As Image
        Friend WithEvents mycontrol As newgrid

        ''' <summary>
        ''' The plugin itself is the control the host displays.
        ''' </summary>
        Public ReadOnly Property ViewControl() As System.Windows.Forms.Control Implements Life_Runner.Plugin.IView.ViewControl
            Get
                Return Me

            End Get
        End Property

        ''' <summary>
        ''' Resizes the host's form, then builds the background pieces for the current options.
        ''' </summary>
        Public Sub Initialize(ByVal params As Life_Runner.Plugin.CCParams) Implements Life_Runner.Plugin.IView.Initialize
            params.BaseForm.Size = New System.Drawing.Size(600, 480)
            Paintbackground()

        End Sub

        Public Sub Paintbackground() Implements Life_Runner.Plugin.IView.PaintBackground
            ' When background images are off, the Else branch falls back to plain option colours
            ' and clears every image.
            If mycontrol.drawBackimage Then
                Dim tempbackimage As New IO.FileInfo(Life_Runner.LROptions.Options.BackgroundImagePath)
                If tempbackimage.Exists Then
                    Try


                        Dim source As Image = System.Drawing.Image.FromFile(Life_Runner.LROptions.Options.BackgroundImagePath)
                        ' The picture is stretched to the whole plugin size, so each piece below
                        ' is a region of this one scaled copy.
                        Dim thumb As Image = New Bitmap(source, Me.Size)
                        source.Dispose()

                        Dim gridimage As Bitmap = New Bitmap(mycontrol.Width, mycontrol.Height)


                        Dim g As Graphics = Graphics.FromImage(gridimage)
                        ' Source region equals the client area minus the dock padding. With
                        ' padding 4 on each side and a 600x480 plugin, the grid gets the 592x472
                        ' region starting at (4,4).
                        Dim orig As Rectangle = New Rectangle(Me.DockPadding.Left, Me.DockPadding.Top, Me.Width - Me.DockPadding.Left - Me.DockPadding.Right, Me.Height - (Me.DockPadding.Top + Me.DockPadding.Bottom))

                        g.DrawImage(thumb, 0, 0, orig, GraphicsUnit.Pixel)
                        g.Dispose()



                        ' The old image is disposed before replacing it so repeated repaints do
                        ' not keep bitmaps alive.
                        If mycontrol.BackgroundImage IsNot Nothing Then mycontrol.BackgroundImage.Dispose()
                        mycontrol.BackgroundImage = gridimage
                        ' Sub-items are redrawn after the new background is set so they pick it
                        ' up.
                        mycontrol.RedrawSubs()
                        ' The header takes the top-left region of the scaled picture at its own
                        ' size, from (0,0) rather than from the padding offset.
                        Dim headerimage As Bitmap = New Bitmap(Daysofweek1.Width, Daysofweek1.Height)
                        g = Graphics.FromImage(headerimage)
                        g.DrawImage(thumb, 0, 0, New Rectangle(0, 0, Daysofweek1.Width, Daysofweek1.Height), GraphicsUnit.Pixel)

                        If Daysofweek1.BackgroundImage IsNot Nothing Then Daysofweek1.BackgroundImage.Dispose()
                        Daysofweek1.BackgroundImage = headerimage
                        g.Dispose()
                        If PaintImage IsNot Nothing Then PaintImage.Dispose()
                        ' The strip spans the full width and the bottom padding height, copied
                        ' from the bottom edge of the scaled picture.
                        PaintImage = New Bitmap(Me.Width, Me.DockPadding.Bottom)
                        g = Graphics.FromImage(PaintImage)
                        g.DrawImage(thumb, 0, 0, New Rectangle(0, Me.Height - Me.DockPadding.Bottom, Me.Width, Me.DockPadding.Bottom), GraphicsUnit.Pixel)
                        g.Dispose()
                        thumb.Dispose()


                        ' Refresh raises Paint, which is where PaintImage reaches the screen.
                        Me.Refresh()

                    Catch ex As Exception
                    End Try


                End If
            Else

                ' Clearing images without disposing them; the back colours come from the shared
                ' options instead.
                Me.BackgroundImage = Nothing
                mycontrol.BackgroundImage = Nothing
                Daysofweek1.BackgroundImage = Nothing
                Daysofweek1.BackColor = LROptions.Options.BackgroundColor
                Me.BackColor = LROptions.Options.BackgroundColor
            End If

        End Sub

        Public Property UseBackGroundImage() As Boolean
            Get
                Return mycontrol.drawBackimage
            End Get
            Set(ByVal Value As Boolean)
                mycontrol.drawBackimage = Value

            End Set
        End Property

        ''' <summary>
        ''' New appointments raised by the appointment store are added straight to the grid.
        ''' </summary>
        Private Sub AddToGrid(ByVal sender As Object, ByVal e As Appointment_Classes.IAppointmentEventArgs)
            mycontrol.Add(e.Target, True)
        End Sub
        Public Sub New()
            MyBase.New()

            'This call is required by the Windows Form Designer.
            InitializeComponent()
            dtpMonth.BackColor = LROptions.Options.BackgroundColor
            dtpMonth.ForeColor = LROptions.Options.TextColor
            AddHandler LROptions.Options.OptionChanged, AddressOf OChanged
            ' The designer may already have created the grid; only if not is one built, placed and
            ' bound to the weekday header here.
            If mycontrol Is Nothing Then

                mycontrol = New newgrid
                Me.mycontrol.Location = New System.Drawing.Point(0, 16)
                Me.mycontrol.Name = "mycontrol"
                Me.mycontrol.Size = New System.Drawing.Size(540, 416)
                Me.mycontrol.TabIndex = 2
                Me.Daysofweek1.BindingGrid = mycontrol
                Controls.Add(mycontrol)
            End If

            Me.PanelMode.Text = LROptions.Options.CurrentMode.ToString & " mode"

            ' These handlers stay subscribed to shared objects for the plugin's lifetime.
            AddHandler AppointmentLinker.Appointments.NewAppointmentAdded, AddressOf AddToGrid
            AddHandler LROptions.Options.ModeChanged, AddressOf Modechanged
            LblStatus.ForeColor = LROptions.Options.TextColor

        End Sub

        ''' <summary>
        ''' The background is rebuilt on every option change, before the specific colour updates
        ''' below.
        ''' </summary>
        Public Sub OChanged(ByVal sender As Object, ByVal e As LROptions.OptionChangedEventArgs)
            Paintbackground()
            Select Case e.ChangedOption
                Case LROptions.OptionEnum.backgroundcolor
                    Dim ctl As System.Windows.Forms.Control

                    For Each ctl In mycontrol.Controls
                        ctl.BackColor = LROptions.Options.BackgroundColor
                    Next

                Case LROptions.OptionEnum.TextColor
                    Dim subitem As CalenderSubItem
                    ' This loop requires every child of the grid to be a CalenderSubItem, since
                    ' each is cast to one.
                    For Each subitem In mycontrol.Controls
                        subitem.mytext.ForeColor = LROptions.Options.TextColor
                    Next
            End Select

        End Sub
        Private Sub dtpMonth_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpMonth.ValueChanged
            ' The grid follows the month picker, so picking a date switches the displayed month.
            mycontrol.ChangeDate(dtpMonth.Value)
        End Sub


        Private Sub TimerRedraw_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerRedraw.Tick
            ' Resize debounce: a tick only lays out when the size matches the previous tick.
            ' Example: sizes 500 then 520 across two ticks keep waiting; 520 again triggers the
            ' redraw and stops the timer.
            If Me.Size.Equals(prevsize) Then
                With mycontrol
                    .Location = New Point(Me.DockPadding.Left, Me.DockPadding.Top)
                    .Size = New Size(Me.ClientSize.Width - Me.DockPadding.Left - Me.DockPadding.Right, Me.ClientSize.Height - Me.DockPadding.Top - Me.DockPadding.Bottom)
                End With
                dtpMonth.ForeColor = LROptions.Options.TextColor
                ' The grid is hidden while it is repainted and shown again afterwards.
                mycontrol.Hide()
                Paintbackground()
                mycontrol.RedrawSubs()

                mycontrol.Show()
                TimerRedraw.Stop()
            End If
            prevsize = Me.Size
        End Sub

        Private Sub plugin_SetOptions() Implements Life_Runner.Plugin.IPlugin.SetOptions
            ' The options dialog works on the grid directly; the background is rebuilt after it
            ' closes in case the image setting changed.
            Dim optionsform As New options(mycontrol)
            optionsform.ShowDialog()
            Paintbackground()
        End Sub

        Private Sub LRPlugin_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
            StatusBar.Width = Me.Width
            ' Each size change restarts the debounce in TimerRedraw_Tick instead of redrawing
            ' immediately.
            TimerRedraw.Start()
            LblStatus.Width = Me.Width

        End Sub

        Private Sub LRPlugin_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        End Sub
        Private Sub Modechanged(ByVal sender As Object, ByVal e As System.EventArgs)
            Me.PanelMode.Text = LROptions.Options.CurrentMode.ToString & " mode"
        End Sub

        Private Sub timertime_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timertime.Tick
            Dim iapp As Appointment_Classes.IAppointment
            Me.PanelTime.Text = Format(Now, "hh:mm:ss tt")
            Me.PanelDate.Text = Now.ToLongDateString

            ' The next appointment from now; if there is none, PanelNextAppt keeps whatever text
            ' it had.
            iapp = AppointmentLinker.Appointments.GetNextAppointment(Date.Now)
            If Not iapp Is Nothing Then
                ' Only the date parts are compared, so an event later today reads Today at the
                ' time rather than a date.
                If System.DateTime.Compare(iapp.AppointmentDate.Date, Date.Today) = 0 Then
                    PanelNextAppt.Text = "Next Event: " & iapp.Description & " - Today at " & Life_Runner.Commons.TimeFormat(iapp.AppointmentDate)
                Else
                    PanelNextAppt.Text = "Next Event: " & iapp.Description & " - " & iapp.AppointmentDate.ToShortDateString & " at " & Life_Runner.Commons.TimeFormat(iapp.AppointmentDate)
                End If
            End If

            ' The status label combines mode, next event, date and time, refreshed on every tick.
            Me.LblStatus.Text = PanelMode.Text & "  |  " & PanelNextAppt.Text & "  |  " & PanelDate.Text & " - " & PanelTime.Text
        End Sub

        Private Sub Newgrid1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)

        End Sub

        Private Sub LRPlugin_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
            ' The strip is only drawn when image mode is on and Paintbackground has produced it.
            If Not mycontrol Is Nothing AndAlso mycontrol.drawBackimage AndAlso PaintImage IsNot Nothing Then
                e.Graphics.DrawImage(PaintImage, New Point(0, Me.Height - Me.DockPadding.Bottom))
            End If

        End Sub


        Private Sub LblStatus_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LblStatus.MouseEnter
            Me.LblStatus.BackColor = LROptions.Options.HighlightColor
            Me.LblStatus.ForeColor = LROptions.Options.HighlightTextColor
        End Sub

        Private Sub LblStatus_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LblStatus.MouseLeave
            ' Leaving restores a transparent background and the normal text colour set on hover.
            Me.LblStatus.BackColor = Color.Transparent
            Me.LblStatus.ForeColor = LROptions.Options.TextColor
        End Sub
    End Class
End Namespace
