' Stand-in for the Companies House XML gateway, which cannot be reached from here. It listens on
' the address given as its first argument and accepts the presenter whose user name and password
' are its second and third. It reads the GovTalk envelopes that clsHMRC writes and answers in
' GovTalk, from the request and the submissions it has kept since it started:
'   Accounts             keeps the submission and answers response.
'   GetSubmissionStatus  reports the kept submission asked for, or all not yet acknowledged:
'                        ACCEPT when the document is XHTML tagging the submission's company number
'                        as uk-bus:UKCompaniesHouseRegisteredNumber, else REJECT with the reason.
'   StatusAck            marks the statuses it last reported as acknowledged.
' Wrong credentials are answered with error 1046.
Imports System.Net
Imports System.Text
Imports <xmlns="http://www.govtalk.gov.uk/CM/envelope">
Imports <xmlns:ch="http://xmlgw.companieshouse.gov.uk">

Module Gateway
    Private Class Submission
        Public Number As String
        Public CompanyNumber As String
        Public CompanyName As String
        Public Document As Byte()
        Public Acknowledged As Boolean
    End Class

    Private ReadOnly oSubmissions As New Dictionary(Of String, Submission)
    Private oLastReported As New List(Of Submission)
    Private sSenderID As String
    Private sAuthentication As String

    Sub Main(ByVal args() As String)
        sSenderID = Md5Hex(args(1))
        sAuthentication = Md5Hex(UCase(args(2)))
        Dim oListener As New HttpListener
        oListener.Prefixes.Add(args(0))
        oListener.Start()
        Console.WriteLine("Gateway stand-in listening on " & args(0))
        Do
            Dim oContext As HttpListenerContext = oListener.GetContext()
            Dim oRequest As XDocument
            Using oReader As New IO.StreamReader(oContext.Request.InputStream)
                oRequest = XDocument.Parse(oReader.ReadToEnd())
            End Using
            Dim bReply() As Byte = Encoding.UTF8.GetBytes(Answer(oRequest).ToString())
            oContext.Response.ContentType = "text/xml; charset=utf-8"
            oContext.Response.OutputStream.Write(bReply, 0, bReply.Length)
            oContext.Response.Close()
        Loop
    End Sub

    Private Function Md5Hex(ByVal sText As String) As String
        Using oMd5 = System.Security.Cryptography.MD5.Create()
            Return String.Concat(oMd5.ComputeHash(Encoding.UTF8.GetBytes(sText)).Select(Function(b) b.ToString("x2")))
        End Using
    End Function

    ''' <summary>
    ''' The text of the first element of that local name, whatever its namespace, or "".
    ''' </summary>
    Private Function Field(ByVal oRequest As XDocument, ByVal sName As String) As String
        Dim oElement = oRequest.Descendants().FirstOrDefault(Function(x) x.Name.LocalName = sName)
        Return If(oElement Is Nothing, "", oElement.Value.Trim())
    End Function

    Private Function Answer(ByVal oRequest As XDocument) As XElement
        Dim sClass As String = Field(oRequest, "Class")
        Dim sTransactionID As String = Field(oRequest, "TransactionID")
        If Field(oRequest, "SenderID") <> sSenderID OrElse Field(oRequest, "Value") <> sAuthentication Then
            Return Reply(sClass, sTransactionID, GovTalkError(1046, "Authentication Failure. The supplied user credentials failed validation for the requested service."), Nothing)
        End If
        Select Case sClass
            Case "Accounts"
                Dim oSubmission As New Submission With {
                    .Number = Field(oRequest, "SubmissionNumber"),
                    .CompanyNumber = Field(oRequest, "CompanyNumber"),
                    .CompanyName = Field(oRequest, "CompanyName"),
                    .Document = Convert.FromBase64String(Field(oRequest, "Data"))}
                oSubmissions(oSubmission.Number) = oSubmission
                Console.WriteLine("Accounts " & oSubmission.Number & " kept for " & oSubmission.CompanyName)
                Return Reply(sClass, sTransactionID, Nothing, Nothing)
            Case "GetSubmissionStatus"
                Dim sNumber As String = Field(oRequest, "SubmissionNumber")
                If sNumber = "" Then
                    oLastReported = oSubmissions.Values.Where(Function(s) Not s.Acknowledged).ToList()
                ElseIf oSubmissions.ContainsKey(sNumber) Then
                    oLastReported = New List(Of Submission) From {oSubmissions(sNumber)}
                Else
                    Return Reply(sClass, sTransactionID, GovTalkError(9999, "Submission number " & sNumber & " is not known to the gateway."), Nothing)
                End If
                Return Reply(sClass, sTransactionID, Nothing,
                             <ch:SubmissionStatus><%= oLastReported.Select(AddressOf StatusOf) %></ch:SubmissionStatus>)
            Case "StatusAck"
                oLastReported.ForEach(Sub(s) s.Acknowledged = True)
                Return Reply(sClass, sTransactionID, Nothing, <ch:StatusAck><ch:Message>Thank you</ch:Message></ch:StatusAck>)
            Case Else
                Return Reply(sClass, sTransactionID, GovTalkError(1001, "The message class " & sClass & " is not supported."), Nothing)
        End Select
    End Function

    Private Function GovTalkError(ByVal iNumber As Integer, ByVal sText As String) As XElement
        Return <GovTalkErrors>
                   <Error>
                       <RaisedBy>Gateway</RaisedBy>
                       <Number><%= iNumber %></Number>
                       <Type>fatal</Type>
                       <Text><%= sText %></Text>
                   </Error>
               </GovTalkErrors>
    End Function

    ''' <summary>
    ''' The GovTalk answer: Qualifier error when there are errors, else response.
    ''' </summary>
    Private Function Reply(ByVal sClass As String, ByVal sTransactionID As String, ByVal oErrors As XElement, ByVal oBody As XElement) As XElement
        Return <GovTalkMessage>
                   <EnvelopeVersion>2.0</EnvelopeVersion>
                   <Header>
                       <MessageDetails>
                           <Class><%= sClass %></Class>
                           <Qualifier><%= If(oErrors Is Nothing, "response", "error") %></Qualifier>
                           <TransactionID><%= sTransactionID %></TransactionID>
                           <GatewayTimestamp><%= Now.ToString("yyyy-MM-ddTHH:mm:ss.fff") %></GatewayTimestamp>
                       </MessageDetails>
                       <SenderDetails/>
                   </Header>
                   <GovTalkDetails>
                       <Keys/>
                       <%= oErrors %>
                   </GovTalkDetails>
                   <Body><%= oBody %></Body>
               </GovTalkMessage>
    End Function

    Private Function StatusOf(ByVal oSubmission As Submission) As XElement
        Dim sReason As String = RejectReason(oSubmission)
        Dim oStatus = <ch:Status>
                          <ch:SubmissionNumber><%= oSubmission.Number %></ch:SubmissionNumber>
                          <ch:StatusCode><%= If(sReason Is Nothing, "ACCEPT", "REJECT") %></ch:StatusCode>
                          <ch:CompanyNumber><%= oSubmission.CompanyNumber %></ch:CompanyNumber>
                      </ch:Status>
        If sReason IsNot Nothing Then
            oStatus.Add(<ch:Rejections>
                            <ch:Reject>
                                <ch:RejectCode>9999</ch:RejectCode>
                                <ch:Description><%= sReason %></ch:Description>
                                <ch:InstanceNumber>1</ch:InstanceNumber>
                            </ch:Reject>
                        </ch:Rejections>,
                        <ch:Examiner>
                            <ch:Telephone>Gateway stand-in</ch:Telephone>
                            <ch:Comment>Rejected: <%= sReason %></ch:Comment>
                        </ch:Examiner>)
        End If
        Return oStatus
    End Function

    ''' <summary>
    ''' Nothing when the document is XHTML whose uk-bus:UKCompaniesHouseRegisteredNumber holds the
    ''' submission's company number, else why not.
    ''' </summary>
    Private Function RejectReason(ByVal oSubmission As Submission) As String
        Dim oDocument As XDocument
        Try
            Using oStream As New IO.MemoryStream(oSubmission.Document)
                oDocument = XDocument.Load(oStream)
            End Using
        Catch ex As Xml.XmlException
            Return "The document is not well-formed XHTML (" & ex.Message & ")."
        End Try
        If oDocument.Root.Name <> XName.Get("html", "http://www.w3.org/1999/xhtml") Then
            Return "The document is not XHTML."
        End If
        ' This stub accepts or rejects only on whether the document is XHTML and on whether the
        ' element named uk-bus:UKCompaniesHouseRegisteredNumber contains the company number. The
        ' Companies House gateway examines the accounts themselves before accepting them, so an
        ' ACCEPT here says nothing of how a real filing would fare.
        Dim oNumber = oDocument.Descendants().FirstOrDefault(Function(x) CStr(x.Attribute("name")) = "uk-bus:UKCompaniesHouseRegisteredNumber")
        If oNumber Is Nothing Then
            Return "The document does not tag the company's registered number."
        ElseIf Not oNumber.Value.Contains(oSubmission.CompanyNumber) Then
            Return "The registered number in the document (" & oNumber.Value.Trim() & ") is not the company number " & oSubmission.CompanyNumber & "."
        End If
        Return Nothing
    End Function
End Module
