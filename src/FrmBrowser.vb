''' <summary>
''' Form holding the WBrowser1 control that centres itself on screen when it loads, which is the
''' only step in it that runs code.
''' </summary>
Public Class FrmBrowser
    Dim bonce As Boolean

    Private Sub FrmBrowser_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated

    End Sub

    Private Sub FrmBrowser_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' This runs in Load, before the form is first shown, so it opens already centred.
        Me.CenterToScreen()

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub WBrowser1_DocumentCompleted(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WBrowser1.DocumentCompleted

    End Sub
End Class
