Public Class ExportForm

    ''' <summary>
    ''' Only File is read by the export; Temp comes from a hidden checkbox.
    ''' </summary>
    Public Info As ExportInfo

    Public Class ExportInfo
        Public Temp As Boolean = False
        Public File As String
        Public Sub New(ByVal saveTemp As Boolean, ByVal filename As String)
            Temp = saveTemp
            File = filename
        End Sub
    End Class
    ''' <summary>
    ''' Stays Cancel unless OK is clicked; ShowDialog returns this, not the base result.
    ''' </summary>
    Private r As DialogResult = DialogResult.Cancel

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    Public Overloads Function ShowDialog() As DialogResult
        MyBase.ShowDialog()
        Return r
    End Function
    Private Sub btnimport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnimport.Click
        Dim sfd As New SaveFileDialog
        sfd.Filter = "Event save file (.xml)|*.xml"
        If sfd.ShowDialog = DialogResult.OK Then
            Me.txtfile.Text = sfd.FileName
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        r = DialogResult.OK
        ' Set before Close ends the dialog; otherwise Info stays Nothing.
        Info = New ExportInfo(Me.chktemp.Checked, Me.txtfile.Text)
        Me.Close()
    End Sub
End Class
