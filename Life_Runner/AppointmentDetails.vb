' Shows one appointment's details in a skinned user control. Updateappointment fills the labels,
' the note box and the reminder and contact viewers from an IAppointment, and AddControl lets
' callers append extra tabs. The collapse button switches between the button strip's height and
' the last expanded height, and Collapsable's top padding makes room for that strip. Fore and back
' colour changes are pushed down to the child controls and tab pages.
Imports Life_Runner.Appointment_Classes

Public Class AppointmentDetails
    Inherits Skinning.SkinnedUserControl

    ''' <summary>
    ''' Starts True, so the first click on btnCollapse collapses the control.
    ''' </summary>
    Private expanded As Boolean = True
    ''' <summary>
    ''' This value is only read when expanding, and every expand follows a collapse that stores the
    ''' current height here, so the initial value is never used for restoring.
    ''' </summary>
    Private recheight As Integer = Me.Height
    Private mycollapseable As Boolean = False

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Public Function AddControl(ByVal c As Control)
        ' The tab's caption comes from the added control's Text, and the control is docked to fill
        ' the new page.
        Dim pg As New TabPage(c.Text)
        pg.Controls.Add(c)
        c.Dock = DockStyle.Fill
        Me.tabDetails.TabPages.Add(pg)
    End Function


    Public Sub Updateappointment(ByVal newappt As IAppointment)
        ' The viewers and the repeat label are reset before the null check, so passing Nothing
        ' clears them while the date, description, note and type fields keep their previous text.
        Me.ReminderViewer1.Clear()
        Me.ContactViewer1.Clear()
        Me.lblRepeat.Text = "Does not repeat"
        With newappt
            If Not newappt Is Nothing Then
                Me.lblStart.Text = .AppointmentDate.ToLongDateString & " - "
                Me.lblDescription.Text = .Description
                If .AllDay = True Then
                    Me.lblStart.Text &= "- All Day Event"
                Else
                    Me.lblStart.Text &= TimeFormat(.AppointmentDate)
                End If
                'does it have an end date
                If .HasDuration Then
                    Me.lblEnd.Text = .EndTime.ToLongDateString & " - " & TimeFormat(.EndTime)
                Else
                    Me.lblEnd.Text = "No Duration"
                End If

                Me.txtNote.Text = .Note
                Me.lblType.Text = .AppointmentType.Name
                Me.picType.Image = .AppointmentType.Picture
                Me.ReminderViewer1.AddReminders(.Reminders)
                ' Only the first entry of Repeats is described. With Interval 2, the label starts
                ' "Repeats Every 2 " and is followed by the IntervalType text and the stop date.
                If .Repeats.Count > 0 Then
                    Dim r As Repeat = .Repeats(0)
                    Me.lblRepeat.Text = "Repeats Every " & r.Interval.ToString & " " & r.IntervalType.ToString & " Until " & r.StopDate.ToLongDateString
                End If

                Me.ContactViewer1.AddContacts(.Contacts)
            End If
        End With
    End Sub

    Private Sub btnCollapse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCollapse.Click
        If expanded Then
            expanded = False
            btnCollapse.Text = "<<"
            ' The height is captured at collapse time, so any resize made while expanded is what
            ' the next expand restores.
            recheight = Me.Height
            ' 20 matches the top dock padding strip that holds btnCollapse, so only the button row
            ' stays visible.
            Me.Height = 20
        Else
            expanded = True
            btnCollapse.Text = ">>"
            Me.Height = recheight
        End If
    End Sub

    Public Property Collapsable() As Boolean
        Get
            Return mycollapseable
        End Get
        Set(ByVal Value As Boolean)
            ' The 20-pixel top padding reserves the strip above the tabs where btnCollapse sits.
            If Value = False Then
                Me.DockPadding.Top = 0
            Else : Me.DockPadding.Top = 20
            End If
            mycollapseable = Value
        End Set
    End Property

    Private Sub btnAddReminder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim f As New AddReminder
    End Sub

    Private Sub AppointmentDetails_ForeColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ForeColorChanged
        Dim c As Control
        ' Me.Controls holds only btnCollapse and tabDetails, so the tab pages are coloured in a
        ' separate loop.
        For Each c In Me.Controls
            c.ForeColor = Me.ForeColor
        Next c
        Dim t As TabPage
        For Each t In tabDetails.TabPages
            t.ForeColor = Me.ForeColor
        Next t
    End Sub

    Private Sub AppointmentDetails_BackColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.BackColorChanged
        Dim c As Control
        For Each c In Me.Controls
            c.BackColor = Me.BackColor
        Next c
        Dim t As TabPage
        For Each t In tabDetails.TabPages
            t.BackColor = Me.BackColor
        Next t
    End Sub
End Class
