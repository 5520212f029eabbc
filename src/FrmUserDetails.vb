''' <summary>
''' Collects a user name, password and email address in a dialog and returns OK only once all three
''' pass validation. Each text box routes its focus events to the shared CtrlGotFocus and
''' CtrlLostFocus helpers. Leaving the email box runs checkemail and sets lblemail's visibility, and
''' the OK handler later reads that visibility as the email error flag.
''' </summary>
Public Class FrmUserDetails

    Private Sub TxtUname_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtUname.GotFocus
        CtrlGotFocus(TxtUname, False)
    End Sub

    Private Sub TxtUname_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtUname.LostFocus
        CtrlLostFocus(TxtUname)
    End Sub

    Private Sub txtPassword_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPassword.GotFocus
        CtrlGotFocus(txtPassword, False)
    End Sub

    Private Sub txtPassword_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPassword.LostFocus
        CtrlLostFocus(txtPassword)
    End Sub


    Private Sub txtemail_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtemail.GotFocus
        CtrlGotFocus(txtemail, False)
    End Sub

    ''' <summary>
    ''' A True result from checkemail shows lblemail, which blocks OK. The check runs only on
    ''' leaving the field, so the flag reflects the text as of the last focus loss.
    ''' </summary>
    Private Sub txtemail_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtemail.LostFocus
        CtrlLostFocus(txtemail)
        If checkemail(txtemail.Text) Then
            lblemail.Visible = True
        Else
            lblemail.Visible = False
        End If
    End Sub

   
    ''' <summary>
    ''' Closes the dialog with Cancel and skips every check.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub BtnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOk.Click
        ' Checks run in the order password, email, user name, and the first failure shows its
        ' message and stops.
        If txtPassword.Text = "" Then
            MsgBox("Please enter the Password before checking the status of a previous submission", MsgBoxStyle.Exclamation, "Password Required")
            Exit Sub
        End If
        ' The email fails if it is empty or still flagged by the lost-focus check.
        If txtemail.Text = "" Or lblemail.Visible = True Then
            MsgBox("Please enter a valid  Email Address before checking the status of a previous submission", MsgBoxStyle.Exclamation, "Email Required")
            Exit Sub
        End If
        If TxtUname.Text = "" Then
            MsgBox("Please enter the User Name before checking the status of a previous submission", MsgBoxStyle.Exclamation, "User Name Required")
        Else
            ' Reached only when all three checks pass.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Hide()
        End If

    End Sub

    Private Sub txtPassword_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPassword.TextChanged

    End Sub
End Class
