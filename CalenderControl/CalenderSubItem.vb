' Shows one appointment as a small calendar entry: an icon from the appointment type's picture,
' the description as text, and a tooltip with either an all-day note or the formatted time.
' Hovering or clicking recolors the text and reports the change through the Action event, and
' Autoselect chooses between hover highlighting and click selection. A double click opens the
' appointment's details form, and that form's edit request is answered by opening an edit form for
' the same appointment. The item keeps a list of the collections that hold it, and Bind updates
' that list.
Imports System
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports Life_Runner
Imports Life_Runner.LROptions

<Serializable()> _
Public Class CalenderSubItem
    Inherits System.Windows.Forms.UserControl

    Public Event Action(ByVal e As CalenderSubItemEventArgs)
    Private MyAppointment As Life_Runner.Appointment_Classes.IAppointment


    Private MyIcon As PictureBox
    Private myautoselect As Boolean = True
    Private tempapp As Life_Runner.Appointment_Classes.IAppointment
    Private mygridlocation As Point
    ''' <summary>
    ''' Collections holding this item; Dispose removes it from each one while the application state
    ''' is Running.
    ''' </summary>
    Private mybinds As New ArrayList

    ''' <summary>
    ''' Toggles membership. If s is already recorded, it is removed and the function returns the
    ''' default False without adding it again; otherwise s is added and True is returned. Exiting
    ''' right after the removal keeps the loop from continuing over the changed list.
    ''' </summary>
    Public Function Bind(ByVal s As CalenderSubItemCollection) As Boolean
        For Each sub1 As CalenderSubItemCollection In mybinds
            If s Is sub1 Then
                mybinds.Remove(s)
                Exit Function
            End If
        Next
        mybinds.Add(s)
        Return True
    End Function
    Public Property GridLocation() As Point
        Get
            Return mygridlocation
        End Get
        Set(ByVal Value As Point)
            mygridlocation = Value
        End Set
    End Property
    Public Property Autoselect() As Boolean
        Get
            Return myautoselect
        End Get
        Set(ByVal Value As Boolean)
            myautoselect = Value
        End Set
    End Property
#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' The background comes from the shared options, and Unclick later resets the text back
        ' color to this value.
        Me.BackColor = LROptions.Options.BackgroundColor


        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region

    Public ReadOnly Property Appointment() As Life_Runner.Appointment_Classes.IAppointment
        Get
            Return MyAppointment
        End Get
    End Property

    ''' <summary>
    ''' The appointment must not be Nothing, because its Bind, type picture, description and date
    ''' are all read without checks.
    ''' </summary>
    Public Sub New(ByVal Appointment As Life_Runner.Appointment_Classes.IAppointment)
        Me.New()

        MyAppointment = Appointment
        MyAppointment.Bind(Me)
        MyIcon = New PictureBox

        With MyIcon
            .Size = New Size(16, 16)
            .BackColor = Color.Transparent
            .Image = Appointment.AppointmentType.Picture

        End With
        Me.Controls.Add(MyIcon)
        mytext.Text = Appointment.Description
        mytext.ForeColor = LROptions.Options.TextColor
        ' All-day appointments get a fixed note in the tooltip; others show the appointment date
        ' formatted by Commons.TimeFormat.
        If Appointment.AllDay = True Then
            TipDetails.SetToolTip(mytext, Appointment.Description & System.Environment.NewLine & "All day appointment")
        Else
            TipDetails.SetToolTip(mytext, Appointment.Description & System.Environment.NewLine & "At: " & Commons.TimeFormat(Appointment.AppointmentDate))
        End If


    End Sub

    Private Sub CalenderSubItem_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    ''' <summary>
    ''' Hover highlighting runs only in Autoselect mode. The text label forwards its own enter and
    ''' leave events here, so hovering over the label counts as hovering over the item.
    ''' </summary>
    Protected Overloads Overrides Sub OnMouseEnter(ByVal e As System.EventArgs)
        If myautoselect = True Then
            mytext.BackColor = LROptions.Options.HighlightColor
            mytext.ForeColor = LROptions.Options.HighlightTextColor
            RaiseEvent Action(New CalenderSubItemEventArgs(Me, CalenderSubItemState.Highlight))
        End If
    End Sub

    Protected Overloads Overrides Sub OnMouseLeave(ByVal e As System.EventArgs)

        If myautoselect = True Then
            mytext.BackColor = Color.Transparent
            mytext.ForeColor = LROptions.Options.TextColor
            RaiseEvent Action(New CalenderSubItemEventArgs(Me, CalenderSubItemState.UnHighlight))
        End If
    End Sub
    Private Sub mytext_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles mytext.MouseEnter
        Me.OnMouseEnter(e)
    End Sub
    Private Sub mytext_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles mytext.MouseLeave
        Me.OnMouseLeave(e)
    End Sub
    ''' <summary>
    ''' Click selection runs only when Autoselect is False and raises the same Highlight state as
    ''' hovering. Because OnMouseLeave changes nothing in this mode, the colors stay until Unclick
    ''' is called.
    ''' </summary>
    Protected Overloads Overrides Sub OnClick(ByVal e As System.EventArgs)

        If myautoselect = False Then

            mytext.BackColor = Color.DarkGray
            mytext.ForeColor = Color.White
            RaiseEvent Action(New CalenderSubItemEventArgs(Me, CalenderSubItemState.Highlight))

        End If
    End Sub
    Public Sub Unclick()
        mytext.BackColor = Me.BackColor
        mytext.ForeColor = Me.ForeColor
    End Sub
    Public Sub setbackground(ByVal i As Image)
        Me.BackgroundImage = i
    End Sub
    Private Sub mytext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mytext.Click
        Me.OnClick(e)
    End Sub
    Private Sub CalenderSubItem_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.DoubleClick
        Dim myappform As New Life_Runner.Appointment_DetailsForm(MyAppointment)
        AddHandler myappform.PrepareToEdit, AddressOf PrepareToEdit

        ' Stores the appointment so that PrepareToEdit, which takes no arguments, can hand it to
        ' the edit form.
        tempapp = MyAppointment
        myappform.ShowDetails()
    End Sub
    Private Sub PrepareToEdit()
        Dim myaddappform As New Life_Runner.AddAppointment
        myaddappform.EditDate(tempapp)
    End Sub
    Private Sub mytext_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles mytext.DoubleClick
        CalenderSubItem_DoubleClick(Me, e)
    End Sub

    ''' <summary>
    ''' Replaces the held appointment before raising Delete, so handlers that read Appointment from
    ''' the event's item see the passed one.
    ''' </summary>
    Private Sub delete(ByVal a As Life_Runner.Appointment_Classes.IAppointment)
        MyAppointment = a
        RaiseEvent Action(New CalenderSubItemEventArgs(Me, CalenderSubItemState.Delete))

    End Sub

    Private Sub Killme(ByVal e As Life_Runner.Appointment_Classes.IAppointmentEventArgs)

        MyAppointment = Nothing
        ' Dispose unlinks this item from its collections only when the application state is Running.
        Me.Dispose()

    End Sub

    Private Sub CalenderSubItem_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Keeps the text 17 pixels narrower than the control, which leaves room for the 16-pixel
        ' icon.
        mytext.Width = Me.Width - 17

    End Sub

End Class
