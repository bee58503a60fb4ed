Imports System.ComponentModel

Public Class AddAppointment

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        tempdatetype = New Appointment_Classes.DateType(imlTypes.Images(0), "Event")
        dtpdate.Value = Date.Today
        cntAll.AddContacts(AppointmentLinker.Contacts)
        'Add any initialization after the InitializeComponent() call
    End Sub

    'handles add event position calculation, closing etc.
    ' Only OK clears it, so closing the window any other way cancels.
    Private mycancel As Boolean = True
    Private Sub AddAppointment_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Populate the cboType
        cboType.DisplayMember = "Name"
        Dim dt As Appointment_Classes.DateType
        For Each dt In DateTypes
            Me.cboType.Items.Add(dt.Name)
        Next
    End Sub
    Private Sub chkEvent_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEvent.CheckedChanged
        dtpTime.Enabled = Not chkEvent.Checked
    End Sub
    Public Function ShowDate() As Life_Runner.Appointment_Classes.Appointment
        Me.ShowDialog()
        If Not mycancel Then
            Return CreateNewAppointment()
        End If
        Return Nothing
    End Function
    Public Function ShowDate(ByVal setdate As System.DateTime) As Life_Runner.Appointment_Classes.Appointment
        Me.dtpdate.Value = setdate
        Me.dtpEndDate.Value = setdate
        Return ShowDate()
    End Function
    Public Sub EditDate(ByVal a As Appointment_Classes.IAppointment)  'edits an existing event - not a new event
        Me.txtPerson.Text = a.Description
        Me.txtNote.Text = a.Note
        Me.dtpDate.Value = a.AppointmentDate
        Me.dtpTime.Value = a.AppointmentDate
        If a.HasDuration Then
            ' chkduration is the "No Duration" box, so it is unchecked when the appointment has a
            ' duration.
            Me.chkduration.Checked = False
            Me.dtpEndDate.Value = a.EndTime.Date
            Me.dtpEndTime.Value = a.EndTime
        Else
            chkduration.Checked = True
        End If
        'Type
        Me.cboType.Text = a.AppointmentType.Name
        Me.chkEvent.Checked = a.AllDay
        Me.cntAdded.AddContacts(a.Contacts)

        'Reminders
        Dim re As Appointment_Classes.Reminder
        For Each re In a.Reminders
            Me.AddReminder(re)
        Next
        'Repeats - goes to more general AddAppointment for editing multiple events
        'Repeat  
        If a.Repeats.Count > 0 And a.IType Is GetType(Appointment_Classes.Appointment) Then
            Try
                Me.chkRepeat.Checked = True
                Me.numinterval.Value = a.Repeats(0).Interval
                Me.lstrepeat.SelectedItem = a.Repeats(0).IntervalType.ToString
                Me.chkStop.Checked = a.Repeats(0).StopDate <> Nothing
                Me.dtpStop.Value = a.Repeats(0).StopDate
            Catch ex As Exception
            End Try
        End If
        Dim newap As Appointment_Classes.Appointment = Nothing
        Dim oldap As Appointment_Classes.IAppointment = a
        If a.IType Is GetType(Appointment_Classes.ShallowAppointment) Then
            ' Yes edits the series source on a new form, filled from the source alone, which shows
            ' the dialog and replaces that source itself, so newap stays Nothing here.
            ' Cancel also leaves newap Nothing and changes nothing.
            Select Case MsgBox("Edit All Appointments in this series (Click no to edit just this appointment)?", MsgBoxStyle.YesNoCancel, "Edit Appointment")
                Case MsgBoxResult.No
                    newap = ShowDate()
                Case MsgBoxResult.Yes
                    oldap = CType(a, Appointment_Classes.ShallowAppointment).Source
                    Call New AddAppointment().EditDate(oldap)
            End Select
        Else
            newap = ShowDate()
        End If
        If Not newap Is Nothing Then
            ' The edited copy is added to the old appointment's owner before the old one is
            ' disposed. Both are left alone when the dialog was cancelled.
            oldap.Owner.Add(newap)
            oldap.Dispose()
        End If
    End Sub
    Private tempdatetype As Life_Runner.Appointment_Classes.DateType 'new sucessfullydone

    Private DateTypes As Life_Runner.Appointment_Classes.DateTypeCollection = AppointmentLinker.Appointments.DateTypes
    Private tempreminders As New Appointment_Classes.ReminderCollection
    'Creates new appointment from fields, but doesn't add it to the calendar
    Private Function CreateNewAppointment() As Life_Runner.Appointment_Classes.Appointment
        Trace.WriteLine(Me.dtpDate.Value.ToString)
        ' The start is the date part of dtpDate plus the time of day of dtpTime, cut to whole
        ' minutes, e.g. 14:35:42.250 becomes 14:35:00.
        Dim mydate As Date = Me.dtpDate.Value.Date
        mydate = mydate.Add(Me.dtpTime.Value.TimeOfDay)
        Dim s As New TimeSpan(0, 0, 0, mydate.Second, mydate.Millisecond)
        mydate = mydate.Subtract(s)

        Dim newappt As New Appointment_Classes.Appointment(mydate, Me.txtPerson.Text, Me.txtNote.Text)

        Dim r As Appointment_Classes.Reminder
        For Each r In tempreminders
            newappt.Reminders.Add(r)
        Next

        'Date
        newappt.AllDay = chkEvent.Checked

        If Not Me.cboType.Text = "" Then 'type selected
            ' A name not yet known becomes a new type from tempdatetype, which the text handlers
            ' rebuilt for that name. With no picture chosen it gets the first image in imlTypes.
            If Not DateTypes.Exists(Me.cboType.text) Then 'if type is new
                If tempdatetype.Picture Is Nothing Then
                    tempdatetype.SetPicture(imlTypes.Images(0))
                End If
                DateTypes.Add(tempdatetype)
                newappt.AppointmentType = tempdatetype
            Else
                newappt.AppointmentType = DateTypes(Me.cboType.Text)
            End If
        Else
            newappt.AppointmentType = New Life_Runner.Appointment_Classes.DateType("Event")
        End If
        If Me.chkduration.Checked = False Then ' has a duration
            ' The end keeps only the hour and minute of dtpEndTime, the same minute precision
            ' btnOK_Click uses to check it against the start. It is set before HasDuration, so
            ' an end equal to the start, which btnOK_Click allows, is accepted.
            newappt.EndTime = New Date(Me.dtpEndDate.Value.Year, Me.dtpEndDate.Value.Month, Me.dtpEndDate.Value.Day, Me.dtpEndTime.Value.Hour, Me.dtpEndTime.Value.Minute, 0)
            newappt.HasDuration = True
        Else
            newappt.HasDuration = False
        End If

        'Repeat
        If Me.chkRepeat.Checked Then
            Dim tr As New Appointment_Classes.Repeat
            tr.StartDate = newappt.AppointmentDate
            If Me.chkStop.Checked Then
                ' The stop date is a day: an occurrence at any time on it belongs to the series.
                tr.StopDate = dtpStop.Value.Date.Add(New TimeSpan(23, 59, 59))
            Else
                tr.StopDate = Nothing
            End If
            tr.Interval = Convert.ToInt32(Me.numinterval.Value)
            ' The list items Days, Weeks, Months and Years are parsed by name, ignoring case.
            ' btnOK_Click refuses OK when repeat is checked and nothing is selected.
            tr.IntervalType = CType([Enum].Parse(GetType(Appointment_Classes.RepeatType), lstrepeat.SelectedItem, True), Appointment_Classes.RepeatType)
            ' newappt itself is the first occurrence, so its date is listed as an exception of its own
            ' repeat rule.
            tr.RepeatExceptions.Add(newappt.AppointmentDate)
            newappt.Repeats.Add(tr)
        End If

        Dim lvi As Life_Runner.ContactViewer.ContactListviewItem
        ' Contacts come from the items of cntAdded. A contact added twice through btnaddcontacts
        ' is added twice here.
        For Each lvi In cntAdded.lstContacts.Items
            newappt.Contacts.Add(lvi.Contact)
        Next
        Return newappt
    End Function

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim errors As String = Nothing
        ' Comparing a String with Nothing is also true for "", so an empty category becomes
        ' "Event" before validation.
        If Me.cboType.Text = Nothing Then
            Me.cboType.Text = "Event"
        End If

        If Me.txtPerson.Text = "" Then
            errors += "You must supply a description" + vbCrLf
        End If
        If Me.chkRepeat.Checked And Me.lstrepeat.SelectedItem Is Nothing Then
            errors += "You Must Supply a repeat interval period (Days, weeks...)" + vbCrLf
        End If

        If Not chkduration.Checked Then
            Dim startdate As Date = New Date(Me.dtpDate.Value.Year, Me.dtpDate.Value.Month, dtpDate.Value.Day, dtpTime.Value.Hour, dtpTime.Value.Minute, 0)
            Dim enddate As Date = New Date(dtpEndDate.Value.Year, dtpEndDate.Value.Month, dtpEndDate.Value.Day, dtpEndTime.Value.Hour, dtpEndTime.Value.Minute, 0)
            If startdate > enddate Then
                errors += "End Date cannot be before Start Date" + vbCrLf
            End If
        End If

        ' errors stays Nothing only while every check passes. Only then is the dialog closed, with
        ' mycancel set False.
        If Not errors Is Nothing Then
            MsgBox(errors, MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "Input Errors")
        Else
            mycancel = False
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Closing leaves the form alive, so ShowDialog returns while the controls and fields stay
    ''' for CreateNewAppointment to read afterwards. A modal dialog is only hidden by Close; there
    ''' a cancelled Close would leave the dialog beneath it disabled under Mono.
    ''' </summary>
    Private Sub AddAppointment_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If Me.Modal Then Exit Sub
        e.Cancel = True
        Me.Hide()
    End Sub
    Private Sub chkStop_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)  'repeat question stuff
        Me.dtpStop.Enabled = Me.chkStop.Checked
    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' This must be set before Close so that ShowDate returns Nothing.
        mycancel = True
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) 'obsolete

    End Sub

    Private Sub cboType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboType.SelectedIndexChanged
        If DateTypes.Exists(Me.cboType.Text) Then
            Me.btnimage.Image = DateTypes.Item(Me.cboType.Text).Picture
        Else
            ' Any name not in DateTypes replaces tempdatetype, so a picture picked for an earlier
            ' name is dropped.
            tempdatetype = New Appointment_Classes.DateType(cboType.Text)
            btnimage.Image = Nothing
        End If
    End Sub

    Private Sub btnimage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnimage.Click
        Dim ofd As New OpenFileDialog
        ofd.Filter = "Bitmap|*.bmp|Jpeg|*.jpg|Gif|*.gif|Icon|*.ico"
        ofd.ShowDialog()
        ' Cancelling the file dialog leaves FileName empty, which equals Nothing here.
        If Not ofd.FileName = Nothing Then
            ' For a known type the picture is changed on the stored type itself. tempdatetype is
            ' replaced either way.
            If DateTypes.Exists(Me.cboType.Text) Then
                Dim tp As Life_Runner.Appointment_Classes.DateType = DateTypes.Item(Me.cboType.Text)
                tp.SetPicture(ofd.FileName)
            End If
            tempdatetype = New Life_Runner.Appointment_Classes.DateType(ofd.FileName, Me.cboType.Text) 'new
            Me.btnimage.Image = tempdatetype.Picture
        End If
    End Sub

    Private Sub cboType_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboType.TextChanged
        If DateTypes.Exists(Me.cboType.Text) Then
            Me.btnimage.Image = DateTypes.Item(Me.cboType.Text).Picture
        Else
            tempdatetype = New Life_Runner.Appointment_Classes.DateType(cboType.Text)
            btnimage.Image = Nothing
        End If
    End Sub

    Private Sub btnRemoveReminder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveReminder.Click
        With Me.treeReminders
            If .SelectedNode Is Nothing Then
                Exit Sub
            Else
                If TypeOf .SelectedNode.Tag Is Appointment_Classes.Reminder Then
                    Me.tempreminders.Remove(CType(Me.treeReminders.SelectedNode.Tag, Appointment_Classes.Reminder))
                ElseIf Not .SelectedNode.Tag Is Nothing Then
                    ' A script command node: the command leaves its reminder, the parent node.
                    CType(.SelectedNode.Parent.Tag, Appointment_Classes.Reminder).Scripts.Remove(CType(.SelectedNode.Tag, Life_Runner.Plugin.ScriptCommand))
                End If
                .SelectedNode.Remove()
            End If
        End With
    End Sub

    Private Sub BtnAddReminder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAddReminder.Click
        Dim ar As New AddReminder
        Dim newdate As Date
        Dim startday As Date = Me.dtpDate.Value
        Dim starttime As Date = Me.dtpTime.Value
        newdate = New Date(startday.Year, startday.Month, startday.Day, starttime.Hour, starttime.Minute, starttime.Second) 'removes milliseconds
        Dim re As Life_Runner.Appointment_Classes.Reminder = ar.ShowDialog(newdate)
        Me.AddReminder(re)
    End Sub
    ''' <summary>
    ''' Nothing, as returned by a cancelled reminder dialog, is ignored. Each reminder gets one top
    ''' node tagged with it and one child per script command, so the tree and tempreminders stay in
    ''' step.
    ''' </summary>
    Public Sub AddReminder(ByVal re As Life_Runner.Appointment_Classes.Reminder)
        If Not re Is Nothing Then
            Me.tempreminders.Add(re)
            Dim tn As New TreeNode(re.RemindDate.ToString)
            tn.Tag = re
            Dim sc As Life_Runner.Plugin.ScriptCommand
            For Each sc In re.Scripts
                Dim tn2 As New TreeNode(sc.Name)
                tn2.Tag = sc
                tn.Nodes.Add(tn2)
            Next
            treeReminders.Nodes.Add(tn)
        End If
    End Sub
    Private Sub treeReminders_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles treeReminders.AfterSelect
        ' Only script command nodes have details to show. Reminder nodes leave lblDetails as it
        ' is.
        If Not e.Node.Tag.GetType Is GetType(Appointment_Classes.Reminder) Then
            Me.lblDetails.Text = CType(e.Node.Tag, Life_Runner.Plugin.ScriptCommand).UserDescription
        End If
    End Sub


    ''' <summary>
    ''' This is wired to Click rather than CheckedChanged, so it runs on user clicks only.
    ''' </summary>
    Private Sub chkduration_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkduration.Click
        dtpEndTime.Enabled = Not chkduration.Checked
        dtpEndDate.Enabled = Not chkduration.Checked
    End Sub

    Private Sub btnaddcontacts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnaddcontacts.Click
        If Not cntAll.lstContacts.SelectedItems Is Nothing Then
            Dim item As Life_Runner.ContactViewer.ContactListviewItem
            For Each item In cntAll.lstContacts.SelectedItems
                Dim add As New Life_Runner.ContactViewer.ContactListviewItem(item.Contact)
                Me.cntAdded.lstContacts.Items.Add(add)
            Next
        End If
    End Sub
End Class
