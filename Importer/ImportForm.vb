Public Class ImportForm

    Public Info As ImportInfo
    ''' <summary>
    ''' Stays Cancel unless OK is clicked, so closing the window any other way reports Cancel.
    ''' </summary>
    Private r As DialogResult = DialogResult.Cancel

    Public Class ImportInfo
        Public Temp As Boolean = False
        Public File As String
        Public Sub New(ByVal saveTemp As Boolean, ByVal filename As String)
            Temp = saveTemp
            File = filename
        End Sub
    End Class

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    Public Overloads Function ShowDialog() As DialogResult
        ' The base result is ignored; only r decides what the caller sees.
        MyBase.ShowDialog()
        Return r
    End Function
    Private Sub btnimport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnimport.Click
        Dim ofd As New OpenFileDialog
        ofd.Filter = "Event save file (.xml)|*.xml"
        If ofd.ShowDialog = DialogResult.OK Then
            Me.txtfile.Text = ofd.FileName
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        r = DialogResult.OK
        ' Info is set before Close ends the dialog; otherwise it stays Nothing.
        Info = New ImportInfo(Me.chktemp.Checked, Me.txtfile.Text)
        Me.Close()
    End Sub
End Class
