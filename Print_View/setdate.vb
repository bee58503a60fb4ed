''' <summary>
''' Dialog that shows the current print choices and, on OK, stores the chosen month and the
''' background and icon choices in the global module.
''' </summary>
Public Class setdate

	Public Sub New()
		MyBase.New()
		InitializeComponent()
	End Sub

	Private Sub btnok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnok.Click
		[global].displaydate = dtpMonth.Value()
		[global].PrintBack = chkback.Checked
		[global].PrintIcons = chkIcons.Checked
		Me.Close()
	End Sub

	Private Sub chkIcons_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIcons.CheckedChanged

	End Sub

	''' <summary>
	''' Starts from the saved choices.
	''' </summary>
	Private Sub setdate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		chkback.Checked = [global].PrintBack
		chkIcons.Checked = [global].PrintIcons
	End Sub
End Class
