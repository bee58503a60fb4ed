Public Class RGBPicker

    Public Sub New()
        InitializeComponent()
        ' Hides the alpha slider and pins it at 255 until Alpha is set True.
        Alpha = False
    End Sub

    Public Class ColorChangedEventArgs
        Inherits System.EventArgs
        Private mycolor As System.Drawing.Color
        Public Property Color() As System.Drawing.Color
            Get
                Return mycolor
            End Get
            Set(ByVal Value As System.Drawing.Color)
                mycolor = Value
            End Set
        End Property
        Public Sub New(ByVal c As System.Drawing.Color)
            mycolor = c
        End Sub
    End Class
    Public Event ColorChanged(ByVal sender As Object, ByVal e As ColorChangedEventArgs)
    Dim mycolor As System.Drawing.Color
    Private myalpha As Boolean

    Public Property Alpha() As Boolean
        Get
            Return myalpha
        End Get
        Set(ByVal Value As Boolean)
            myalpha = Value
            If myalpha Then
                Me.hsAlpha.Visible = True
                Me.Label4.Visible = True
            Else
                Me.hsAlpha.Visible = False
                Me.Label4.Visible = False
                ' The hidden slider is pinned at 255, so colours built on scroll stay opaque.
                Me.hsAlpha.Value = 255
            End If
        End Set
    End Property

    Public Property Color() As System.Drawing.Color
        Get
            Return mycolor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            mycolor = Value
            ' Each assignment that moves a slider raises ColorChanged, so one set can raise up to
            ' four events. Only a picker that shows alpha takes the colour's alpha.
            If myalpha Then Me.hsAlpha.Value = Value.A
            Me.HsBlue.Value = Value.B
            Me.hsGreen.Value = Value.G
            Me.hsRed.Value = Value.R
        End Set
    End Property
    ''' <summary>
    ''' Every slider change, in code or by the user, reports the sliders' colour; the alpha slider
    ''' is pinned at 255 while Alpha is False.
    ''' </summary>
    Private Sub Slider_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HsBlue.ValueChanged, hsGreen.ValueChanged, hsRed.ValueChanged, hsAlpha.ValueChanged
        ' mycolor updates first, so handlers reading Color see the new colour.
        mycolor = System.Drawing.Color.FromArgb(Me.hsAlpha.Value, Me.hsRed.Value, Me.hsGreen.Value, Me.HsBlue.Value)
        RaiseEvent ColorChanged(Me, New ColorChangedEventArgs(mycolor))
    End Sub
    Private Sub Slider_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HsBlue.Scroll, hsGreen.Scroll, hsRed.Scroll, hsAlpha.Scroll
        ' Scroll comes before the slider takes its new value; setting it here raises ValueChanged.
        CType(sender, HScrollBar).Value = e.NewValue
    End Sub

    Private Sub Label4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label4.Click

    End Sub
End Class
