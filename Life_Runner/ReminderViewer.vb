' Shows reminders as a tree in which each reminder becomes a top-level node labelled with its
' remind date and tagged with the Reminder, and each of its script commands becomes a child node
' labelled with its name and tagged with the ScriptCommand. Selecting a node reads that tag back
' to fill the details label with either the reminder time or the command's user description.
' Changes to the control's fore and back colours are pushed to its child controls.
Partial Public Class ReminderViewer

    Public Sub New(ByVal reminders As Life_Runner.Appointment_Classes.ReminderCollection)
        ' Chains to the parameterless constructor so that InitializeComponent creates
        ' treeReminders before any node is added.
        Me.New()
        AddReminders(reminders)
    End Sub

    Public Sub AddReminders(ByVal reminders As Life_Runner.Appointment_Classes.ReminderCollection)
        Dim r As Life_Runner.Appointment_Classes.Reminder
        For Each r In reminders
            AddReminder(r)
        Next
    End Sub

    Public Sub Clear()
        ' Removes every node, so calling AddReminders afterwards replaces the list instead of
        ' adding to it.
        treeReminders.Nodes.Clear()
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles treeReminders.AfterSelect


    End Sub

    Public Sub AddReminder(ByVal re As Life_Runner.Appointment_Classes.Reminder)
        ' A Nothing reminder is skipped rather than shown as an empty node.
        If re IsNot Nothing Then
            Dim reminderNode As New TreeNode(re.RemindDate.ToString)
            reminderNode.Tag = re
            Dim s As Life_Runner.Plugin.ScriptCommand
            For Each s In re.Scripts
                Dim scriptNode As New TreeNode(s.Name)
                scriptNode.Tag = s
                reminderNode.Nodes.Add(scriptNode)
            Next
            Me.treeReminders.Nodes.Add(reminderNode)
        End If
    End Sub

    Private Sub treeReminders_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles treeReminders.AfterSelect

        ' The exact type of the tag picks the text; nodes built by AddReminder carry either a
        ' Reminder or a ScriptCommand, which the Else branch relies on when it casts.
        If e.Node.Tag.GetType Is GetType(Life_Runner.Appointment_Classes.Reminder) Then
            Me.lbldetails.Text = "Reminder at " _
            & (DirectCast(e.Node.Tag, Life_Runner.Appointment_Classes.Reminder).RemindDate())
        Else
            Me.lbldetails.Text = (DirectCast(e.Node.Tag, Life_Runner.Plugin.ScriptCommand)).UserDescription
        End If
    End Sub

    Private Sub ReminderViewer_ForeColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ForeColorChanged
        Dim m As System.Windows.Forms.Control
        ' Walks only the direct children in Me.Controls and sets each one's colour explicitly.
        For Each m In Me.Controls()
            m.ForeColor = Me.ForeColor
        Next
    End Sub

    Private Sub ReminderViewer_BackColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.BackColorChanged
        Dim m As System.Windows.Forms.Control
        For Each m In Me.Controls
            m.BackColor = Me.BackColor
        Next
    End Sub

End Class

Public Interface IContact
    Property FirstName() As String
    Property LastName() As String
    Property Title() As String
    Property Address() As String
    Property City() As String
    Property State() As String
    Property ZIP() As String
    Property HomePhone() As String
    Property WorkPhone() As String
    Property MobilePhone() As String
    Property Note() As String
    Property PrimaryEmailAddress() As String
    ''' <summary>
    ''' Every other contact field is a String, while this one is typed Object, so callers have to
    ''' convert it themselves.
    ''' </summary>
    Property SecondaryEmailAddress() As Object
End Interface
