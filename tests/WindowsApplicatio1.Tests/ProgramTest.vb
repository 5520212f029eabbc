Imports System.IO
Imports System.Reflection
Imports Mono.Data.Sqlite

''' <summary>
''' Each test starts on a new data folder, past the terms of usage and with the closing dialog
''' off, and drives the forms as the program joins them: FrmBrowse is the default instance that
''' clsHMRC reads.
''' </summary>
<Collection("Program")>
Public MustInherit Class ProgramTest
    Implements IDisposable
    Protected ReadOnly Program As Program

    Protected Sub New(ByVal oProgram As Program)
        Program = oProgram
        Program.NewDataFolder()
        SaveSetting("CM+", "Controls", "Disclaim", 1)
        SaveSetting("CH FIler", "Controls", "Showmsg", "False")
    End Sub

    Protected Function OpenBrowse() As FrmBrowse
        Dim oForm As FrmBrowse = Global.WindowsApplicatio1.My.MyProject.Forms.FrmBrowse
        oForm.Show()
        Return oForm
    End Function

    Protected Sub CloseBrowse()
        Global.WindowsApplicatio1.My.MyProject.Forms.FrmBrowse = Nothing
    End Sub

    ''' <summary>
    ''' Raises a control's event as a user's action would, whether or not its tab is showing.
    ''' </summary>
    Protected Shared Sub Raise(ByVal oControl As Object, ByVal sEvent As String, Optional ByVal e As EventArgs = Nothing)
        oControl.GetType().GetMethod("On" & sEvent, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(oControl, {If(e, EventArgs.Empty)})
    End Sub

    ''' <summary>
    ''' Runs SQL on the database the program copied into its data folder.
    ''' </summary>
    Protected Function Query(ByVal sSql As String) As DataTable
        Dim dtData As New DataTable
        Using oConnection As New SqliteConnection("Data Source=" & Path.Combine(Program.Folder, "LANVIRIA DATA", "CHFiler", "CHHistory.mdb"))
            Using oAdapter As New SqliteDataAdapter(sSql, oConnection)
                oAdapter.Fill(dtData)
            End Using
        End Using
        Return dtData
    End Function

    ''' <summary>
    ''' Fills the fields a submission of the test accounts needs, for the presenter the gateway
    ''' stand-in accepts.
    ''' </summary>
    Protected Sub FillSubmission(ByVal oForm As FrmBrowse, Optional ByVal sFile As String = Nothing)
        oForm.TxtUname.Text = Program.Presenter
        oForm.txtPassword.Text = Program.Password
        oForm.txtemail.Text = "tester@example.com"
        oForm.TxtCompanyName.Text = "Example Trading Limited"
        oForm.txtCompanyNumber.Text = "01234567"
        oForm.Opt1.Checked = True
        oForm.TxtCompAuth.Text = "ABC123"
        oForm.TxtHtmlPath.Text = If(sFile, Program.Accounts)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseBrowse()
    End Sub
End Class
