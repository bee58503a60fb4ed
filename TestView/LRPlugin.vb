Imports Life_Runner
Imports Life_Runner.Appointment_Classes
Imports System.Windows.Forms
Imports System.Drawing

<Life_Runner.Plugin.LRPluginAttribute("Mini Mode", "A compact mode for Life Runner", "Orbit Labs")> _
Partial Public Class LRPlugin
    Implements Life_Runner.Plugin.IView

    ''' <summary>
    ''' Only a background image change does anything. The other listed options are ignored.
    ''' </summary>
    Public Sub OptionsChanged(ByVal sender As Object, ByVal e As Life_Runner.LROptions.OptionChangedEventArgs)
        Select Case e.ChangedOption
            Case Life_Runner.LROptions.OptionEnum.BackgroundImagePath
                PaintBackground()
            Case Life_Runner.LROptions.OptionEnum.HighlightColor
        End Select
    End Sub
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        AddHandler Life_Runner.AppointmentLinker.Appointments.NewAppointmentAdded, AddressOf addnew
        ' Both handlers are attached to shared objects for the lifetime of this view.
        AddHandler LROptions.Options.OptionChanged, AddressOf OptionsChanged
    End Sub

    Public Sub Initialize(ByVal params As Life_Runner.Plugin.CCParams) Implements Life_Runner.Plugin.IView.Initialize


        With params.BaseForm
            .FormWindowState = FormWindowState.Normal
            ' A fixed client size of 200x150 for this compact view.
            .ClientSize = New Size(200, 150)
        End With
        dtpDate_ValueChanged(Me, EventArgs.Empty)
    End Sub


    Public Sub PaintBackground() Implements Life_Runner.Plugin.IView.PaintBackground
        Dim b As Bitmap
        Dim g As Graphics
        With Panelsubitems
            Dim fn As New System.IO.FileInfo(Life_Runner.LROptions.Options.BackgroundImagePath)
            ' Any failure while loading the image is swallowed, and the previous background stays
            ' in place.
            If fn.Exists Then 'no need to try this if the file doen't exists
                Try
                    Dim scaled As Bitmap
                    ' The image is scaled to the panel, then drawn onto a fresh bitmap of the same
                    ' size, which replaces the old background; everything else is released.
                    Using img As Image = System.Drawing.Image.FromFile _
                            (Life_Runner.LROptions.Options.BackgroundImagePath)
                        scaled = New Bitmap(img, .Size)
                    End Using
                    b = New Bitmap(.Width, .Height)
                    g = Graphics.FromImage(b)
                    g.DrawImage(scaled, New Point(0, 0))
                    g.Dispose()
                    scaled.Dispose()
                    If .BackgroundImage IsNot Nothing Then .BackgroundImage.Dispose()
                    .BackgroundImage = b
                Catch
                End Try
            End If
        End With


    End Sub

    'NOTE: for dynamic view-specific options ONLY, use LRoptions for core options

    Public Sub SetOptions() Implements Life_Runner.Plugin.IView.SetOptions

    End Sub
    ReadOnly Property ViewControl() As System.Windows.Forms.Control Implements Life_Runner.Plugin.IView.ViewControl
        Get
            Return Me
        End Get
    End Property
    Public Sub addnew(ByVal sender As Object, ByVal e As Life_Runner.Appointment_Classes.IAppointmentEventArgs)
        'here there was a sneaky little bug, all day appointments didn't show up here, just make a date only version of this comparison
        Dim dat As Date = e.Target.AppointmentDate.Date
        If Date.Compare(dat, Me.dtpDate.Value.Date) = 0 Then
            addnewsubitem(e.Target)
        End If



    End Sub
    Public Sub addnewsubitem(ByVal I As Life_Runner.Appointment_Classes.IAppointment)
        Dim mynewitem As New CalenderSubItem(I)
        Dim lastcontrol As Control
        ' Rows are stacked 5 px below the last control. With no rows yet, an empty control at y 0
        ' with height 0 puts the first row at y 5. With 16 px rows, the next ones land at 26 and
        ' 47.
        If Panelsubitems.Controls.Count > 0 Then
            lastcontrol = Panelsubitems.Controls.Item(Panelsubitems.Controls.Count - 1)
        Else
            lastcontrol = New System.Windows.Forms.Control()
            lastcontrol.Location = New System.Drawing.Point(0, 0)

        End If
        Panelsubitems.Controls.Add(mynewitem)
        ' Positions are set after adding the row to the panel.
        mynewitem.Location = New System.Drawing.Point(1, lastcontrol.Location.Y + lastcontrol.Height + 5)
        ' Each row is 7 px narrower than the panel and starts at x 1.
        mynewitem.Width = Panelsubitems.Width - 7
        mynewitem.BackColor = Color.Transparent
        mynewitem.mytext.BackColor = Color.Transparent
    End Sub
    Public Sub smartdock(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        With Me.Panelsubitems
            ' The designer's DockPadding.Top of 20 keeps the panel below the 20 px date picker.
            .Location = New System.Drawing.Point(Me.DockPadding.Left, Me.DockPadding.Top)

            .Size = New Size(Me.ClientSize.Width - Me.DockPadding.Left - Me.DockPadding.Right, Me.ClientSize.Height - Me.DockPadding.Top - Me.DockPadding.Bottom)

        End With
        ' The background bitmap is sized to the panel, so it is rebuilt on every resize.
        Me.PaintBackground()
        'so simply i'll but it here it's like an invalidation
    End Sub

    Private Sub dtpDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpDate.ValueChanged
        ' The list is cleared and refilled from the appointments for the newly picked date.
        Panelsubitems.Controls.Clear()
        For Each appointment As Life_Runner.Appointment_Classes.IAppointment In Life_Runner.AppointmentLinker.Appointments.DayIAC(dtpDate.Value)
            addnewsubitem(appointment)
        Next
    End Sub
End Class
