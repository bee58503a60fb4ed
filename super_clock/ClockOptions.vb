Imports System.Xml.Serialization
Partial Public Class ClockOptions

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private myresult As DialogResult
    Private mysettings As Results
    ''' <summary>
    ''' Shows current, then returns the value set by the OK or Cancel handler. If the form closes
    ''' another way, myresult stays at its default, DialogResult.None.
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal current As Results) As System.Windows.Forms.DialogResult
        mysettings = current
        rdoShowTime.Checked = Not current.ShowCountdown
        rdoCountdown.Checked = current.ShowCountdown
        chkdate.Checked = current.showDate
        chknext.Checked = current.ShowEvent
        MyBase.ShowDialog()
        Return myresult
    End Function
    <Serializable()> Public Class Results
        Public showDate As Boolean = False, ShowEvent As Boolean = False
        Public ShowCountdown As Boolean = False
        Public DisplayFont As New Font("Arial", 200)

    End Class

    Public Property CurrentResults() As Results
        Get
            Return mysettings
        End Get
        Set(ByVal Value As Results)
            mysettings = Value
        End Set
    End Property
    Private Sub btnok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnok.Click
        Dim newresults As New Results
        ' Countdown is on whenever Current Time is not checked, which means the second radio
        ' button is selected.
        newresults.ShowCountdown = Not (rdoShowTime.Checked)
        ' Keeps the font from the current settings.
        newresults.DisplayFont = mysettings.DisplayFont
        newresults.showDate = chkdate.Checked
        newresults.ShowEvent = chknext.Checked

        mysettings = newresults
        myresult = DialogResult.OK
        Me.Close()

    End Sub

    Private Sub btncancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncancel.Click
        myresult = DialogResult.Cancel
        Me.Close()
    End Sub

End Class
