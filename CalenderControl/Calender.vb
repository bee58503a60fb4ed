' A month-view calendar control that lays out a 7-column by 6-row grid of day cells and places a
' small control for each appointment inside its day's cell. CreateGrid rebuilds the 42 cells for
' the month in mydate and pulls each day's appointments from AppointmentLinker. movesubs and
' recalcHeight then size and stack those controls inside their cells. OnPaint draws the grid lines
' and reads the same cell list for the day numbers, while the redrawing flag keeps it from reading
' cells during a rebuild. Mouse handlers map pixel positions to cells: a double-click adds an
' appointment for that day, and a right-click lists the day's appointments.
Imports Life_Runner
Imports Life_Runner.Appointment_Classes
Imports Skinning

Public Class newgrid

    ''' <summary>
    ''' Turns on repaint-on-resize and double buffering so the grid redraws whole on each size
    ''' change without flicker, then builds the cells unless in the designer.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        SetStyle(ControlStyles.ResizeRedraw, True)
        SetStyle(ControlStyles.DoubleBuffer, True)
        'Add any initialization after the InitializeComponent() call
        If MyBase.DesignMode = False Then CreateGrid()
    End Sub

    Dim mydate As Date = Date.Today
    ''' <summary>
    ''' Holds the 42 cells in row-major order; OnPaint depends on that order.
    ''' </summary>
    Dim items As New CalendarItemCollection
    Dim mysubs As New CalenderSubItemCollection

    ''' <summary>
    ''' One day cell: Number is the day as text, or empty outside the month; gridposition is
    ''' (column, row); subs holds the appointment controls shown in it.
    ''' </summary>
    Public Class CalendarItem
        Public Number As String
        Public gridposition As System.Drawing.Point
        Public subs As New CalenderSubItemCollection

    End Class
    Public Class CalendarItemCollection
        Inherits CollectionBase

        Public Sub Add(ByRef c As CalendarItem)
            MyBase.List.Add(c)
        End Sub
        Public Sub Remove(ByRef value As CalendarItem)
            MyBase.List.Remove(value)
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Integer) As CalendarItem
            Get
                Return CType(MyBase.List(index), CalendarItem)

            End Get
        End Property

    End Class
    Dim redrawing As Boolean = False
    Dim iscreated As Boolean = False
    ''' <summary>
    ''' Weekday counts Sunday as 1, so subtracting 1 gives the 0-based column of the month's first
    ''' day, e.g. a Wednesday start gives 4 - 1 = 3.
    ''' </summary>
    Private Function FindFirstDayOfmonth(ByVal mydate As Date) As Integer
        Dim newdate As New Date(mydate.Year, mydate.Month, 1)

        Dim myday As Integer = Weekday(newdate, FirstDayOfWeek.Sunday) - 1
        Return myday
    End Function

    ''' <summary>
    ''' The division is floating-point and rounded to Integer, so a 705-pixel width gives 100.71,
    ''' then 101; RowHeight works the same over 6 rows.
    ''' </summary>
    Private Function ColumnWidth() As Integer
        Return Me.Width / 7

    End Function

    Private Function Column(ByVal index As Integer) As Integer
        Return ColumnWidth() * index
    End Function

    Private Function RowHeight() As Integer
        Return Me.Height / 6
    End Function

    Private Function Row(ByVal index) As Integer
        Return RowHeight() * index
    End Function

    Public Class Cell

        Public Appt As IAppointment
        Public GridPosition As System.Drawing.Point
        Public area As System.Drawing.Rectangle

    End Class

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)

        Dim myfont As New Font("Arial", 12, FontStyle.Regular, GraphicsUnit.Pixel)
        Dim g As Graphics
        g = e.Graphics
        MyBase.OnPaint(e)

        Dim lineindex As Integer
        Dim mypen As New System.Drawing.Pen(LROptions.Options.BorderColor)
        lineindex = 0
        For lineindex = 0 To 7
            g.DrawLine(mypen, Me.Column(lineindex), 0, Me.Column(lineindex), Me.Height)
        Next
        For lineindex = 0 To 6
            g.DrawLine(mypen, 0, Me.Row(lineindex), Me.Width, Me.Row(lineindex))
        Next
        g.DrawLine(mypen, 0, Height - 2, Width, Height - 2)

        If redrawing = False And MyBase.DesignMode = False Then
            Dim col As Integer = 0
            Dim day As Integer = 0
            Dim mybrush As New SolidBrush(LROptions.Options.TextColor)

            Dim counter As Integer = 0
            day = 0
            ' Walks rows and columns in the order CreateGrid filled items, so day runs 0 to 41 and
            ' picks the matching cell.
            For counter = 0 To 5
                For col = 0 To 6
                    g.DrawString(items.Item(day).Number, myfont, mybrush, Column(col) + 3, Row(counter) + 3)
                    day += 1
                Next
            Next
            mybrush.Dispose()


        End If
        myfont.Dispose()
        mypen.Dispose()
    End Sub

    Public Sub ChangeDate(ByVal newdate As Date)
        mydate = newdate
        CreateGrid(True)
    End Sub

    Private Sub CreateGrid(Optional ByVal create As Boolean = True)
        Me.Hide()
        items.Clear()
        ' Disposes from last to first, since disposing a child removes it from Controls and would
        ' shift the remaining indexes in a forward loop.
        For i As Integer = Controls.Count - 1 To 0 Step -1
            Controls(i).Dispose()
        Next
        Me.Controls.Clear()
        redrawing = True
        Dim c As CalendarItem
        Dim col As Integer = 0
        Dim firstdaycol As Integer = 0

        firstdaycol = FindFirstDayOfmonth(mydate)
        Dim daynumber As Integer = 1
        Dim monthended As Boolean = False

        Dim foundfirstday As Boolean = False
        Dim counter As Integer = 0
        ' Cells before firstdaycol stay blank, numbering runs to the month's last day, then cells
        ' are blank again. Example: a 30-day month starting at column 3 leaves cells 0-2 blank,
        ' gives cell 3 day 1 and cell 32 day 30, and leaves cells 33-41 blank.
        For counter = 0 To 5
            For col = 0 To 6

                c = New CalendarItem
                c.gridposition = New System.Drawing.Point(col, counter)
                items.Add(c)

                If foundfirstday = False Then
                    If col = firstdaycol Then
                        foundfirstday = True
                    End If
                    c.Number = ""
                End If

                If foundfirstday = True Then
                    If monthended = False Then
                        c.Number = daynumber

                        'find appointment for this day that needs to be shown in the calendar
                        Dim i As IAppointment
                        For Each i In AppointmentLinker.Appointments.DayIAC(mydate.Year, mydate.Month, daynumber)

                            ' Passes False so the controls are only added here; movesubs lays out
                            ' all cells once after the loop.
                            Add(i, False)

                        Next

                    Else
                        c.Number = ""
                    End If
                    daynumber += 1
                End If

                ' daynumber has already moved past the day just numbered, so this fires right
                ' after the month's last day.
                If (daynumber - 1) >= DateTime.DaysInMonth(mydate.Year, mydate.Month) Then
                    monthended = True
                    daynumber = 1


                End If
            Next


        Next
        movesubs()

        redrawing = False
        iscreated = True
        Me.Show()

    End Sub

    ''' <summary>
    ''' Only appointments in the displayed year and month get a control, placed in the cell whose
    ''' number equals the day; blank cells give Val("") = 0, which matches no day.
    ''' </summary>
    Public Sub Add(ByVal I As IAppointment, ByVal recalc As Boolean)

        Dim cal As CalendarItem
        If I.AppointmentDate.Year = mydate.Year And I.AppointmentDate.Month = mydate.Month Then
            For Each cal In items
                If Val(cal.Number) = I.AppointmentDate.Day Then
                    Dim sub1 As New CalenderSubItem(I)

                    cal.subs.Add(sub1)
                    If recalc Then recalcHeight(cal)
                    MyBase.Controls.Add(sub1)
                End If
            Next
        End If
    End Sub
    Public Sub RedrawSubs()
        If LRConfig.Config.ApplicationState = LRConfig.Config.AppState.Running And Me.Created Then
            Dim cal As CalendarItem

            For Each cal In items
                recalcHeight(cal)
            Next
        End If
    End Sub
    Private Sub recalcHeight(ByVal c As CalendarItem)
        If c.subs.Count <= 0 Then Exit Sub

        Dim counter As Integer

        Dim startheight As Integer = 16
        Dim subitem As CalenderSubItem
        'this will recalculate the sub heights for each object in the grid
        Dim Num As Integer = c.subs.Count

        ' The loop runs at least once and removes Num per pass, so each item gets at most 15
        ' pixels and shrinks until the stack fits below the 17-pixel day-number strip. Example:
        ' RowHeight 100 with 8 items goes 128, 120 … 80, so 10 pixels each.
        Dim totalheight As Integer = startheight * Num
        Do
            totalheight = totalheight - Num
        Loop While totalheight > RowHeight() - 17
        c.subs.SetHeight(totalheight / Num)

        For counter = 0 To (c.subs.Count - 1)
            subitem = c.subs.Item(counter)
            subitem.Width = ColumnWidth() - 1

            ' Items stack down from 17 pixels below the cell top, one item height apart, 1 pixel
            ' inside the left grid line.
            subitem.Location = New Point(Column(c.gridposition.X) + 1, Row(c.gridposition.Y) + 17 + (subitem.Height * counter))
            Try
                ' Copies the part of the grid's background image under the item, taking the item's
                ' location as pixel coordinates in the image, and disposes the previous copy. Any
                ' failure is swallowed and the item keeps its old background.
                If drawBackimage = True AndAlso Me.BackgroundImage IsNot Nothing Then
                    Dim img As Bitmap
                    Dim g As Graphics
                    img = New Bitmap(subitem.Width, subitem.Height)
                    g = Graphics.FromImage(img)
                    g.DrawImage(Me.BackgroundImage, 0, 0, New Rectangle(subitem.Location.X, subitem.Location.Y, subitem.Width, subitem.Height), GraphicsUnit.Pixel)

                    If subitem.BackgroundImage IsNot Nothing Then subitem.BackgroundImage.Dispose()
                    subitem.BackgroundImage = img
                    g.Dispose()
                End If
            Catch

            End Try
        Next


    End Sub

    Private Sub movesubs()
        Me.Hide()
        Dim cal As CalendarItem

        For Each cal In items
            If cal.subs.Count > 0 Then
                recalcHeight(cal)
            End If
        Next
        Me.Show()
    End Sub

    Private Sub newgrid_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove

    End Sub
    ''' <summary>
    ''' Set by the options dialog; when False, recalcHeight leaves item backgrounds untouched.
    ''' </summary>
    Friend drawBackimage As Boolean = True

    Dim HighLightSub As CalenderSubItem = Nothing
    ''' <summary>
    ''' Reads the color on every background paint, so a changed option shows on the next repaint.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal pevent As System.Windows.Forms.PaintEventArgs)
        MyBase.BackColor = LROptions.Options.BackgroundColor
        MyBase.OnPaintBackground(pevent)
    End Sub

    ''' <summary>
    ''' Pixel position from the last MouseUp; DoubleClick turns it into a cell, so it relies on
    ''' MouseUp having run for the preceding click.
    ''' </summary>
    Private clickpoint As Point


    Private Sub newgrid_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.DoubleClick
        ' Integer division by cell size maps pixels to (column, row), e.g. (250, 130) with 100 by
        ' 60 cells gives (2, 2).
        clickpoint = New Point(clickpoint.X \ ColumnWidth, clickpoint.Y \ RowHeight)

        For Each c As CalendarItem In items
            If c.gridposition.Equals(clickpoint) AndAlso c.Number <> "" Then
                Dim addform As New AddAppointment
                Dim newdate As Date

                newdate = New Date(mydate.Year, mydate.Month, CInt(c.Number))
                Dim app As Appointment
                app = addform.ShowDate(newdate)
                If app IsNot Nothing Then AppointmentLinker.Appointments.Add(app)
            End If
        Next

    End Sub
    Private Sub newgrid_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp
        Me.clickpoint = New System.Drawing.Point(e.X, e.Y)
        ' Lists the clicked cell's appointments under a header of month number and day; each entry
        ' keeps its appointment in Tag for showdetailsfromcontextmenu.
        If e.Button = MouseButtons.Right Then
            Me.clickpoint = New Point(clickpoint.X \ ColumnWidth, clickpoint.Y \ RowHeight)

            For Each c As CalendarItem In items
                If c.gridposition.Equals(clickpoint) AndAlso c.Number <> "" Then
                    If c.subs.Count > 0 Then
                        'show a contextmenu with all the appointments
                        Dim mycont As New SkinnedContextMenu
                        mycont.AddSkinnedMenuItem(New SkinnedMenuItem("Events for " + mydate.Month.ToString + " " + c.Number))
                        mycont.AddSkinnedMenuItem(New SkinnedMenuItem("-"))
                        Dim subitem As CalenderSubItem
                        For Each subitem In c.subs
                            Dim newapp As IAppointment = subitem.Appointment
                            Dim curitem As New SkinnedMenuItem(newapp.Description)
                            curitem.IconImage = newapp.AppointmentType.Picture
                            curitem.Tag = newapp
                            AddHandler curitem.Click, AddressOf showdetailsfromcontextmenu
                            mycont.AddSkinnedMenuItem(curitem)

                        Next
                        mycont.Show()

                    End If
                End If
            Next
        End If
    End Sub
    Private Sub showdetailsfromcontextmenu(ByVal sender As Object, ByVal e As EventArgs)
        Dim det As New Appointment_DetailsForm(CType(CType(sender, Skinning.SkinnedMenuItem).Tag, IAppointment))
        det.ShowDialog()
    End Sub
End Class
Public Enum CalenderItemState
    Selected
    Add
End Enum
Public Enum CalenderSubItemState
    Highlight
    UnHighlight
    Delete
    Move
    RemoveMyAppointment
End Enum
