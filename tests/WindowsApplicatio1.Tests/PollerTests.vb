Imports Microsoft.Win32

''' <summary>
''' Closing the main window: the pending-items dialog and the Filing Checker stand-in.
''' </summary>
Public Class PollerTests
    Inherits ProgramTest

    ''' <summary>
    ''' The base constructor turns the closing dialog off. Setting Showmsg back to "True" here is
    ''' what lets closing FrmBrowse bring up the pending-items dialog in these tests.
    ''' </summary>
    Public Sub New(ByVal oProgram As Program)
        MyBase.New(oProgram)
        SaveSetting("CH FIler", "Controls", "Showmsg", "True")
    End Sub

    ''' <summary>
    ''' Writes one History row with TransactionID 1 and SubType 'PENDING', with CoSec stored as 1 or
    ''' 0 from the flag. Every caller opens FrmBrowse first, since Query reads the database that the
    ''' load copies into CHFiler.
    ''' </summary>
    Private Sub AddPending(Optional ByVal bCoSec As Boolean = False)
        Query("Insert into History (TransactionID, FORM_NAME, SubType, CoSec) values (1, 'One Ltd', 'PENDING', " & If(bCoSec, 1, 0) & ")")
    End Sub

    Private Function TitlesOnClosing() As List(Of String)
        ' The watcher must exist before Close, because the closing dialog is modal and Close waits
        ' until the watcher answers it Yes. The titles it kept are returned, and the list is empty
        ' when no dialog came up.
        Using oDialogs As New Dialogs
            Global.WindowsApplicatio1.My.MyProject.Forms.FrmBrowse.Close()
            Return oDialogs.Titles
        End Using
    End Function

    <Fact>
    Public Sub CheckandRunIsTrueOnlyForPendingSubmissionsThatAreNotCoSec()
        OpenBrowse()
        ' The data folder is new, so History is empty and nothing counts.
        Assert.False(New Common().CheckandRun)
        AddPending(True)
        ' A pending row flagged CoSec still does not make CheckandRun true.
        Assert.False(New Common().CheckandRun)
        ' Removes the CoSec row so that the next row is the only one.
        Query("Delete from History")
        AddPending()
        Assert.True(New Common().CheckandRun)
    End Sub

    <Fact>
    Public Sub ClosingOffersTheFilingCheckerOnlyWhileASubmissionIsPending()
        OpenBrowse()
        Assert.Empty(TitlesOnClosing())
        ' Closing disposed the default instance, so this gets a fresh FrmBrowse for the second
        ' close.
        OpenBrowse()
        AddPending()
        Assert.Equal({"Outstanding Pending Items"}, TitlesOnClosing())
    End Sub

    <Fact>
    Public Sub TheLaunchButtonStartsTheFilingCheckerAndClosingThenShowsNoDialog()
        OpenBrowse()
        AddPending()
        Using oPoller As New FrmPoller
            oPoller.Show()
            Try
                Raise(oPoller.BtnPoller, "Click")
                ' Polls every 200 ms until CheckandRun turns false after the launch, giving up
                ' after 30 seconds. If it never turned false, closing shows the dialog and the
                ' assertion below fails.
                Dim dUntil As Date = Now.AddSeconds(30)
                While New Common().CheckandRun AndAlso Now < dUntil
                    Threading.Thread.Sleep(200)
                End While
                Assert.Empty(TitlesOnClosing())
            Finally
                ' In Finally so that the launched process is ended even when the assertion fails.
                Process.Start("pkill", "-f ""Filing Checker.exe""").WaitForExit()
            End Try
            ' The old exepath is kept so it can be written back after exepath points at the data
            ' folder for the second click.
            Dim sExePath As String = GetSetting("CH FIler", "Paths", "exepath")
            SaveSetting("CH FIler", "Paths", "exepath", Program.Folder)
            Using oDialogs As New Dialogs
                Raise(oPoller.BtnPoller, "Click")
                Assert.Equal({"Unable to run Filing Checker"}, oDialogs.Titles)
            End Using
            SaveSetting("CH FIler", "Paths", "exepath", sExePath)
        End Using
    End Sub

    Private Shared Function RunValue() As Object
        ' Program's constructor creates this Run key, so OpenSubKey finds it. GetValue gives
        ' Nothing once the value has been removed.
        Using oRun As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run")
            Return oRun.GetValue("KTRAYPOLLAPP")
        End Using
    End Function

    <Fact>
    Public Sub TickingLaunchOnStartupAddsTheRunValueAndUntickingRemovesIt()
        Using oPoller As New FrmPoller
            oPoller.Show()
            oPoller.chkonstartup.Checked = True
            ' The expected value is exepath followed by a backslash and the checker's file name.
            Assert.Equal(GetSetting("CH FIler", "Paths", "exepath") & "\Lanviria Companies House Filing Checker.exe", RunValue())
            oPoller.chkonstartup.Checked = False
            Assert.Null(RunValue())
        End Using
    End Sub

    <Fact>
    Public Sub DontShowThisAgainStopsTheDialog()
        OpenBrowse()
        AddPending()
        Using oPoller As New FrmPoller
            oPoller.Show()
            ' Disposing the form after ticking is enough: Showmsg then reads "False", and closing
            ' shows nothing even with a row pending.
            oPoller.chknoshow.Checked = True
        End Using
        Assert.Equal("False", GetSetting("CH FIler", "Controls", "Showmsg"))
        Assert.Empty(TitlesOnClosing())
    End Sub
End Class
