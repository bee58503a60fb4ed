' Shows one month as a six-by-seven grid of day cells, fills each day with its appointments from
' the appointment table passed to the constructor, and can crop a shared background image into
' every cell. CreateGrid builds the cells on first load. When the date changes it only resets and
' relabels those same cells, so their order in Controls stays in grid order. myControls maps a day
' number straight to its cell, which AddNewAppt and AddToGrid depend on. Cell clicks and sub-item
' actions come back through ItemAction and subItemAction to track the selection, open the
' add-appointment dialog or purge the working list.
Imports System.Drawing.Printing
Imports Life_Runner

Partial Public Class CalenderGrid

    Public Event CalenderItemChanged(ByVal c As CalenderItem)
#Region " References "
    Public Event ItemsLoaded()
    ''' <summary>
    ''' Slot 0 holds a placeholder cell added by CreateGrid, so the cell for day d of the shown
    ''' month sits at index d.
    ''' </summary>
    Private myControls As New CalenderItemCollection
    ''' <summary>
    ''' Working list of appointments for the month: AddRepeats adds to it, Purge rebuilds it without
    ''' disposed entries, and CreateGrid empties it.
    ''' </summary>
    Private myAppointments As Appointment_Classes.IAppointmentCollection
    ''' <summary>
    ''' Month being shown; only its year and month are read.
    ''' </summary>
    Private mydate As Date = Date.Today
    Private mySelectedSubItem As CalenderSubItem
    Private mySelectedItem As CalenderItem
    Private Gridsize As Size
    ''' <summary>
    ''' While true, OnPaint skips painting; BeginUpdate sets it and EndUpdate clears it.
    ''' </summary>
    Private Updating As Boolean = False
    Private MyImage As Image
    Private monthappts As Appointment_Classes.DateTimeCollection
    Private Appointments As Life_Runner.Plugin.IAppointmentHashTable
    Public ApplicationPath As String
    Private inminimode As Boolean = False
    Private usebimage As Boolean = True
    Public Property UseBackgroundImage() As Boolean
        Get
            Return usebimage
        End Get
        Set(ByVal Value As Boolean)
            ' Parsed as (usebimage = Value) = False, so the cells are repainted only when the
            ' setting changes, and the field is set first so PaintBitmap reads the new value.
            If usebimage = Value = False Then
                usebimage = Value
                PaintBitmap()
            Else
                usebimage = Value
            End If
        End Set
    End Property
    Public Property Background() As Image
        Get
            Return MyImage
        End Get
        Set(ByVal Value As Image)
            ' Setting this does not repaint; LoadBackground, Redraw or UseBackgroundImage does
            ' that.
            MyImage = Value
        End Set
    End Property
    Public ReadOnly Property SelectedSubItem() As CalenderSubItem
        Get
            Return mySelectedSubItem
        End Get
    End Property
#End Region
    ''' <summary>
    ''' The public way to build the grid: the table supplies each day's appointments in CreateGrid
    ''' and receives new ones from the add dialog.
    ''' </summary>
    Public Sub New(ByVal a As Life_Runner.Plugin.IAppointmentHashTable)
        Me.New()
        Appointments = a
    End Sub
    ''' <summary>
    ''' Printing defaults to landscape with margins of 50 hundredths of an inch on every side; Print
    ''' sets landscape again before each job.
    ''' </summary>
    Private Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        myAppointments = New Life_Runner.Appointment_Classes.IAppointmentCollection
        PrintCalender.DefaultPageSettings.Landscape = True
        With PrintCalender.DefaultPageSettings.Margins
            .Bottom = 50
            .Left = 50
            .Right = 50
            .Top = 50
        End With
    End Sub

#Region " I dont know why I made these. "
    Private Sub CalenderGrid_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Skipped in the designer, so only a running control builds and fills its cells.
        If DesignMode = False Then
            CreateGrid(True)
        End If
    End Sub

    Public Sub BeginUpdate()
        Updating = True
    End Sub

    Public Sub EndUpdate()
        Updating = False
    End Sub
