' Adds Print Preview, Print Setup and Print entries to the host's File menu and prints a landscape
' one-page month calendar with each day's appointments. The preview and print handlers bind
' dialogs to the shared PrintCalender document. Its PrintPage handler rebuilds a 42-cell grid with
' CreateGrid from the month held in the global module. It then draws the title, the weekday
' header, an optional background image and every cell with its appointments. The setup item and
' SetOptions open setdate, which changes the month and the background and icon flags that the next
' print reads.
Imports Life_Runner.Plugin
Imports Life_Runner
Imports System.Drawing
Imports Life_Runner.Appointment_Classes
Imports Skinning

<LRPluginAttribute("Print Calender","Print a monthly calendar with your events","Valvador Design")> _
Public Class LRPlugin
	Implements IExtension
	Private WithEvents mnuPrint As SkinnedMenuItem
	Private WithEvents mnuPreview As SkinnedMenuItem
	Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
	Friend WithEvents PrintCalender As System.Drawing.Printing.PrintDocument
	''' <summary>
	''' Empty until the first page prints; CreateGrid clears and refills it for every page, so it
	''' matches the month in the global module at print time.
	''' </summary>
	Dim items As New CalendarItemCollection
	Private components As System.ComponentModel.IContainer

	Sub New()
		InitializeComponent()
		' Margins are in hundredths of an inch, and PrintPage reserves a further 50 units at the
		' top of the margin area for the title and weekday names.
		PrintCalender.DefaultPageSettings.Landscape = True
		With PrintCalender.DefaultPageSettings.Margins
			.Bottom = 50
			.Left = 10
			.Right = 10
			.Top = 50
		End With
		mnuPrint = New SkinnedMenuItem("Print")
		mnuPreview = New SkinnedMenuItem("Print Preview")
		mnusetup = New SkinnedMenuItem("Print Setup")
	End Sub

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(LRPlugin))
		Me.PrintCalender = New System.Drawing.Printing.PrintDocument
		Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog
		'
		'PrintPreviewDialog1
		'
		Me.PrintPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
		Me.PrintPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
		Me.PrintPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
		Me.PrintPreviewDialog1.Document = Me.PrintCalender
		Me.PrintPreviewDialog1.Enabled = True
		Me.PrintPreviewDialog1.Icon = CType(resources.GetObject("PrintPreviewDialog1.Icon"), System.Drawing.Icon)
		Me.PrintPreviewDialog1.Location = New System.Drawing.Point(139, 23)
		Me.PrintPreviewDialog1.MaximumSize = New System.Drawing.Size(0, 0)
		Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
		Me.PrintPreviewDialog1.Opacity = 1
		Me.PrintPreviewDialog1.TransparencyKey = System.Drawing.Color.Empty
		Me.PrintPreviewDialog1.Visible = False

	End Sub

	Private Sub PrintPreviewControl1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

	End Sub
	''' <summary>
	''' A new preview dialog is built each time around the shared document, and an exception thrown
	''' from ShowDialog, such as one from page drawing, is shown in a message box.
	''' </summary>
	Public Sub ShowPreview(ByVal sender As Object, ByVal pe As System.EventArgs) Handles mnuPreview.Click
		Dim preview As New PrintPreviewDialog
		preview.Document = PrintCalender
		' Under Mono the document keeps the controller of its last use unless it is given anew.
		PrintCalender.PrintController = New System.Drawing.Printing.StandardPrintController
		Try
			preview.ShowDialog()
		Catch ex As Exception
			MsgBox(ex.ToString)
		End Try

	End Sub
	Public Sub PrintIt(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPrint.Click
		Dim print As New PrintDialog
		print.Document = PrintCalender

		' Printing happens only on OK, using the printer settings the dialog applied to the shared
		' document.
		If print.ShowDialog = DialogResult.OK Then
			PrintCalender.PrintController = New System.Drawing.Printing.StandardPrintController
			PrintCalender.Print()
		End If

	End Sub
	Public Sub Initialize(ByVal params As Life_Runner.Plugin.CCParams) Implements Life_Runner.Plugin.IExtension.Initialize
		' Each item is inserted at position 0, so the last insert ends up first: Print Preview,
		' Print Setup, Print, then the separator above the host's own items.
		params.BaseForm.FileMenu.InsertSkinnedMenuitem(0, mnuline)
		params.BaseForm.FileMenu.InsertSkinnedMenuitem(0, mnuPrint)
		params.BaseForm.FileMenu.InsertSkinnedMenuitem(0, Me.mnusetup)
		params.BaseForm.FileMenu.InsertSkinnedMenuitem(0, mnuPreview)

	End Sub
	Public Sub SetOptions() Implements Life_Runner.Plugin.IExtension.SetOptions
		Dim pagesetup As New setdate
		pagesetup.ShowDialog()
	End Sub

	Private Sub PrintCalender_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintCalender.PrintPage
		Trace.WriteLine("Print Called")
		' Rebuilding here picks up a month chosen in setdate since the last print.
		CreateGrid(True)
		PrintCalender.DefaultPageSettings.Landscape = True
		Dim w As Integer = e.MarginBounds.Width
		' With a 1100 by 850 landscape page and these margins, MarginBounds is 1080 by 750 and h
		' is 700, so RowHeight is 117 and ColumnWidth 154 after Integer assignment rounds the
		' Double quotients.
		Dim h As Integer = e.MarginBounds.Height - 50
		Trace.WriteLine(h.ToString & " - " & w.ToString)
		Dim RowHeight As Integer = h / 6
		Dim ColumnWidth As Integer = w / 7

		Dim row As Object = 0
		Dim col As Object = 0
		Dim g As Graphics = e.Graphics
		Dim cellindex As Integer = 0
		Dim sizeT As SizeF = g.MeasureString(MonthName([global].displaydate.Month, False) & " " & [global].displaydate.Year, New Font("Arial", 20, FontStyle.Regular, GraphicsUnit.Point))
		g.DrawString(MonthName([global].displaydate.Month, False) & " " & [global].displaydate.Year, New Font("Arial", 20, FontStyle.Regular, GraphicsUnit.Point), Brushes.Black, e.MarginBounds.Left + (e.MarginBounds.Right - sizeT.Width) / 2, e.MarginBounds.Top)
		For col = 0 To 6
			' Sunday as first day maps col 0 to Sunday, the same order as the offset from
			' FindFirstDayOfmonth; names sit 18 units above the grid.
			g.DrawString(WeekdayName(col + 1, False, FirstDayOfWeek.Sunday), New Font("Arial", 12), New SolidBrush(LROptions.Options.TextColor), ((col * ColumnWidth) + 10), e.MarginBounds.Top + 50 - 18)

		Next

		If [global].PrintBack = True Then
			' Drawn before the cells so borders, numbers and appointments land on top; Using
			' disposes the image after each page.
			Using back As Image = System.Drawing.Image.FromFile(LROptions.Options.BackgroundImagePath)
				g.DrawImage(back, e.MarginBounds.Left, e.MarginBounds.Top + 50, w, h)
			End Using
		End If
		' The counter cellindex walks the 42 items built by CreateGrid in the same row-by-row order.
		For row = 0 To 5
			For col = 0 To 6
				Dim x1 As Integer = e.MarginBounds.Left + (col * ColumnWidth)
				Dim y1 As Integer = e.MarginBounds.Top + 50 + (row * RowHeight)
				Dim rc As Rectangle = New Rectangle(x1, y1, ColumnWidth, RowHeight)
				g.DrawRectangle(New Pen(LROptions.Options.BorderColor, 1), rc)
				g.DrawString(items.Item(cellindex).Number, New Font("Arial", 10, GraphicsUnit.Point), New SolidBrush(LROptions.Options.TextColor), x1 + 5, y1 + 5)
				x1 += 5
				y1 += 20
				' Blank cells get only a border; Val turns the day text back into the day passed
				' to DayIAC.
				If items.Item(cellindex).Number <> "" Then
					Dim dayevents As IAppointmentCollection = AppointmentLinker.Appointments.DayIAC([global].displaydate.Year, [global].displaydate.Month, Val(items.Item(cellindex).Number))
					' The text area is what remains of the cell after the 5 and 20 unit offsets
					' just added.
					Dim rect As RectangleF = New RectangleF(x1, y1, rc.Width - (x1 - rc.Left), rc.Height - (y1 - rc.Top))
					Dim fontheight As Integer = 10
					Dim sz As SizeF
					Dim eventfont As Font
					Dim descriptions As String
					If dayevents.Count > 0 Then
						For Each a As IAppointment In dayevents
							descriptions += a.Description & vbCrLf
						Next
						' Starting at 10 points, the font shrinks by one point at a time until
						' every description fits in the cell below the day number, or it is at 1 point.
						Do
							eventfont = New Font("Arial", fontheight)
							sz = g.MeasureString(descriptions, eventfont)
							fontheight = fontheight - 1
						Loop While (sz.Height > rect.Height Or sz.Width > rect.Width - fontheight - 5) And fontheight > 0
						Dim sizeI As SizeF = g.MeasureString(descriptions, New Font("Arial", 10, GraphicsUnit.Point), New SizeF(rc.Width, rc.Height))
						Dim iconloc As Point = New Drawing.Point(rect.Left, rect.Top)
						For Each a As IAppointment In dayevents
							If [global].PrintIcons = True Then
								' Icons are squares as wide as the font size, set 3 units down;
								' text starts one unit past the icon and lines advance by the size
								' plus 5.
								g.DrawImage(a.AppointmentType.Picture, New Drawing.Rectangle(iconloc.X, iconloc.Y + 3, eventfont.Size, eventfont.Size))
							End If
							g.DrawString(a.Description, eventfont, New SolidBrush(LROptions.Options.TextColor), iconloc.X + eventfont.Size + 1, iconloc.Y)
							iconloc.Y += eventfont.Size + 5
						Next
						' descriptions is declared without an initializer inside the loops, so
						' Visual Basic keeps its value between cells; clearing it stops one day's
						' text from joining the next day's measurement.
						descriptions = ""
					End If
				End If
				cellindex += 1
			Next
		Next

	End Sub

	''' <summary>
	''' The first day lands in the column from FindFirstDayOfmonth, and cells before it or after the
	''' last day get an empty Number. Example: a 31-day month starting on Wednesday (offset 3)
	''' leaves cells 0 to 2 blank, holds 1 to 31 in cells 3 to 33 and blanks 34 to 41.
	''' </summary>
	Private Sub CreateGrid(ByVal create As Boolean)
		'Fill the Calender Display
		items.Clear()
		Dim newitem As CalendarItem
		Dim col As Integer = 0
		Dim number As Integer
		Dim ended As Boolean = False
		Dim start As Boolean = False
		Dim row As Integer = 0
		number = 1
		ended = False
		For row = 0 To 5
			For col = 0 To 6
				newitem = New CalendarItem
				items.Add(newitem)

				If row = 5 Then
				End If
				If start = False Then
					'set default value   
					If col = FindFirstDayOfmonth() Then
						start = True
					End If
					newitem.Number = ""
				End If
				If start = True Then
					If ended = False Then
						newitem.Number = number
					Else
						newitem.Number = ""
					End If

					number += 1
				End If
				' After the last day, ended stays True, so the reset number keeps counting without
				' being shown.
				If number - 1 >= Date.DaysInMonth([global].displaydate.Year, [global].displaydate.Month) Then
					ended = True
					number = 1
				End If
			Next
		Next
	End Sub
	''' <summary>
	''' Nothing is written until a page has printed, since the collection starts empty.
	''' </summary>
	Public Sub tracedisplay()
		Dim c As CalendarItem
		For Each c In items
			Trace.WriteLine(c.Number.ToString)

			Trace.WriteLine(c.Number.ToString)
			Trace.WriteLine("---------------------------------------------")
		Next
	End Sub
	Private Function FindFirstDayOfmonth() As Integer
		Dim thedate As New Date([global].displaydate.Year, [global].displaydate.Month, 1)
		Dim offset As Integer
		' Weekday counts Sunday as 1 by default, giving 0 for Sunday through 6 for Saturday, the
		' header's column order.
		offset = DateAndTime.Weekday(thedate) - 1
		Return offset
	End Function
	''' <summary>
	''' Uses the full page Bounds, not the margin area; inside PrintPage, locals of the same names
	''' shadow ColumnWidth and RowHeight.
	''' </summary>
	Private Function ColumnWidth() As Integer
		Return PrintCalender.DefaultPageSettings.Bounds.Width / 7
	End Function
	Private Function Column(ByVal index As Integer) As Integer
		Return ColumnWidth() * index
	End Function
	Private Function RowHeight() As Integer
		Return (PrintCalender.DefaultPageSettings.Bounds.Height) / 6
	End Function
	Private Function Row(ByVal index) As Integer
		Row = RowHeight() * index
	End Function
	Public Sub GenerateGrid()

	End Sub
	''' <summary>
	''' Its choices take effect at the next print or preview.
	''' </summary>
	Private Sub mnusetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnusetup.Click
		Dim pagesetup As New setdate
		pagesetup.ShowDialog()
	End Sub

	Public Class CalendarItem
		Public Number As String
	End Class
	Public Class CalendarItemCollection
		Inherits CollectionBase
		Public Sub Add(ByRef c As CalendarItem)
			Me.List.Add(c)
		End Sub

		Public Sub Remove(ByRef value As CalendarItem)
			Me.List.Remove(value)
		End Sub

		Public Default ReadOnly Property Item(ByVal index As Integer) As CalendarItem
			Get
				' The index must lie within the list, 0 to 41 after CreateGrid, or the underlying
				' list throws.
				Item = CType(Me.List.Item(index), CalendarItem)
			End Get
		End Property
	End Class

#Region " Dispose "
	''' <summary>
	''' Releases the menu items made in New and the print document, and drops the grid collection.
	''' </summary>
	Public Sub Dispose() Implements System.IDisposable.Dispose
		items = Nothing
		mnuPreview.Dispose()
		mnuPrint.Dispose()
		Me.mnusetup.Dispose()
		PrintCalender.Dispose()
	End Sub
#End Region

	Private WithEvents mnusetup As Skinning.SkinnedMenuItem
	Private mnuline As Skinning.SkinnedMenuItem = New SkinnedMenuItem("-")

End Class
