''' <summary>
''' Dialog for setting the next transaction number. On load, the spinner's minimum is set from
''' GetNewSubmissionNo(True), so values below it cannot be entered. OK rejects values above 999999
''' (six digits): it resets the spinner to the minimum and keeps the dialog open. Otherwise it
''' passes the value to UpdateTransactionNo and closes. The focus handlers only tint the spinner.
''' </summary>
Public Class ModifyTNumber

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        If NumericUpDown1.Value > 999999 Then
            MsgBox("The Maximum number to be submitted to Companies House is 6 chars in length", vbInformation, "Invalid Transaction ID")
            NumericUpDown1.Value = NumericUpDown1.Minimum
            Exit Sub
        End If

        UpdateTransactionNo(NumericUpDown1.Value)

        Me.Close()

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.Close()
    End Sub

    Private Sub ModifyTNumber_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        NumericUpDown1.Minimum = GetNewSubmissionNo(True)
    End Sub

    Private Sub NumericUpDown1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumericUpDown1.GotFocus

        NumericUpDown1.BackColor = Color.PaleTurquoise

    End Sub

    Private Sub NumericUpDown1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumericUpDown1.LostFocus
        NumericUpDown1.BackColor = Color.White

    End Sub
End Class
