Imports System.IO
Imports System.Xml

''' <summary>
''' The rules the gateway jobs rest on: how a reply is classified and read, and how the
''' submission envelope is written.
''' </summary>
Public Class RuleTests
    Inherits ProgramTest

    Public Sub New(ByVal oProgram As Program)
        MyBase.New(oProgram)
    End Sub

    ''' <summary>
    ''' Checkresponse and ReadResponse take a path, so the reply text is written to
    ''' Response_test.XML in the data folder. Each call overwrites the file.
    ''' </summary>
    Private Function Reply(ByVal sXml As String) As String
        Dim sFile As String = Path.Combine(Program.Folder, "Response_test.XML")
        File.WriteAllText(sFile, sXml)
        Return sFile
    End Function

    ''' <summary>
    ''' Only the markers under MessageDetails vary. For example, acknowledgement gives 1, or 5 with
    ''' Function delete. Response gives 3, or 4 with delete. Error gives 2, and an unmatched
    ''' qualifier such as request gives 0.
    ''' </summary>
    <Theory>
    <InlineData("<Qualifier>acknowledgement</Qualifier>", 1)>
    <InlineData("<Qualifier>acknowledgement</Qualifier><Function>delete</Function>", 5)>
    <InlineData("<Qualifier>error</Qualifier>", 2)>
    <InlineData("<Qualifier>response</Qualifier>", 3)>
    <InlineData("<Qualifier>response</Qualifier><Function>delete</Function>", 4)>
    <InlineData("<Qualifier>request</Qualifier>", 0)>
    Public Sub CheckresponseClassifiesTheReplyByItsMarkers(ByVal sDetails As String, ByVal iCode As Integer)
        Assert.Equal(iCode, OpenBrowse().Checkresponse(Reply("<GovTalkMessage><MessageDetails>" & sDetails & "</MessageDetails></GovTalkMessage>")))
    End Sub

    <Fact>
    Public Sub ReadResponseReportsAnErrorWithTheCredentialsHint()
        ' ReadResponse writes its outcome back into bSuccess, as the later test shows it becoming
        ' True.
        Dim bSuccess As Boolean
        Dim sFile As String = Reply("<GovTalkMessage><Header><MessageDetails><Class>Accounts</Class><Qualifier>error</Qualifier></MessageDetails></Header>" &
                                    "<GovTalkDetails><GovTalkErrors><Error><RaisedBy>Gateway</RaisedBy><Number>1046</Number><Type>fatal</Type><Text>Authentication Failure</Text></Error></GovTalkErrors></GovTalkDetails></GovTalkMessage>")
        ' The error's RaisedBy, Number, Type and Text come back as labelled lines joined by CRLF,
        ' followed by the fixed credentials hint. The reply file is deleted afterwards.
        Dim sText As String = OpenBrowse().ReadResponse(sFile, 0, bSuccess)
        Assert.Equal("RaisedBy : Gateway" & vbCrLf & "Error Number : 1046" & vbCrLf & "Error Type : fatal" & vbCrLf & "Error Text : Authentication Failure" & vbCrLf &
                     "Check Companies House login credentials and company vat registration number. ", sText)
        Assert.False(bSuccess)
        Assert.False(File.Exists(sFile))
    End Sub

    <Fact>
    Public Sub ReadResponseStatusUpdatesTheRowMatchedWithoutPrefixOrWhenPadded()
        Dim oForm As FrmBrowse = OpenBrowse()
        ' Both rows carry 00012345, but only row 7 matches the reply's zero-padded
        ' SubmissionNumber 000007. The reply's CompanyNumber SC012345 differs from 00012345 in
        ' prefix and padding, and row 8 must stay PENDING.
        Query("Insert into History (TransactionID, FORM_NAME, SubType, RegistrationNo, LOG) values (7, 'Scot Ltd', 'PENDING', '00012345', 'old log'), (8, 'Other Ltd', 'PENDING', '00012345', 'other log')")
        oForm.ReadResponse(Reply("<GovTalkMessage><Header><MessageDetails><Class>GetSubmissionStatus</Class><Qualifier>response</Qualifier><TransactionID>000009</TransactionID></MessageDetails></Header>" &
                                "<Body><SubmissionStatus><Status><SubmissionNumber>000007</SubmissionNumber><StatusCode>REJECT</StatusCode><CompanyNumber>SC012345</CompanyNumber>" &
                                "<Rejections><Reject><RejectCode>0050</RejectCode><Description>Bad date</Description><InstanceNumber>1</InstanceNumber></Reject></Rejections>" &
                                "<Examiner><Telephone>0303</Telephone><Comment>Fix the date</Comment></Examiner></Status></SubmissionStatus></Body></GovTalkMessage>"), 1, False)
        Dim dtRow As DataRow = Query("Select * from History where TransactionID = 7").Rows(0)
        Assert.Equal({"REJECT", "Fix the date"}, {dtRow("SubType"), dtRow("LATESTCOMMENT")})
        ' The new status text goes in front of the existing LOG. This is why "old log" directly
        ' follows the examiner comment at the end.
        Assert.StartsWith("Check ID 000009""" & vbCrLf & "Status : 0" & vbCrLf & "Submission No : 000007" & vbCrLf & "Status Code : REJECT", dtRow("LOG"))
        Assert.Contains("Reject Code: 0050" & vbCrLf & "Description: Bad date", dtRow("LOG"))
        Assert.EndsWith("Examiner Comment: Fix the date" & "old log", dtRow("LOG"))
        Assert.Equal("PENDING", Query("Select SubType from History where TransactionID = 8").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub ReadResponseConfirmsAnAcknowledgementAndASubmission()
        Dim oForm As FrmBrowse = OpenBrowse()
        Dim bSuccess As Boolean
        ' With mode 2, a StatusAck response yields only the timestamp and the acknowledgement
        ' line, and bSuccess stays False. An Accounts response under mode 0 sets it True.
        Assert.Equal(vbCrLf & "Gateway Timestamp :T1" & vbCrLf & "The Acknowledgment has been sent",
                     oForm.ReadResponse(Reply("<GovTalkMessage><Header><MessageDetails><Class>StatusAck</Class><Qualifier>response</Qualifier><TransactionID>000005</TransactionID><GatewayTimestamp>T1</GatewayTimestamp></MessageDetails></Header></GovTalkMessage>"), 2, bSuccess))
        Assert.False(bSuccess)
        Assert.Contains("Transaction ID :000004",
                        oForm.ReadResponse(Reply("<GovTalkMessage><Header><MessageDetails><Class>Accounts</Class><Qualifier>response</Qualifier><TransactionID>000004</TransactionID><GatewayTimestamp>T2</GatewayTimestamp></MessageDetails></Header></GovTalkMessage>"), 0, bSuccess))
        Assert.True(bSuccess)
    End Sub

    Private Function Envelope(ByVal sUser As String, ByVal sPassword As String, ByVal bKeyID As Boolean) As XmlDocument
        Dim oForm As FrmBrowse = OpenBrowse()
        ' A short path, such as /tmp\Report&Notes.html: its last backslash comes well before the end
        ' of the file name.
        Dim sFile As String = Path.Combine(Path.GetTempPath(), "Report&Notes.html")
        File.Copy(Program.Accounts, sFile, True)
        ' The temp folder part keeps its forward slashes, and only the last separator is a
        ' backslash. The Filename element must come from the text after it.
        oForm.TxtHtmlPath.Text = Path.GetDirectoryName(sFile) & "\Report&Notes.html"
        Dim dicCompany As New Dictionary(Of String, String) From {
            {"transactionID", "000042"}, {"Gatewaytest", "0"}, {"CHUserName", sUser}, {"CHPassword", sPassword}, {"Email", "tester@example.com"},
            {"CompNo", "01234567"}, {"Type", "EW"}, {"CompanyName", "Example Trading Limited"}, {"CompAuth", "ABC123"}, {"KeyID", bKeyID.ToString}, {"Datesigned", "2026-03-31"}}
        Dim oEnvelope As New XmlDocument
        ' Any modal window that GenerateSubmitXML opens is answered Yes, so building the envelope
        ' cannot block the test.
        Using oDialogs As New Dialogs
            oEnvelope.Load(New clsHMRC().GenerateSubmitXML(dicCompany, Nothing, "Example"))
        End Using
        ' The copy is only needed while the envelope is built, so it is removed before returning.
        File.Delete(sFile)
        Return oEnvelope
    End Function

    Private Shared Function Element(ByVal oEnvelope As XmlDocument, ByVal sName As String) As String
        ' Matching on local-name() ignores the envelope's namespaces. The first element in
        ' document order wins, and a missing one throws on InnerText.
        Return oEnvelope.SelectSingleNode("//*[local-name()='" & sName & "']").InnerText
    End Function

    <Fact>
    Public Sub TheEnvelopeHashesTheCredentialsAndNamesTheFileAfterItsLastSegment()
        Dim oEnvelope As XmlDocument = Envelope(Program.Presenter, Program.Password, False)
        ' SenderID and Value are compared with fixed strings for TESTER and SECRET1, so any change
        ' in how the credentials are encoded fails here.
        Assert.Equal("33e79a5af876e532120c36aebb752963", Element(oEnvelope, "SenderID"))
        Assert.Equal("b18e17329cfe69cdbe1a0984572ecd68", Element(oEnvelope, "Value"))
        ' The & in Report&Notes.html is dropped, giving ReportNotes.html.
        Assert.Equal("ReportNotes.html", Element(oEnvelope, "Filename"))
        Assert.Equal("2026-03-31", Element(oEnvelope, "DateSigned"))
        ' Data must decode from Base64 to the accounts file byte for byte.
        Assert.Equal(File.ReadAllBytes(Program.Accounts), Convert.FromBase64String(Element(oEnvelope, "Data")))
    End Sub

    <Theory>
    <InlineData("TESTER", "SECRET1", False, "2381")>
    <InlineData("TESTER", "SECRET1", True, "2481")>
    <InlineData("PRESENTER_ID_PLACEHOLDER", "PRESENTER_PASSWORD_PLACEHOLDER", False, "0012")>
    Public Sub ThePackageReferenceDependsOnTheCredentialsThenOnTheKey(ByVal sUser As String, ByVal sPassword As String, ByVal bKeyID As Boolean, ByVal sReference As String)
        ' The same credentials give 2381 or 2481 depending only on KeyID, and another credential
        ' pair gives 0012.
        Assert.Equal(sReference, Element(Envelope(sUser, sPassword, bKeyID), "PackageReference"))
    End Sub
End Class
