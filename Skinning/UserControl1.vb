''' <summary>
''' A plain UserControl that only runs InitializeComponent when constructed.
''' </summary>
Public Class UserControl1
    Inherits System.Windows.Forms.UserControl

    Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

End Class
