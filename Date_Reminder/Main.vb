Option Strict On
Imports Life_Runner
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports eSellerate = ESELLERATECONTROL300Lib


Module MainModule

    Friend Const BetaVersion As Boolean = False


    Friend debug As Boolean = True
    Friend myAppointments As New Appointment_Classes.AppointmentHashTable(LRConfig.Config.CurrentConfig.ExecDirectory.ToString, "Appointments.xml", True, False)
    Friend MainForm As FrmMain
    Friend mycontacts As ContactCollection
    Dim sessionEvents As SystemEvents
    Friend Registered As Boolean = False


    <STAThread()> _
    Public Sub Main(ByVal args() As String)

        ' Both operands read the clock in turn, so the span is zero or a tiny negative amount, and
        ' Days is 0.
        Dim dt As TimeSpan = System.DateTime.Now.Subtract(System.DateTime.Now)
        Trace.WriteLine(dt.Days)

        ' Session end goes through ShutDown, so options, config, date types and contacts are
        ' written on logoff as well as after the main form closes.
        AddHandler SystemEvents.SessionEnded, AddressOf ShutDown

        Dim s As New Splash : s.Show()

        ' Options and config are deserialized here, and ExecDirectory is read from the config
        ' afterwards to build the data file paths.
        AppointmentLinker.setappointments(myAppointments)
        LROptions.Options.DeserializeOption()
        AddHandler LROptions.Options.OptionChanged, AddressOf LROptions.Options.optchanged
        LRConfig.Config.DeserializeConfig()

        myAppointments.myDateTypes = Appointment_Classes.DateTypeCollection.DeserializeDateTypes(LRConfig.Config.CurrentConfig.ExecDirectory.ToString & "\DateTypes.dat")

        mycontacts = ContactCollection.DeserializeContactCollection(LRConfig.Config.CurrentConfig.ExecDirectory.ToString & "\Contacts.xml")
        ' A null result falls back to an empty collection, so SetContacts here and
        ' SerializeContactCollection in ShutDown never get Nothing.
        If mycontacts Is Nothing Then
            mycontacts = New ContactCollection
        End If

        AppointmentLinker.SetContacts(mycontacts)
        myAppointments.LoadAppointments()


        'Begin validate process

        Dim loader As New eSellerate.eSellerClass()

        Dim isSerial As Integer = loader.ValidateSerialNumber(LRConfig.Config.CurrentConfig.ProductKey, LRConfig.Config.CurrentConfig.Username, "", "PUBLISHER_KEY_PLACEHOLDER")
        ' Only -1 counts as invalid; any other return marks the copy as registered.
        If isSerial = -1 Then
            'not a valid serial number

            Dim unreg As New Unregistered
            ' ShowUnregistered decides whether to run with Registered left False or to exit
            ' without starting the main form.
            If unreg.ShowUnregistered Then
                Startup(s)
            Else
                Application.Exit()
            End If

        Else
            'valid serial number
            Registered = True
            Startup(s)
        End If
    End Sub

    ''' <summary>
    ''' Application.Run blocks until MainForm closes, and ShutDown then saves state; the splash is
    ''' hidden only after the main form is built.
    ''' </summary>
    Private Sub Startup(ByVal s As Splash)
        MainForm = New FrmMain
        s.Hide()
        Application.Run(MainForm)
        ShutDown(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' ShutDown can run twice, from SessionEnded and after Run returns; the Nothing check covers a
    ''' session ending before Startup has created MainForm.
    ''' </summary>
    Public Sub ShutDown(ByVal sender As Object, ByVal e As SessionEndedEventArgs)
        If MainForm IsNot Nothing Then
            MainForm.Dispose()
        End If
        LROptions.Options.SerializeCurrentOption()
        LRConfig.Config.SerializeCurrentConfig()

        Appointment_Classes.DateTypeCollection.SerializeDateTypes(AppointmentLinker.Appointments.DateTypes, LRConfig.Config.CurrentConfig.ExecDirectory.ToString & "\DateTypes.dat")
        ContactCollection.SerializeContactCollection(mycontacts, LRConfig.Config.CurrentConfig.ExecDirectory.ToString & "\Contacts.xml")

        Application.Exit()
    End Sub

    Public Function VerifyKey() As LRConfig.Verification
        ' "UnRegistered" is a sentinel key meaning no key was entered; any other stored key must
        ' match exactly what KeyGen derives from the stored username and email.
        If LRConfig.Config.CurrentConfig.ProductKey = "UnRegistered" Then
            Return LRConfig.Verification.Unregistered
        End If
        ' The comparison is case-sensitive, and KeyGen returns upper case, so a stored key in
        ' lower case is reported invalid.
        If LRConfig.Config.CurrentConfig.ProductKey <> KeyGen(LRConfig.Config.CurrentConfig.Username, LRConfig.Config.CurrentConfig.Email, "KEY_SECRET_PLACEHOLDER") Then
            Return LRConfig.Verification.invalid
        End If
        Return LRConfig.Verification.valid
    End Function
    Public Function ValidateUserKey(ByVal Username As String, ByVal email As String, ByVal TestKey As String) As Boolean
        Dim t As String = KeyGen(Username, email, "KEY_SECRET_PLACEHOLDER")
        ' Only TestKey is uppercased, which makes this check case-insensitive, unlike VerifyKey.
        Return (TestKey.ToUpper = t)
    End Function

    Friend Function RegisterEsellerate() As Boolean

        Dim purchaser As New eSellerate.eSellerClass

        Dim ret As Integer = purchaser.Purchase("PUBLISHER_ID_PLACEHOLDER", "SKU_ID_PLACEHOLDER", "", "http://publisher.example", "", "", 0, "", "", "", "", "")
        Dim count As Integer = purchaser.GetSerialNumberCount
        ' A return of 0 means the purchase completed; any other value leaves the config unchanged
        ' and returns False.
        If ret = 0 Then
            'purchase complete
            MsgBox("Life Runner has been successfully registered.  For reference purposes, you can view your serial number by clicking Help -> About in the menu", MsgBoxStyle.Information, "Life Runner")
            LRConfig.Config.CurrentConfig.ProductKey = purchaser.GetSerialNumber(count)
            LRConfig.Config.CurrentConfig.Username = purchaser.GetSerialNumberKey(count)
            Registered = True
            Return True
        Else
            'error in purchase
            Return False
        End If

    End Function

End Module

Public Module KeyGenerator

    Public Sub Main()
        Console.WriteLine("Enter in a name to generate")
        ' Arguments are evaluated left to right, so the first line read is the name and the second
        ' is the email.
        Console.WriteLine(KeyGen(Console.ReadLine, Console.ReadLine, "KEY_SECRET_PLACEHOLDER"))
        Console.Read()
    End Sub

    ''' <summary>
    ''' Each name and email character becomes a digit string or a single character, the two codes
    ''' are interleaved, and the result is padded and cut to 16 characters. For example, name "Al"
    ''' and email "b" give helpcode "LR66325" and seccode "199", which interleave to "1L9R96";
    ''' padding with "A" gives "1L9R-96AA-AAAA-AAAA".
    ''' </summary>
    Public Function KeyGen(ByVal name As String, ByVal email As String, ByVal seckey As String) As String
        Const numb As Integer = 16
        Dim val As Integer

        'test signiture

        If seckey <> "KEY_SECRET_PLACEHOLDER" Then
            Throw New ArgumentException("The Security Key is invalid")
        End If

        ' An empty or one-character name gets "A" appended, so the padding loop always has a first
        ' character to use; "" becomes "A".
        If name.Length <= 1 Then
            name = name & "A"
        End If

        Dim nc() As Char, nc2() As Char
        Dim num As Integer, num2 As Integer
        Dim [single] As String
        Dim seccode As String, helpcode As String = "LR"
        Dim keycode As String

        nc = name.ToCharArray

        For Each c As Char In nc
            num = Asc(c)
            ' Even codes become 3n+1 in decimal. Odd codes become n+1, kept as a character above
            ' 77 in the name and below 77 in the email, and otherwise reduced to their first two
            ' digits.
            If num Mod 2 = 0 Then
                num = num * 3 + 1
                [single] = CStr(num)
            Else
                num = num + 1
                If num > 77 Then
                    [single] = CStr(Chr(num))
                Else
                    [single] = CStr(num.ToString.Substring(0, 2))
                End If
            End If
            helpcode += [single]
        Next

        nc2 = email.ToUpper.ToCharArray
        For Each c As Char In nc2
            num2 = Asc(c)
            If num2 Mod 2 = 0 Then
                num2 = num2 * 3 + 1
                [single] = CStr(num2)
            Else
                num2 = num2 + 1
                If num2 < 77 Then
                    [single] = CStr(Chr(num2))
                Else
                    [single] = CStr(num2.ToString.Substring(0, 2))
                End If
            End If
            seccode += [single]
        Next

        val = 0
        ' And evaluates both sides; interleaving stops when the shorter code runs out.
        Do While val < seccode.Length And val < helpcode.Length
            keycode = keycode + seccode.Substring(val, 1) + helpcode.Substring(val, 1)
            val += 1
        Loop
        Do While keycode.Length < numb
            keycode += name.Substring(0, 1)
        Loop

        ' The padding loop guarantees at least 16 characters, so this block always runs and splits
        ' the key into four hyphenated groups of four.
        If keycode.Length >= numb Then
            keycode = keycode.Substring(0, numb)
            helpcode = keycode
            helpcode = helpcode.Substring(0, 4) & "-" & helpcode.Substring(4, 4) & "-" & helpcode.Substring(8, 4) & "-" & helpcode.Substring(12, 4)
        End If

        helpcode = helpcode.ToUpper
        Return (helpcode.ToUpper)

    End Function

End Module
