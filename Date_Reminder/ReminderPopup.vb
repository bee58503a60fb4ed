Imports Life_Runner
Imports Life_Runner.Appointment_Classes

''' <summary>
''' Lists the reminded appointments; opening one shows its details.
''' </summary>
Public Class ReminderPopup
    Inherits System.Windows.Forms.Form

    Friend WithEvents lstReminders As New ListView
    Friend WithEvents btnOpen As New Button
    Friend WithEvents btnClose As New Button

    ''' <summary>
    ''' reminded is read once in the loop below; later changes to that collection do not reach the
    ''' list.
    ''' </summary>
    Public Sub New(ByVal reminded As IAppointmentCollection)
        MyBase.New()
        Me.Text = "Reminders"
        Me.StartPosition = FormStartPosition.CenterScreen
        ' TopMost keeps the reminders above other windows.
        Me.TopMost = True
        Me.ClientSize = New Size(440, 260)
        lstReminders.View = View.Details
        lstReminders.FullRowSelect = True
        ' With one selection at most, Open can always take SelectedItems(0).
        lstReminders.MultiSelect = False
        lstReminders.Columns.Add("Category", 100, HorizontalAlignment.Left)
        lstReminders.Columns.Add("Description", 180, HorizontalAlignment.Left)
        lstReminders.Columns.Add("Date", 80, HorizontalAlignment.Left)
        lstReminders.Columns.Add("Time", 70, HorizontalAlignment.Left)
        lstReminders.SetBounds(10, 10, 420, 205)
        ' The list grows with the window, while both buttons stay in the bottom-right corner.
        lstReminders.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        btnOpen.Text = "Open"
        btnOpen.SetBounds(270, 225, 75, 25)
        btnClose.Text = "Close"
        btnClose.SetBounds(355, 225, 75, 25)
        btnOpen.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        btnClose.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        btnClose.DialogResult = DialogResult.OK
        ' Esc closes the form through CancelButton.
        Me.CancelButton = btnClose
        Me.Controls.AddRange(New Control() {lstReminders, btnOpen, btnClose})
        For Each a As IAppointment In reminded
            Dim item As New ListViewItem(New String() {a.AppointmentType.Name, a.Description, a.AppointmentDate.ToShortDateString, a.AppointmentDate.ToShortTimeString})
            ' Tag keeps the appointment itself, so Open gets it back without matching the row's
            ' text.
            item.Tag = a
            lstReminders.Items.Add(item)
        Next
    End Sub

    Private Sub btnOpen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOpen.Click, lstReminders.DoubleClick
        ' Clicking Open with no row selected does nothing.
        If lstReminders.SelectedItems.Count = 0 Then Exit Sub
        Dim details As New Appointment_DetailsForm(CType(lstReminders.SelectedItems(0).Tag, IAppointment))
        details.ShowDetails()
    End Sub

End Class
