''' <summary>
''' One mail message sent over a plain SMTP connection. Open, Send and Close each throw when the
''' server does not answer with the expected reply code.
''' </summary>
Public Class SocketMail

    Private myhost As String
    Private myport As Integer
    Private myclient As System.Net.Sockets.TcpClient
    Private myreader As System.IO.StreamReader
    Private mywriter As System.IO.StreamWriter
    Public From, [To], CarbonCopy, Subject, Message As String

    Sub New(ByVal host As String, ByVal port As Integer)
        myhost = host
        myport = port
    End Sub

    ''' <summary>
    ''' Connects, reads the server's greeting and says HELO
    ''' </summary>
    Public Sub Open()
        myclient = New System.Net.Sockets.TcpClient(myhost, myport)
        myreader = New System.IO.StreamReader(myclient.GetStream)
        mywriter = New System.IO.StreamWriter(myclient.GetStream)
        mywriter.NewLine = vbCrLf
        mywriter.AutoFlush = True
        SendCommand(Nothing, "220")
        SendCommand("HELO " & System.Net.Dns.GetHostName, "250")
    End Sub

    ''' <summary>
    ''' Sends the message to To and to each address in CarbonCopy (separated by "," or ";")
    ''' </summary>
    Public Sub Send()
        SendCommand("MAIL FROM:<" & From & ">", "250")
        For Each address As String In ([To] & ";" & CarbonCopy).Split(",;".ToCharArray)
            If address.Trim <> "" Then SendCommand("RCPT TO:<" & address.Trim & ">", "250")
        Next
        SendCommand("DATA", "354")
        mywriter.WriteLine("From: " & From)
        mywriter.WriteLine("To: " & [To])
        If CarbonCopy <> "" Then mywriter.WriteLine("Cc: " & CarbonCopy)
        mywriter.WriteLine("Subject: " & Subject)
        mywriter.WriteLine()
        ' A body line starting with "." gets a second one, so it cannot end the data early.
        For Each line As String In Message.Replace(vbCrLf, vbLf).Split(vbLf)
            mywriter.WriteLine(IIf(line.StartsWith("."), ".", "") & line)
        Next
        SendCommand(".", "250")
    End Sub

    ''' <summary>
    ''' Says QUIT and closes the connection
    ''' </summary>
    Public Sub Close()
        SendCommand("QUIT", "221")
        myclient.Close()
    End Sub

    ''' <summary>
    ''' Writes a command (none for the greeting) and reads the reply up to its last line, which
    ''' must start with the expected code
    ''' </summary>
    Private Sub SendCommand(ByVal command As String, ByVal code As String)
        If Not command Is Nothing Then mywriter.WriteLine(command)
        Dim reply As String
        ' Lines of a multi-line reply have "-" after the code; the last one has a space.
        Do
            reply = myreader.ReadLine()
            If reply Is Nothing Then Throw New System.IO.IOException("SMTP server closed the connection")
        Loop While reply.Length > 3 AndAlso reply.Chars(3) = "-"
        If Not reply.StartsWith(code) Then Throw New System.Exception("SMTP error: " & reply)
    End Sub
End Class
