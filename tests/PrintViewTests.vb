Imports Life_Runner
Imports Life_Runner.Appointment_Classes
Imports System.Drawing.Printing
Imports System.Reflection

' Print Calender (Print_View LRPlugin): Print Setup, then the page the document prints, drawn on a bitmap.
' The appointment table is shared, so this test uses March 2034 only.
Public Class PrintViewTests

    Private Shared Sub PrintSetup(ByVal month As Date, ByVal back As Boolean, ByVal icons As Boolean)
        Using f As New Print_View.setdate
            f.Show()
            CType(f.Controls.Find("dtpMonth", True)(0), DateTimePicker).Value = month
            CType(f.Controls.Find("chkback", True)(0), CheckBox).Checked = back
            CType(f.Controls.Find("chkIcons", True)(0), CheckBox).Checked = icons
            CType(f.Controls.Find("btnok", True)(0), Button).PerformClick()
        End Using
    End Sub

    ' The page as PrintCalender's PrintPage draws it, margins 10,50 and 1050x650: columns of 150
    ' and rows of 100 below the 50-unit heading.
    Private Shared Function Page(ByVal plugin As Print_View.LRPlugin) As Bitmap
        Dim doc As PrintDocument = CType(GetType(Print_View.LRPlugin).GetProperty("PrintCalender", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(plugin), PrintDocument)
        Dim b As New Bitmap(1070, 750)
        Dim g As Graphics = Graphics.FromImage(b)
        g.Clear(Color.White)
        Dim e As New PrintPageEventArgs(g, New Rectangle(10, 50, 1050, 650), New Rectangle(0, 0, 1070, 750), Nothing)
        GetType(PrintDocument).GetMethod("OnPrintPage", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(doc, New Object() {e})
        Return b
    End Function

    <Fact>
    Public Sub PageShowsTheChosenMonthsEventsInTheirCellsWithBackgroundAndIcons()
        If AppointmentLinker.Appointments Is Nothing Then AppointmentLinker.setappointments(New AppointmentHashTable)
        Dim icon As New Bitmap(16, 16)
        Graphics.FromImage(icon).Clear(Color.Red)
        Dim a As New Appointment(New Date(2034, 3, 15, 8, 0, 0), "Checkup", "")
        a.AppointmentType = New DateType(icon, "Test")
        AppointmentLinker.Appointments.Add(a)
        ' The 29th holds a description too long for its cell at any font size.
        Dim longer As New Appointment(New Date(2034, 3, 29, 9, 0, 0), String.Concat(Enumerable.Repeat("Quarterly planning review with the team ", 12)), "")
        longer.AppointmentType = a.AppointmentType
        AppointmentLinker.Appointments.Add(longer)

        Dim dir As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())).FullName
        Dim oldback As String = LROptions.Options.BackgroundImagePath
        Try
            Dim back As New Bitmap(20, 20)
            Graphics.FromImage(back).Clear(Color.Lime)
            back.Save(IO.Path.Combine(dir, "back.bmp"), Imaging.ImageFormat.Bmp)
            LROptions.Options.BackgroundImagePath = IO.Path.Combine(dir, "back.bmp")
            ' LRPlugin's constructor sets its page margins, which throws without an installed
            ' printer; the page drawing needs none. So the plug-in gets what New gives it: its
            ' print document (joined to PrintPage) and its cell list.
            Dim plugin As Print_View.LRPlugin = CType(Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(Print_View.LRPlugin)), Print_View.LRPlugin)
            GetType(Print_View.LRPlugin).GetProperty("PrintCalender", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(plugin, New PrintDocument)
            GetType(Print_View.LRPlugin).GetField("items", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(plugin, New Print_View.LRPlugin.CalendarItemCollection)

            ' 1 March 2034 is a Wednesday: the 15th is row 2, column 3 (x 460, y 300), the 16th is
            ' the cell to its right and holds nothing.
            PrintSetup(New Date(2034, 3, 1), True, True)
            Dim p As Bitmap = Page(plugin)
            Assert.Equal(Color.Red.ToArgb, p.GetPixel(469, 327).ToArgb)
            Assert.Equal(Color.Lime.ToArgb, p.GetPixel(700, 380).ToArgb)

            PrintSetup(New Date(2034, 3, 1), False, False)
            p = Page(plugin)
            Assert.NotEqual(Color.Red.ToArgb, p.GetPixel(469, 327).ToArgb)
            Assert.Equal(Color.White.ToArgb, p.GetPixel(700, 380).ToArgb)
            Dim text As Boolean = False
            For x As Integer = 480 To 600
                For y As Integer = 322 To 336
                    If p.GetPixel(x, y).ToArgb <> Color.White.ToArgb Then text = True
                Next
            Next
            Assert.True(text)
            ' The 29th (row 4, column 3) shows its text in the smallest font.
            Assert.True(Enumerable.Range(480, 121).Any(Function(x) Enumerable.Range(520, 21).Any(Function(y) p.GetPixel(x, y).ToArgb <> Color.White.ToArgb)))

            ' Another month's page leaves that cell empty.
            PrintSetup(New Date(2034, 4, 1), False, False)
            p = Page(plugin)
            For x As Integer = 480 To 600
                For y As Integer = 322 To 336
                    Assert.Equal(Color.White.ToArgb, p.GetPixel(x, y).ToArgb)
                Next
            Next
        Finally
            LROptions.Options.BackgroundImagePath = oldback
            IO.Directory.Delete(dir, True)
        End Try
    End Sub

End Class
