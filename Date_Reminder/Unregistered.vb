' Counts down a 15-day trial from the creation time of Config.dat in the executable directory, and
' ShowUnregistered reports whether the caller may continue. Load shows the days left; once none
' remain, it disables the later button and sets the result to False. Each button sets the result
' and disposes the form, and the register paths set True only when their registration succeeds.
' Every Closing event is cancelled, so the buttons end the dialog by disposing the form.
Imports System.IO
Imports Life_Runner.LRConfig
Friend Enum IPluginStatus
    unloaded = 0
    loaded = 1
End Enum
Public Class Unregistered

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    ''' <summary>
    ''' Starts True, so the result stays True unless Load or a button changes it.
    ''' </summary>
    Private registered As Boolean = True
    Public Function ShowUnregistered() As Boolean
        ' Blocks until a button handler disposes the form, then returns the flag.
        ShowDialog()
        Return registered
    End Function
    Private Sub Unregistered_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim exefi As New FileInfo(Config.CurrentConfig.ExecDirectory.FullName + "\Life Runner.exe")

        Dim baseDays As Integer
        Dim days, expdays As Integer
        baseDays = 15
        days = baseDays - Date.Today.Subtract( _
            exefi.CreationTime).Days

        baseDays = 15
        ' If Config.dat was created 20 days ago, 15 - 20 = -5, which is clamped to 0, so the label
        ' reads "0 Days remaining" and later is disabled.
        expdays = baseDays - Date.Today.Subtract( _
            New FileInfo(Config.CurrentConfig.ExecDirectory.ToString + "\Config.dat").CreationTime).Days
        If expdays < 0 Then expdays = 0
        lblDays.Text = CType(expdays, String) + " Days remaining"
        If expdays <= 0 Then
            btnlater.Enabled = False
            registered = False
        End If
    End Sub

    Private Sub btnlater_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnlater.Click
        registered = True
        Me.Dispose()
    End Sub

    Private Sub btnnow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnnow.Click
        ' On failure the form stays open and the flag is left as it was.
        If Not RegisterEsellerate() Then Exit Sub
        registered = True
        Me.Dispose()
    End Sub

    Private Sub btnexit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnexit.Click
        registered = False
        Me.Dispose()
    End Sub

    Private Sub Register_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Beep()
        ' Cancelling here means the window cannot be closed without choosing a button.
        e.Cancel = True
    End Sub

    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked

        Dim Pr As New System.Diagnostics.Process
        Pr.Start(LinkLabel1.Text)

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim r As New Register
        ' A False result is stored but leaves the form open.
        registered = r.ShowRegister()
        If registered Then Me.Dispose()
    End Sub
End Class
