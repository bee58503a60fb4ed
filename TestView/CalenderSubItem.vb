' Shows one appointment as a small transparent item: its type's picture, its description in the
' mytext label, and a tooltip giving the time or saying it is all day. The constructor that takes
' an appointment builds all of this and passes the control to the appointment's Bind. Mouse events
' on mytext are forwarded to the control's own overrides, so the label and the control react
' alike. When Autoselect is on, hovering highlights the text; when it is off, a click marks it
' dark gray until Unclick. A double-click opens a details form, and that form's PrepareToEdit
' event opens an edit form for the same appointment.
Imports Life_Runner
Imports Life_Runner.Commons
Imports Life_Runner.Appointment_Classes
Imports System.Windows.Forms
Imports System.Drawing

<Serializable()> Partial Public Class CalenderSubItem
    Private MyAppointment As IAppointment
    Private MyIcon As PictureBox

    'I need this flag to indicate whether to use auto selection
    Private myautoselect As Boolean = True
    ''' <summary>
    ''' When True, hovering swaps mytext to the highlight colors from LROptions and a click changes
    ''' nothing; when False, hovering changes nothing and a click paints the text dark gray.
    ''' </summary>
    Public Property Autoselect() As Boolean
        Get
            Return Me.myautoselect
        End Get
        Set(ByVal Value As Boolean)
            Me.myautoselect = Value
        End Set
    End Property

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' A transparent BackColor is only accepted once SupportsTransparentBackColor is set, so
        ' this call must come before the next line.
        Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        Me.BackColor = Color.Transparent
        'Add any initialization after the InitializeComponent() call
    End Sub

    Public ReadOnly Property Appointment() As Appointment_Classes.IAppointment
        Get
            Return MyAppointment
        End Get
    End Property

    Public Sub New(ByVal Appointment As IAppointment)
        ' Running the parameterless constructor first calls InitializeComponent, so mytext and
        ' TipDetails exist before they are used below.
        Me.New()
        Me.MyAppointment = Appointment
        MyAppointment.Bind(Me)
        MyIcon = New PictureBox
        With MyIcon
            ' The 16x16 box holds the picture of the appointment's type.
            .Size = New Size(16, 16)
            .Image = Appointment.AppointmentType.Picture
        End With
        Me.Controls.Add(MyIcon)
        mytext.Text = Appointment.Description
        mytext.ForeColor = LROptions.Options.TextColor

        ' The tooltip shows the description on its first line, then either "All day appointment"
        ' or "At: " followed by the formatted appointment time.
        If Appointment.AllDay Then
            TipDetails.SetToolTip(mytext, Appointment.Description & vbCrLf & "All day appointment")
        Else
            TipDetails.SetToolTip(mytext, Appointment.Description & vbCrLf & "At: " & TimeFormat(Appointment.AppointmentDate))
        End If
    End Sub

    Private Sub CalenderSubItem_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Protected Overrides Sub OnMouseEnter(ByVal e As System.EventArgs)
        If Me.myautoselect Then
            mytext.BackColor = LROptions.Options.HighlightColor
            mytext.ForeColor = LROptions.Options.HighlightTextColor
        End If
    End Sub
    Protected Overrides Sub OnMouseLeave(ByVal e As System.EventArgs)
        If Me.myautoselect Then
            ' Leaving restores the transparent background and the normal text color set in the
            ' constructor.
            mytext.BackColor = Color.Transparent
            mytext.ForeColor = LROptions.Options.TextColor
        End If
    End Sub

    Private Sub mytext_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles mytext.MouseEnter
        ' Forwarding the label's event means hovering over the text gives the same highlight as
        ' hovering over the control.
        OnMouseEnter(e)
    End Sub

    Private Sub mytext_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles mytext.MouseLeave
        OnMouseLeave(e)
    End Sub
    Protected Overrides Sub OnClick(ByVal e As System.EventArgs)
        If Not Me.myautoselect Then
            mytext.BackColor = Color.DarkGray
            mytext.ForeColor = Color.White
        End If
    End Sub
    Public Sub Unclick()
        ' Since the control's BackColor is set to Transparent at construction, this normally
        ' returns the label to a transparent background.
        mytext.BackColor = Me.BackColor
        mytext.ForeColor = Me.ForeColor
    End Sub
    Private Sub mytext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mytext.Click
        OnClick(e)
    End Sub
    ''' <summary>
    ''' Holds the appointment seen at double-click time, because PrepareToEdit is raised later by
    ''' the details form and carries no arguments.
    ''' </summary>
    Private tempapp As IAppointment
    Private Sub CalenderSubItem_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.DoubleClick
        Dim myappform As New Appointment_DetailsForm(MyAppointment)
        ' The handler is attached before ShowDetails, so a PrepareToEdit raised while the details
        ' are shown is caught.
        AddHandler myappform.PrepareToEdit, AddressOf PrepareToEdit
        tempapp = MyAppointment
        myappform.ShowDetails()
    End Sub

    Private Sub PrepareToEdit()
        Dim frm As New AddAppointment
        frm.EditDate(tempapp)
    End Sub

    Private Sub mytext_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles mytext.DoubleClick
        ' A double-click on the label runs the same code as a double-click on the control.
        Me.CalenderSubItem_DoubleClick(Me, e)
    End Sub
    Private Sub delete(ByVal a As IAppointment)
        MyAppointment = a
    End Sub
    Private Sub Killme(ByVal e As IAppointmentEventArgs)
        ' The reference is cleared before disposal, so Appointment returns Nothing afterwards.
        Me.MyAppointment = Nothing
        Me.Dispose()
    End Sub
End Class
