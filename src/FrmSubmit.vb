''' <summary>
''' Wired by Handles to btnSumbit, declared WithEvents in the designer partial.
''' </summary>
Public Class FrmSubmit

    Private Sub btnSumbit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSumbit.Click

    End Sub
End Class
