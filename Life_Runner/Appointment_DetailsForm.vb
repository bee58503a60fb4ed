' Shows one appointment in a modal dialog and lets the user close it, ask to edit it, or delete
' it. ShowDetails returns the appointment given to the constructor. Edit raises PrepareToEdit just
' before closing, so a handler must be attached before ShowDetails is called for the request to be
' seen.
Imports Life_Runner.Appointment_Classes

Public Class Appointment_DetailsForm

  Public Sub New()
    MyBase.New()

    'This call is required by the Windows Form Designer.
    InitializeComponent()

    'Add any initialization after the InitializeComponent() call
    
  End Sub

  Private myappointment As IAppointment = Nothing

	''' <summary>
	''' Stores the appointment for ShowDetails and deletion, and fills the details control with it.
	''' </summary>
	Public Sub New(ByVal a As IAppointment)
		Me.New()
		myappointment = a
		AppointmentDetails1.Updateappointment(a)
	End Sub
  Public Function ShowDetails() As IAppointment
    ShowDialog()
    Return myappointment
  End Function


  Event PrepareToEdit()
  Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
    Me.Close()
  End Sub

	Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
    ' A plain Appointment is disposed after a Yes/No prompt that defaults to No. A
    ' ShallowAppointment gets Yes to dispose its Source series, No to dispose only itself, and
    ' Cancel to keep both. The form closes in every case.
    If myappointment.IType Is GetType(Appointment) Then
      Dim res As MsgBoxResult
      res = MsgBox("Are You sure you want to delete this appointment", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "Confirm Deletion")
      If res = MsgBoxResult.Yes Then
        myappointment.Dispose()
      End If
    ElseIf myappointment.IType Is GetType(ShallowAppointment) Then
      Dim res As MsgBoxResult
      res = MsgBox("Delete All Appointments in the series?", MsgBoxStyle.YesNoCancel, "Delete series")
      If res = MsgBoxResult.Yes Then
        DirectCast(myappointment, ShallowAppointment).Source.Dispose()
      End If
      If res = MsgBoxResult.No Then
        myappointment.Dispose()
      End If
    End If
    Me.Close()
	End Sub

	Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
		RaiseEvent PrepareToEdit()
		Me.Close()
	End Sub

	Private Sub lblTime_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

	End Sub

	Private Sub Appointment_Details_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

	End Sub

End Class
