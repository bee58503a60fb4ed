Imports System.ComponentModel
Imports Life_Runner

Public Class daysofweek
    Inherits System.Windows.Forms.UserControl
    ''' <summary>
    ''' WithEvents: assigning BindingGrid moves the SizeChanged handler to the new grid.
    ''' </summary>
    Private WithEvents mygrid As newgrid
    Public Property BindingGrid() As newgrid
        Get
            Return mygrid
        End Get
        Set(ByVal Value As newgrid)
            mygrid = Value
        End Set
    End Property

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        AddHandler LROptions.Options.OptionChanged, AddressOf Me.ochanged
        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region
    Public Sub New(ByVal bind As newgrid)
        Me.New()
        mygrid = bind
    End Sub


    ''' <summary>
    ''' Header width follows the grid, one seventh per label. Columns follow Controls order, so
    ''' lblSun reading Sunday is leftmost, as the designer locations also place it, over the grid's
    ''' Sunday column.
    ''' </summary>
    Private Sub mygrid_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles mygrid.SizeChanged
        Me.Width = mygrid.Width
        Dim i As Integer = 0
        ' Width / 7 is rounded, not truncated: 720 gives 103, so seven columns span 721 pixels.
        Dim colnumber As Integer = Me.Width / 7
        For Each ctl As Control In Me.Controls
            ctl.Left = i * colnumber
            ctl.Width = colnumber
            i = i + 1
        Next

    End Sub

    ''' <summary>
    ''' Only the TextColor option is applied here; other option changes are ignored.
    ''' </summary>
    Public Sub ochanged(ByVal sender As System.Object, ByVal e As Life_Runner.LROptions.OptionChangedEventArgs)
        If e.ChangedOption = LROptions.OptionEnum.TextColor Then
            For Each ctl As Control In Me.Controls
                ctl.ForeColor = LROptions.Options.TextColor
            Next

        End If

    End Sub

    Private Sub lblSun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblSun.Click

    End Sub

    Private Sub lblMon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblMon.Click

    End Sub

    Private Sub lblSat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblSat.Click

    End Sub

    Private Sub lblFri_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblFri.Click

    End Sub

    Private Sub lblthurs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblthurs.Click

    End Sub

    Private Sub lblTues_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblTues.Click

    End Sub

    Private Sub lblWednesday_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblWednesday.Click

    End Sub
End Class
