' Launches a separate filing-checker executable and manages whether it runs at Windows logon. The
' folder comes from the "Paths/exepath" setting, with a default, and gets a trailing backslash
' before the file name is appended. The startup checkbox writes or deletes a value under the
' current user's Run registry key. The load handler seeds the "Autotick" setting once, on first
' run.
Imports Microsoft.Win32

Public Class FrmPoller


    Private Sub FrmPoller_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        Me.CenterToScreen()

        ' GetSetting returns "" only when "Autotick" was never saved. Checking chkonstartup then
        ' raises its CheckedChanged handler, if it was unchecked, which registers the checker
        ' under the Run key.
        If GetSetting("CH FIler", "Controls", "Autotick", "") = "" Then
            SaveSetting("CH FIler", "Controls", "Autotick", "False")
            chkonstartup.Checked = True
        End If


    End Sub

    Private Sub BtnPoller_Click(sender As System.Object, e As System.EventArgs) Handles BtnPoller.Click

        checkandrunpollerexe()

    End Sub

    Public Sub checkandrunpollerexe()

        Try
            Dim startInfo As New System.Diagnostics.ProcessStartInfo
            Dim p As String

            p = GetSetting("CH FIler", "Paths", "exepath", "C:\Program Files\Lanviria\CH FILER\")
            ' Without this, a saved folder such as "D:\Apps" would give "D:\AppsLanviria Companies
            ' House Filing Checker.exe".
            If Strings.Right(p, 1) <> "\" Then p = p & "\"
            startInfo.FileName = p & "Lanviria Companies House Filing Checker.exe"

            startInfo.WindowStyle = ProcessWindowStyle.Normal

            If System.IO.File.Exists(startInfo.FileName) Then
                System.Diagnostics.Process.Start(startInfo)
            Else
                MsgBox("The System is unable to find the Filing Checker in the location (" & startInfo.FileName & ")", MsgBoxStyle.Exclamation, "Unable to run Filing Checker")
            End If

        Catch ex As System.Exception

            Throw ex
        End Try

    End Sub
    Private Sub BtnClose_Click(sender As System.Object, e As System.EventArgs) Handles BtnClose.Click
        Me.Close()
    End Sub


    Public Sub AddCurrentKey(name As String, path As String)
        Dim ourKey As RegistryKey

        ourKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run", True)
        ourKey.SetValue(name, path)
        ourKey.Close()

    End Sub

    Public Sub RemoveCurrentKey(name As String)
        Dim ourKey As RegistryKey
        ourKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run", True)
        ' Passing False means deleting a value that is not there raises no exception.
        ourKey.DeleteValue(name, False)
        ourKey.Close()
    End Sub

    Private Sub chknoshow_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chknoshow.CheckedChanged
        ' Stores the inverse of the checkbox, so ticking "no show" saves False.
        SaveSetting("CH FIler", "Controls", "Showmsg", chknoshow.Checked = False)
    End Sub

    Private Sub chkonstartup_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkonstartup.CheckedChanged

        Dim p As String

        p = GetSetting("CH FIler", "Paths", "exepath", "C:\Program Files\Lanviria\CH FILER\")
        If Strings.Right(p, 1) <> "\" Then p = p & "\"

        p = p & "Lanviria Companies House Filing Checker.exe"

        If chkonstartup.CheckState = CheckState.Checked Then
            AddCurrentKey("KTRAYPOLLAPP", p)
        Else
            RemoveCurrentKey("KTRAYPOLLAPP")
        End If

    End Sub


End Class
