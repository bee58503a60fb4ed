Public Class AddReminder

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub AddReminder_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' List entries show each script's Name.
        LstAddedScripts.DisplayMember = "Name"

    End Sub
    Dim initdate As Date
    ''' <summary>
    ''' Returns Nothing when the user cancels, because newreminder is only set by OK.
    ''' </summary>
    Public Function ShowDialog(ByVal appointmentdate As Object) As Appointment_Classes.Reminder
        initdate = appointmentdate
        MyBase.ShowDialog()
        Return newreminder
    End Function
    Dim newreminder As Appointment_Classes.Reminder
    Private Sub btnok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnok.Click
        Dim realdate As Date
        If rdoBefore.Checked = True Then
            Dim time As TimeSpan
            Dim number As Integer = numNumber.Value
            ' With no unit selected, time stays zero and the reminder falls at the appointment
            ' time itself.
            Select Case lstremind.SelectedItem
                Case "Hours"
                    time = New TimeSpan(number, 0, 0)
                Case "Days"
                    time = New TimeSpan(number, 0, 0, 0)
                Case "Minutes"
                    time = New TimeSpan(0, number, 0)
            End Select
            ' For example, 2 Hours before an appointment at 10:00 gives 08:00.
            realdate = initdate.Subtract(time)
        Else
            ' The date comes from one picker and the time of day from the other.
            realdate = dtpremind.Value.Date.Add(dtpRemindTime.Value.TimeOfDay)
        End If
        newreminder = New Appointment_Classes.Reminder(realdate)
        For Each s As Plugin.ScriptCommand In LstAddedScripts.Items
            newreminder.Scripts.Add(s)
        Next
        ' Closing ends the modal dialog; newreminder stays set, so ShowDialog still returns it. A dialog
        ' disposed while modal leaves the dialog beneath it disabled under Mono.
        Me.Close()
    End Sub

    Private Sub btnAddScript_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddScript.Click
        Dim dlg As New AddScript
        Dim r As Plugin.ScriptCommand = dlg.ShowDialog
        If r Is Nothing Then Exit Sub
        LstAddedScripts.Items.Add(r)
    End Sub

    Private Sub btnremove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnremove.Click
        Dim s As Object = LstAddedScripts.SelectedItem
        If s Is Nothing Then Exit Sub
        LstAddedScripts.Items.Remove(s)
    End Sub

    Private Sub btncancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncancel.Click
        Me.Close()
    End Sub

    Private Sub LstAddedScripts_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstAddedScripts.SelectedIndexChanged
        Dim s As Plugin.ScriptCommand = LstAddedScripts.SelectedItem
        If Not (s Is Nothing) Then
            lbldesc.Text = s.UserDescription
        Else
            lbldesc.Text = ""
        End If
    End Sub
End Class