#End Region
    Public Sub AddNewAppt(ByVal a As Appointment_Classes.IAppointment)
        ' Appointments outside the shown month are ignored; otherwise the day number indexes
        ' myControls directly, e.g. a date on the 14th goes to myControls(14).
        If a.AppointmentDate.Year = mydate.Year And a.AppointmentDate.Month = mydate.Month Then
            myControls(a.AppointmentDate.Day).AddAppointment(a)
        End If
    End Sub
    Private Sub AddToGrid()
        Dim a As Life_Runner.Appointment_Classes.IAppointment
        ' Only the day is used to pick the cell, so every entry is expected to fall in the shown
        ' month.
        For Each a In myAppointments
            myControls(a.AppointmentDate.Day).AddAppointment(a)
        Next
    End Sub
    Private Sub AddRepeats(ByVal a As Life_Runner.Appointment_Classes.Appointment)
        Try
            ' Whatever FindRepetitions returns for the shown date joins the working list; any
            ' error is shown in a message box rather than raised.
            Dim cal As Life_Runner.Appointment_Classes.IAppointmentCollection = a.FindRepetitions(mydate)
            For Each i As Life_Runner.Appointment_Classes.IAppointment In cal
                myAppointments.Add(i)
            Next
        Catch Myexc As Exception
            MsgBox(Myexc.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' With create True, 42 new cells are made, wired to the handlers and added to Controls. With
    ''' False, the existing cells are taken back in Controls order and reset, so the grid must have
    ''' been created once before. Walking row by row, cells before the weekday of the 1st stay blank
    ''' and unclickable. From that cell on, each cell is numbered, filled with that day's
    ''' appointments and added to myControls. For a month starting on a Wednesday,
    ''' FindFirstDayOfmonth gives 3, so cells 0 to 2 of the first row stay blank and cell 3 is day
    ''' 1.
    ''' </summary>
    Private Sub CreateGrid(ByVal create As Boolean)

        myControls.Clear()
        myAppointments.Clear()
        monthappts = New Appointment_Classes.DateTimeCollection
        ' Placeholder at index 0 so that day numbers line up with indexes.
        myControls.Add(New CalenderItem(Nothing))
        Dim count As Integer = 0
        Dim counter As Integer = 0
        Dim foundfirstday As Boolean = False
        Dim i As Integer = 1
        Dim monthended As Boolean = False
        Dim counter2 As Integer = 1
        Dim textcolor As Color
        textcolor = LROptions.Options.TextColor
        Dim IsClickable As Boolean = False
        counter = 0
        Do
            count = 0
            Do
                Dim helper As CalenderItem
                If create Then
                    helper = New CalenderItem(Nothing)
                    AddHandler helper.ItemAction, AddressOf ItemAction
                    AddHandler helper.SubItemAction, AddressOf subItemAction
                    helper.Location = New Point(Column(count), Row(counter))
                    helper.AutoScroll = True
                    ' The sixth row takes whatever height is left below it, so it ends at the
                    ' control's bottom edge.
                    If counter < 5 Then
                        helper.Size = New Size(ColumnWidth, RowHeight)
                    Else
                        helper.Width = ColumnWidth()
                        helper.Height = Me.Height - helper.Top
                    End If
                    helper.GridPosition = New Point(count, counter)
                Else
                    ' Reuses the cells in the order CreateGrid first added them, which is grid
                    ' order.
                    helper = Me.Controls(counter2 - 1)
                    helper.Reset()
                    counter2 += 1
                End If
                If Not foundfirstday Then
                    If count = FindFirstDayOfmonth() Then
                        foundfirstday = True
                        IsClickable = True
                    End If
                    ' Cells before the first day are cleared and made unclickable; the first-day
                    ' cell is cleared here too but gets its number just below.
                    helper.LblDay.Text = ""
                    helper.LblDay.BackColor = Color.Transparent
                    helper.IsClickable = False
                End If
                If foundfirstday Then
                    If monthended = False Then
                        helper.LblDay.Text = i.ToString
                        Dim a As Appointment_Classes.IAppointment
                        ' Each day's appointments come from the table for that exact date, not
                        ' from myAppointments.
                        For Each a In Appointments.DayIAC(mydate.Year, mydate.Month, i)
                            helper.AddAppointment(a)
                        Next
                    Else
                        helper.LblDay.Text = ""
                    End If
                    helper.LblDay.ForeColor = textcolor
                    helper.LblDay.BackColor = Color.Transparent
                    helper.IsClickable = IsClickable
                    ' Cells after the month's end are added too, so myControls holds more than the
                    ' days; only indexes 1 up to the day count are real days.
                    myControls.Add(helper)
                    i += 1
                End If
                ' Runs after day i is placed and i advanced: in a 30-day month, placing day 30
                ' makes i 31, so 31 - 1 >= 30 ends the month. Later cells get blank labels in
                ' transparent text and cannot be clicked.
                If i - 1 >= Date.DaysInMonth(mydate.Year, mydate.Month) Then
                    monthended = True
                    i = 1
                    textcolor = Color.Transparent
                    IsClickable = False
                End If
                If create = True Then
                    Controls.Add(helper)
                End If
                count += 1
            Loop Until count > 6
            counter += 1
        Loop Until counter > 5
        ' Places the working list's appointments on top of those already loaded from the table.
        AddToGrid()
        Me.Validate()
        Me.Show()
    End Sub
    Public Sub PurgeList()
        myAppointments = Purge()
    End Sub
    ''' <summary>
    ''' Builds a new list without null or disposed appointments instead of removing them from the
    ''' list being enumerated.
    ''' </summary>
    Private Function Purge() As Appointment_Classes.IAppointmentCollection
        'This needs to be called after a delete
        Dim purged As New Appointment_Classes.IAppointmentCollection
        Dim a As Appointment_Classes.IAppointment
        For Each a In myAppointments
            If Not (a Is Nothing OrElse a.IsDisposed) Then
                purged.Add(a)
            End If
        Next
        Return purged
    End Function
    ''' <summary>
    ''' Moves and resizes every child of Controls in order, seven per row, from the current control
    ''' size, then repaints the background if one is set. Unlike CreateGrid, this gives the last row
    ''' the same height as the others.
    ''' </summary>
    Public Sub Redraw()
        'Internal function for recalculating and redrawing all calenderitems
        Me.Validate()
        BeginUpdate()
        Me.Visible = False
        Dim helper As CalenderItem
        Dim count As Integer = 0
        Dim index As Integer
        Dim counter As Integer = 0
        For index = 0 To Me.Controls.Count - 1
            helper = Me.Controls(index)
            helper.Location = New Point(Column(count), Row(counter))
            helper.Size = New Size(ColumnWidth, RowHeight)
            count += 1
            If count > 6 Then count = 0 : counter += 1
        Next
        If MyImage Is Nothing = False Then
            PaintBitmap()
        End If
        EndUpdate()
        Me.Visible = True
        Me.Invalidate(True)
    End Sub
    Public Sub FullRedraw()
        'Not to be called.
        'function is a workaround for a draw displaying mixed up items.
        CreateGrid(False)
        Me.Invalidate(True)
    End Sub
    ''' <summary>
    ''' If loading the configured path fails, the previous image stays; the cells are repainted
    ''' either way.
    ''' </summary>
    Public Sub LoadBackground()
        Try
            MyImage = Bitmap.FromFile(LROptions.Options.BackgroundImagePath)
        Catch
        End Try
        PaintBitmap()
    End Sub


    Public Sub LoadBackground(ByVal image As Drawing.Image)
        MyImage = image
        PaintBitmap()
    End Sub
    ''' <summary>
    ''' Each cell gets its own bitmap, cropped from the background image scaled to the grid, at
    ''' the cell's own position and size. The control is hidden while every cell is changed.
    ''' </summary>
    Private Sub PaintBitmap()
        BeginUpdate()
        Visible = False
        ' Scaling the image to the control's size lets each cell's Location and Size serve
        ' directly as the source rectangle below; with no image the source is a blank bitmap of
        ' that size.
        Dim mybitmap As Bitmap = If(MyImage Is Nothing, New Bitmap(Me.Size.Width, Size.Height), New Bitmap(MyImage, Me.Size))
        Dim item As CalenderItem
        For Each item In Me.Controls
            If UseBackgroundImage Then
                Dim i As New Bitmap(item.Width, item.Height)
                Dim gr As Graphics = Graphics.FromImage(i)
                gr.DrawImage(mybitmap, New Rectangle(0, 0, item.Width, item.Height), New Rectangle(item.Location, item.Size), GraphicsUnit.Pixel)
                item.BackgroundImage = i
                gr.Dispose()
            Else
                item.BackgroundImage = Nothing
                ' With the setting off, cells get the configured plain colour instead of a cropped
                ' image.
                item.BackColor = LROptions.Options.BackgroundColor
            End If
        Next
        EndUpdate()
        GC.Collect()
        Visible = True
    End Sub
    Private Function FindFirstDayOfmonth() As Integer
        Dim datea As New Date(mydate.Year, mydate.Month, 1)
        ' Weekday counts Sunday as 1, so subtracting 1 gives the zero-based column of the 1st,
        ' with Sunday in column 0.
        Dim i As Integer = (DateAndTime.Weekday(datea, FirstDayOfWeek.Sunday) - 1)
        Return i
    End Function
    Private Function ColumnWidth() As Integer
        ' The division gives a Double that is rounded to the nearest pixel on return, e.g. a width
        ' of 700 gives 100; Column multiplies this by the index.
        Return (Me.Width / 7)
    End Function
    Private Function Column(ByVal index As Integer) As Integer
        Return ColumnWidth() * index
    End Function
    Private Function RowHeight() As Integer
        ' Rounded the same way over six rows; Row multiplies this by the index.
        Return (Me.Height / 6)
    End Function
    Private Function Row(ByVal index) As Integer
        Return (RowHeight() * index)
    End Function
    ''' <summary>
    ''' Selecting a cell first clears the previous cell's highlight, so at most one day shows as
    ''' selected.
    ''' </summary>
    Private Sub ItemAction(ByVal e As CalenderItemEventArgs)

        Select Case e.State
            Case CalenderItemState.Selected
                If mySelectedItem Is Nothing = False Then
                    mySelectedItem.Unclick()
                End If
                mySelectedItem = e.Target

            Case CalenderItemState.Add
                Dim a As New AddAppointment()
                ' The day is read back from the cell's label, since only clickable cells, which
                ' carry a day number, raise Add. Whatever the dialog returns goes into the
                ' appointment table.
                Appointments.Add(a.ShowDate(New Date(mydate.Year, mydate.Month, CInt(e.Target.LblDay.Text))))
        End Select
    End Sub
    ''' <summary>
    ''' Reuses the existing cells, so the grid must already have been built by Load.
    ''' </summary>
    Public Sub ChangeDate(ByVal newdate As Date)

        mydate = newdate
        CreateGrid(False)
    End Sub

    Private Sub subItemAction(ByVal e As CalenderSubItemEventArgs)

        ' Delete and RemoveMyAppointment do nothing here; Move rebuilds the working list without
        ' disposed appointments.
        Select Case e.State
            Case CalenderSubItemState.Highlight
                mySelectedSubItem = e.Target
            Case CalenderSubItemState.Delete
            Case CalenderSubItemState.Move
                myAppointments = Purge()
            Case CalenderSubItemState.RemoveMyAppointment
        End Select
    End Sub
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' Painting is skipped between BeginUpdate and EndUpdate.
        If Updating = False Then MyBase.OnPaint(e)
    End Sub
    Public Sub Print()
        PrintCalender.DefaultPageSettings.Landscape = True
        PDialogue.Document = PrintCalender
        ' The dialog's printer choices are applied, and the job printed, only when the user
        ' confirms.
        If PDialogue.ShowDialog() = DialogResult.OK Then
            PrintCalender.PrinterSettings = PDialogue.PrinterSettings
            PrintCalender.Print()
        End If
    End Sub
    Public Sub PrintPreview()
        PreviewCalender.ShowDialog()
    End Sub
End Class

''' <summary>
''' Typed list of day cells, used by CalenderGrid to map day numbers to cells.
''' </summary>
Public Class CalenderItemCollection
    Inherits System.Collections.CollectionBase

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub Add(ByRef c As CalenderItem)
        MyBase.List.Add(c)
    End Sub
    Public Sub Remove(ByRef value As CalenderItem)
        MyBase.List.Remove(value)
    End Sub

    Default Public ReadOnly Property Item(ByVal index As Integer) As CalenderItem
        Get
            Return CType(MyBase.List.Item(index), CalenderItem)
        End Get
    End Property

End Class
