''' <summary>
''' Dialog that toggles the background image of one grid.
''' </summary>
Public Class options
    Dim grid As newgrid
    Dim mcolor As System.Drawing.Color
    Public Sub New(ByVal c As newgrid)
        Me.New()
        grid = c
        ' The plug-in repaints its background once this dialog closes.
        chkimage.Checked = grid.drawBackimage
    End Sub
    Private Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    Private Sub btncancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btncancel.Click
        Me.Close()
    End Sub

    Private Sub btnok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnok.Click
        grid.drawBackimage = chkimage.Checked

        Me.Close()
    End Sub


End Class
