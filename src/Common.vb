''' <summary>
''' Values shared between the forms, and the test FormClosing makes before offering the Filing
''' Checker.
''' </summary>
Public Class Common
    Public Shared _logedInAgentName As String = ""
    Public Shared _txtPreivewpath As String = ""

    ''' <summary>
    ''' True when the history holds pending submissions and the Filing Checker that FrmPoller
    ''' starts is not running.
    ''' </summary>
    Public Function CheckandRun() As Boolean
        Dim dtPending As DataTable
        dtPending = dbaReturnDataTableHistory("Select [TransactionID] from history where SubType = 'PENDING' and CoSec = false", "tbl_pending")
        If dtPending.Rows.Count = 0 Then
            Return False
        End If
        Return Process.GetProcessesByName("Lanviria Companies House Filing Checker").Length = 0
    End Function
End Class
