Imports System.IO
Imports Mono.Data.Sqlite

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The program as its start lays it out: a data folder under APPDATA whose ORGFILES holds an
''' empty database made from the schema, the settings the start writes, and the gateway stand-in
''' on 127.0.0.1 accepting the presenter TESTER with the password SECRET1. The user's settings
''' are put back as they were when the tests end.
''' </summary>
Public Class Program
    Implements IDisposable
    Public Const Presenter As String = "TESTER"
    Public Const Password As String = "SECRET1"
    Public Shared ReadOnly Root As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", ".."))
    Public Shared ReadOnly Accounts As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "accounts.html")
    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "chfiler-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly oGateway As Process
    Private ReadOnly sStartFolder As String = Environment.CurrentDirectory
    Private ReadOnly sSettings As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), ".mono", "registry", "CurrentUser", "software", "vb and vba program settings")

    Public Sub New()
        Directory.CreateDirectory(Path.Combine(Folder, "LANVIRIA DATA", "ORGFILES"))
        Shell("cp -a """ & sSettings & """ """ & Folder & "/settings""")
        Environment.CurrentDirectory = Folder
        Environment.SetEnvironmentVariable("APPDATA", ".")
        Using oConnection As New SqliteConnection("Data Source=" & Path.Combine(Folder, "LANVIRIA DATA", "ORGFILES", "CHHistory.mdb"))
            oConnection.Open()
            Using oCommand As New SqliteCommand(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "History.sql")), oConnection)
                oCommand.ExecuteNonQuery()
            End Using
        End Using
        Dim iPort As Integer = FreePort()
        oGateway = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(Root, "stubs", "Gateway", "bin", "Debug", "net48", "Gateway.exe") &
                                 """ http://127.0.0.1:" & iPort & "/ " & Presenter & " " & Password) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        oGateway.StandardOutput.ReadLine()
        SaveSetting("CH FIler", "Paths", "Gateway", "http://127.0.0.1:" & iPort & "/v1-0/xmlgw/Gateway")
        SaveSetting("CH FIler", "Paths", "exepath", Path.Combine(Root, "stubs", "FilingChecker", "bin", "Debug", "net48"))
        Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\Microsoft\Windows\CurrentVersion\Run").Close()
    End Sub

    ''' <summary>
    ''' A new data folder: DBPATH is left for the program to set, and the next load copies the
    ''' database from ORGFILES.
    ''' </summary>
    Public Sub NewDataFolder()
        SaveSetting("CH FIler", "Paths", "DBPATH", "")
        If Directory.Exists(Path.Combine(Folder, "LANVIRIA DATA", "CHFiler")) Then
            Directory.Delete(Path.Combine(Folder, "LANVIRIA DATA", "CHFiler"), True)
        End If
    End Sub

    ''' <summary>
    ''' A port on 127.0.0.1 that nothing listens on.
    ''' </summary>
    Public Shared Function FreePort() As Integer
        Dim oListener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        oListener.Start()
        FreePort = CType(oListener.LocalEndpoint, Net.IPEndPoint).Port
        oListener.Stop()
    End Function

    Private Shared Sub Shell(ByVal sCommand As String)
        Process.Start(New ProcessStartInfo("bash", "-c '" & sCommand & "'") With {.UseShellExecute = False}).WaitForExit()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        oGateway.Kill()
        Shell("rm -rf """ & sSettings & """; [ -d """ & Folder & "/settings"" ] && cp -a """ & Folder & "/settings"" """ & sSettings & """")
        Environment.CurrentDirectory = sStartFolder
        Directory.Delete(Folder, True)
    End Sub
End Class

<CollectionDefinition("Program")>
Public Class ProgramCollection
    Implements ICollectionFixture(Of Program)
End Class

''' <summary>
''' Answers every modal window that opens while it lives, the message boxes included, and keeps
''' their titles. The answer is Yes unless the test answers the window itself. Windows that were
''' open before are left to whoever opened them.
''' </summary>
Public Class Dialogs
    Implements IDisposable
    Public ReadOnly Titles As New List(Of String)
    Private ReadOnly oAnswer As Action(Of Form)
    Private ReadOnly oTimer As New Timer With {.Interval = 50}
    Private ReadOnly oBefore As List(Of Form) = Application.OpenForms.Cast(Of Form)().ToList()

    Public Sub New(Optional ByVal oAnswer As Action(Of Form) = Nothing)
        Me.oAnswer = oAnswer
        AddHandler oTimer.Tick, AddressOf Answer
        oTimer.Start()
    End Sub

    Private Sub Answer(ByVal sender As Object, ByVal e As EventArgs)
        For Each oForm In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal AndAlso f.Visible AndAlso Not oBefore.Contains(f)).ToList()
            Titles.Add(oForm.Text)
            If oAnswer IsNot Nothing Then oAnswer(oForm)
            If oForm.Visible Then oForm.DialogResult = DialogResult.Yes
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        oTimer.Dispose()
    End Sub
End Class
