' Lets the user pick one of the scripts returned by LRAPI.GetScript and shows that script's setup
' control in grpset. On OK it builds a ScriptCommand carrying the idle and silent choices.
' ShowDialog hands that command back to the caller.
Imports Life_Runner.LifeRunnerAPI

Public Class AddScript

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call
		
	End Sub

	Private myscript As Plugin.ScriptCommand
	Dim currentopt As Plugin.ScriptOptionControl
	Private Sub AddScript_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Dim scripts() As Plugin.IScript = LRAPI.GetScript.Invoke()
		lstScripts.DisplayMember = "Name"
		Dim curscript As Plugin.IScript
    For Each curscript In scripts
      If Not curscript Is Nothing Then
        lstScripts.Items.Add(curscript)
      End If
    Next
  End Sub

  ''' <summary>
  ''' Hides the form's ShowDialog so callers get the command directly; myscript is set only by OK,
  ''' so Cancel gives Nothing.
  ''' </summary>
  Shadows Function ShowDialog() As Plugin.ScriptCommand
    MyBase.ShowDialog()
    Return myscript
  End Function

  Private Sub lstScripts_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstScripts.SelectedIndexChanged
    ' Removes the previous script's control first, so only one setup control fills the group at a
    ' time.
    If Not currentopt Is Nothing Then
      grpset.Controls.Remove(currentopt)
    End If
    Dim cur As Plugin.IScript = lstScripts.SelectedItem
    If Not cur Is Nothing Then
      currentopt = cur.SetupControl
      grpset.Controls.Add(currentopt)
      currentopt.Dock = DockStyle.Fill
    End If
  End Sub

  Private Sub btnok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnok.Click
    Dim res As Plugin.ScriptCommand = Nothing
    If Not currentopt Is Nothing Then
      res = currentopt.GetCommand
    End If
    ' If no script is selected or GetCommand gives Nothing, the dialog closes without setting
    ' myscript.
    If Not res Is Nothing Then
      res.RunInIdleMode = chkIdle.Checked
      res.RunInSilentMode = chkSilent.Checked
      myscript = res
    End If
    Me.Close()
  End Sub

  Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
    Me.Close()
  End Sub
End Class
