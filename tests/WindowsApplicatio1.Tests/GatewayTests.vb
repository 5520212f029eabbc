Imports System.IO

''' <summary>
''' Submitting, checking status and acknowledging through the gateway stand-in, and the envelope
''' and reply rules those jobs rest on.
''' </summary>
Public Class GatewayTests
    Inherits ProgramTest

    Public Sub New(ByVal oProgram As Program)
        MyBase.New(oProgram)
    End Sub

    ''' <summary>
    ''' Accounts whose root is not XHTML: the file passes the program's own checks and the
    ''' gateway rejects it.
    ''' </summary>
    Private Function NotXhtmlAccounts() As String
        Dim sFile As String = Path.Combine(Program.Folder, "notxhtml.html")
        ' Dropping the XHTML default namespace declaration leaves the same markup with its root in
        ' no namespace, so the stub gateway's RejectReason answers "The document is not XHTML.".
        ' The text must match exactly, trailing space included; otherwise the file is unchanged
        ' and its submission would be accepted.
        File.WriteAllText(sFile, File.ReadAllText(Program.Accounts).Replace("xmlns=""http://www.w3.org/1999/xhtml"" ", ""))
        Return sFile
    End Function

    Private Function Submit(ByVal oForm As FrmBrowse) As String
        ' The number is read without taking it, before the click, and the submission is expected
        ' to use that same number.
        Dim sNumber As String = GetNewSubmissionNo(True)
        Using oDialogs As New Dialogs
            Raise(oForm.BtnSubmit, "Click")
            ' Every dialog during a submit fails the test. Even a refused submission, as in the
            ' wrong password test, is expected to report in RtfSubmit rather than in a dialog.
            Assert.Empty(oDialogs.Titles)
        End Using
        Return sNumber
    End Function

    <Fact>
    Public Sub SubmittingAddsAPendingRowKeepsTheCredentialsAndListsTheSubmission()
        Dim oForm As FrmBrowse = OpenBrowse()
        FillSubmission(oForm)
        Dim sNumber As String = Submit(oForm)
        Assert.Contains("The Accounts have been submitted to Companies house", oForm.RtfSubmit.Text)
        ' Single throws unless History holds exactly one row, so one submit must add exactly one
        ' row, and it must be PENDING with the number, company number and company name.
        Dim dtRow As DataRow = Query("Select * from History").Rows.Cast(Of DataRow).Single()
        Assert.Equal({sNumber, "PENDING", "01234567", "Example Trading Limited"}, {dtRow("TransactionID").ToString, dtRow("SubType"), dtRow("RegistrationNo"), dtRow("FORM_NAME")})
        Dim dtDetails As DataRow = Query("Select * from Details").Rows(0)
        ' The Details row must keep the presenter, the password encrypted with clsEncryptor, and
        ' the e-mail address in TEMPSTR1.
        Assert.Equal({Program.Presenter, Program.Password, "tester@example.com"},
                     {dtDetails("IF_USERID"), clsEncryptor.DecryptRijndael(dtDetails("IF_PASSWORD_ENC")), dtDetails("TEMPSTR1")})
        ' Combo items take the form "name:number:..." with more text after the second colon.
        Assert.Contains(oForm.cboSubmission.Items.Cast(Of String), Function(s) s.StartsWith("Example Trading Limited:" & sNumber & ":"))
    End Sub

    <Fact>
    Public Sub ARefusedPasswordShowsTheErrorWithItsHintAndAddsAnErrorRow()
        Dim oForm As FrmBrowse = OpenBrowse()
        FillSubmission(oForm)
        ' The stub gateway compares the password's hash with its own and answers a mismatch with
        ' error 1046. The form must then show that number with the credentials hint and record an
        ' ERROR row.
        oForm.txtPassword.Text = "WRONG1"
        Submit(oForm)
        Assert.Contains("Error Number : 1046", oForm.RtfSubmit.Text)
        Assert.Contains("Check Companies House login credentials", oForm.RtfSubmit.Text)
        Assert.Equal("ERROR", Query("Select SubType from History").Rows(0)(0))
    End Sub

    <Theory>
    <InlineData("", False, "Company Authentication Code Required")>
    <InlineData("ABC12", False, "Company Authentication Code")>
    <InlineData("ABC123", True, "Company Number Required")>
    Public Sub AWrongAuthenticationCodeOrCompanyNumberIsRefusedBeforeSending(ByVal sCode As String, ByVal bScotland As Boolean, ByVal sTitle As String)
        ' In each case exactly one dialog with the given title must show, while RtfSubmit stays
        ' empty and History gets no row, so each check happens before anything is sent or
        ' recorded.
        Dim oForm As FrmBrowse = OpenBrowse()
        FillSubmission(oForm)
        oForm.TxtCompAuth.Text = sCode
        ' In the third case the six-character code ABC123 passes, and it is the company number
        ' that is refused once Opt2 is checked.
        oForm.Opt2.Checked = bScotland
        Using oDialogs As New Dialogs
            Raise(oForm.BtnSubmit, "Click")
            Assert.Equal({sTitle}, oDialogs.Titles)
        End Using
        Assert.Equal("", oForm.RtfSubmit.Text)
        Assert.Equal(0, Query("Select * from History").Rows.Count)
    End Sub

    <Fact>
    Public Sub CheckingAChosenSubmissionAndThenAllUpdatesHistoryAndAcknowledges()
        Dim oForm As FrmBrowse = OpenBrowse()
        ' The first submission uses the file without the namespace, which the stub gateway will
        ' reject. The second uses the sample accounts, which it will accept.
        FillSubmission(oForm, NotXhtmlAccounts())
        Dim sRejected As String = Submit(oForm)
        FillSubmission(oForm)
        Dim sAccepted As String = Submit(oForm)
        ' Matching ":number:" picks exactly this submission, so ":12:" cannot pick the item for
        ' 112 or 120.
        oForm.cboSubmission.SelectedItem = oForm.cboSubmission.Items.Cast(Of String).First(Function(s) s.Contains(":" & sRejected & ":"))
        Using oDialogs As New Dialogs
            ' Checking one chosen submission asks the gateway about that number only. The
            ' RtfSubmit assert below shows that the check also sends the acknowledgement.
            Raise(oForm.btnCheckOnline, "Click")
        End Using
        Dim dtRejected As DataRow = Query("Select * from History where TransactionID = " & sRejected).Rows(0)
        ' The rejected row gets REJECT and, in LATESTCOMMENT, the examiner comment "Rejected: "
        ' followed by the reason. Its LOG starts with this check's entry and still holds the
        ' earlier submission text.
        Assert.Equal("REJECT", dtRejected("SubType"))
        Assert.Equal("Rejected: The document is not XHTML.", dtRejected("LATESTCOMMENT"))
        Assert.StartsWith("Check ID ", dtRejected("LOG"))
        Assert.Contains("Status Code : REJECT", dtRejected("LOG"))
        Assert.Contains("The Accounts have been submitted", dtRejected("LOG"))
        Assert.Contains("The Acknowledgment has been sent", oForm.RtfSubmit.Text)
        Assert.Equal(2, Query("Select * from History where SubType = 'N/A'").Rows.Count)

        ' "All" leaves the stub gateway with no submission number, so it reports each kept
        ' submission not yet acknowledged. The rejected one was acknowledged by the first check's
        ' StatusAck, so only the accepted one is reported. The rejected row must therefore still
        ' read REJECT.
        oForm.cboSubmission.SelectedItem = "All"
        Using oDialogs As New Dialogs
            Raise(oForm.btnCheckOnline, "Click")
        End Using
        Assert.Equal("ACCEPT", Query("Select SubType from History where TransactionID = " & sAccepted).Rows(0)(0))
        Assert.Equal("REJECT", Query("Select SubType from History where TransactionID = " & sRejected).Rows(0)(0))
    End Sub

    ''' <summary>
    ''' Points the program at a gateway on 127.0.0.1 that answers each request with the next of
    ''' the replies, and fills lClasses with the class of each request. Dispose the listener and
    ''' put the Gateway setting back afterwards.
    ''' </summary>
    Private Function ScriptedGateway(ByVal lClasses As List(Of String), ByVal ParamArray sReplies() As String) As Net.HttpListener
        ' The listener accepts any path below this prefix, so the program can post to the full
        ' gateway path that is saved below.
        Dim sPrefix As String = "http://127.0.0.1:" & Program.FreePort() & "/"
        Dim oListener As New Net.HttpListener
        oListener.Prefixes.Add(sPrefix)
        oListener.Start()
        ' The background thread answers exactly as many requests as there are replies, in order,
        ' and records the text of each request's Class element first. Then it ends. Any exception
        ' ends it quietly, including GetContext failing once the listener is disposed.
        Dim oServer As New Threading.Thread(Sub()
                                                Try
                                                    For Each sReply In sReplies
                                                        Dim oContext As Net.HttpListenerContext = oListener.GetContext()
                                                        Dim oRequest As New Xml.XmlDocument
                                                        oRequest.Load(oContext.Request.InputStream)
                                                        lClasses.Add(oRequest.GetElementsByTagName("Class")(0).InnerText)
                                                        Dim bReply As Byte() = Text.Encoding.UTF8.GetBytes(sReply)
                                                        oContext.Response.OutputStream.Write(bReply, 0, bReply.Length)
                                                        oContext.Response.Close()
                                                    Next
                                                Catch ex As Exception
                                                End Try
                                            End Sub) With {.IsBackground = True}
        oServer.Start()
        ' This changes the Gateway setting for the whole program, so the caller must put it back,
        ' as the Finally below does.
        SaveSetting("CH FIler", "Paths", "Gateway", sPrefix & "v1-0/xmlgw/Gateway")
        Return oListener
    End Function

    <Fact>
    Public Sub AStatusCheckAnsweredWithAnAcknowledgementAsksAgainAndReadsAResponseWithDelete()
        Dim oForm As FrmBrowse = OpenBrowse()
        FillSubmission(oForm)
        ' Padding gives the number as the scripted replies carry it: for example, 42 becomes
        ' 000042. Val turns it back into 42 for the combo item and the History query.
        Dim sNumber As String = Submit(oForm).PadLeft(6, "0")
        Dim sGateway As String = GetSetting("CH FIler", "Paths", "Gateway")
        Dim lClasses As New List(Of String)
        ' The watchdog ends a check that would never stop, so that the test fails and does not hang.
        Using oWatchdog As New Threading.Timer(Sub()
                                                   ' The timer fires once, after 120 seconds, on a pool
                                                   ' thread. It sets FrmBrowse's private bExitFiling
                                                   ' field through reflection, and it switches Timer1
                                                   ' off through BeginInvoke so that the change is made
                                                   ' on the form's thread.
                                                   GetType(FrmBrowse).GetField("bExitFiling", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(oForm, True)
                                                   oForm.BeginInvoke(Sub() oForm.Timer1.Enabled = False)
                                               End Sub, Nothing, 120000, Threading.Timeout.Infinite),
              oListener As Net.HttpListener = ScriptedGateway(lClasses,
                "<GovTalkMessage><Header><MessageDetails><Class>GetSubmissionStatus</Class><Qualifier>acknowledgement</Qualifier><Function>delete</Function></MessageDetails></Header></GovTalkMessage>",
                "<GovTalkMessage><Header><MessageDetails><Class>GetSubmissionStatus</Class><Qualifier>response</Qualifier><Function>delete</Function><TransactionID>" & sNumber & "</TransactionID></MessageDetails></Header>" &
                "<Body><SubmissionStatus><Status><SubmissionNumber>" & sNumber & "</SubmissionNumber><StatusCode>ACCEPT</StatusCode><CompanyNumber>01234567</CompanyNumber></Status></SubmissionStatus></Body></GovTalkMessage>",
                "<GovTalkMessage><Header><MessageDetails><Class>StatusAck</Class><Qualifier>response</Qualifier><GatewayTimestamp>T1</GatewayTimestamp><TransactionID>" & sNumber & "</TransactionID></MessageDetails></Header></GovTalkMessage>")
            ' The first scripted reply is an acknowledgement with Function delete and no body. The
            ' second is the response carrying ACCEPT for this number. The third answers the
            ' StatusAck.
            Try
                oForm.cboSubmission.SelectedItem = oForm.cboSubmission.Items.Cast(Of String).First(Function(s) s.Contains(":" & Val(sNumber) & ":"))
                Using oDialogs As New Dialogs
                    Raise(oForm.btnCheckOnline, "Click")
                End Using
            Finally
                ' The Finally restores the setting before the listener is disposed, so later tests
                ' talk to the stub gateway again even when this check throws.
                SaveSetting("CH FIler", "Paths", "Gateway", sGateway)
            End Try
        End Using
        ' The acknowledgement must lead to a second status request, and only after the response
        ' must the program send StatusAck; any other order or count fails.
        Assert.Equal({"GetSubmissionStatus", "GetSubmissionStatus", "StatusAck"}, lClasses)
        Assert.Equal("ACCEPT", Query("Select SubType from History where TransactionID = " & Val(sNumber)).Rows(0)(0))
        Assert.Contains("The Acknowledgment has been sent", oForm.RtfSubmit.Text)
    End Sub

    Private Sub DoubleClickRow(ByVal oForm As FrmBrowse, ByVal sNumber As String, ByVal oDialogs As Dialogs)
        oForm.TbControl.SelectedTab = oForm.History
        Raise(oForm.TbControl, "Click")
        ' Cells(4) is taken to hold the TransactionID. Making a cell of that row current is what
        ' points the double click at it, and the first dialog must be titled Check Status.
        oForm.DBGrdHistory.CurrentCell = oForm.DBGrdHistory.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells(4).Value.ToString = sNumber).Cells(0)
        Raise(oForm.DBGrdHistory, "DoubleClick")
        Assert.Equal("Check Status", oDialogs.Titles.First())
    End Sub

    <Fact>
    Public Sub DoubleClickingAPendingRowAsksForMissingDetailsChecksItAndShowsTheLog()
        Dim oForm As FrmBrowse = OpenBrowse()
        FillSubmission(oForm)
        Dim sFirst As String = Submit(oForm)
        Dim sSecond As String = Submit(oForm)
        ' With the password cleared, checking a pending row must first ask for user details.
        oForm.txtPassword.Text = ""
        Dim lRefused As New List(Of String)
        Using oDialogs As New Dialogs(Sub(oDialog)
                                          Dim oDetails = TryCast(oDialog, FrmUserDetails)
                                          If oDetails IsNot Nothing Then
                                              ' A separate Dialogs collects only what the first OK
                                              ' shows. With the password still empty, that must be
                                              ' exactly one dialog, Password Required. The second
                                              ' OK, with the password filled in, lets the check go
                                              ' on.
                                              Using oRefusal As New Dialogs
                                                  Raise(oDetails.BtnOk, "Click")
                                                  lRefused.AddRange(oRefusal.Titles)
                                              End Using
                                              oDetails.txtPassword.Text = Program.Password
                                              Raise(oDetails.BtnOk, "Click")
                                          End If
                                      End Sub)
            DoubleClickRow(oForm, sFirst, oDialogs)
            Assert.Contains("User Details Required", oDialogs.Titles)
        End Using
        Assert.Equal({"Password Required"}, lRefused)
        ' The check that followed the details prompt must have turned the first submission from
        ' PENDING to ACCEPT.
        Assert.Equal("ACCEPT", Query("Select SubType from History where TransactionID = " & sFirst).Rows(0)(0))

        Dim sLog As String = Nothing
        Using oDialogs As New Dialogs(Sub(oDialog)
                                          If TypeOf oDialog Is FrmLog Then sLog = CType(oDialog, FrmLog).RtfLog.Text
                                      End Sub)
            ' The second row is still PENDING. Double-clicking it must check it to ACCEPT and then
            ' open FrmLog, whose text starts with "Name - " and the company name.
            DoubleClickRow(oForm, sSecond, oDialogs)
        End Using
        Assert.Equal("ACCEPT", Query("Select SubType from History where TransactionID = " & sSecond).Rows(0)(0))
        Assert.StartsWith("Name - Example Trading Limited", sLog)
    End Sub
End Class
