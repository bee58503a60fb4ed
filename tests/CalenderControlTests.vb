Imports Life_Runner
Imports Life_Runner.Appointment_Classes
Imports CalenderControl

' Calendar View (CalenderControl Plugin/LRPlugin) and Wall Calendar (CalenderControl MultiBase). Each test uses its own
' month of 2031, since the appointment table and the option events are shared.
Public Class CalenderControlTests

    ''' <summary>
    ''' Writes a solid 20 by 20 bitmap of the given colour to a new temp file and returns its path;
    ''' the caller deletes the file.
    ''' </summary>
    Private Shared Function Picture(ByVal c As Color) As String
        Dim path As String = IO.Path.GetTempFileName()
        Using b As New Bitmap(20, 20)
            Graphics.FromImage(b).Clear(c)
            b.Save(path, Imaging.ImageFormat.Bmp)
        End Using
        Return path
    End Function

    ''' <summary>
    ''' Hosts the view in a 700 by 560 form and shows it, so the controls get real sizes; callers
    ''' dispose the form with Using.
    ''' </summary>
    Private Shared Function Shown(ByVal view As Control) As Form
        Dim f As New Form
        f.Size = New Size(700, 560)
        f.Controls.Add(view)
        f.Show()
        Return f
    End Function

    ''' <summary>
    ''' Searches only the direct children and returns the first one of type T, or Nothing when there
    ''' is none.
    ''' </summary>
    Private Shared Function Child(Of T As Control)(ByVal parent As Control) As T
        For Each c As Control In parent.Controls
            If TypeOf c Is T Then Return CType(c, T)
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Matches by reference with Is, so only the item bound to this exact appointment instance
    ''' counts.
    ''' </summary>
    Private Shared Function ItemOf(ByVal grid As newgrid, ByVal a As IAppointment) As CalenderSubItem
        For Each c As Control In grid.Controls
            If TypeOf c Is CalenderSubItem AndAlso CType(c, CalenderSubItem).Appointment Is a Then Return CType(c, CalenderSubItem)
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Points the view's month picker at the 1st of the month in 2031 and hands back the grid; the
    ''' view itself comes back through the ByRef parameter.
    ''' </summary>
    Private Shared Function Grid(ByVal month As Integer, ByRef view As CalenderControl.Plugin.LRPlugin) As newgrid
        view = New CalenderControl.Plugin.LRPlugin
        Child(Of DateTimePicker)(view).Value = New Date(2031, month, 1)
        Return Child(Of newgrid)(view)
    End Function

    <Fact>
    Public Sub MonthPickerShowsEventsOnTheirDaysAndNewEventsJoin()
        Dim a As Appointment = Appt(New Date(2031, 3, 12, 10, 0, 0), "Dentist")
        Table().Add(a)
        Dim view As CalenderControl.Plugin.LRPlugin = Nothing
        Dim g As newgrid = Grid(3, view)
        Using f As Form = Shown(view.ViewControl)
            Dim s As CalenderSubItem = ItemOf(g, a)
            Assert.NotNull(s)
            ' 1 March 2031 is a Saturday: the 12th sits in row 2, column 3 (Wednesday).
            Assert.Equal(3, s.Left \ CInt(g.Width / 7))
            Assert.Equal(2, s.Top \ CInt(g.Height / 6))
            ' The weekday header over the grid names its columns from Sunday on.
            Dim days As String() = Child(Of daysofweek)(view).Controls.Cast(Of Control).OrderBy(Function(c) c.Left).Select(Function(c) c.Text).ToArray()
            Assert.Equal(New String() {"Sunday", "Monday", "Tuesday", "Wednesday", "Thursday", "Friday", "Saturday"}, days)

            ' Events added after the grid is built must appear at once. The 20th is a Thursday
            ' (column 4), and an April event must stay off the March grid.
            Dim b As Appointment = Appt(New Date(2031, 3, 20, 9, 0, 0), "Meeting")
            Dim other As Appointment = Appt(New Date(2031, 4, 2, 9, 0, 0), "Other month")
            Table().Add(b)
            Table().Add(other)
            Assert.Equal(4, ItemOf(g, b).Left \ CInt(g.Width / 7))
            Assert.Null(ItemOf(g, other))

            ' Moving the picker to April drops the March item and shows the April one.
            Child(Of DateTimePicker)(view).Value = New Date(2031, 4, 1)
            Assert.Null(ItemOf(g, a))
            Assert.NotNull(ItemOf(g, other))
        End Using
    End Sub

    ' Double-click a day: the Add Event dialog starts and ends on that day, so OK takes it as it stands.
    <Fact>
    Public Sub DoubleClickedDayGivesAnEventOnThatDay()
        Dim view As CalenderControl.Plugin.LRPlugin = Nothing
        Dim g As newgrid = Grid(8, view)
        Using f As Form = Shown(view.ViewControl)
            ProgramTests.WhenOpen(Of AddAppointment)(Sub(d)
                                                         CoreTests.Find(Of TextBox)(d, "txtPerson").Text = "Picnic"
                                                         ' A day the dialog would refuse is cancelled instead of stopping at its message.
                                                         Dim ends As Date = CoreTests.Find(Of DateTimePicker)(d, "dtpEndDate").Value.Date
                                                         CoreTests.Find(Of Button)(d, If(ends = New Date(2031, 8, 22), "btnOK", "btnCancel")).PerformClick()
                                                     End Sub)
            ' 1 August 2031 is a Friday: the 22nd is row 3, column 5.
            Dim flags As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
            ' OnMouseUp and OnDoubleClick are protected, so they are reached through reflection.
            ' Multiplying by 5.5 and 3.5 puts the click in the middle of the cell at column 5, row
            ' 3, away from its borders.
            GetType(Control).GetMethod("OnMouseUp", flags).Invoke(g, New Object() {New MouseEventArgs(MouseButtons.Left, 1, CInt(g.Width / 7 * 5.5), CInt(g.Height / 6 * 3.5), 0)})
            GetType(Control).GetMethod("OnDoubleClick", flags).Invoke(g, New Object() {EventArgs.Empty})
            ' Single fails on none or on more than one, so exactly one event must have been
            ' created on the 22nd.
            Dim picnic As IAppointment = Table().DayIAC(New Date(2031, 8, 22)).Cast(Of IAppointment).Single()
            Assert.Equal("Picnic", picnic.Description)
            Assert.NotNull(ItemOf(g, picnic))
        End Using
    End Sub

    <Fact>
    Public Sub DeletedEventLeavesItsDayAndTextColourReachesTheRest()
        Dim first As Appointment = Appt(New Date(2031, 5, 7, 8, 0, 0), "First")
        Dim second As Appointment = Appt(New Date(2031, 5, 7, 9, 0, 0), "Second")
        Table().Add(first)
        Table().Add(second)
        Dim view As CalenderControl.Plugin.LRPlugin = Nothing
        Dim g As newgrid = Grid(5, view)
        ' The application state and text colour are shared, so both are saved here and restored in
        ' Finally.
        Dim state As LRConfig.Config.AppState = LRConfig.Config.ApplicationState
        Dim colour As Color = LROptions.Options.TextColor
        Using f As Form = Shown(view.ViewControl)
            Dim s As CalenderSubItem = ItemOf(g, second)
            Dim firstTop As Integer = ItemOf(g, first).Top
            Try
                ' Running is set before the event is disposed and the colour changed, and it holds
                ' until Finally.
                LRConfig.Config.ApplicationState = LRConfig.Config.AppState.Running
                first.Dispose()
                Assert.Null(ItemOf(g, first))
                ' After the redraw, the second event moves up into the slot the first one left.
                g.RedrawSubs()
                Assert.Equal(firstTop, s.Top)

                LROptions.Options.TextColor = Color.Red
                ' The first Label inside the item carries the colour, so the option change must
                ' reach existing items.
                Assert.Equal(Color.Red, Child(Of Label)(s).ForeColor)
            Finally
                LROptions.Options.TextColor = colour
                LRConfig.Config.ApplicationState = state
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub ConfigureTurnsTheBackgroundImageOff()
        Dim path As String = Picture(Color.Red)
        Dim old As String = LROptions.Options.BackgroundImagePath
        Dim view As CalenderControl.Plugin.LRPlugin = Nothing
        Dim g As newgrid = Grid(6, view)
        Try
            LROptions.Options.BackgroundImagePath = path
            Using f As Form = Shown(view.ViewControl)
                CType(view, Plugin.IView).PaintBackground()
                ' The picture is one solid colour, so any pixel will do; the centre one shows the
                ' scaled image fills the grid.
                Assert.Equal(Color.Red.ToArgb(), CType(g.BackgroundImage, Bitmap).GetPixel(g.Width \ 2, g.Height \ 2).ToArgb())

                ' Configure: the options dialog closes and the view drops its picture at once.
                ProgramTests.WhenOpen(Of options)(Sub(d)
                                                      ' The options dialog's first check box is cleared
                                                      ' before OK is pressed.
                                                      Child(Of CheckBox)(d).Checked = False
                                                      CType(d.Controls("btnok"), Button).PerformClick()
                                                  End Sub)
                ' SetOptions is called through IPlugin, so the view must act on the dialog's
                ' result by itself.
                CType(view, Plugin.IPlugin).SetOptions()
                Assert.False(view.UseBackGroundImage)
                Assert.Null(g.BackgroundImage)
            End Using
        Finally
            ' The path is restored and the temp file deleted even when an assertion fails.
            LROptions.Options.BackgroundImagePath = old
            IO.File.Delete(path)
        End Try
    End Sub

    <Fact>
    Public Sub WallCalendarPaintsThePictureAboveItsCalendar()
        Dim path As String = Picture(Color.Blue)
        Dim old As String = LROptions.Options.BackgroundImagePath
        Try
            LROptions.Options.BackgroundImagePath = path
            ' Table() is called only for its effect; its result is not kept.
            Table()
            Dim wall As New MultiBase
            Using f As Form = Shown(CType(wall, Plugin.IView).ViewControl)
                wall.Size = New Size(400, 500)
                Dim cal As CalenderControl.Plugin.LRPlugin = Child(Of CalenderControl.Plugin.LRPlugin)(wall)
                ' With a 400 by 500 wall, the calendar takes the lower half: top 250, size 400 by
                ' 250.
                Assert.Equal(250, cal.Top)
                Assert.Equal(New Size(400, 250), cal.Size)
                ' The inner calendar draws no picture of its own, so only the wall paints the
                ' image.
                Assert.False(cal.UseBackGroundImage)
                Using shot As New Bitmap(400, 500)
                    wall.DrawToBitmap(shot, New Rectangle(0, 0, 400, 500))
                    ' Pixel (200, 100) lies above y = 250, in the wall's own area, where the blue
                    ' picture is drawn.
                    Assert.Equal(Color.Blue.ToArgb(), shot.GetPixel(200, 100).ToArgb())
                End Using
            End Using
        Finally
            LROptions.Options.BackgroundImagePath = old
            IO.File.Delete(path)
        End Try
    End Sub

End Class
