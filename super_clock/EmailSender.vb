' Sends email for queued script commands. Commands arrive through PendingCommands, and Execute
' passes each one to CreateMailMessage. That method turns the command's pipe-separated argument
' string into one or more SocketMail messages, which Execute then sends before emptying the queue.
' When a command asks for it, one message is built for each contact of the command's owner. In
' that case AddNames fills bracketed placeholders in the subject and body from that contact.
Imports Life_Runner
Imports Life_Runner.Appointment_Classes
<Life_Runner.Plugin.LRPluginAttribute("Email Sender", "Will send an email upon execution", "Valvador Design")> _
Public Class EmailSender
    Implements Life_Runner.Plugin.IScript

    Private mycommands As New Life_Runner.Plugin.ScriptCommandCollection
    Private mymessage As System.Web.Mail.MailMessage

    Sub New()
        System.Web.Mail.SmtpMail.SmtpServer = "Mail.optonline.net"
    End Sub
    Public Sub Dispose() Implements Life_Runner.Plugin.IScript.Dispose
    End Sub

    Public Sub Execute() Implements Life_Runner.Plugin.IScript.Execute
        ' Commands whose owning appointment has been disposed are skipped but still removed by the
        ' Clear below, so they are never retried.
        For Each mycommand As Life_Runner.Plugin.ScriptCommand In mycommands
            If Not mycommand.Owner.IsDisposed Then

                Dim MailItems() As SocketMail = CreateMailMessage(mycommand)
                Dim curitem As SocketMail
                For Each curitem In MailItems
                    ' Each message gets its own Try, so a failure on one is written to the trace
                    ' and the remaining messages are still sent.
                    Try
                        curitem.Open()
                        curitem.Send()
                        curitem.Close()
                    Catch ex As Exception
                        System.Diagnostics.Trace.WriteLine(ex.ToString)
                    End Try
                Next

            End If
        Next
        mycommands.Clear()

    End Sub
    ''' <summary>
    ''' Creates the mail messages to send for a script command
    ''' </summary>
    Public Function CreateMailMessage(ByVal command As Life_Runner.Plugin.ScriptCommand) As SocketMail()

        ' Expects at least seven fields: from, to, carbon copy, subject, body text, the
        ' include-appointment-info flag and the send-to-contacts flag. Fields 5 and 6 must parse
        ' as Boolean, for example "True" or "False".
        Dim myinfo() As String = command.Arguements.Split("|")
        Dim mymail As New SocketMail("mail.optonline.net", 25)
        mymail.From = myinfo(0)
        mymail.To = myinfo(1)
        mymail.CarbonCopy = myinfo(2)
        mymail.Subject = myinfo(3)
        Dim includeinfo As Boolean = Boolean.Parse(myinfo(5))
        Dim msgbuilder As New System.Text.StringBuilder
        ' With the flag set, the appointment's category, description, date and time, and note come
        ' before the user's own text, followed by a blank line.
        If includeinfo Then
            msgbuilder.Append("Life Runner Reminder")
            msgbuilder.Append(vbCrLf)
            msgbuilder.Append("Event Catagory - " & command.Owner.AppointmentType.Name)
            msgbuilder.Append(vbCrLf)
            msgbuilder.Append("Description - " & command.Owner.Description)
            msgbuilder.Append(vbCrLf)
            msgbuilder.Append("Time - " & command.Owner.AppointmentDate.ToLongDateString & " " & _
                              Commons.TimeFormat(command.Owner.AppointmentDate))
            msgbuilder.Append(vbCrLf)
            msgbuilder.Append("Note - " & command.Owner.Note)
            msgbuilder.Append(vbCrLf)
            msgbuilder.Append(vbCrLf)
        End If
        msgbuilder.Append(myinfo(4))
        msgbuilder.Append(vbCrLf)
        msgbuilder.Append(vbCrLf)
        msgbuilder.Append(vbCrLf)
        msgbuilder.Append("--------------------------------------")
        msgbuilder.Append(vbCrLf)
        msgbuilder.Append("Copyright 2003 Valvador Design.  All Rights Reserved")
        mymail.Message = msgbuilder.ToString
        Dim sendtocontacts As Boolean = Boolean.Parse(myinfo(6))
        ' Each per-contact message copies only From, plus the subject and body with that contact's
        ' values filled in. The To and carbon copy fields from the arguments are not used on this
        ' path.
        If sendtocontacts Then
            ' With no contacts the bound is -1, which gives an empty array, so Execute sends
            ' nothing for this command.
            Dim mymails(command.Owner.Contacts.Count - 1) As SocketMail
            Dim i As Integer = 0
            For i = 0 To mymails.Length - 1
                Dim person As Contact = command.Owner.Contacts(i)
                Dim newmail As New SocketMail("mail.plugin-host.example", 25)
                newmail.To = person.PrimaryEmailAddress
                newmail.From = mymail.From
                newmail.Subject = AddNames(mymail.Subject, person)
                newmail.Message = AddNames(mymail.Message, person)
                mymails(i) = newmail
            Next
            Return mymails
        Else
            ' Without contacts the single message built above is returned in a one-element array.
            Dim mymails(0) As SocketMail
            mymails(0) = mymail
            Return mymails
        End If
    End Function


    ''' <summary>
    ''' Copies the string replacing [string] with the corresponding person data
    ''' </summary>
    ''' <param name="message">The message to be modified</param>
    ''' <param name="person">The contact to take the information from</param>
    ''' <returns>A new string with all [values] replaced</returns>
    Friend Shared Function AddNames(ByVal message As String, ByVal person As Contact) As String
        ' Placeholders are Contact's public property names in brackets, matched without regard to
        ' case, so "[primaryemailaddress]" matches PrimaryEmailAddress.
        Dim props() As System.Reflection.PropertyInfo = GetType(Contact).GetProperties
        Dim i As Integer = 0
        Dim myoutput As New System.Text.StringBuilder
        ' Besides filling placeholders, the copy also rewrites line breaks, as the branch below
        ' shows.
        For i = 0 To message.Length - 1
            Dim found As Boolean = False
            Dim c As Char = message.Chars(i)
            If c = "[" Then
                Dim j As Integer
                For j = 0 To props.Length - 1
                    ' Only tries a name if enough characters follow the bracket. Take
                    ' "[PrimaryEmailAddress]" at i = 0 (21 characters, name length 19): 0 + 19 <=
                    ' 20 holds, and Substring(1, 19) is compared.
                    If i + props(j).Name.Length <= message.Length - 1 Then
                        Dim look As String = message.Substring(i + 1, props(j).Name.Length).ToUpper
                        If look = props(j).Name.ToUpper Then
                            myoutput.Append(props(j).GetValue(person, Nothing))
                            ' Moves past the name and the one character after it, where the
                            ' closing bracket sits. In the example, i becomes 20 and the loop then
                            ' moves on to 21. The first property that matches wins.
                            i += props(j).Name.Length + 1
                            found = True
                            Exit For
                        End If

                    End If
                Next

                ' A bracket that starts no known name is copied as is.
                If Not found Then
                    myoutput.Append(c)

                End If
            ElseIf c = vbLf AndAlso (i = 0 OrElse Not message.Chars(i - 1) = vbCr) Then
                System.Diagnostics.Trace.WriteLine("found bare line feed character - fixing")
                myoutput.Append(vbCrLf)
            Else
                myoutput.Append(c)
            End If

        Next
        Return myoutput.ToString

    End Function

    Public Function GetCommand(ByVal I As Appointment_Classes.IAppointment) As Life_Runner.Plugin.ScriptCommand Implements Life_Runner.Plugin.IScript.GetCommand

    End Function

    Public Sub Initialize(ByVal params As Life_Runner.Plugin.CCParams) Implements Life_Runner.Plugin.IScript.Initialize

    End Sub

    Public ReadOnly Property Name() As String Implements Life_Runner.Plugin.IScript.Name
        Get
            Return "Email Sender"
        End Get
    End Property

    Public ReadOnly Property PendingCommands() As Life_Runner.Plugin.ScriptCommandCollection Implements Life_Runner.Plugin.IScript.PendingCommands
        Get
            Return mycommands
        End Get
    End Property

    Public Sub SetOptions() Implements Life_Runner.Plugin.IScript.SetOptions

    End Sub

    Public ReadOnly Property SetupControl() As Life_Runner.Plugin.ScriptOptionControl Implements Life_Runner.Plugin.IScript.SetupControl
        Get
            ' Hands out a new MakeMail on each read.
            Return New MakeMail
        End Get
    End Property
End Class
