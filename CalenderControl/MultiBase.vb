Imports System.Drawing
Imports System.ComponentModel
Imports System.Windows.Forms
Imports Life_Runner
Imports System.Drawing.Drawing2D

<Global.Life_Runner.Plugin.LRPluginAttribute("Wall Calendar", "Wall calendar", "Sample Studio")> _
Public Class MultiBase
    Inherits System.Windows.Forms.UserControl
    Implements Life_Runner.Plugin.IView

    ''' <summary>
    ''' The appointment grid fills the bottom half; the top half is left for the background image.
    ''' </summary>
    Private mygrid As New CalenderControl.Plugin.LRPlugin

    Public Sub New()

        MyBase.New()

        'Cette requete est requis par le concepteur.
        InitializeComponent()

        'Ajoutez une initialisation quelconque après l'appel InitializeComponent()
        Me.Controls.Add(mygrid)
        ' The grid draws no image of its own, so the picture appears only in the top half painted
        ' by MultiBase_Paint.
        mygrid.UseBackGroundImage = False

    End Sub

#Region " Private Methods "

    Private Sub CalculateGrids()

    End Sub

    Private Sub MultiBase_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        mygrid.Hide()
        ' Height / 2 is a Double rounded on assignment, so an odd height such as 567 puts the grid
        ' at 284.
        mygrid.Top = Me.Size.Height / 2
        mygrid.Size = New Size(Me.Width, Me.Height / 2)
        mygrid.Show()

    End Sub
#End Region

    Private Sub MultiBase_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' The image is read from the options path on every paint and released after it; Image.FromFile
        ' throws if that file is missing or is not an image.
        Using img As Image = Image.FromFile(LROptions.Options.BackgroundImagePath)
            e.Graphics.DrawImage(img, New Rectangle(0, 0, Me.Width, Me.Size.Height / 2))
        End Using
    End Sub
#Region " IView Methods"

    Public Sub Initialize(ByVal params As Life_Runner.Plugin.CCParams) Implements Life_Runner.Plugin.IView.Initialize
        params.BaseForm.Size = Me.Size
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

#End Region

End Class
