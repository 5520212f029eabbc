''' <summary>
''' Values shared between the forms, and the test FormClosing makes before offering the Filing
''' Checker.
''' </summary>
Public Class Common
    Public Shared _loggedInAgentName As String = ""
    Public Shared _txtPreviewPath As String = ""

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
        Dim sChecker As String = "Lanviria Companies House Filing Checker"
        For Each oProcess In Process.GetProcesses()
            ' Under Mono a managed program's process is named after mono itself, so its command
            ' line tells which program it runs.
            Dim sCommandLine As String = "/proc/" & oProcess.Id & "/cmdline"
            If oProcess.ProcessName = sChecker OrElse (IO.File.Exists(sCommandLine) AndAlso IO.File.ReadAllText(sCommandLine).Contains(sChecker & ".exe")) Then
                Return False
            End If
        Next
        Return True
    End Function
End Class
