' Builds an "Email Sender" script command from a mail form, checking the required fields first and
' joining every field into one pipe-separated string. The constructor fills a list with the
' properties of Contact. Double-clicking one inserts its name as a bracketed placeholder into the
' message. When mailing to each contact is checked, the To box is disabled and its checks are
' skipped.
Imports System.Text
Imports System.Reflection

Public Class MakeMail
    Inherits Life_Runner.Plugin.ScriptOptionControl

#Region "setup"
#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        lstfields.DisplayMember = "Name"
        ' The list holds PropertyInfo objects and shows their Name, so lstfields_DoubleClick can
        ' cast the selected item back to PropertyInfo.
        lstfields.DataSource = GetType(Life_Runner.Contact).GetProperties()

    End Sub
#End Region
#End Region

    Public Overrides Function GetCommand() As Life_Runner.Plugin.ScriptCommand
        ' error_msg starts as Nothing; in VB, Nothing compares equal to "", so with no errors the
        ' check below is not triggered.
        Dim error_msg As String
        Dim info As New StringBuilder
        If txtFrom.Text = "" Then error_msg &= "Field 'From' cannot be blank " & vbNewLine
        ' Mail to each contact goes to the contacts' addresses, so To is checked only without it.
        If txtTo.Text = "" And Not chkcontacts.Checked Then error_msg &= "Field 'To' cannot be blank " & vbNewLine
        If txtSubject.Text = "" Then error_msg &= "Field 'Subject' cannot be blank " & vbNewLine
        ' The only test is that an "@" appears somewhere, so "x@" passes.
        If Me.txtTo.Text.LastIndexOf("@") = -1 And Not chkcontacts.Checked Then error_msg &= "The email address in field 'To' does not appear to be valid" & vbNewLine
        If error_msg <> "" Then
            MsgBox(error_msg, MsgBoxStyle.Exclamation, "Input Errors")
            Return Nothing
        End If
        info.Append(txtFrom.Text)
        ' Fields are positional: From|To|Cc|Subject|Message|chkinfo|chkcontacts, for example
        ' "a@x|b@y||Hi|Body|False|True", with an empty Cc.
        info.Append("|" & txtTo.Text)
        info.Append("|" & txtcc.Text)
        info.Append("|" & txtSubject.Text)
        info.Append("|" & txtMessage.Text)
        info.Append("|" & chkinfo.Checked.ToString)
        info.Append("|" & chkcontacts.Checked.ToString())
        Dim command As New Life_Runner.Plugin.ScriptCommand("Email Sender", info.ToString())

        Return command
    End Function

    Private Sub lstfields_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstfields.DoubleClick
        ' A property called Name becomes "[NAME]" and is inserted at the caret.
        txtMessage.Text = txtMessage.Text.Insert(txtMessage.SelectionStart, "[" & DirectCast(lstfields.SelectedItem, PropertyInfo).Name.ToUpper & "]")
        txtMessage.Focus()
    End Sub

    Private Sub btnTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTest.Click
        ' The placeholders are filled from the first contact only, and each character code is
        ' written to Trace.
        Dim test As String = EmailSender.AddNames(txtMessage.Text, Life_Runner.AppointmentLinker.Contacts(0))
        For i As Integer = 0 To test.Length - 1
            Dim c As Integer = AscW(test(i))
            Trace.Write(c & " ")
        Next
    End Sub

    Private Sub chkcontacts_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkcontacts.CheckedChanged
        Me.txtTo.Enabled = (chkcontacts.Checked = False)
    End Sub
End Class
