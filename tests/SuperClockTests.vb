Imports System.Collections.Generic
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports Life_Runner
Imports Life_Runner.Appointment_Classes
Imports Life_Runner.Plugin
Imports super_clock

Public Class SuperClockTests

    ' Plays an SMTP server for one connection on 127.0.0.1, recording every line the client sends.
    ' RCPT TO is answered with rcptReply; HELO gets a two-line reply.
    Private Shared Function StartServer(ByVal rcptReply As String, ByVal got As List(Of String), ByRef port As Integer) As Threading.Thread
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        port = CType(listener.LocalEndpoint, IPEndPoint).Port
        Dim t As New Threading.Thread(Sub()
                                          Try
                                              Using client As TcpClient = listener.AcceptTcpClient()
                                                  client.ReceiveTimeout = 5000
                                                  Dim r As New StreamReader(client.GetStream)
                                                  Dim w As New StreamWriter(client.GetStream) With {.AutoFlush = True, .NewLine = vbCrLf}
                                                  w.WriteLine("220 test ready")
                                                  Dim indata As Boolean = False
                                                  Do
                                                      Dim line As String = r.ReadLine()
                                                      If line Is Nothing Then Exit Do
                                                      SyncLock got
                                                          got.Add(line)
                                                      End SyncLock
                                                      If indata Then
                                                          If line = "." Then indata = False : w.WriteLine("250 queued")
                                                      ElseIf line.StartsWith("HELO") Then
                                                          w.WriteLine("250-test" & vbCrLf & "250 hello")
                                                      ElseIf line.StartsWith("RCPT") Then
                                                          w.WriteLine(rcptReply)
                                                      ElseIf line = "DATA" Then
                                                          indata = True : w.WriteLine("354 go on")
                                                      ElseIf line = "QUIT" Then
                                                          w.WriteLine("221 bye") : Exit Do
                                                      Else
                                                          w.WriteLine("250 ok")
                                                      End If
                                                  Loop
                                              End Using
                                          Catch ex As IOException
                                          End Try
                                          listener.Stop()
                                      End Sub)
        t.IsBackground = True
        t.Start()
        Return t
    End Function

    <Fact>
    Public Sub SocketMailTalksSmtpToToAndEachCc()
        Dim got As New List(Of String), port As Integer
        Dim server As Threading.Thread = StartServer("250 ok", got, port)
        Dim mail As New SocketMail("127.0.0.1", port)
        mail.From = "me@here.test"
        mail.To = "you@there.test"
        mail.CarbonCopy = "a@x.test, b@y.test"
        mail.Subject = "Hi"
        mail.Message = "line one" & vbCrLf & ".dot line" & vbCrLf & "end"
        mail.Open()
        mail.Send()
        mail.Close()
        Assert.True(server.Join(5000))
        Assert.StartsWith("HELO ", got(0))
        Assert.Equal(New String() {"MAIL FROM:<me@here.test>", "RCPT TO:<you@there.test>", "RCPT TO:<a@x.test>", "RCPT TO:<b@y.test>", "DATA",
                     "From: me@here.test", "To: you@there.test", "Cc: a@x.test, b@y.test", "Subject: Hi", "",
                     "line one", "..dot line", "end", ".", "QUIT"}, got.GetRange(1, got.Count - 1).ToArray())
    End Sub

    <Fact>
    Public Sub SocketMailThrowsOnARefusedRecipient()
        Dim got As New List(Of String), port As Integer
        StartServer("550 no such user", got, port)
        Dim mail As New SocketMail("127.0.0.1", port)
        mail.From = "me@here.test"
        mail.To = "nobody@there.test"
        mail.Subject = "Hi"
        mail.Message = "text"
        mail.Open()
        Dim ex As Exception = Assert.ThrowsAny(Of Exception)(Sub() mail.Send())
        Assert.Contains("550", ex.Message)
        SyncLock got
            Assert.DoesNotContain("DATA", got)
        End SyncLock
    End Sub

    Private Shared Function NewEvent() As Appointment
        Dim a As New Appointment(New Date(2026, 3, 4, 9, 30, 0), "Dentist", "Bring card")
        a.AppointmentType = New DateType(CType(Nothing, Image), "Health")
        Return a
    End Function

    <Fact>
    Public Sub MakeMailCommandGivesOneMailToToAndCcWithEventInfo()
        Dim script As IScript = New EmailSender
        Dim setup As ScriptOptionControl = script.SetupControl
        setup.Controls("txtFrom").Text = "me@here.test"
        setup.Controls("txtTo").Text = "you@there.test"
        setup.Controls("txtcc").Text = "cc@x.test"
        setup.Controls("txtSubject").Text = "Reminder"
        setup.Controls("txtMessage").Text = "See you"
        CType(setup.Controls("chkinfo"), CheckBox).Checked = True
        Dim command As ScriptCommand = setup.GetCommand()
        Assert.Equal(script.Name, command.Name)
        command.Owner = NewEvent()
        Dim mails() As SocketMail = CType(script, EmailSender).CreateMailMessage(command)
        Assert.Single(mails)
        Assert.Equal("me@here.test", mails(0).From)
        Assert.Equal("you@there.test", mails(0).To)
        Assert.Equal("cc@x.test", mails(0).CarbonCopy)
        Assert.Equal("Reminder", mails(0).Subject)
        Assert.StartsWith("Life Runner Reminder" & vbCrLf & "Event Catagory - Health" & vbCrLf & "Description - Dentist", mails(0).Message)
        Assert.Contains("Note - Bring card" & vbCrLf & vbCrLf & "See you", mails(0).Message)
    End Sub

    <Fact>
    Public Sub CreateMailMessageSendsOneFilledMailPerContact()
        Dim a As Appointment = NewEvent()
        For Each n As String() In New String()() {New String() {"Ann", "ann@x.test"}, New String() {"Bob", "bob@y.test"}}
            Dim c As New Contact
            c.FirstName = n(0)
            c.LastName = "Lee"
            c.PrimaryEmailAddress = n(1)
            a.Contacts.Add(c)
        Next
        Dim command As New ScriptCommand(a, "Email Sender", "me@here.test|unused@x.test|cc@x.test|Hi [FIRSTNAME]|Dear [FIRSTNAME] [lastname]," & vbLf & "see you|False|True")
        Dim mails() As SocketMail = New EmailSender().CreateMailMessage(command)
        Assert.Equal(2, mails.Length)
        Assert.Equal("bob@y.test", mails(1).To)
        Assert.Equal("me@here.test", mails(1).From)
        Assert.Null(mails(1).CarbonCopy)
        Assert.Equal("Hi Bob", mails(1).Subject)
        Assert.StartsWith("Dear Bob Lee," & vbCrLf & "see you" & vbCrLf, mails(1).Message)
        Assert.Equal("ann@x.test", mails(0).To)
        Assert.Equal("Hi Ann", mails(0).Subject)
    End Sub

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
        Dim dir As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(dir)
        Dim oldpath As String = LROptions.Options.BackgroundImagePath
        Try
            Using bg As New Bitmap(10, 10)
                bg.Save(Path.Combine(dir, "bg.bmp"))
            End Using
            LROptions.Options.BackgroundImagePath = Path.Combine(dir, "bg.bmp")
            Dim view As IView = New Clock
            Dim host As New HostForm
            view.Initialize(New CCParams(host))
            Assert.Equal(New Size(300, 150), host.ClientSize)
            Using shot As New Bitmap(300, 150)
                view.ViewControl.DrawToBitmap(shot, New Rectangle(0, 0, 300, 150))
                Dim inked As Integer = 0
                For x As Integer = 0 To 299 Step 3
                    For y As Integer = 0 To 149 Step 3
                        If shot.GetPixel(x, y).ToArgb = LROptions.Options.TextColor.ToArgb Then inked += 1
                    Next
                Next
                Assert.InRange(inked, 20, 2000)
            End Using
        Finally
            LROptions.Options.BackgroundImagePath = oldpath
            Directory.Delete(dir, True)
        End Try
    End Sub

    <Fact>
    Public Sub FileOpenerOpensTheChosenFileAtExecute()
        Dim dir As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(dir)
        Try
            Dim target As String = Path.Combine(dir, "open me.sh")
            File.WriteAllText(target, "#!/bin/sh" & vbLf & "touch """ & Path.Combine(dir, "opened") & """" & vbLf)
            Diagnostics.Process.Start("chmod", "+x """ & target & """").WaitForExit()
            Dim script As IScript = New FileOpener
            Dim setup As ScriptOptionControl = script.SetupControl
            setup.Controls("txtfile").Text = target
            Dim command As ScriptCommand = setup.GetCommand()
            Assert.Equal(script.Name, command.Name)
            script.PendingCommands.Add(command)
            script.Execute()
            Assert.Equal(0, script.PendingCommands.Count)
            Dim waited As Integer = 0
            While Not File.Exists(Path.Combine(dir, "opened")) AndAlso waited < 5000
                Threading.Thread.Sleep(100) : waited += 100
            End While
            Assert.True(File.Exists(Path.Combine(dir, "opened")))
        Finally
            Directory.Delete(dir, True)
        End Try
    End Sub

    <Fact>
    Public Sub TrayPopupShowsTheNextEventAtTheCorner()
        If AppointmentLinker.Appointments Is Nothing Then AppointmentLinker.setappointments(New AppointmentHashTable)
        AppointmentLinker.Appointments.Add(New Appointment(Date.Now.AddSeconds(50), "Tray popup test event", ""))
        Dim plugin As IExtension = New lrmain
        plugin.Initialize(New CCParams(Nothing))
        Try
            Dim pop As Form = Application.OpenForms.OfType(Of scfrmMain)().Single()
            Dim label As Control = pop.Controls("Label1")
            Dim screen As Rectangle = Windows.Forms.Screen.PrimaryScreen.WorkingArea
            ' Away from the corner it slides up, then hides; back at the corner it shows the next event.
            Cursor.Position = New Point(screen.Width \ 2, screen.Height \ 2)
            Dim until As Date = Date.Now.AddSeconds(15)
            For Each shown As Boolean In New Boolean() {False, True}
                While (pop.Top < screen.Height) = shown AndAlso Date.Now < until
                    Application.DoEvents() : Threading.Thread.Sleep(10)
                End While
            Next
            Cursor.Position = New Point(screen.Width - 5, screen.Height - 5)
            While label.Text <> "Tray popup test event" AndAlso Date.Now < until
                Application.DoEvents() : Threading.Thread.Sleep(10)
            End While
            Assert.Equal("Tray popup test event", label.Text)
            Assert.InRange(pop.Right, screen.Width - 10, screen.Width)
        Finally
            plugin.Dispose()
        End Try
    End Sub

End Class
