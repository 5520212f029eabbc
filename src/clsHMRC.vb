' Builds request files in the GovTalk envelope format for the Companies House XML gateway, sends
' them and stores the replies. Each of the three generator methods writes an indented UTF-8 file
' named Submit_<name>_<ddMMyyyy>.XML under strXmlPath and returns that path. All three share the
' same header: transaction ID, test flag, MD5-hex username and password, email and channel
' routing. Only the Body differs: an accounts form carrying a Base64-encoded file, a submission
' status query, or a status acknowledgement. SubmitCH takes a returned path, posts the file's XML
' to the gateway and saves the parsed reply beside it, with "Submit" swapped for "Response". The
' expected order is therefore generate, then SubmitCH on the path it returned.
Imports System.Data
Imports System.IO
Imports System.Xml
Imports System.Text
Imports System.Net
Imports System.Windows.Forms
''' <summary>
''' Holds no state of its own; every generator locates its output by joining strXmlPath and the
''' built file name with sCatPath.
''' </summary>
Public Class clsHMRC
    ''' <summary>
    ''' Needs dictParam keys transactionID, Gatewaytest, CHUserName, CHPassword, Email, CompNo,
    ''' Type, CompanyName, CompAuth, KeyID and Datesigned, plus the file path in
    ''' FrmBrowse.TxtHtmlPath. A missing key raises KeyNotFoundException, which lands in the Catch
    ''' below. No return type is declared, so the path comes back as Object.
    ''' </summary>
    Public Function GenerateSubmitXML(ByVal dictParam As Dictionary(Of String, String), ByVal dictParamDouble As Dictionary(Of String, Double), ByVal strfilename As String)
        Try
            ' A name of ABC gives Submit_ABC_ followed by today's day, month and four-digit year,
            ' then .XML. The other two generators use the same prefix, so calling any of them with
            ' the same name on the same day overwrites this file.
            strfilename = "Submit_" & strfilename & "_" & Now.Date.ToString("ddMMyyyy") & ".XML"
            strfilename = sCatPath(strXmlPath, strfilename)
            Dim writer As XmlTextWriter = New XmlTextWriter(strfilename, System.Text.Encoding.UTF8)
            writer.Formatting = Formatting.Indented
            writer.Indentation = 4
            writer.IndentChar = " "
            writer.WriteStartDocument()
            ' The namespace is written as a plain xmlns attribute, so the unprefixed child
            ' elements below fall in the envelope namespace in the output text.
            writer.WriteStartElement("GovTalkMessage")
            writer.WriteStartAttribute("xmlns")
            writer.WriteValue("http://www.govtalk.gov.uk/CM/envelope")
            writer.WriteEndAttribute()
            writer.WriteStartElement("EnvelopeVersion")
            writer.WriteString("2.0")
            writer.WriteEndElement()

            ' Header and everything down to the end of GovTalkDetails is written identically by
            ' all three generators except for the Class text, so a change to the envelope must be
            ' repeated in each.
            writer.WriteStartElement("Header")
            writer.WriteStartElement("MessageDetails")
            writer.WriteStartElement("Class")
            writer.WriteString("Accounts")
            writer.WriteEndElement()
            writer.WriteStartElement("Qualifier")
            writer.WriteString("request")
            writer.WriteEndElement()

            writer.WriteStartElement("TransactionID")
            ' The same transactionID value is written again as SubmissionNumber in the form
            ' header.
            writer.WriteString(dictParam("transactionID"))
            writer.WriteEndElement()
            writer.WriteStartElement("GatewayTest")
            writer.WriteString(dictParam("Gatewaytest"))
            writer.WriteEndElement()
            writer.WriteEndElement()

            writer.WriteStartElement("SenderDetails")
            writer.WriteStartElement("IDAuthentication")
            writer.WriteStartElement("SenderID")
            ' SenderID and the authentication Value carry the 32-character MD5 hex of the username
            ' and password rather than the raw text, even though Method reads "clear".
            writer.WriteString(OneWayEncrypt(dictParam("CHUserName")))
            writer.WriteEndElement()
            writer.WriteStartElement("Authentication")
            writer.WriteStartElement("Method")
            writer.WriteString("clear")
            writer.WriteEndElement()

            writer.WriteStartElement("Value")
            writer.WriteString(OneWayEncrypt(dictParam("CHPassword")))
            writer.WriteEndElement()
            writer.WriteEndElement()
            writer.WriteEndElement()

            writer.WriteStartElement("EmailAddress")
            writer.WriteString(dictParam("Email"))
            writer.WriteEndElement()
            writer.WriteEndElement()
            writer.WriteEndElement()

            writer.WriteStartElement("GovTalkDetails")
            writer.WriteStartElement("Keys")
            ' Keys is written as an empty element.
            writer.WriteEndElement()

            writer.WriteStartElement("ChannelRouting")
            writer.WriteStartElement("Channel")
            writer.WriteStartElement("URI")
            writer.WriteString("1619")
            writer.WriteEndElement()

            writer.WriteStartElement("Product")
            writer.WriteString("Lanviria CH Filer")
            writer.WriteEndElement()

            writer.WriteStartElement("Version")
            writer.WriteString("1.00")
            writer.WriteEndElement()
            writer.WriteEndElement()
            writer.WriteEndElement()
            writer.WriteEndElement()

            writer.WriteStartElement("Body")
            writer.WriteStartElement("FormSubmission")
            writer.WriteStartAttribute("xmlns")
            writer.WriteValue("http://xmlgw.companieshouse.gov.uk/Header")
            writer.WriteEndAttribute()
            writer.WriteStartAttribute("xmlns:bs")
            writer.WriteValue("http://xmlgw.companieshouse.gov.uk")
            writer.WriteEndAttribute()
            writer.WriteStartAttribute("xmlns:xsi")
            writer.WriteValue("http://www.w3.org/2001/XMLSchema-instance")
            writer.WriteEndAttribute()
            writer.WriteStartAttribute("xsi:schemaLocation")
            writer.WriteValue("http://xmlgw.companieshouse.gov.uk/Header http://xmlgw.companieshouse.gov.uk/v2-1/schema/forms/FormSubmission-v2-10.xsd")
            writer.WriteEndAttribute()

            writer.WriteStartElement("FormHeader")
            writer.WriteStartElement("CompanyNumber")
            writer.WriteString(dictParam("CompNo"))
            writer.WriteEndElement()
            writer.WriteStartElement("CompanyType")
            writer.WriteString(dictParam("Type"))
            writer.WriteEndElement()
            writer.WriteStartElement("CompanyName")
            writer.WriteString(dictParam("CompanyName"))
            writer.WriteEndElement()
            writer.WriteStartElement("CompanyAuthenticationCode")
            writer.WriteString(dictParam("CompAuth"))
            writer.WriteEndElement()
            writer.WriteStartElement("PackageReference")
            ' Both literals must match for the first value to be chosen. Otherwise KeyID is
            ' converted by CBool: "True" or any nonzero number such as "1" gives 2481, while
            ' "False" or "0" gives 2381. Any other text, such as "yes", throws
            ' InvalidCastException. Because And does not short-circuit, both dictionary lookups
            ' run every time.
            If dictParam("CHUserName") = "PRESENTER_ID_PLACEHOLDER" And dictParam("CHPassword") = "PRESENTER_PASSWORD_PLACEHOLDER" Then
                writer.WriteString("0012")
            Else
                If CBool(dictParam("KeyID")) = True Then
                    writer.WriteString("2481")
                Else
                    writer.WriteString("2381")
                End If
            End If
            writer.WriteEndElement()
            writer.WriteStartElement("Language")
            writer.WriteString("EN")
            writer.WriteEndElement()
            writer.WriteStartElement("FormIdentifier")
            writer.WriteString("Accounts")
            writer.WriteEndElement()
            writer.WriteStartElement("SubmissionNumber")
            writer.WriteString(dictParam("transactionID"))
            writer.WriteEndElement()
            writer.WriteEndElement()

            writer.WriteStartElement("DateSigned")
            ' CDate parses Datesigned with the current culture's date rules, and Format then
            ' always writes it as year-month-day joined by dashes, whatever order the input used.
            writer.WriteValue(Format(CDate(dictParam("Datesigned")), "yyyy-MM-dd"))
            writer.WriteEndElement()

            writer.WriteStartElement("Form")
            ' Form is written as an empty element.
            writer.WriteEndElement()

            writer.WriteStartElement("Document")
            writer.WriteStartElement("Data")
            ' The file named in the text box is read whole and Base64-encoded, with a line break
            ' after every 76 characters.
            writer.WriteString(encodefile(sCatPath(strXmlPath, "encodedxml.txt"), FrmBrowse.TxtHtmlPath.Text))
            writer.WriteEndElement()

            writer.WriteStartElement("Date")
            ' Document Date is the moment of writing, not the signing date written above.
            writer.WriteValue(Format(System.DateTime.Now, "yyyy-MM-dd"))
            writer.WriteEndElement()

            writer.WriteStartElement("Filename")
            ' Replace is case-sensitive and removes every ".html" in the path. A file named
            ' Report.HTML therefore keeps that text and becomes Report.HTML.html below.
            Dim strFN As String = Replace(FrmBrowse.TxtHtmlPath.Text, ".html", "")
            ' Builds the file name from the last path segment, of which Left keeps at most 27
            ' characters. ".html" is appended and every "&" is removed. Example:
            ' C:\Accounts\Folder\Report&Notes.html gives Report&Notes, then ReportNotes.html.
            writer.WriteValue(Replace(Left(Mid(strFN, InStrRev(strFN, "\") + 1), 27) + ".html", "&", ""))
            writer.WriteEndElement()

            writer.WriteStartElement("ContentType")
            writer.WriteValue("application/xml")
            writer.WriteEndElement()

            writer.WriteStartElement("Category")
            writer.WriteValue("ACCOUNTS")
            writer.WriteEndElement()
            ' This closes Document. The next three lines close FormSubmission, Body and
            ' GovTalkMessage in that order.
            writer.WriteEndElement()

            writer.WriteEndElement()
            writer.WriteEndElement()
            writer.WriteEndElement()

            writer.WriteEndDocument()
            ' Closing flushes the writer and releases the file, so SubmitCH can load it.
            writer.Close()
            writer = Nothing

            Return strfilename
        Catch ex As Exception
            ' The user sees the message here before the exception is rethrown to the caller.
            MsgBox(ex.Message)
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Hashes the UTF-8 bytes of the text with MD5 and renders each of the 16 hash bytes as two
    ''' lowercase hex digits. The result is always 32 characters; a byte of 10, for example, becomes
    ''' "0a". The ByRef argument is never changed. A Nothing argument throws in GetBytes.
    ''' </summary>
    Private Shared Function OneWayEncrypt(ByRef password As String) As String
        Dim md5Obj As New System.Security.Cryptography.MD5CryptoServiceProvider()
        Dim bytesToHash() As Byte = System.Text.Encoding.UTF8.GetBytes(password)
        bytesToHash = md5Obj.ComputeHash(bytesToHash)
        Dim sb As New System.Text.StringBuilder()
        For Each b As Byte In bytesToHash
            sb.Append(b.ToString("x2"))
        Next
        Return sb.ToString()
    End Function
    ''' <summary>
    ''' Writes the whole content of sFileold as Base64 text inside a single REMOVE root element in
    ''' xmlFileName, overwriting that file if it exists.
    ''' </summary>
    Public Shared Sub EncodeXmlFile(ByVal xmlFileName As String, ByVal sFileold As String)
        ' Reads a bin file and store it in an xml file elements as they are base64 encoded.
        Dim inLine() As Byte
        Dim blsize As Integer = 0
        Dim fsin As New FileStream(sFileold, FileMode.Open, FileAccess.Read)
        Dim writer As XmlTextWriter = New XmlTextWriter(xmlFileName, System.Text.Encoding.UTF8)
        ' Following line is to create a reader object that gets byte array from the binary file.
        Dim br As New BinaryReader(fsin)
        writer.WriteStartDocument()
        writer.WriteStartElement("REMOVE")
        Dim lnFileLen As Long
        ' FileLen gives the size in bytes. ReDim takes an upper bound, so the array holds one more
        ' element than the file, and only the Read count limits what is used.
        lnFileLen = FileLen(sFileold)
        'define a byte array of file size 
        ReDim inLine(lnFileLen)

        Try
            ' The following code with writer object writes the given byte array to xml file fills in element portion.
            Do
                ' With an ordinary file the first Read fills lnFileLen bytes, so the condition
                ' repeats the loop. The second Read returns 0 at end of file, writes nothing and
                ' ends the loop.
                blsize = br.Read(inLine, 0, lnFileLen)
                writer.WriteBase64(inLine, 0, blsize)
            Loop While lnFileLen <= blsize
        Catch e As Exception
            If (New EndOfStreamException).Equals(e) Then
                Console.WriteLine("We are at end of file")
            Else
                Console.WriteLine(e)
                ' On any other error both the writer and the reader, and through it the file
                ' stream, are closed before Throw passes the original exception up unchanged.
                writer.Close()
                br.Close()
                Throw
            End If
        End Try

        writer.WriteEndElement()
        writer.WriteEndDocument()
        ' Flush before Close guarantees all Base64 text reaches the file. Closing the BinaryReader
        ' also closes fsin.
        writer.Flush()
        writer.Close()
        br.Close()

    End Sub
    ''' <summary>
    ''' Returns the whole of sFileold as Base64. Three bytes give 4 characters, 57 bytes give one
    ''' 76-character line, and 58 bytes give 80 characters, split after the 76th by a CRLF.
    ''' </summary>
    Function encodefile(ByVal snewfile As String, ByVal sFileold As String) As String
        Dim encodedstring As String = Convert.ToBase64String(ReadFile(sFileold), Base64FormattingOptions.InsertLineBreaks)
        Return encodedstring

    End Function
    ''' <summary>
    ''' Takes the size from FileInfo, then copies the file into an array of exactly that length one
    ''' ReadByte at a time. A zero-length file yields an empty array. A missing file throws when
    ''' Length is read. A size above Integer.MaxValue fails in CInt, and a file that shrinks while
    ''' being read throws EndOfStreamException.
    ''' </summary>
    Private Function ReadFile(ByVal sPath As String) As Byte()
        Dim bytes As Byte()
        'Use FileInfo object to get file size.
        Try

            Dim fInfo As New System.IO.FileInfo(sPath)

            Dim numBytes As Long = fInfo.Length

            'Open FileStream to read file
            Dim fStream As New System.IO.FileStream(sPath, System.IO.FileMode.Open, System.IO.FileAccess.Read)

            'Use BinaryReader to read file stream into byte array.
            Dim br As New System.IO.BinaryReader(fStream)

            'Read file and copy data to byte array
            Dim data(CInt(numBytes) - 1) As Byte
            For i As Integer = 0 To CInt(numBytes) - 1
                data(i) = br.ReadByte()
            Next
            ' Closing the BinaryReader closes fStream as well.
            br.Close()
            bytes = data
        Catch ex As Exception
            Throw ex
        End Try

        Return bytes
    End Function
    ''' <summary>
    ''' Returns the path of the saved reply. Every failure surfaces as a plain Exception whose
    ''' message is reshaped by the Catch below.
    ''' </summary>
    Public Function SubmitCH(ByVal strfilename As String) As String
        Try
            Dim HMRCXML As XmlDocument = New XmlDocument()
            ' Uses the Gateway value from the application's stored settings if present, else the
            ' built-in address. A malformed stored value throws UriFormatException here.
            Dim serviceUri As New Uri(GetSetting("CH FIler", "Paths", "Gateway", "https://xmlgw.companieshouse.gov.uk/v1-0/xmlgw/Gateway"))
            ' Set before loading so whitespace nodes from the indented file stay in OuterXml. It
            ' also stays on for the reply loaded into the same document later.
            HMRCXML.PreserveWhitespace = True
            HMRCXML.Load(strfilename)

            '' Converting to string
            Dim requestPayload As String = HMRCXML.OuterXml

            '' Initialsing HTTP Web request object 
            Dim request As HttpWebRequest = CType(WebRequest.Create(serviceUri), HttpWebRequest)
            '' Setting as a post request
            request.Method = "POST"
            '' Setting timeout
            request.Timeout = 300000

            ''Passing xml data to Stream writter object
            Dim sw As StreamWriter = New StreamWriter(request.GetRequestStream())
            sw.Write(requestPayload)
            ' The body must be fully written and its stream closed before GetResponse is called.
            sw.Close()
            ' A non-success HTTP status throws WebException here; its message is what the third
            ' Catch branch looks for.
            Dim Response As HttpWebResponse = CType(request.GetResponse(), HttpWebResponse)

            '' reading the response of service call
            Dim sr As StreamReader = New StreamReader(Response.GetResponseStream())

            Dim sReply As String = sr.ReadToEnd()
            sr.Close()
            Response.Close()
            ' Loading replaces the request in the same document. A reply that is not well-formed
            ' XML throws XmlException.
            HMRCXML.LoadXml(sReply)

            ' Every "Submit" in the whole path is replaced, including any in folder names. For
            ' example, C:\Submit\Submit_ABC.XML becomes C:\Response\Response_ABC.XML, and Save
            ' then fails if that folder does not exist.
            strfilename = System.Text.RegularExpressions.Regex.Replace(strfilename, "Submit", "Response")

            ' Save overwrites any reply already saved under the same name.
            HMRCXML.Save(strfilename)
            Return strfilename
        Catch ex As Exception
            ' The checks are case-sensitive substring tests on the message, made in this order.
            ' Only the first branch discards the original text and uses the fixed message
            ' "2:Network Path not found.". The other branches keep the original message and append
            ' a hint.
            If ex.Message.Contains("network path not found") Then
                Throw New Exception("2:Network Path not found.")
            ElseIf ex.Message.Contains("An error occurred while parsing") Then
                Throw New Exception(ex.Message & vbNewLine & "An error occurred while parsing entities.")
            ElseIf ex.Message.Contains("The remote server returned an error") Then
                Throw New Exception(ex.Message & vbNewLine & "Please check that you are connected to internet.")
            Else
                Throw New Exception(ex.Message & " Check your internet settings ")
            End If

        End Try


    End Function
    ''' <summary>
    ''' Needs dictParam keys transactionID, Gatewaytest, CHUserName, CHPassword, Email and
    ''' ExistingID. Unlike GenerateSubmitXML, it rethrows without showing a message box.
    ''' </summary>
    Public Function GenerateSubmissionStatus(ByVal dictParam As Dictionary(Of String, String), ByVal dictParamDouble As Dictionary(Of String, Double), ByVal strfilename As String)
        Try
            strfilename = "Submit_" & strfilename & "_" & Now.Date.ToString("ddMMyyyy") & ".XML"
            strfilename = sCatPath(strXmlPath, strfilename)
            Dim writer As XmlTextWriter = New XmlTextWriter(strfilename, System.Text.Encoding.UTF8)
            writer.Formatting = Formatting.Indented
            writer.Indentation = 4
            writer.IndentChar = " "
            writer.WriteStartDocument()
            writer.WriteStartElement("GovTalkMessage")
            writer.WriteStartAttribute("xmlns")
            writer.WriteValue("http://www.govtalk.gov.uk/CM/envelope")
            writer.WriteEndAttribute()
            writer.WriteStartElement("EnvelopeVersion")
            writer.WriteString("2.0")
            writer.WriteEndElement()

            writer.WriteStartElement("Header")
            writer.WriteStartElement("MessageDetails")
            writer.WriteStartElement("Class")
            writer.WriteString("GetSubmissionStatus")
            writer.WriteEndElement()
            writer.WriteStartElement("Qualifier")
            writer.WriteString("request")
            writer.WriteEndElement()

            writer.WriteStartElement("TransactionID")
            writer.WriteString(dictParam("transactionID"))
            writer.WriteEndElement()
            writer.WriteStartElement("GatewayTest")
            writer.WriteString(dictParam("Gatewaytest"))
            writer.WriteEndElement()
            writer.WriteEndElement()

            writer.WriteStartElement("SenderDetails")
            writer.WriteStartElement("IDAuthentication")
            writer.WriteStartElement("SenderID")
            writer.WriteString(OneWayEncrypt(dictParam("CHUserName")))
            writer.WriteEndElement()
            writer.WriteStartElement("Authentication")
            writer.WriteStartElement("Method")
            writer.WriteString("clear")
            writer.WriteEndElement()

            writer.WriteStartElement("Value")
            writer.WriteString(OneWayEncrypt(dictParam("CHPassword")))
            writer.WriteEndElement()
            writer.WriteEndElement()
            writer.WriteEndElement()

            writer.WriteStartElement("EmailAddress")
            writer.WriteString(dictParam("Email"))
            writer.WriteEndElement()
            writer.WriteEndElement()
            writer.WriteEndElement()

            writer.WriteStartElement("GovTalkDetails")
            writer.WriteStartElement("Keys")
            writer.WriteEndElement()

            writer.WriteStartElement("ChannelRouting")
            writer.WriteStartElement("Channel")
            writer.WriteStartElement("URI")
            writer.WriteString("1619")
            writer.WriteEndElement()

            writer.WriteStartElement("Product")
            writer.WriteString("Lanviria CH Filer")
            writer.WriteEndElement()

            writer.WriteStartElement("Version")
            writer.WriteString("1.00")
            writer.WriteEndElement()
            writer.WriteEndElement()
            writer.WriteEndElement()
            writer.WriteEndElement()

            writer.WriteStartElement("Body")
            ' The status query sits in the gateway namespace directly and declares no bs prefix.
            writer.WriteStartElement("GetSubmissionStatus")
            writer.WriteStartAttribute("xmlns")
            writer.WriteValue("http://xmlgw.companieshouse.gov.uk")
            writer.WriteEndAttribute()
            writer.WriteStartAttribute("xmlns:xsi")
            writer.WriteValue("http://www.w3.org/2001/XMLSchema-instance")
            writer.WriteEndAttribute()
            writer.WriteStartAttribute("xsi:schemaLocation")
            writer.WriteValue("http://xmlgw.companieshouse.gov.uk http://xmlgw.companieshouse.gov.uk/v2-1/schema/forms/GetSubmissionStatus-v2-8.xsd")
            writer.WriteEndAttribute()
            ' In Visual Basic, Nothing compares equal to "", so SubmissionNumber is left out for
            ' both an empty and a Nothing ExistingID. The key itself must still exist.
            If dictParam("ExistingID") <> "" Then
                writer.WriteStartElement("SubmissionNumber")
                writer.WriteString(dictParam("ExistingID"))
                writer.WriteEndElement()
            End If


            writer.WriteStartElement("PresenterID")
            ' PresenterID carries the raw username, whereas SenderID above carries its MD5 hex.
            writer.WriteString(dictParam("CHUserName"))
            writer.WriteEndElement()
            ' This closes only GetSubmissionStatus; WriteEndDocument closes Body and
            ' GovTalkMessage, which are still open.
            writer.WriteEndElement()

            writer.WriteEndDocument()
            writer.Close()
            writer = Nothing

            Return strfilename
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Needs only dictParam keys transactionID, Gatewaytest, CHUserName, CHPassword and Email. The
    ''' body is an empty StatusAck element carrying just its namespace and schema attributes.
    ''' </summary>
    Public Function GenerateSubmissionAck(ByVal dictParam As Dictionary(Of String, String), ByVal dictParamDouble As Dictionary(Of String, Double), ByVal strfilename As String)
        Try
            strfilename = "Submit_" & strfilename & "_" & Now.Date.ToString("ddMMyyyy") & ".XML"
            strfilename = sCatPath(strXmlPath, strfilename)
            Dim writer As XmlTextWriter = New XmlTextWriter(strfilename, System.Text.Encoding.UTF8)
            writer.Formatting = Formatting.Indented
            writer.Indentation = 4
            writer.IndentChar = " "
            writer.WriteStartDocument()
            writer.WriteStartElement("GovTalkMessage")
            writer.WriteStartAttribute("xmlns")
            writer.WriteValue("http://www.govtalk.gov.uk/CM/envelope")
            writer.WriteEndAttribute()
            writer.WriteStartElement("EnvelopeVersion")
            writer.WriteString("2.0")
            writer.WriteEndElement()

            writer.WriteStartElement("Header")
            writer.WriteStartElement("MessageDetails")
            writer.WriteStartElement("Class")
            writer.WriteString("StatusAck")
            writer.WriteEndElement()
            writer.WriteStartElement("Qualifier")
            writer.WriteString("request")
            writer.WriteEndElement()

            writer.WriteStartElement("TransactionID")
            writer.WriteString(dictParam("transactionID"))
            writer.WriteEndElement()
            writer.WriteStartElement("GatewayTest")
            writer.WriteString(dictParam("Gatewaytest"))
            writer.WriteEndElement()
            writer.WriteEndElement()

            writer.WriteStartElement("SenderDetails")
            writer.WriteStartElement("IDAuthentication")
            writer.WriteStartElement("SenderID")
            writer.WriteString(OneWayEncrypt(dictParam("CHUserName")))
            writer.WriteEndElement()
            writer.WriteStartElement("Authentication")
            writer.WriteStartElement("Method")
            writer.WriteString("clear")
            writer.WriteEndElement()

            writer.WriteStartElement("Value")
            writer.WriteString(OneWayEncrypt(dictParam("CHPassword")))
            writer.WriteEndElement()
            writer.WriteEndElement()
            writer.WriteEndElement()

            writer.WriteStartElement("EmailAddress")
            writer.WriteString(dictParam("Email"))
            writer.WriteEndElement()
            writer.WriteEndElement()
            writer.WriteEndElement()

            writer.WriteStartElement("GovTalkDetails")
            writer.WriteStartElement("Keys")
            writer.WriteEndElement()

            writer.WriteStartElement("ChannelRouting")
            writer.WriteStartElement("Channel")
            writer.WriteStartElement("URI")
            writer.WriteString("1619")
            writer.WriteEndElement()

            writer.WriteStartElement("Product")
            writer.WriteString("Lanviria CH Filer")
            writer.WriteEndElement()

            writer.WriteStartElement("Version")
            writer.WriteString("1.00")
            writer.WriteEndElement()
            writer.WriteEndElement()
            writer.WriteEndElement()
            writer.WriteEndElement()

            writer.WriteStartElement("Body")
            writer.WriteStartElement("StatusAck")
            writer.WriteStartAttribute("xmlns")
            writer.WriteValue("http://xmlgw.companieshouse.gov.uk")
            writer.WriteEndAttribute()
            writer.WriteStartAttribute("xmlns:xsi")
            writer.WriteValue("http://www.w3.org/2001/XMLSchema-instance")
            writer.WriteEndAttribute()
            writer.WriteStartAttribute("xsi:schemaLocation")
            writer.WriteValue("http://xmlgw.companieshouse.gov.uk http://xmlgw.companieshouse.gov.uk/v2-1/schema/forms/GetStatusAck-v1-1.xsd")
            writer.WriteEndAttribute()

            ' This closes StatusAck; WriteEndDocument then closes Body and GovTalkMessage.
            writer.WriteEndElement()

            writer.WriteEndDocument()
            ' Close flushes the file, so the returned path is ready for SubmitCH.
            writer.Close()

            Return strfilename
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function

End Class
