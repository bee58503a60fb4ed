Imports Life_Runner.Appointment_Classes
Imports Life_Runner
Imports System.Drawing
Imports System.Drawing.Drawing2D
<Life_Runner.Plugin.LRPluginAttribute("Clock View", "A digital clock", "Valvador Design")> Partial Public Class Clock
    Implements Life_Runner.Plugin.IView
    Private myfont As New Font("Arial", 20)
    Private running As Boolean = False
    Private mysettings As New ClockOptions.Results

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.Size = New Size(300, 150)
        'Add any initialization after the InitializeComponent() call
        SetStyle(ControlStyles.DoubleBuffer, True)
    End Sub

    Protected Overrides Sub OnPaint(ByVal pe As System.Windows.Forms.PaintEventArgs)

        MyBase.OnPaint(pe)
        Dim mytime As Date = Date.Now
        Dim fontsize As Integer = 200
        Dim myfontsize As SizeF
        ' Measures a fixed sample instead of the current time, so the font size does not change
        ' from one second to the next. Starting at 200, the size drops by 2 until the sample fits
        ' both the control's width and its height, or it is at 2.
        Do
            fontsize -= 2
            Dim oldfont As Font = myfont
            myfont = New Font(myfont.FontFamily, fontsize)
            oldfont.Dispose()
            myfontsize = pe.Graphics.MeasureString("88:88:88 MM", myfont)
        Loop While (myfontsize.Width > MyBase.Width Or myfontsize.Height > MyBase.Height) And fontsize > 2

        ' Centres the text vertically and starts it at x = 0. For example, a height of 150 and a
        ' text height of 60 give y = 45.
        pe.Graphics.DrawString(Format(mytime, "hh:mm:ss tt"), myfont, _
                           New System.Drawing.SolidBrush(LROptions.Options.TextColor), 0, (MyBase.Height - (myfontsize.Height)) / 2)

    End Sub

    Public Sub Initialize(ByVal [params] As Life_Runner.Plugin.CCParams) Implements Life_Runner.Plugin.IView.Initialize
        ' Sizes the host form's client area to this control, which is 300 by 150 from the
        ' constructor.
        params.BaseForm.ClientSize = Size
        ' Attaches the tick handler only once, so repeated Initialize calls don't repaint several
        ' times per second.
        If Not running Then
            AddHandler params.BaseForm.SecondTimerTick, AddressOf tick
            running = True
        End If
    End Sub

    Public Sub PaintBackground() Implements Life_Runner.Plugin.IView.PaintBackground

    End Sub
    Public Sub tick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Refresh repaints at once, so the shown seconds follow the host's timer.
        MyBase.Refresh()
    End Sub

    Public Sub SetOptions() Implements Life_Runner.Plugin.IView.SetOptions
        Dim mydiag As New FontDialog
        mydiag.ShowColor = False
        mydiag.ShowEffects = False
        ' OnPaint rebuilds the font at a computed size, so only the chosen family carries over.
        If mydiag.ShowDialog = DialogResult.OK Then
            myfont = mydiag.Font
        End If

    End Sub

    Public ReadOnly Property ViewControl() As System.Windows.Forms.Control Implements Life_Runner.Plugin.IView.ViewControl
        Get
            Return Me
        End Get
    End Property

    Protected Overrides Sub OnPaintBackground(ByVal pevent As System.Windows.Forms.PaintEventArgs)

        ' Reloads the background image and scales it to the control's current size on every paint.
        Using img As Image = Bitmap.FromFile(LROptions.Options.BackgroundImagePath), bm As New Bitmap(img, MyBase.Size)
            pevent.Graphics.DrawImage(bm, 0, 0)
        End Using

    End Sub
End Class
