' A single day cell of the calendar grid, made of a day label with one stacked sub-item per
' appointment below it. When the cell is clickable, a click raises ItemAction as Selected and a
' double-click raises it as Add. Each sub-item's action is forwarded as SubItemAction, after
' deleted or moved ones are dropped from SubItems. Reset lets the grid reuse the cell for another
' month by disposing its sub-items and keeping only the label.
Imports Life_Runner

Partial Public Class CalenderItem

    Public Event SubItemAction(ByVal e As CalenderSubItemEventArgs)
    Public Event ItemAction(ByVal e As CalenderItemEventArgs)

    Private MyAppointments As Appointment_Classes.IAppointmentCollection
    Private IconList As System.Windows.Forms.ImageList
    ''' <summary>
    ''' Copied into each new sub-item by AddAppointment, so changing it later does not affect
    ''' existing ones.
    ''' </summary>
    Public meAutoSelect As Boolean = True

    Public ReadOnly Property TextLabel() As Label
        Get
            Return LblDay
        End Get
    End Property

    Private mygridposition As Point
    Private mysubitems As New CalenderSubItemCollection
    ''' <summary>
    ''' When false, clicks and double-clicks raise no ItemAction; the grid sets this for each cell.
    ''' </summary>
    Private myclickable As Boolean = True
    Private ReDraw As Boolean = True
#Region " Property "
    Public Property IsClickable() As Boolean
        Get
            Return myclickable
        End Get
        Set(ByVal Value As Boolean)
            myclickable = Value
        End Set
    End Property
    Public ReadOnly Property SubItems() As CalenderSubItemCollection
        Get
            Return mysubitems
        End Get
    End Property
    Public Property GridPosition() As Point
        Get
            Return mygridposition
        End Get
        Set(ByVal Value As Point)
            mygridposition = Value
        End Set
    End Property
    Public Property AutoSelect() As Boolean
        Get
            Return meAutoSelect
        End Get
        Set(ByVal Value As Boolean)
            meAutoSelect = Value
        End Set
    End Property
#End Region
    Public Sub New(ByVal imagelist As ImageList, ByVal appointments As Life_Runner.Appointment_Classes.IAppointmentCollection)
        Me.New(appointments)
        IconList = imagelist
    End Sub
    Public Sub New(ByVal Appointments As Life_Runner.Appointment_Classes.IAppointmentCollection)
        Me.New()
        MyAppointments = Appointments
    End Sub
    Public Sub Reset()
        ' Clearing Controls also removes LblDay, so it is added back to keep the day label as
        ' the first child. The old sub items are disposed first, last first, since each leaves
        ' Controls as it goes.
        For i As Integer = Controls.Count - 1 To 0 Step -1
            If Controls(i) IsNot LblDay Then Controls(i).Dispose()
        Next
        Controls.Clear()
        mysubitems.Clear()
        Controls.Add(LblDay)
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call

        LblDay.ForeColor = LROptions.Options.TextColor
        Me.ForeColor = LROptions.Options.TextColor
    End Sub 'New

    Public Sub BeginUpdate()
        ReDraw = False

    End Sub
    Public Sub EndUpdate()
        ReDraw = True
    End Sub

    ''' <summary>
    ''' The sub-item goes into Controls, stacked below the last child, and into SubItems so DoAction
    ''' can later remove it.
    ''' </summary>
    Public Sub AddAppointment(ByVal a As Life_Runner.Appointment_Classes.IAppointment)
        Dim subitem As New CalenderSubItem(a)
        AddHandler subitem.Action, AddressOf DoAction
        subitem.Autoselect = AutoSelect
        AddCalenderSubItem(subitem)
        mysubitems.Add(subitem)
    End Sub

    Private Sub CalenderItem_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.MouseEnter
    End Sub
    Private Sub DoAction(ByVal e As CalenderSubItemEventArgs)
        ' Only SubItems is changed here; the grid reacts to Move by purging its own working list.
        If (e.State = CalenderSubItemState.Delete Or e.State = CalenderSubItemState.Move) Then
            mysubitems.Remove(e.Target)
        End If
        RaiseEvent SubItemAction(e)
    End Sub

    ''' <summary>
    ''' Draws only the top and left borders, so neighbouring cells together form the grid lines;
    ''' base painting is not called.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim pen As New Pen(LROptions.Options.BorderColor)
        e.Graphics.DrawLine(pen, 0, 0, Width, 0)
        e.Graphics.DrawLine(pen, 0, 0, 0, Height)
        pen.Dispose()
    End Sub
    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        Dim c As Control
        ' Every child, the day label included, is kept 6 pixels narrower than the cell.
        For Each c In Controls
            c.Width = Width - 6
        Next
    End Sub
    Private Sub LblDay_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LblDay.Click
        If myclickable = True Then

            LblDay.BackColor = LROptions.Options.HighlightColor

            RaiseEvent ItemAction(New CalenderItemEventArgs(Me, CalenderItemState.Selected))
        End If
    End Sub
    Public Sub Unclick()
        LblDay.BackColor = Color.Transparent
        LblDay.ForeColor = LROptions.Options.TextColor
    End Sub
    ''' <summary>
    ''' Clicking anywhere in the cell acts like clicking its label.
    ''' </summary>
    Protected Overrides Sub OnClick(ByVal e As System.EventArgs)
        LblDay_Click(Me, e)
    End Sub
    Private Sub CalenderItem_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.DoubleClick
        If myclickable Then

            RaiseEvent ItemAction(New CalenderItemEventArgs(Me, CalenderItemState.Add))
        End If
    End Sub
    Private Sub LblDay_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LblDay.DoubleClick
        CalenderItem_DoubleClick(Me, e)
    End Sub
    ''' <summary>
    ''' Each new sub-item sits 5 pixels below the bottom of the last child, e.g. a label at Y 0 and
    ''' 16 high puts the first sub-item at Y 21. With no children, a temporary control at the origin
    ''' is used as the last one.
    ''' </summary>
    Public Sub AddCalenderSubItem(ByVal subitem As CalenderSubItem)
        Dim last As Control
        If Controls.Count > 0 Then
            last = Controls(Controls.Count - 1)
        Else
            last = New Control()
            last.Location() = New Point(0, 0)
        End If
        Controls.Add(subitem)
        subitem.Location = New Point(1, last.Location.Y + last.Height + 5)
        subitem.Width = Me.Width - 7
        subitem.BackColor = Color.Transparent
        subitem.mytext.BackColor = Color.Transparent
        ' Repaints at once so the new entry shows.
        Refresh()

    End Sub

End Class
