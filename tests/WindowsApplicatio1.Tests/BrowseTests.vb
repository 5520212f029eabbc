Imports System.IO

''' <summary>
''' Starting the program, its Details, Company Information and History tabs, and its menus.
''' </summary>
Public Class BrowseTests
    Inherits ProgramTest

    Public Sub New(ByVal oProgram As Program)
        MyBase.New(oProgram)
    End Sub

    <Fact>
    Public Sub NewDataFolderGetsTheDatabaseFromOrgfilesAndAgreeingHidesTheTermsForGood()
        ' A Disclaim of 0 under the CM+ key makes this first start show the disclaimer panel. The
        ' final assert starts the form again to show that agreeing outlasts the form that was
        ' closed.
        SaveSetting("CM+", "Controls", "Disclaim", 0)
        Dim oForm As FrmBrowse = OpenBrowse()
        ' The history database, named as sDBFilename in modCommon, must exist under LANVIRIA
        ' DATA\CHFiler in the program folder after this first start.
        Assert.True(File.Exists(Path.Combine(Program.Folder, "LANVIRIA DATA", "CHFiler", "CHHistory.mdb")))
        Assert.True(oForm.PanelDisclaim.Visible)
        Raise(oForm.BtnDisclaim, "Click")
        Assert.False(oForm.PanelDisclaim.Visible)
        CloseBrowse()
        Assert.False(OpenBrowse().PanelDisclaim.Visible)
    End Sub

    <Fact>
    Public Sub PreviewOfAMissingFileSaysThePathIsInvalid()
        Dim oForm As FrmBrowse = OpenBrowse()
        ' This is a relative name of a file that does not exist. Clicking Button1 must then show a
        ' dialog titled Invalid file.
        oForm.TxtHtmlPath.Text = "missing.html"
        Using oDialogs As New Dialogs
            Raise(oForm.Button1, "Click")
            Assert.Contains("Invalid file", oDialogs.Titles)
        End Using
    End Sub
    <Fact>
    Public Sub DetailsAreKeptAndAnInvalidEmailShowsItsLabel()
        Dim oForm As FrmBrowse = OpenBrowse()
        Dim sEncrypted As String = Nothing
        clsEncryptor.EncryptRijndael("KEPT1", sEncrypted)
        ' The password is stored as clsEncryptor's Base64 text, so the field reads KEPT1 after the
        ' restart only if the form decrypts it on load. TEMPSTR1 holds the e-mail address.
        Query("Update Details set IF_USERID = 'KEPTUSER', IF_PASSWORD_ENC = '" & sEncrypted & "', TEMPSTR1 = 'kept@example.com'")
        CloseBrowse()
        oForm = OpenBrowse()
        Assert.Equal({"KEPTUSER", "KEPT1", "kept@example.com"}, {oForm.TxtUname.Text, oForm.txtPassword.Text, oForm.txtemail.Text})
        oForm.TbControl.SelectedTab = oForm.Details
        Assert.False(oForm.lblemail.Visible)
        ' With no @ sign the address fails checkemail's pattern, so checkemail returns True
        ' (invalid) and lblemail must show once the box loses focus.
        oForm.txtemail.Text = "kept.example.com"
        Raise(oForm.txtemail, "LostFocus")
        Assert.True(oForm.lblemail.Visible)
        ' The invalid address does not stop Next: the company information tab is still selected
        ' afterwards.
        Raise(oForm.BtnNext, "Click")
        Assert.Equal("lblCompinfo", oForm.TbControl.SelectedTab.Name)
    End Sub

    <Fact>
    Public Sub TheIxbrlFileFillsABlankNameAndNumberAndTheNumberTakesDigitsOnly()
        Dim oForm As FrmBrowse = OpenBrowse()
        oForm.TbControl.SelectedTab = oForm.lblCompinfo
        ' For the sample accounts checkFileIsXml returns 0 and copies the company name and number
        ' from the file into the blank boxes.
        Assert.Equal(0, oForm.checkFileIsXml(Program.Accounts))
        Assert.Equal("Example Trading Limited", oForm.TxtCompanyName.Text)
        Assert.Equal("01234567", oForm.txtCompanyNumber.Text)
        Dim oLetter As New KeyPressEventArgs("A"c)
        ' A letter is swallowed (Handled is set) and lblNumerics is shown, while a digit is let
        ' through to the box.
        Raise(oForm.txtCompanyNumber, "KeyPress", oLetter)
        Assert.True(oLetter.Handled)
        Assert.True(oForm.lblNumerics.Visible)
        Dim oDigit As New KeyPressEventArgs("7"c)
        Raise(oForm.txtCompanyNumber, "KeyPress", oDigit)
        Assert.False(oDigit.Handled)
    End Sub

    <Fact>
    Public Sub ANameThatDiffersFromTheFileIsRefused()
        Dim oForm As FrmBrowse = OpenBrowse()
        ' A name typed by hand that differs from the file makes checkFileIsXml return -2 and show
        ' Incorrect Information rather than replace the name.
        oForm.TxtCompanyName.Text = "Other Company Limited"
        Using oDialogs As New Dialogs
            Assert.Equal(-2, oForm.checkFileIsXml(Program.Accounts))
            Assert.Contains("Incorrect Information", oDialogs.Titles)
        End Using
    End Sub

    Private Function RunWithCommandLine(ByVal sCommandLine As String) As String
        ' The test assembly is run as its own process under mono, with the whole command line
        ' passed as one quoted argument, so that CommandLineChild's Main prints the fields it
        ' filled.
        Dim oStart As New ProcessStartInfo("mono", """" & IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "WindowsApplicatio1.Tests.exe") & """ """ & sCommandLine & """") With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True, .WorkingDirectory = Program.Folder}
        Using oChild As Process = Process.Start(oStart)
            ' Standard output is read to its end before waiting, so the child cannot block on a
            ' full pipe. The child gets 60 seconds, and a nonzero exit code fails the test with
            ' the child's standard error as the message.
            Dim sFields As String = oChild.StandardOutput.ReadToEnd().Trim()
            Assert.True(oChild.WaitForExit(60000))
            Assert.True(oChild.ExitCode = 0, oChild.StandardError.ReadToEnd())
            Return sFields
        End Using
    End Function

    <Fact>
    Public Sub TheCommandLinePrefillsTheFieldsAndFileExitCloses()
        OpenBrowse()
        CloseBrowse()
        Dim sPassword As String = Nothing
        clsEncryptor.EncryptRijndael("PW2", sPassword)
        ' The fields are separated by "|". The expected output shows the SC prefix dropped from
        ' the number (SC123456 gives 123456), the authentication code cut to six characters
        ' (ABC1234567 gives ABC123), the password decrypted, S checking Opt2, the date read and
        ' the Details tab selected.
        Assert.Equal("Acme Ltd|123456|ABC123|USER2|PW2|/data/acme.html|True|acme@example.com|" & CDate("01/02/2025").ToString("yyyy-MM-dd") & "|Details",
                     RunWithCommandLine("Acme Ltd|SC123456|ABC1234567|USER2|" & sPassword & "|/data/acme.html|S|acme@example.com|01/02/2025"))
        ' Given only a name and a number, the form opens on the History tab instead.
        Assert.EndsWith("|History", RunWithCommandLine("Acme Ltd|SC123456"))
    End Sub

    <Fact>
    Public Sub HistoryListsFiltersAndShowsALogThatPrints()
        Dim oForm As FrmBrowse = OpenBrowse()
        ' The four rows carry one of each SubType. With ChkHidenon checked one of them is hidden,
        ' so 3 rows show; once it is cleared all 4 show.
        Query("Insert into History (TransactionID, FORM_NAME, [Date], SubType, LOG) values (1, 'One Ltd', '2026-01-01', 'ACCEPT', 'accepted log'), " &
              "(2, 'Two Ltd', '2026-01-02', 'ERROR', 'error log'), (3, 'Tester', '2026-01-03', 'N/A', 'status log'), (4, 'Four Ltd', '2026-01-04', 'PENDING', 'pending log')")
        oForm.TbControl.SelectedTab = oForm.History
        Raise(oForm.TbControl, "Click")
        Assert.Equal(3, oForm.DBGrdHistory.RowCount)
        oForm.ChkHidenon.Checked = False
        Assert.Equal(4, oForm.DBGrdHistory.RowCount)
        ' Filtering on ACCEPT leaves only TransactionID 1, One Ltd, which becomes the row the
        ' double click acts on.
        oForm.cboFilter.Text = "ACCEPT"
        Raise(oForm.BtnFilter, "Click")
        Assert.Equal(1, oForm.DBGrdHistory.RowCount)
        Dim sLog As String = Nothing
        ' The callback runs while FrmLog is open. It reads the log and clicks Print, so a failing
        ' print fails this test.
        Using oDialogs As New Dialogs(Sub(oDialog)
                                          If TypeOf oDialog Is FrmLog Then
                                              sLog = CType(oDialog, FrmLog).RtfLog.Text
                                              Raise(CType(oDialog, FrmLog).btnPrint, "Click")
                                          End If
                                      End Sub)
            Raise(oForm.DBGrdHistory, "DoubleClick")
        End Using
        ' The log shows "Name - " and FORM_NAME, then a line break, then the LOG column.
        Assert.Equal("Name - One Ltd" & vbCrLf & "accepted log", sLog)
    End Sub

    <Fact>
    Public Sub ChangeTransactionIdSetsTheNumberTheNextSubmissionTakes()
        Dim oForm As FrmBrowse = OpenBrowse()
        ' A read with bReportOnly True does not move the counter, so lNext is ten above the number
        ' the next submission would take.
        Dim lNext As Long = GetNewSubmissionNo(True) + 10
        Using oDialogs As New Dialogs(Sub(oDialog)
                                          If TypeOf oDialog Is ModifyTNumber Then
                                              CType(oDialog, ModifyTNumber).NumericUpDown1.Value = lNext
                                              Raise(CType(oDialog, ModifyTNumber).OK_Button, "Click")
                                          End If
                                      End Sub)
            oForm.ChangeTransactionIDToolStripMenuItem.PerformClick()
        End Using
        ' Suppose the counter read 5, so lNext is 15. The dialog sets it to 15,
        ' GetNewSubmissionNo(False) hands out 15 and saves 16, and the read-only call that follows
        ' gives 16.
        Assert.Equal(lNext, GetNewSubmissionNo(False))
        Assert.Equal(lNext + 1, GetNewSubmissionNo(True))
    End Sub

    <Fact>
    Public Sub HelpAboutShowsTheProgramsTitleAndVersion()
        Dim oForm As FrmBrowse = OpenBrowse()
        Dim sShown As String = Nothing
        Using oDialogs As New Dialogs(Sub(oDialog)
                                          If TypeOf oDialog Is AboutBox1 Then
                                              sShown = CType(oDialog, AboutBox1).LabelProductName.Text & " " & CType(oDialog, AboutBox1).LabelVersion.Text
                                          End If
                                      End Sub)
            oForm.AboutToolStripMenuItem.PerformClick()
        End Using
        ' The product name, then "Version " and the four-part assembly version, exactly as
        ' AboutBox1_Load puts them in the two labels.
        Assert.Equal("Companies House Filer Version 1.0.0.0", sShown)
    End Sub
End Class
