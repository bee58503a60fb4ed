' A user control that lists appointments in a list view and shows the chosen one in a details
' panel, beside a small filterdate control that holds the date-filter check boxes and pickers. The
' list is filled from the shared appointment store through IsFiltered and AddToList, is rebuilt
' when the filter button is clicked, and is appended to whenever the store raises
' NewAppointmentAdded. Each row is an XListviewItem that keeps its appointment and binds itself to
' it. The add, edit and delete buttons act on that shared store, and colours follow the skin
' options both at start and whenever those options change.
Imports Life_Runner
Imports Life_Runner.LRConfig
Imports System.Threading
Imports Life_Runner.Plugin
Imports Life_Runner.Appointment_Classes
Imports Skinning

Partial Public Class filterdate
    Inherits System.Windows.Forms.UserControl

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

End Class

<Plugin.LRPluginAttribute("List View", "A simple view that lists all events and their details", "Valvador Design")> _
Partial Public Class List_View

    Inherits System.Windows.Forms.UserControl
    Implements Plugin.IView

    Private selecteditem As XListviewItem
    Private myfilter As New filterdate

    Public Sub New()
        MyBase.New()


        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' New appointments added anywhere in the store go straight to AddToList, without passing
        ' through IsFiltered.
        AddHandler Life_Runner.AppointmentLinker.Appointments.NewAppointmentAdded, AddressOf AddToList


        ' The list is filled on the thread that makes the control and owns the list.
        AddFirst()

        myfilter.Text = "Filter Events"
        ' The filter control lives inside the details panel, so its button click is wired here by
        ' AddHandler, not by a Handles clause.
        MyDetails.AddControl(myfilter)
        AddHandler myfilter.btnFilter.Click, AddressOf btnfilter_click
        AddHandler Life_Runner.LROptions.Options.OptionChanged, AddressOf Optionchanged
        ' The same colour choice is made again in Optionchanged, so both places must change
        ' together.
        If Life_Runner.LROptions.Options.SkinForm Then
            MyDetails.ForeColor = Life_Runner.LROptions.Options.TextColor
            MyDetails.BackColor = Life_Runner.LROptions.Options.BackgroundColor

            lstappts.ForeColor = Life_Runner.LROptions.Options.TextColor
            lstappts.BackColor = Life_Runner.LROptions.Options.BackgroundColor
        Else
            MyDetails.ForeColor = SystemColors.ControlText
            MyDetails.BackColor = SystemColors.Control

            lstappts.ForeColor = SystemColors.ControlText
            lstappts.BackColor = SystemColors.Window

        End If
    End Sub

    ''' <summary>
    ''' BeginUpdate and EndUpdate bracket the loop so the list redraws once, not once per
    ''' appointment.
    ''' </summary>
    Private Sub AddFirst()
        lstappts.BeginUpdate()

        For Each ia As IAppointment In Life_Runner.AppointmentLinker.Appointments.GetAllAppointments

            If Not IsFiltered(ia) Then

                AddToList(Me, New IAppointmentEventArgs(ia))

            End If
        Next

        lstappts.EndUpdate()
    End Sub

    Public Sub btnfilter_click(ByVal sender As Object, ByVal e As EventArgs)
        ' Clearing first keeps the refill from adding a second row for appointments already shown.
        lstappts.Items.Clear()
        AddFirst()
    End Sub

    ''' <summary>
    ''' Returns True when the appointment must be hidden. With the first box checked, dates later
    ''' than dtpafter are hidden; with the second box checked, dates earlier than dtpbefore are
    ''' hidden. For example, with dtpbefore on the 1st and dtpafter on the 10th, an appointment on
    ''' the 15th is hidden and one on the 5th is shown.
    ''' </summary>
    Private Function IsFiltered(ByVal i As IAppointment) As Boolean
        Dim result As Boolean = False

        If myfilter.chfilterafter.Checked Then


            If i.AppointmentDate > myfilter.dtpafter.Value Then
                result = True
            End If
        End If


        If myfilter.chkfilterbefore.Checked Then


            If i.AppointmentDate < myfilter.dtpbefore.Value Then
                result = True
            End If
        End If

        Return result
    End Function

    ''' <summary>
    ''' Builds one row with four columns: type name, description, long date, and either "All Day" or
    ''' the formatted time. The image list is reassigned on every call, and the icon index comes
    ''' from the type's position in DateTypes.
    ''' </summary>
    Public Sub AddToList(ByVal sender As Object, ByVal Ie As IAppointmentEventArgs)


        Dim i As IAppointment = Ie.Target
        Dim time As String

        If i.AllDay Then
            time = "All Day"
        Else
            time = Commons.TimeFormat(i.AppointmentDate)
        End If

        Dim l As ImageList = AppointmentLinker.Appointments.DateTypes.GetImageList
        lstappts.SmallImageList = l

        Dim item As New XListviewItem(New String() {i.AppointmentType.Name, i.Description, i.AppointmentDate.ToLongDateString, time})
        item.ImageIndex = AppointmentLinker.Appointments.DateTypes.IndexOf(i.AppointmentType)
        ' Setting Appointment binds the row to the appointment, which lets the row be disposed and
        ' removed later.
        item.Appointment = i

        lstappts.Items.Add(item)
    End Sub

    Private Sub btnadd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnadd.Click
        Dim d As New AddAppointment
        ' The dialog opens on today's date, and whatever ShowDate returns is added to the store.
        AppointmentLinker.Appointments.Add(d.ShowDate(DateTime.Today))
    End Sub

    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        If lstappts.SelectedItems.Count = 0 Then Exit Sub

        Dim edit As New AddAppointment
        edit.EditDate(CType(lstappts.SelectedItems(0), XListviewItem).Appointment)

    End Sub

    Public Sub Initialize(ByVal params As Life_Runner.Plugin.CCParams) Implements Life_Runner.Plugin.IView.Initialize
        Dim baseForm As Plugin.ILRControlForm = params.BaseForm
        baseForm.FormWindowState = FormWindowState.Normal
        baseForm.ClientSize = Me.Size
        baseForm = Nothing
    End Sub

    Public Sub PaintBackground() Implements Life_Runner.Plugin.IView.PaintBackground

    End Sub


    Public Sub SetOptions() Implements Life_Runner.Plugin.IView.SetOptions


    End Sub

    Public ReadOnly Property ViewControl() As System.Windows.Forms.Control Implements Life_Runner.Plugin.IView.ViewControl
        Get
            Return Me
        End Get
    End Property

    Private Sub lstappts_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstappts.SelectedIndexChanged

        ' Selection changes are ignored while the store is locked, so the details panel and
        ' selecteditem keep their earlier values.
        If AppointmentLinker.Appointments.Locked Then Exit Sub


        If lstappts.SelectedItems.Count = 0 Then
            ' With nothing selected, selecteditem is cleared, so the delete button does nothing.
            selecteditem = Nothing
            Exit Sub
        End If
        selecteditem = CType(lstappts.SelectedItems(0), XListviewItem)
        For Each r As Reminder In selecteditem.Appointment.Reminders


        Next
        MyDetails.Updateappointment(selecteditem.Appointment)

    End Sub

    ''' <summary>
    ''' A plain Appointment is disposed after a Yes confirmation. For a ShallowAppointment, Yes
    ''' disposes its source series, No disposes only this one, and Cancel does nothing. Any other
    ''' IType is left untouched.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        If selecteditem Is Nothing Then Exit Sub
        Dim i As IAppointment = selecteditem.Appointment
        If i.IType Is GetType(Appointment_Classes.Appointment) Then
            Dim r As MsgBoxResult = MsgBox("Are You sure you want to delete this appointment", MsgBoxStyle.YesNo, "Confirm Deletion")
            If r = MsgBoxResult.Yes Then
                i.Dispose()

            End If
        ElseIf i.IType Is GetType(ShallowAppointment) Then
            Dim r As MsgBoxResult = MsgBox("Delete All Appointments in the series?" & vbCrLf & " Click no to delete just this appointment", MsgBoxStyle.YesNoCancel, "Delete series")
            If r = MsgBoxResult.Yes Then
                CType(CType(i, ShallowAppointment).Source, AppointmentBase).Dispose()
            End If
            If r = MsgBoxResult.No Then
                i.Dispose()
            End If
        End If
    End Sub
    ''' <summary>
    ''' One sorter instance is reused for every column click, and only its Column is changed before
    ''' each sort.
    ''' </summary>
    Private sorter As New ColumnSorter(2)
    Private Sub lstappts_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lstappts.ColumnClick
        lstappts.ListViewItemSorter = sorter
        sorter.Column = e.Column
        lstappts.Sort()
    End Sub

    Private Sub MyDetails_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyDetails.Load

    End Sub
    ''' <summary>
    ''' Colours are reapplied only for the background, text colour and skin options; every other
    ''' option change is ignored.
    ''' </summary>
    Private Sub Optionchanged(ByVal sender As Object, ByVal e As Life_Runner.LROptions.OptionChangedEventArgs)

        Select Case e.ChangedOption
            Case LROptions.OptionEnum.BackgroundColor, LROptions.OptionEnum.TextColor, LROptions.OptionEnum.SkinForm
                If Life_Runner.LROptions.Options.SkinForm Then
                    MyDetails.ForeColor = Life_Runner.LROptions.Options.TextColor
                    MyDetails.BackColor = Life_Runner.LROptions.Options.BackgroundColor

                    lstappts.ForeColor = Life_Runner.LROptions.Options.TextColor
                    lstappts.BackColor = Life_Runner.LROptions.Options.BackgroundColor
                Else
                    MyDetails.ForeColor = SystemColors.ControlText
                    MyDetails.BackColor = SystemColors.Control

                    lstappts.ForeColor = SystemColors.ControlText
                    lstappts.BackColor = SystemColors.Window

                End If
        End Select
    End Sub
End Class
''' <summary>
''' A list row that carries its appointment and can remove itself from its list when disposed.
''' </summary>
Public Class XListviewItem
    Inherits ListViewItem
    Implements IDisposable

    Private myappt As Appointment_Classes.IAppointment

    Public Property Appointment() As Appointment_Classes.IAppointment
        Get
            Return myappt
        End Get
        Set(ByVal Value As Appointment_Classes.IAppointment)
            ' Before the reference is replaced, Bind is called on the previous appointment with
            ' this row; Value must not be Nothing, since Bind is then called on it too.
            If Not myappt Is Nothing Then
                myappt.Bind(Me)
            End If
            myappt = Value
            myappt.Bind(Me)
        End Set

    End Property
    Public Sub New(ByVal items As String())
            MyBase.New(items)
    End Sub
    ''' <summary>
    ''' Drops the appointment reference, then removes the row from its list unless the application
    ''' is closing. Any exception from that check or from the removal is caught and discarded.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        myappt = Nothing

        Try
            If Config.ApplicationState = Config.AppState.Closing Then Exit Sub
            Remove()
        Catch e As Exception
            e.ToString()
        End Try

    End Sub


End Class
