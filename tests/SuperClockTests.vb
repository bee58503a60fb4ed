Imports System.Collections.Generic
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports Life_Runner
Imports Life_Runner.Appointment_Classes
Imports Life_Runner.Plugin
Imports super_clock

Public Class SuperClockTests

    ' One SMTP session on 127.0.0.1: records the client's lines, answers RCPT with rcpt, HELO in two lines.
    Private Shared Function MailTo(ByVal rcpt As String, ByVal got As List(Of String)) As SocketMail
        ' Port 0 makes the system pick a free port, which is read back from LocalEndpoint when the
        ' client is built.
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        ' A background thread cannot keep the test process alive if a session hangs.
        Dim t As New Threading.Thread(Sub() Serve(listener, rcpt, got)) With {.IsBackground = True}
        t.Start()
        Return New SocketMail("127.0.0.1", CType(listener.LocalEndpoint, IPEndPoint).Port) With {.From = "me@here.test", .To = "you@there.test", .Subject = "Hi"}
    End Function

    Private Shared Sub Serve(ByVal listener As TcpListener, ByVal rcpt As String, ByVal got As List(Of String))
        Try
            ' Only one client is accepted; the listener is stopped once that session ends.
            Using client As TcpClient = listener.AcceptTcpClient()
                ' After 5 seconds with no line, ReadLine throws an IOException. The Catch below
                ' swallows it, which ends the session.
                client.ReceiveTimeout = 5000
                Dim r As New StreamReader(client.GetStream)
                ' SMTP needs CRLF line ends, and AutoFlush sends each reply before the next
                ' ReadLine blocks.
                Dim w As New StreamWriter(client.GetStream) With {.AutoFlush = True, .NewLine = vbCrLf}
                w.WriteLine("220 test ready")
                ' indata is True between the DATA command and the lone "." line; lines in that
                ' span are only recorded.
                Dim indata As Boolean = False, line As String = r.ReadLine()
                While line IsNot Nothing
                    ' The test thread reads got while this thread may still be writing it, so both
                    ' sides lock on it.
                    SyncLock got
                        got.Add(line)
                    End SyncLock
                    If indata Then
                        If line = "." Then indata = False : w.WriteLine("250 queued")
                    ElseIf line = "DATA" Then
                        indata = True : w.WriteLine("354 go on")
                    Else
                        ' HELO gets a two-line "250-" continuation reply, so the client must read
                        ' past the first line. RCPT gets the caller's reply; QUIT gets 221;
                        ' anything else gets "250 ok".
                        w.WriteLine(If(line.StartsWith("HELO"), "250-test" & vbCrLf & "250 hello", If(line.StartsWith("RCPT"), rcpt, If(line = "QUIT", "221 bye", "250 ok"))))
                    End If
                    ' After QUIT no further line is read, so the loop ends without waiting for the
                    ' timeout.
                    line = If(line = "QUIT", Nothing, r.ReadLine())
                End While
            End Using
        Catch ex As IOException
        End Try
        listener.Stop()
    End Sub

    <Fact>
    Public Sub SocketMailTalksSmtpToToAndEachCc()
        Dim got As New List(Of String)
        Dim mail As SocketMail = MailTo("250 ok", got)
        ' A comma-and-space list gives one RCPT line for each address, after the RCPT for To.
        mail.CarbonCopy = "a@x.test, b@y.test"
        ' A body line that begins with "." must reach the server doubled ("..dot line"), so that
        ' it cannot be taken for the end of DATA.
        mail.Message = "line one" & vbCrLf & ".dot line" & vbCrLf & "end"
        mail.Open()
        mail.Send()
        mail.Close()
        Assert.StartsWith("HELO ", got(0))
        ' The HELO line is skipped because its host name varies. The headers are followed by an
        ' empty line, then the body, then ".".
        Assert.Equal(New String() {"MAIL FROM:<me@here.test>", "RCPT TO:<you@there.test>", "RCPT TO:<a@x.test>", "RCPT TO:<b@y.test>", "DATA",
                     "From: me@here.test", "To: you@there.test", "Cc: a@x.test, b@y.test", "Subject: Hi", "",
                     "line one", "..dot line", "end", ".", "QUIT"}, got.GetRange(1, got.Count - 1).ToArray())
    End Sub

    <Fact>
    Public Sub SocketMailThrowsOnARefusedRecipient()
        Dim got As New List(Of String)
        Dim mail As SocketMail = MailTo("550 no such user", got)
        mail.Message = "text"
        mail.Open()
        ' The 550 reply to RCPT makes Send throw with that code in its message, before any DATA is
        ' sent.
        Assert.Contains("550", Assert.ThrowsAny(Of Exception)(Sub() mail.Send()).Message)
        SyncLock got
            Assert.DoesNotContain("DATA", got)
        End SyncLock
    End Sub

    Private Shared Function NewEvent() As Appointment
        ' A fixed date keeps the event's text independent of when the test runs. The type carries
        ' no image and the category "Health".
        Return New Appointment(New Date(2026, 3, 4, 9, 30, 0), "Dentist", "Bring card") With {.AppointmentType = New DateType(CType(Nothing, Image), "Health")}
    End Function

    <Fact>
    Public Sub MakeMailCommandGivesOneMailToToAndCcWithEventInfo()
        Dim script As IScript = New EmailSender
        Dim setup As ScriptOptionControl = script.SetupControl
        ' The setup control's text boxes are filled by control name, as a user would type into
        ' them.
        For Each f As String() In {({"txtFrom", "me@x.test"}), ({"txtTo", "you@y.test"}), ({"txtcc", "cc@z.test"}), ({"txtSubject", "Reminder"}), ({"txtMessage", "See you"})}
            setup.Controls(f(0)).Text = f(1)
        Next
        CType(setup.Controls("chkinfo"), CheckBox).Checked = True
        Dim command As ScriptCommand = setup.GetCommand()
        Assert.Equal(script.Name, command.Name)
        command.Owner = NewEvent()
        ' Single() asserts that, with contacts off, one mail carries both To and Cc.
        Dim mails() As SocketMail = CType(script, EmailSender).CreateMailMessage(command)
        Assert.Equal("me@x.test you@y.test cc@z.test Reminder", String.Join(" ", mails.Single().From, mails(0).To, mails(0).CarbonCopy, mails(0).Subject))
        Assert.StartsWith("Life Runner Reminder" & vbCrLf & "Event Catagory - Health" & vbCrLf & "Description - Dentist", mails(0).Message)
        Assert.Contains("Note - Bring card" & vbCrLf & vbCrLf & "See you", mails(0).Message)
        ' Mail to each contact needs no To.
        setup.Controls("txtTo").Text = ""
        CType(setup.Controls("chkcontacts"), CheckBox).Checked = True
        ' The command's arguments are fields joined by "|", and the contacts flag comes last.
        Assert.EndsWith("|True", setup.GetCommand().Arguements)
    End Sub

    <Fact>
    Public Sub CreateMailMessageSendsOneFilledMailPerContact()
        Dim a As Appointment = NewEvent()
        a.Contacts.Add(New Contact With {.FirstName = "Ann", .LastName = "Lee", .PrimaryEmailAddress = "ann@x.test"})
        a.Contacts.Add(New Contact With {.FirstName = "Bob", .LastName = "Lee", .PrimaryEmailAddress = "bob@y.test"})
        ' The fields are from, to, cc, subject, message, the info flag (False) and the contacts
        ' flag (True). [FIRSTNAME] and [lastname] are filled from each contact, whatever their
        ' case.
        Dim command As New ScriptCommand(a, "Email Sender", "me@x.test|to@y.test|cc@z.test|Hi [FIRSTNAME]|Dear [FIRSTNAME] [lastname]," & vbLf & "see you|False|True")
        Dim mails() As SocketMail = New EmailSender().CreateMailMessage(command)
        Assert.Equal(2, mails.Length)
        Assert.Equal("ann@x.test Hi Ann", mails(0).To & " " & mails(0).Subject)
        Assert.Equal("bob@y.test Hi Bob me@x.test", String.Join(" ", mails(1).To, mails(1).Subject, mails(1).From))
        Assert.Null(mails(1).CarbonCopy)
        ' The LF in the argument comes out as CRLF, and CarbonCopy stays Nothing on mails made per
        ' contact.
        Assert.StartsWith("Dear Bob Lee," & vbCrLf & "see you" & vbCrLf, mails(1).Message)
        ' A message that starts with a new line.
        command = New ScriptCommand(a, "Email Sender", "me@x.test|||Hi|" & vbLf & "see you|False|True")
        Assert.StartsWith(vbCrLf & "see you", New EmailSender().CreateMailMessage(command)(0).Message)
    End Sub

    ''' <summary>
    ''' This minimal host form only stores the sizes a view sets. Its events are never raised, and
    ''' its menus are Nothing.
    ''' </summary>
    Private Class HostForm
        Implements ILRControlForm
        Public Event Reminding(ByVal sender As Object, ByVal e As RemindEventArgs) Implements ILRControlForm.Reminding
        Public Event SecondTimerTick(ByVal sender As Object, ByVal e As EventArgs) Implements ILRControlForm.SecondTimerTick
        Public Property Size As Size Implements ILRControlForm.Size
        Public Property ClientSize As Size Implements ILRControlForm.ClientSize
        Public Property FormWindowState As FormWindowState Implements ILRControlForm.FormWindowState
        Public ReadOnly Property FileMenu As Skinning.SkinnedMenuItem Implements ILRControlForm.FileMenu
        Public ReadOnly Property OptionsMenu As Skinning.SkinnedMenuItem Implements ILRControlForm.OptionsMenu
        Public ReadOnly Property EventsMenu As Skinning.SkinnedMenuItem Implements ILRControlForm.EventsMenu
    End Class

    <Fact>
    Public Sub ClockViewSizesTheWindowAndDrawsTheTime()
        Dim bgfile As String = Path.GetTempFileName()
        Dim oldpath As String = LROptions.Options.BackgroundImagePath
        Try
            Using bg As New Bitmap(10, 10)
                bg.Save(bgfile)
            End Using
            LROptions.Options.BackgroundImagePath = bgfile
            Dim view As IView = New Clock
            Dim host As New HostForm
            view.Initialize(New CCParams(host))
            ' Initialize alone sets the host's client area to 300 by 150.
            Assert.Equal(New Size(300, 150), host.ClientSize)
            Using shot As New Bitmap(300, 150)
                view.ViewControl.DrawToBitmap(shot, New Rectangle(0, 0, 300, 150))
                Dim inked As Integer = 0
                ' Every 7th pixel of 45,000 is sampled, about 6,430 in all: i 700 maps to x 100, y
                ' 2. Counting between 50 and 3,000 text-coloured pixels shows text was drawn
                ' without flooding the view.
                For i As Integer = 0 To 300 * 150 - 1 Step 7
                    If shot.GetPixel(i Mod 300, i \ 300).ToArgb = LROptions.Options.TextColor.ToArgb Then inked += 1
                Next
                Assert.InRange(inked, 50, 3000)
            End Using
            ' Squeezed to a sliver, it still paints.
            view.ViewControl.Size = New Size(8, 4)
            Using shot As New Bitmap(8, 4)
                view.ViewControl.DrawToBitmap(shot, New Rectangle(0, 0, 8, 4))
            End Using
        Finally
            LROptions.Options.BackgroundImagePath = oldpath
            File.Delete(bgfile)
        End Try
    End Sub

    <Fact>
    Public Sub FileOpenerOpensTheChosenFileAtExecute()
        ' The desktop's opener is a script here that notes the file it is asked to open.
        Dim bin As String = Path.Combine(Path.GetTempPath(), "lropener-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(bin)
        Dim opened As String = Path.Combine(bin, "opened.txt")
        ' The fake xdg-open writes its first argument to opened.txt. Quoting "$1" keeps the spaces
        ' in "notes of mine.txt" intact.
        File.WriteAllText(Path.Combine(bin, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" > """ & opened & """" & vbLf)
        Diagnostics.Process.Start("chmod", "+x """ & Path.Combine(bin, "xdg-open") & """").WaitForExit()
        Dim oldPath As String = Environment.GetEnvironmentVariable("PATH")
        ' Putting the folder first on a colon-separated PATH makes this xdg-open win over any
        ' system one.
        Environment.SetEnvironmentVariable("PATH", bin & ":" & oldPath)
        Try
            Dim target As String = Path.Combine(bin, "notes of mine.txt")
            Dim script As IScript = New FileOpener
            Dim setup As ScriptOptionControl = script.SetupControl
            setup.Controls("txtfile").Text = target
            Dim command As ScriptCommand = setup.GetCommand()
            Assert.Equal(script.Name, command.Name)
            ' The script's own GetCommand reads the same setup.
            Assert.Equal(target, script.GetCommand(Nothing).Arguements)
            script.PendingCommands.Add(command)
            script.Execute()
            Assert.Equal(0, script.PendingCommands.Count)
            ' The opener runs as its own process, so the test polls about 50 times at 100 ms
            ' before reading the file.
            For waited As Integer = 0 To 50
                If Not File.Exists(opened) Then Threading.Thread.Sleep(100)
            Next
            Assert.Equal(target, File.ReadAllText(opened).Trim())
        Finally
            Environment.SetEnvironmentVariable("PATH", oldPath)
        End Try
    End Sub

    <Fact>
    Public Sub TrayPopupShowsTheNextEventAtTheCorner()
        ' Appointments is created only if no earlier test has set up the shared table.
        If AppointmentLinker.Appointments Is Nothing Then AppointmentLinker.setappointments(New AppointmentHashTable)
        ' An event 50 seconds ahead makes sure it is the next event the popup shows.
        AppointmentLinker.Appointments.Add(New Appointment(Date.Now.AddSeconds(50), "Tray popup test event", ""))
        Dim plugin As IExtension = New lrmain
        plugin.Initialize(New CCParams(Nothing))
        Try
            Dim pop As Form = Application.OpenForms.OfType(Of scfrmMain)().Single()
            Dim area As Rectangle = Screen.PrimaryScreen.WorkingArea
            ' It shows the next event from its first appearance.
            Assert.Equal("Tray popup test event", pop.Controls("lblNextEvent").Text)
            ' Away from the corner it slides up, then hides; back at the corner it comes up again.
            Cursor.Position = New Point(area.Width \ 2, area.Height \ 2)
            ' One 15-second deadline covers every wait below, so a popup that never moves cannot
            ' hang the test.
            Dim until As Date = Date.Now.AddSeconds(15)
            ' First the test waits while the popup is below the screen (until it slides up), then
            ' while it is on screen (until it hides).
            For Each shown As Boolean In {False, True}
                While (pop.Top < area.Height) = shown AndAlso Date.Now < until
                    Application.DoEvents() : Threading.Thread.Sleep(10)
                End While
            Next
            Cursor.Position = New Point(area.Width - 5, area.Height - 5)
            While pop.Top >= area.Height AndAlso Date.Now < until
                Application.DoEvents() : Threading.Thread.Sleep(10)
            End While
            Assert.InRange(pop.Top, 0, area.Height - 1)
            ' A popup back at the corner has its top on screen and its right edge within 10 px of
            ' the working area's right side.
            Assert.InRange(pop.Right, area.Width - 10, area.Width)
        Finally
            plugin.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub ClockOptionsShowsTheCurrentSettingsAndKeepsTheirFont()
        Dim current As New ClockOptions.Results With {.ShowCountdown = True, .showDate = True}
        Dim f As New ClockOptions
        Dim shown As Boolean = False
        AddHandler f.Shown, Sub()
                                shown = CType(f.Controls.Find("rdoCountdown", True)(0), RadioButton).Checked AndAlso CType(f.Controls.Find("chkdate", True)(0), CheckBox).Checked
                                CType(f.Controls.Find("btnok", True)(0), Button).PerformClick()
                            End Sub
        ' This ShowDialog overload shows the given settings. The Shown handler reads the controls,
        ' then clicks OK to close the dialog.
        Assert.Equal(DialogResult.OK, f.ShowDialog(current))
        Assert.True(shown)
        Assert.True(f.CurrentResults.ShowCountdown)
        ' Being the same object shows the dialog passed the caller's font through unchanged rather
        ' than creating a new one.
        Assert.Same(current.DisplayFont, f.CurrentResults.DisplayFont)
    End Sub

End Class
