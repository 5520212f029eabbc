''' <summary>
''' Wired by Handles to btnSubmit, declared WithEvents in the designer partial.
''' </summary>
Public Class FrmSubmit

    Private Sub btnSubmit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSubmit.Click

    End Sub
End Class
