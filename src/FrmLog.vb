''' <summary>
''' Form that shows a log in RtfLog and prints it: the Print button names the job "Log", asks for
''' one copy and starts printing.
''' </summary>
Public Class FrmLog

    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' The plain text of RtfLog, without its formatting, is drawn in blue in the box's font at
        ' offset 100,100 from the page origin.
        e.Graphics.DrawString(RtfLog.Text, RtfLog.Font, Brushes.Blue, 100, 100)
    End Sub

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        PrintDocument1.DocumentName = "Log"
        PrintDocument1.PrinterSettings.Copies = 1
        PrintDocument1.Print()
    End Sub

    Private Sub FrmLog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.CenterToScreen()
    End Sub

    Private Sub RtfLog_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RtfLog.TextChanged

    End Sub

End Class
