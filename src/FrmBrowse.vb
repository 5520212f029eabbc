' Files iXBRL accounts with Companies House from one Windows form and tracks the filings
' afterwards. SubmitDetails runs each exchange in four steps. checkFileIsXml checks the chosen
' document, SubmitHMRC builds and sends a request, Checkresponse sorts each reply into retry or
' final, and ReadResponse turns a final reply into text. Submissions, status checks and
' acknowledgements are logged to the History table through the shared ConOlEHistory connection,
' which each method opens and closes around its own commands. At load the fields come from the
' command line, the registry or the Details table, and the History grid and the pending-submission
' list are rebuilt from History.
Imports System.IO
Imports System.Xml
Imports System.Data.OleDb
Imports System.Text
Public Class FrmBrowse
    ''' <summary>
    ''' Highlight style put on the current History grid row; DBGrdHistory_SelectionChanged moves it
    ''' from row to row.
    ''' </summary>
    Private m_SelectedStyle As DataGridViewCellStyle
    ''' <summary>
    ''' Index of the grid row that carries m_SelectedStyle, or -1 when none does, so the selection
    ''' handler knows which row to reset.
    ''' </summary>
    Private m_SelectedRow As Integer = -1
    ''' <summary>
    ''' Set by checkFileIsXml when the document holds a fixed marker phrase; SubmitHMRC passes it on
    ''' as the KeyID entry of each request.
    ''' </summary>
    Dim bCompac As Boolean
    ''' <summary>
    ''' True when checkFileIsXml found the LLP marker text. It picks the LLP variant of the Type
    ''' code in SubmitHMRC and makes 6 digits the required company-number length in SubmitDetails.
    ''' </summary>
    Dim bllp As Boolean
    ''' <summary>
    ''' While True, DBGrdHistory_SelectionChanged returns at once, so selection events raised during
    ''' a rebind do not restyle rows.
    ''' </summary>
    Dim bload As Boolean
    ''' <summary>
    ''' Progress tab taken out of TbControl at load and put back at index 2 by SubmitDetails when an
    ''' exchange starts.
    ''' </summary>
    Dim TempTab As TabPage
    ''' <summary>
    ''' Reply endpoint text cut out of the latest reply by Checkresponse.
    ''' </summary>
    Dim sresponsegateway As String
    ''' <summary>
    ''' Whether TempTab is currently inside TbControl, so it is inserted only once.
    ''' </summary>
    Dim bvisible As Boolean
    ''' <summary>
    ''' Period end read from the document by checkFileIsXml and written to the PeriodEnd column of a
    ''' new submission's History row.
    ''' </summary>
    Dim sPeriodEndDate As String
    ''' <summary>
    ''' Poll interval number read by Checkresponse from the latest reply.
    ''' </summary>
    Dim icounttime As Integer
    ''' <summary>
    ''' When set, the retry loop in SubmitDetails stops and Timer1_Tick leaves the timer as it is.
    ''' </summary>
    Dim bExitFiling As Boolean
    ''' <summary>
    ''' Six-digit number of the latest submission or status request; SubmitHMRC sends it as both
    ''' transactionID and SubmissionID, and an acknowledgement keeps the previous value.
    ''' </summary>
    Dim ISubmissionDetails As String
    ''' <summary>
    ''' Number under which SubmitDetails logs the exchange in History and which it returns after a
    ''' final reply.
    ''' </summary>
    Dim iTransactionId As String
    Dim bNoUpdate As Boolean

    ''' <summary>
    ''' Classifies a reply file by searching its text: 1 acknowledgement, 5 acknowledgement that
    ''' also holds 'delete', 2 error, 3 response, 4 response with 'delete', and 0, the Integer
    ''' default, when none appears. The checks run in that order, so a reply holding both
    ''' acknowledgement and error text counts as an acknowledgement. SubmitDetails retries on 0, 1
    ''' and 5 and reads the reply on 2, 3 and 4. As side effects the method stores the poll interval
    ''' in icounttime and the endpoint in sresponsegateway.
    ''' </summary>
    Function Checkresponse(ByVal strFilename As String) As Integer
        Dim xDoc As New XmlDocument
        ' With XmlResolver set to Nothing, Load does not fetch any external DTD or entity that the
        ' reply refers to.
        xDoc.XmlResolver = Nothing
        xDoc.Load(strFilename)
        Dim sContent As String
        Dim iStartpos As Integer
        ' OuterXml gives the whole document as one string, so all searches below are plain text
        ' searches on element text, not XPath queries.
        sContent = xDoc.OuterXml

        If InStr(1, sContent, ">acknowledgement<") Then

            If InStr(1, sContent, ">delete<") Then
                Checkresponse = 5
            Else
                Checkresponse = 1

            End If
        ElseIf InStr(1, sContent, ">error<") Then
            Checkresponse = 2
        ElseIf InStr(1, sContent, ">response<") Then

            If InStr(1, sContent, ">delete<") Then
                Checkresponse = 4
            Else
                Checkresponse = 3

            End If

        End If
        iStartpos = InStr(1, sContent, "PollInterval") + 13

        If iStartpos > 0 Then
            ' For the text PollInterval="10" found at position p, iStartpos is p+13. The '='
            ' searched for from p+3 sits at p+12, so Mid starts at p+14, the first digit, and Val
            ' reads 10, stopping at the closing quote.
            icounttime = Val(Mid(sContent, InStr(iStartpos - 10, sContent, "=") + 2, iStartpos))
        End If

        iStartpos = InStr(1, sContent, "ResponseEndPoint")

        If iStartpos > 0 Then
                ' The length reduces to the end-tag position minus the '>' position minus one,
                ' which is the text between the tags. With '>' at 120 and '</ResponseEndPoint' at
                ' 150, Mid takes the 29 characters from 121 to 149.
                sresponsegateway = Mid(sContent, InStr(iStartpos, sContent, ">") + 1,
                                       InStr(iStartpos, sContent, "</ResponseEndPoint") -
                                       (InStr(iStartpos, sContent, ">") - iStartpos) - (iStartpos + 1))

            End If

    End Function
    ''' <summary>
    ''' Turns a final reply into the text shown in the progress box and deletes the reply file
    ''' afterwards. itype matches SubmitDetails: 0 for a new submission, 1 for a status check, 2 for
    ''' an acknowledgement. bSuccess is set True only for a submission whose reply has no Error
    ''' element and is never set False here, so the caller must pass it in as False. For a status
    ''' check the last Status row also updates the matching History row.
    ''' </summary>
    Function ReadResponse(ByVal sFilename As String, ByVal itype As Int16, ByRef bSuccess As Boolean) As String

        Dim DS As New DataSet
        Dim dR As DataRow
        Dim sError As String
        Dim i As Integer
        Dim sSubmission As String
        Dim sCompanyNumber As String
        Dim scode As String
        Dim sComment As String
        Dim iLastRow As Integer
        ' Built on the shared connection but used only by the status-check branch, which opens and
        ' closes the connection around it.
        Dim oCommand As New OleDb.OleDbCommand("", ConOlEHistory)
        Dim iError As Integer
        Dim sErrorTable As String
        Dim sTransactionid As String

        ' ReadXml infers a DataTable for each complex or repeating element, so element names such
        ' as Error, Status, Reject, Examiner and MessageDetails become the table names looked up
        ' below.
        DS.ReadXml(sFilename)
        sCompanyNumber = ""
        sSubmission = ""
        sError = ""
        ' Each Error table is renamed to Error0, Error1 and so on and counted in iError. Only
        ' Error0 is read afterwards, and an iError above zero marks a gateway error.
        For i = 0 To DS.Tables.Count - 1
            If DS.Tables.Item(i).TableName = "Error" Then

                DS.Tables.Item(i).TableName = "Error" & iError
                iError = iError + 1

            End If
        Next
        If iError > 0 Then
            sErrorTable = "Error" & 0

        End If
        If Not (DS.Tables(sErrorTable) Is Nothing) Then
            sError = ""

            For Each dR In DS.Tables(sErrorTable).Rows
                sError = sError & "RaisedBy : " & dR.Item("RaisedBy")
                sError = sError & vbCrLf & "Error Number : " & dR.Item("Number")
                sError = sError & vbCrLf & "Error Type : " & dR.Item("Type")
                sError = sError & vbCrLf & "Error Text : " & dR.Item("Text") & vbCrLf

                ' Gateway error number 1046 gets an extra line of advice after the error details.
                If dR("Number") = "1046" Then
                        sError = sError & "Check Companies House login credentials and company vat registration number. "

                    End If

            Next

        ElseIf Not (DS.Tables("MessageDetails") Is Nothing) Then
            ' With no error, the gateway transaction id is kept for the log entry that a status
            ' check writes.
            sTransactionid = DS.Tables("MessageDetails").Rows(0)("TransactionID")
            Dim sQualifier As String = DS.Tables("MessageDetails").Rows(0)("Qualifier")

        End If

        ' Status, reject and examiner details are read only for status checks and
        ' acknowledgements; any non-zero itype counts as True here.
        If itype Then
            For i = 0 To DS.Tables.Count - 1

                Select Case DS.Tables(i).TableName
                    Case "Status"
                        ' Only the last row of the Status table is read, so when a reply lists
                        ' several submissions only the final one is reported and written back to
                        ' History.
                        iLastRow = DS.Tables(i).Rows.Count - 1
                        sError = sError & vbCrLf & "Status : " & iError
                        sError = sError & vbCrLf & "Submission No : " & DS.Tables(i).Rows(iLastRow)("SubmissionNumber")
                        sError = sError & vbCrLf & "Status Code : " & DS.Tables(i).Rows(iLastRow)("StatusCode")
                        sError = sError & vbCrLf & "Company number : " & DS.Tables(i).Rows(iLastRow)("CompanyNumber")
                        sSubmission = DS.Tables(i).Rows(iLastRow)("SubmissionNumber")
                        scode = DS.Tables(i).Rows(iLastRow)("StatusCode")
                        sCompanyNumber = DS.Tables(i).Rows(iLastRow)("CompanyNumber")
                        iError = iError + 1


                    ' An empty Case: a Rejections table adds nothing; only the first row of the
                    ' Reject table is reported.
                    Case "Rejections"
                    Case "Reject"


                        sError = sError & vbCrLf & "Reject Code: " & DS.Tables(i).Rows(0)("RejectCode")
                        sError = sError & vbCrLf & "Description: " & DS.Tables(i).Rows(0)("Description")
                        sError = sError & vbCrLf & "Instance Number: " & DS.Tables(i).Rows(0)("InstanceNumber")


                    ' Only the first examiner row is read; its comment also becomes LATESTCOMMENT
                    ' in the status update below.
                    Case "Examiner"
                        sError = sError & vbCrLf & "Examiner Information: " & DS.Tables(i).Rows(0)("Telephone")
                        sError = sError & vbCrLf & "Examiner Comment: " & DS.Tables(i).Rows(0)("Comment")
                        sComment = DS.Tables(i).Rows(0)("Comment")
                End Select
            Next
        End If

        Select Case itype

            Case 0
                ' iError here still counts only the Error tables, because the Status loop above
                ' does not run when itype is 0. Zero means the submission was taken by the
                ' gateway.
                If iError = 0 Then
                    For i = 0 To DS.Tables.Count - 1
                        Select Case DS.Tables(i).TableName
                            Case "MessageDetails"
                                sError = sError & vbCrLf & "Transaction ID :" & DS.Tables(i).Rows(0)("TransactionID")
                                sError = sError & vbCrLf & "Gateway Timestamp :" & DS.Tables(i).Rows(0)("GatewayTimestamp")
                                sError = sError & vbCrLf + "The Accounts have been submitted to Companies house" & vbCrLf & "The status is now set to pending until Companies House review the document"
                        End Select
                    Next
                    bSuccess = True
                End If

            Case 1

                ' A status reply with no Status row leaves sCompanyNumber empty, and no History
                ' row is touched.
                If sCompanyNumber <> "" Then
                    Dim sSql As String
                    ' OleDb parameters are positional: the names given to AddWithValue are ignored
                    ' and each value fills the next '?'. The calls must stay in the order SUBTYPE,
                    ' LATESTCOMMENT, LOG, then the two registration numbers. Val turns the
                    ' submission number into a plain number, so '000042' matches TransactionID 42.
                    ' The new LOG text is put in front of the existing log.
                    sSql = "Update History set SUBTYPE = ?,LATESTCOMMENT = ?,LOG = ? + [LOG] where TransactionID = " _
                        & Val(sSubmission) & " and (RegistrationNo=? or RegistrationNo=?)"
                    ConOlEHistory.Open()
                    oCommand.CommandText = sSql
                    ' If(x, "") passes an empty string when no Status or Examiner table supplied a
                    ' value and the variable is still Nothing.
                    oCommand.Parameters.AddWithValue("@SUBTYPE", If(scode, ""))
                    oCommand.Parameters.AddWithValue("@LATESTCOMMENT", If(sComment, ""))
                    oCommand.Parameters.AddWithValue("@LOG", "Check ID " & sTransactionid & """" & sError)
                    ' RegistrationNo is written from the company-number box, which holds digits
                    ' only, so the letter prefixes are removed. The row may match either the bare
                    ' digits or the digits padded to 8: 'SC012345' gives '012345' and '00012345'.
                    oCommand.Parameters.AddWithValue("@RegistrationNo", Replace(
                            Replace(Replace(Replace(Replace(sCompanyNumber, "SC", ""), "NI", ""), "OC", ""), "SO", ""), "NC",
                            ""))
                    oCommand.Parameters.AddWithValue("@RegistrationNoPadded", Replace(Replace(
                                           Replace(Replace(Replace(sCompanyNumber, "SC", ""), "NI", ""), "OC", ""), "SO", ""), "NC",
                                           "").PadLeft(8, "0"))
                    oCommand.ExecuteNonQuery()
                    oCommand.Dispose()
                    ConOlEHistory.Close()
                End If

            Case 2

                For i = 0 To DS.Tables.Count - 1

                    Select Case DS.Tables(i).TableName
                        Case "MessageDetails"
                            ' Only a MessageDetails row whose class is StatusAck and whose
                            ' qualifier is response confirms the acknowledgement; any other reply
                            ' adds no text.
                            If DS.Tables(i).Rows(0)("class") = "StatusAck" And DS.Tables(i).Rows(0)("Qualifier") = "response" Then
                                sError = sError & vbCrLf & "Gateway Timestamp :" & DS.Tables(i).Rows(0)("GatewayTimestamp")
                                sError = sError & vbCrLf + "The Acknowledgment has been sent"

                            End If


                    End Select

                Next
        End Select

        ' The reply file is removed whatever its content, and a failed delete is ignored so the
        ' text is still returned.
        Try
            If System.IO.File.Exists(sFilename) Then
                System.IO.File.Delete(sFilename)
            End If
        Catch

        End Try
        ReadResponse = sError

    End Function
    ''' <summary>
    ''' Builds the request for one gateway call from the form fields, sends it and returns the path
    ''' of the reply file for Checkresponse. iType 0 makes a submission, 1 a status request and 2 an
    ''' acknowledgement, each through its own generator, and all are sent by SubmitCH. The request
    ''' file is deleted after sending. SubmitDetails calls this again on each busy retry, so every
    ''' call builds a fresh request.
    ''' </summary>
    Function SubmitHMRC(ByVal iType As Int16, Optional ByVal sExistingID As String = "", Optional ByVal bcompac As Boolean = False) As String

        Me.Cursor = Cursors.WaitCursor
        Dim sResponseFile As String
        Dim Transaction As New clsHMRC
        ' Each key is added once, as Dictionary.Add throws on a duplicate key.
        Dim dicCompany As New Dictionary(Of String, String)
        Dim dicbal As New Dictionary(Of String, Double)
        Dim sXmlPath As String

        With dicCompany
            .Add("CHUserName", TxtUname.Text)
            ' The password is sent in upper case, whatever case was typed.
            .Add("CHPassword", UCase(txtPassword.Text))
            .Add("Sender", Common._loggedInAgentName)
            .Add("CompanyName", TxtCompanyName.Text)
            .Add("CompNo", txtCompanyNumber.Text)
            .Add("CompAuth", TxtCompAuth.Text)
            ' The picker's Date value becomes text as it goes into the String dictionary.
            .Add("Datesigned", DTAccountSigned.Value)

            ' The Type code comes from the company-type option and bllp: Opt1 gives EW, or OC for
            ' an LLP; Opt2 gives SC or SO; Opt3 always gives NI; Opt4 gives NI, or NC for an LLP.
            ' When no option is checked, which a status check allows, no Type key is added.
            If Opt1.Checked Then

                If bllp = False Then
                    .Add("Type", "EW")
                Else

                    .Add("Type", "OC")
                End If

            ElseIf Opt2.Checked Then
                If bllp = False Then
                    .Add("Type", "SC")
                Else

                    .Add("Type", "SO")
                End If

            ElseIf Opt3.Checked Then
                .Add("Type", "NI")

            ElseIf Opt4.Checked Then
                Select Case bllp
                    Case True
                        .Add("Type", "NC")
                    Case False
                        .Add("Type", "NI")
                End Select

            End If
            .Add("Email", txtemail.Text)
            ' SubmitDetails sets ISubmissionDetails for submissions and status checks; an
            ' acknowledgement sends the number from the previous call.
            .Add("transactionID", ISubmissionDetails)
            .Add("SubmissionID", ISubmissionDetails)
            .Add("ExistingID", sExistingID)

            ' The Boolean goes into the dictionary as its text, 'True' or 'False'.
            .Add("KeyID", bcompac)

            ' Gatewaytest is 1 only when the user name and password, compared in upper case, both
            ' equal two fixed values; every other login gets 0.
            If UCase(TxtUname.Text) = "YOUR_TEST_PRESENTER_ID" And UCase(txtPassword.Text) = "YOUR_TEST_AUTH_CODE" Then
                .Add("Gatewaytest", 1)
            Else
                .Add("Gatewaytest", 0)

            End If

        End With
        If Not iType = 2 Then


            RtfSubmit.Text = vbCrLf & "Creating Data..." & vbCrLf

        End If
        Dim Sfilename As String
        ' The file name is the first 15 characters of the company name, with the characters that
        ' are invalid in file names removed.
        Sfilename = FilenameIsValid(Strings.Left(TxtCompanyName.Text, 15))
        ' DoEvents lets the progress box repaint while this long call runs on the UI thread.
        Application.DoEvents()

        Select Case iType
            Case 0
                sXmlPath = Transaction.GenerateSubmitXML(dicCompany, dicbal, Sfilename)

            Case 1
                sXmlPath = Transaction.GenerateSubmissionStatus(dicCompany, dicbal, Sfilename)

            Case 2
                RtfSubmit.Text = RtfSubmit.Text & "Generating Acknowledgment" & vbCrLf

                sXmlPath = Transaction.GenerateSubmissionAck(dicCompany, dicbal, Sfilename)

        End Select
        If Not iType = 2 Then

            RtfSubmit.Text = RtfSubmit.Text & "Data Created..." & vbCrLf
            Application.DoEvents()

            RtfSubmit.Text = RtfSubmit.Text & "Submitting Data..." & vbCrLf
            Application.DoEvents()

        Else

            RtfSubmit.Text = RtfSubmit.Text & "Acknowledging last Submission Status Created..." & vbCrLf
            Application.DoEvents()

            RtfSubmit.Text = RtfSubmit.Text & "Submitting Acknowlegment..." & vbCrLf
            Application.DoEvents()

        End If

        ' SubmitCH sends the request at sXmlPath and returns the reply file path, which is also
        ' this method's result.
        sResponseFile = Transaction.SubmitCH(sXmlPath)
        Application.DoEvents()

        SubmitHMRC = sResponseFile

        ' The request file is not needed once it has been sent; a failed delete is ignored.
        Try
            If System.IO.File.Exists(sXmlPath) Then
                System.IO.File.Delete(sXmlPath)
            End If
        Catch
        End Try

        Try

        Finally
            Transaction = Nothing
            ' Restores the normal cursor that was switched to wait at the start.
            Me.Cursor = Cursors.Default
        End Try

    End Function

    ''' <summary>
    ''' Removes every character that Path.GetInvalidFileNameChars lists, so 'A/B: Ltd' becomes 'AB
    ''' Ltd'. When nothing is left it falls back to 'TmpFile', so an empty or all-invalid name still
    ''' gives a usable file name.
    ''' </summary>
    Public Function FilenameIsValid(ByVal sFileName As String) As String
        Dim sFile As String
        sFile = sFileName

        For Each c In System.IO.Path.GetInvalidFileNameChars()
            If sFile.Contains(c) Then
                sFile = sFile.Replace(c, "")
            End If

        Next
        If sFile.Length = 0 Then
            sFile = "TmpFile"
        End If
        FilenameIsValid = sFile
    End Function
    Private Sub BtnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNext.Click

        TbControl.SelectTab(1)

    End Sub

    ''' <summary>
    ''' Starts a new submission; the empty id means no earlier submission is referred to.
    ''' </summary>
    Private Sub BtnSubmit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSubmit.Click

        SubmitDetails(0, "")
    End Sub
    ''' <summary>
    ''' Runs one gateway exchange end to end. It checks the form, shows the progress tab, sends
    ''' through SubmitHMRC and loops on Checkresponse until a final reply, which ReadResponse reads.
    ''' It then logs the exchange in History and saves the login details. itype 0 submits, 1 checks
    ''' status and 2 acknowledges lExistingID. The result is the string '0' when no final reply
    ''' arrived and the padded transaction id after one, and callers send an acknowledgement only
    ''' for a non-'0' result. A failed check returns Nothing.
    ''' </summary>
    Function SubmitDetails(ByVal itype As Int16, ByVal lExistingID As String) As String

        Dim sResponseFile As String
        Dim sResultText As String
        Dim bSuccess As Boolean
        Dim iretcode As String
        Dim icountretry As Int16
        Dim sEncryptPassword As String
        ' Command on the shared connection for the History insert at the end.
        Dim oCommand As New OleDb.OleDbCommand("", ConOlEHistory)
        Dim sSQL As String
        If itype = 0 Then
            ' Each check before sending returns early with a message, so nothing is sent or logged
            ' when one fails.
            If Not File.Exists(TxtHtmlPath.Text) Then
                MsgBox("The selected ixbrl file doesn't exist in the system", MsgBoxStyle.Exclamation, "Incorrect File")

                Exit Function
            End If
            If TxtCompanyName.Text = "" Then

                MsgBox("Please enter the company name before submitting to Companies House", MsgBoxStyle.Exclamation, "Company Name Required")
                Exit Function
            ElseIf TxtCompanyName.TextLength < 3 Then
                MsgBox("The minimum length of a company name is 3 chars", MsgBoxStyle.Exclamation, "Company Name Required")

                Exit Function
            End If

            Dim ivalidationCode As String
            ' checkFileIsXml may fill the company name and number from the file and sets bllp,
            ' which the number-length check below depends on, so it must run first.
            ivalidationCode = checkFileIsXml(TxtHtmlPath.Text)
            Application.DoEvents()

            ' Codes -2 and -3 have already shown their own message inside checkFileIsXml.
            If Not ivalidationCode = 0 Then
                If ivalidationCode = -1 Then
                    MsgBox("The File attached is not a valid xhtml file", MsgBoxStyle.Exclamation, "Invalid File")
                End If
                Exit Function
            End If

        End If


        If itype = 0 Then
            If TxtCompAuth.Text = "" Then
                MsgBox("Please enter the Company Authentication code before submitting to Companies House", MsgBoxStyle.Exclamation, "Company Authentication Code Required")
                lblCompinfo.Visible = True
                lblcomp.Visible = True
                lblcomp2.Visible = True
                Exit Function

            ElseIf TxtCompAuth.Text.Length <> 6 Then
                MsgBox("Please enter the Company Authentication code must be 6 chars", MsgBoxStyle.Exclamation, "Company Authentication Code")
                Exit Function

            Else
                    lblCompinfo.Visible = False
                    lblcomp.Visible = False
                    lblcomp2.Visible = False

                End If

            If txtCompanyNumber.Text = "" Then
                    MsgBox("Please enter the Company Number  before submitting to Companies House", MsgBoxStyle.Exclamation, "Company Number Required")
                Exit Function

                ElseIf ((Opt2.Checked = True) Or (Opt3.Checked = True) Or (bllp = True)) Then
                    If txtCompanyNumber.Text.Length <> 6 Then


                        MsgBox("The Company Number that has been entered is to long it should be 6 characters long", MsgBoxStyle.Exclamation, "Company Number Required")
                    Exit Function

                End If

            Else

                If txtCompanyNumber.Text.Length <> 8 Then

                    MsgBox("The Company Number that has been entered is to long it should be 8 characters long", MsgBoxStyle.Exclamation, "Company Number Required")
                    Exit Function


                End If


            End If
        End If


        If itype = 0 Then
            If Opt1.Checked = False And Opt2.Checked = False And Opt3.Checked = False And Opt4.Checked = False Then
                MsgBox("Please select the company type before submitting", MsgBoxStyle.Exclamation, "company type Required")
                Exit Function
            End If

        End If


        ' The login and email checks apply to every itype; a failure switches back to tab 0.
        If txtPassword.Text = "" Then
            If itype = 0 Then
                MsgBox("Please enter the password before submitting to Companies House", MsgBoxStyle.Exclamation, "Password Required")
            Else

                MsgBox("Please enter the password before checking the status of a previous submission", MsgBoxStyle.Exclamation, "Password Required")

            End If

            TbControl.SelectTab(0)

        ElseIf txtemail.Text = "" Or checkemail(txtemail.Text) Then
            If itype = 0 Then
                MsgBox("Please enter the valid email address before submitting to Companies House", MsgBoxStyle.Exclamation, "Email Required")
            Else

                MsgBox("Please enter the valid email Address before checking the status of a previous submission", MsgBoxStyle.Exclamation, "Email Required")

            End If

            TbControl.SelectTab(0)

        ElseIf TxtUname.Text = "" Then

            If itype = 0 Then
                MsgBox("Please enter the User Name before submitting to Companies House", MsgBoxStyle.Exclamation, "User Name Required")
            Else

                MsgBox("Please enter the User Name before checking the status of a previous submission", MsgBoxStyle.Exclamation, "User Name Required")

            End If

            TbControl.SelectTab(0)

        Else
            If bvisible = False Then

                ' TempTab goes back in at index 2 only when bvisible says it is not already shown.
                TbControl.TabPages.Insert(2, TempTab)

                bvisible = True

            End If

            TbControl.SelectTab(2)
            Application.DoEvents()

            If Not itype = 2 Then

                ' Submissions and status checks both take a new number, padded to 6 digits so that
                ' '42' becomes '000042', and SubmitHMRC sends it through ISubmissionDetails. An
                ' acknowledgement reuses the number passed in lExistingID.
                iTransactionId = GetNewSubmissionNo(False)
                iTransactionId = iTransactionId.PadLeft(6, "0")
                ISubmissionDetails = iTransactionId

            Else

                iTransactionId = lExistingID.PadLeft(6, "0")
            End If

            sResponseFile = SubmitHMRC(itype, lExistingID, bCompac)
            Application.DoEvents()
            ' iretcode starts at 0, so the loop runs at least once.
            iretcode = 0

            ' The loop repeats while there is no reply, an acknowledgement, or an acknowledgement
            ' with delete, which sends the request again after the wait. It stops after 5 empty
            ' replies or when bExitFiling is set. Codes 2, 3 and 4 end it.
            While (iretcode = 0 Or iretcode = 1 Or iretcode = 5) And icountretry < 5 And Not bExitFiling

                iretcode = Checkresponse(sResponseFile)
                Select Case iretcode
                    ' No recognised reply: the same reply file is checked again on the next pass,
                    ' and no new request is sent in this branch.
                    Case 0

                        RtfSubmit.Text = RtfSubmit.Text & vbCrLf & "No Response Retrying..."
                        icountretry = icountretry + 1

                        If icountretry = 5 Then
                            RtfSubmit.Text = RtfSubmit.Text & vbCrLf & "Ensure your internet connection is established"
                        End If

                        'Delay the system
                        SubmitDetails = 0

                    Case 1, 5
                        RtfSubmit.Text = RtfSubmit.Text & vbCrLf & "Busy....Retrying in 10 s"
                        ' Tag starts at 1, so Timer1_Tick disables the timer on its second tick
                        ' and the wait lasts two intervals, 20 seconds. Meanwhile DoEvents keeps
                        ' the form responsive.
                        Timer1.Interval = 10000
                        Timer1.Tag = 1
                        Timer1.Enabled = True

                        While Timer1.Enabled
                            Application.DoEvents()
                        End While
                        ' If filing was cancelled during the wait, the method leaves before
                        ' resending, and nothing is logged.
                        If bExitFiling Then

                            Exit Function

                        End If

                        ' A busy reply means the request is sent again, giving a new reply file
                        ' for the next pass.
                        sResponseFile = SubmitHMRC(itype, lExistingID, bCompac)
                        SubmitDetails = 0


                    Case 2, 3, 4

                        'Read the error/response gateway
                        sResultText = ReadResponse(sResponseFile, itype, bSuccess)
                        ' Returning the transaction id tells the caller that a final reply
                        ' arrived.
                        SubmitDetails = iTransactionId

                End Select
            End While

            ' When the loop ended without a final reply, sResultText is still Nothing and only the
            ' line break is added.
            RtfSubmit.Text = RtfSubmit.Text & sResultText & vbCrLf

            ConOlEHistory.Open()
            Try
                Select Case itype
                    Case 0
                        ' The typed password is stored encrypted in PASSWORDENC; If(..., "")
                        ' stores an empty string if no encrypted text is returned.
                        clsEncryptor.EncryptRijndael(txtPassword.Text, sEncryptPassword)
                        If bSuccess Then

                            ' The row is PENDING when ReadResponse reported success and ERROR
                            ' otherwise, and the whole progress text becomes the log. The '?'
                            ' values are filled by position, so the AddWithValue calls below must
                            ' follow the column order from FORM_NAME to PERIOD; PERIOD receives
                            ' the email address.
                            sSQL = "Insert into History([TransactionID],[FORM_NAME],[Date],Authorisation,[log],[PASSWORDENC],[FilePath]," _
                            & "subtype,RegistrationNo,[PeriodEnd],USERID,[PERIOD]) values (" & iTransactionId & ",?,?,?,?,?,?,'PENDING',?,?,?,?)"
                        Else

                            sSQL = "Insert into History([TransactionID],[FORM_NAME],[Date],Authorisation,[log],[PASSWORDENC],[FilePath]," _
                            & "subtype,RegistrationNo,[PeriodEnd],USERID,[PERIOD]) values (" & iTransactionId & ",?,?,?,?,?,?,'ERROR',?,?,?,?)"

                        End If
                        oCommand.Parameters.AddWithValue("@FORM_NAME", TxtCompanyName.Text)
                        oCommand.Parameters.AddWithValue("@Date", CStr(Now))
                        oCommand.Parameters.AddWithValue("@Authorisation", TxtCompAuth.Text)
                        oCommand.Parameters.AddWithValue("@log", RtfSubmit.Text)
                        oCommand.Parameters.AddWithValue("@PASSWORDENC", If(sEncryptPassword, ""))
                        oCommand.Parameters.AddWithValue("@FilePath", TxtHtmlPath.Text)
                        oCommand.Parameters.AddWithValue("@RegistrationNo", txtCompanyNumber.Text)
                        oCommand.Parameters.AddWithValue("@PeriodEnd", If(sPeriodEndDate, ""))
                        oCommand.Parameters.AddWithValue("@USERID", TxtUname.Text)
                        oCommand.Parameters.AddWithValue("@PERIOD", txtemail.Text)

                    Case 1


                        ' A status check logs only the number, the user name in FORM_NAME, the
                        ' time and the progress text.
                        sSQL = "Insert into History([TransactionID],[FORM_NAME],[Date],[log]) values (" & iTransactionId _
                       & ",?,?,?)"
                        oCommand.Parameters.AddWithValue("@FORM_NAME", TxtUname.Text)
                        oCommand.Parameters.AddWithValue("@Date", CStr(Now))
                        oCommand.Parameters.AddWithValue("@log", RtfSubmit.Text)


                    Case 2

                        sSQL = "Insert into History([TransactionID],[FORM_NAME],[Date],[log]) values (" & iTransactionId _
                        & ",?,?,?)"
                        oCommand.Parameters.AddWithValue("@FORM_NAME", TxtUname.Text)
                        oCommand.Parameters.AddWithValue("@Date", CStr(Now))
                        oCommand.Parameters.AddWithValue("@log", RtfSubmit.Text)

                    Case 3

                End Select
                oCommand.CommandText = sSQL
                oCommand.ExecuteNonQuery()
                ' The connection is closed before UpdateDetailstoDB and PopulateSubmissions, which
                ' each open it themselves; opening an OleDbConnection that is already open throws.
                ConOlEHistory.Close()

                UpdateDetailstoDB()
                ' Only a new submission changes the pending list, so only it rebuilds
                ' cboSubmission.
                If itype = 0 Then PopulateSubmissions()

            Catch ex As Exception

                ' On any failure the connection is closed before the error is passed on, so later
                ' methods can open it again.
                ConOlEHistory.Close()
                Throw ex

            End Try

        End If


    End Function
    ''' <summary>
    ''' Overwrites ErrorResponse.Dat in the database folder with the given text; any file error is
    ''' ignored.
    ''' </summary>
    Sub saveResponsefile(ByVal sInfotoSave As String)
        Try
            Dim oSaveresponse As New StreamWriter(sCatPath(GetSetting("CH FIler", "Paths", "DBPATH", ""), "ErrorResponse.Dat"))
            oSaveresponse.Write(sInfotoSave)
            oSaveresponse.Close()
        Catch
        End Try

    End Sub

    ''' <summary>
    ''' When the Showmsg setting is 'True', which is also the default when it is missing, and
    ''' CheckandRun returns True, FrmPoller is shown modally before the form closes.
    ''' </summary>
    Private Sub FrmBrowse_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        Dim oCommon As New Common
        Dim ofrmpoller As New FrmPoller
        If GetSetting("CH FIler", "Controls", "Showmsg", "True") = "True" Then

            If oCommon.CheckandRun Then

                ofrmpoller.ShowDialog()
            End If
            ofrmpoller.Dispose()
        End If
    End Sub


    ''' <summary>
    ''' Prepares storage and fields in a fixed order. It resolves the data folder and makes sure the
    ''' CHFiler folder and the database exist, copying a starting database from ORGFILES when none
    ''' is there. It then builds the connection, fills fields from the command line, adds any
    ''' missing columns and takes the login details from the registry or the Details table. The
    ''' progress tab is captured and removed and the pending list filled. Any exception is shown in
    ''' a message box and the form still opens.
    ''' </summary>
    Private Sub FrmBrowse_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim strPath As String


        Try
            Me.CenterToScreen()

            m_SelectedStyle = New DataGridViewCellStyle()

            m_SelectedStyle.BackColor = Color.PaleTurquoise

            ' The disclaimer panel stays visible until BtnDisclaim stores 1 in this setting.
            If CBool(GetSetting("CM+", "Controls", "Disclaim", 0)) = False Then
                PanelDisclaim.Visible = True
            Else
                PanelDisclaim.Visible = False

            End If

            ' With no stored data path, a fixed subfolder of APPDATA is used.
            strPath = GetSetting("CM+", "Controls", "DataPath")

            If strPath = "" Then
                strPath = Environ("APPDATA") & "\Lanviria Data\"
            End If
            ' Accounts can be dated up to 31 December of next year; the date is built in
            ' day/month/year form for ConvertDate.
            DTAccountSigned.MaxDate = ConvertDate("31/12/" & (Year(Now) + 1))
            ' The path is upper-cased, one fixed segment is dropped and doubled backslashes are
            ' collapsed. That also turns a UNC path '\\SERVER\SHARE\' into '\SERVER\SHARE\', so
            ' the next step puts the second leading backslash back.
            strPath = Replace(Replace(UCase(strPath), "\CM+", ""), "\\", "\")

            If Strings.Left(strPath, 1) = "\" Then
                strPath = "\" & strPath

            End If
            ' The CheckedChanged handler returns while the box is hidden, so this does not query
            ' History before the connection exists.
            ChkHidenon.Checked = True

            ' A failure to create the folder is ignored; the database check further down then
            ' reports the problem.
            If Not Directory.Exists(strPath & "\CHFiler") Then

                Try
                    Directory.CreateDirectory(strPath & "\CHFiler")
                Catch ex As Exception
                End Try
            End If
            strXmlPath = Replace(strPath & "\CHFiler", "\\", "\")
            ' DBPATH is written only when it is empty, so a folder already set in the registry is
            ' kept.
            If GetSetting("CH FIler", "Paths", "DBPATH", "") = "" Then
                If Strings.Left(strXmlPath, 1) = "\" Then
                    strXmlPath = "\" & strXmlPath

                End If
                SaveSetting("CH FIler", "Paths", "DBPATH", strXmlPath)
            End If


            ' A database missing from DBPATH is replaced by a copy of the one in ORGFILES when
            ' that exists; an existing database is never overwritten.
            If Not File.Exists(sCatPath(GetSetting("CH FIler", "Paths", "DBPATH", ""), sDBFilename)) Then

                Dim saltpath As String
                saltpath = Replace(strPath & "\ORGFILES", "\\", "\")
                If Strings.Left(saltpath, 1) = "\" Then
                    saltpath = "\" & saltpath

                End If

                If File.Exists(sCatPath(saltpath, sDBFilename)) Then


                    File.Copy(sCatPath(saltpath, sDBFilename),
                        sCatPath(GetSetting("CH FIler", "Paths", "DBPATH", ""), sDBFilename))

                End If

            End If
            ' The filter is set before Populatefromcmdargs, which may call RefreshHistory, and
            ' RefreshHistory reads cboFilter.Text.
            cboFilter.SelectedIndex = 0

            If File.Exists(sCatPath(GetSetting("CH FIler", "Paths", "DBPATH", ""), sDBFilename)) Then

                ConOlEHistory = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" _
                     & sCatPath(GetSetting("CH FIler", "Paths", "DBPATH", ""), sDBFilename) & ";Jet OLEDB:Database Password='YOUR_DB_PASSWORD'")

                Populatefromcmdargs()

                AddnewCosecFields()
                ' The tab is kept in TempTab before it is removed below, because SubmitDetails
                ' inserts this same object back.
                TempTab = TbControl.TabPages(2)

                ' Registry values are used only when the command line gave no user name; an empty
                ' registry user name falls back to the Details table.
                If TxtUname.Text = "" Then

                    TxtUname.Text = GetSetting("CH FIler", "Details", "UNAME", "")
                    txtPassword.Text = GetSetting("CH FIler", "Details", "Password", "")
                    txtemail.Text = GetSetting("CH FIler", "Details", "Email", "")
                    If TxtUname.Text = "" Then
                        GetDetailsFromDB()
                    End If

                End If

                If checkemail(txtemail.Text) Then
                    lblemail.Visible = True
                Else
                    lblemail.Visible = False
                End If
                TbControl.TabPages.Remove(TbControl.TabPages(2))
                bvisible = False

                PopulateSubmissions()
                ' FORM_NAME is widened to 160 characters, the limit the company-name warning
                ' checks.
                AlterFormName()


            Else
                ' Without a database the application ends after the message.
                MsgBox("The database " & sDBFilename & " can't be found" & vbCr & "Please check you have appropriate access to the file location.", MsgBoxStyle.Exclamation, "Unable to access database")
                End

            End If

        Catch ex As Exception
            MessageBox.Show(ex.ToString)

        End Try

    End Sub
    ''' <summary>
    ''' Widens HISTORY.FORM_NAME to nvarchar(160) on each load. Unlike AddnewCosecFields, a failure
    ''' here is not ignored: the connection is closed and the error is rethrown, and FrmBrowse_Load
    ''' then shows it.
    ''' </summary>
    Private Sub AlterFormName()
        ConOlEHistory.Open()
        Dim oCommand As New OleDb.OleDbCommand("", ConOlEHistory)
        Dim sp As String
        sp = "ALTER TABLE HISTORY ALTER COLUMN [FORM_NAME] nvarchar(160)"
        oCommand.CommandText = sp
        Try
            oCommand.ExecuteNonQuery()
        Catch ex As Exception
            oCommand.Dispose()
            ConOlEHistory.Close()
            Throw ex

        End Try


        oCommand.Dispose()
        ConOlEHistory.Close()


    End Sub
    ''' <summary>
    ''' Adds the CoSec, CoSecSubNo and PasswordEnc columns to HISTORY and IF_PASSWORD_ENC to
    ''' Details. Each ALTER has its own Try, so the error raised when a column already exists is
    ''' ignored and the remaining statements still run; the method can therefore run on every load.
    ''' </summary>
    Private Sub AddnewCosecFields()
        ConOlEHistory.Open()
        Dim oCommand As New OleDb.OleDbCommand("", ConOlEHistory)
        Dim sp As String
        Try
            sp = "ALTER TABLE HISTORY ADD Column [CoSec] YESNO"
            oCommand.CommandText = sp
            oCommand.ExecuteNonQuery()
        Catch ex As Exception

        End Try
        Try
            sp = "ALTER TABLE HISTORY ADD Column [CoSecSubNo] nvarchar(6)"
            oCommand.CommandText = sp
            oCommand.ExecuteNonQuery()
        Catch ex As Exception

        End Try

        Try
            sp = "ALTER TABLE HISTORY ADD Column [PasswordEnc] nvarchar(200)"
            oCommand.CommandText = sp
            oCommand.ExecuteNonQuery()
        Catch ex As Exception

        End Try

        Try
            sp = "ALTER TABLE Details ADD Column [IF_PASSWORD_ENC] nvarchar(200)"
            oCommand.CommandText = sp
            oCommand.ExecuteNonQuery()
        Catch ex As Exception

        End Try
        oCommand.Dispose()
        ConOlEHistory.Close()
    End Sub

    ''' <summary>
    ''' Fills the form from the command line after removing all double quotes. The '|'-separated
    ''' fields are, in order: company name, company number, authentication code, user name,
    ''' encrypted password, document path, type letter, email and signing date. At least four fields
    ''' are needed, and fewer open the History tab instead. For example 'Acme
    ''' Ltd|SC012345|ABC1234|-1' sets the name, the number '012345' and the code 'ABC123', and
    ''' leaves the user name blank because '-1' means none.
    ''' </summary>
    Private Sub Populatefromcmdargs()
        Dim sCommand As String
        Dim sValue() As String
        Dim sCompanyNumber As String
        sCommand = Command()
        If Not sCommand = "" Then
            sValue = Split(Replace(sCommand, """", ""), "|")

            Application.DoEvents()
            If UBound(sValue) > 2 Then

                TxtCompanyName.Text = sValue(0)
                sCompanyNumber = sValue(1)
                sCompanyNumber = Stripouttext(sCompanyNumber)
                If Not sCompanyNumber = "" Then
                    txtCompanyNumber.Text = sCompanyNumber
                End If


                If Not sValue(2) = "" Then
                    TxtCompAuth.Text = Strings.Left(sValue(2), 6)
                End If

                If UBound(sValue) > 2 Then

                    TxtUname.Text = sValue(3)
                    If TxtUname.Text = "-1" Then
                        TxtUname.Text = ""
                    End If

                End If
                If UBound(sValue) > 3 Then
                    ' Field 4 is decrypted with clsEncryptor.DecryptRijndael; a result of '-1'
                    ' means no password.
                    txtPassword.Text = clsEncryptor.DecryptRijndael(sValue(4))
                    If txtPassword.Text = "-1" Then
                        txtPassword.Text = ""

                    End If

                End If

                If UBound(sValue) > 4 Then
                    ' Doubled slashes are collapsed and a leading backslash is doubled again, so a
                    ' UNC path survives, as in FrmBrowse_Load.
                    TxtHtmlPath.Text = Replace(Replace(sValue(5), "//", "/"), "\\", "\")

                    If Strings.Left(TxtHtmlPath.Text, 1) = "\" Then
                        TxtHtmlPath.Text = "\" & TxtHtmlPath.Text

                    End If
                End If

                If UBound(sValue) > 5 Then

                    ' E, S, N and R select Opt1 to Opt4; any other letter leaves the company type
                    ' unselected.
                    Select Case sValue(6)
                        Case "E"
                            Opt1.Checked = True
                        Case "S"
                            Opt2.Checked = True
                        Case "N"
                            Opt3.Checked = True

                        Case "R"
                            Opt4.Checked = True


                    End Select
                End If

                If UBound(sValue) > 6 Then
                    txtemail.Text = sValue(7)
                End If

                ' A signing date later than DTAccountSigned.MaxDate is not applied; lblDateError
                ' is shown and the picker keeps its value. A missing or non-date field sets today.
                If UBound(sValue) > 7 Then
                    If Not sValue(8) = "" Then
                        If IsDate(sValue(8)) Then
                            Try

                                If CDate(sValue(8)) > DTAccountSigned.MaxDate Then
                                    lblDateError.Visible = True
                                Else

                                    DTAccountSigned.Value = CDate(sValue(8))
                                End If

                            Catch ex As Exception

                            End Try
                        Else
                            DTAccountSigned.Value = Now.Date

                            Exit Sub
                        End If

                    Else
                        DTAccountSigned.Value = Now.Date

                        Exit Sub
                    End If
                Else
                    DTAccountSigned.Value = Now.Date

                    Exit Sub

                End If
            Else
                ' With fewer than four fields, the History tab is shown instead of a filing.
                TbControl.SelectTab(3)
                RefreshHistory()

                Exit Sub
            End If

        Else
            DTAccountSigned.Value = Now.Date

        End If


    End Sub

    ''' <summary>
    ''' Loads the login details from the Details table, and the last row read wins if there are
    ''' several. The encrypted password is preferred; the plain IF_PASSWORD column is used only when
    ''' no encrypted value is stored.
    ''' </summary>
    Private Sub GetDetailsFromDB()
        bload = True

        ConOlEHistory.Open()
        Dim oCommand As New OleDb.OleDbCommand("", ConOlEHistory)
        Dim oData As OleDb.OleDbDataReader
        Dim strgsql As String

        strgsql = "Select [IF_PASSWORD_ENC],[IF_PASSWORD],[IF_USERID],[TEMPSTR1] from details"

        oCommand.CommandText = strgsql
        oData = oCommand.ExecuteReader()

        While oData.Read
            TxtUname.Text = oData.Item("IF_USERID").ToString
            If Not oData.Item("IF_PASSWORD_ENC").ToString = "" Then
                txtPassword.Text = clsEncryptor.DecryptRijndael(oData.Item("IF_PASSWORD_ENC").ToString)
            ElseIf Not oData.Item("IF_PASSWORD").ToString = "" Then
                txtPassword.Text = oData.Item("IF_PASSWORD").ToString
            End If

            txtemail.Text = oData.Item("TEMPSTR1").ToString

        End While
        oData.Close()
        oCommand.Dispose()
        ConOlEHistory.Close()
    End Sub
    ''' <summary>
    ''' Saves the current login and email to the Details table after each exchange, then blanks the
    ''' registry copies. FrmBrowse_Load then finds an empty registry user name and reads the table
    ''' through GetDetailsFromDB.
    ''' </summary>
    Private Sub UpdateDetailstoDB()
        Dim oCommand As New OleDb.OleDbCommand("", ConOlEHistory)
        Dim sSQL As String
        Dim sEncryptPassword As String

        clsEncryptor.EncryptRijndael(txtPassword.Text, sEncryptPassword)
        ' The values are concatenated into the SQL, so single quotes are stripped first from the
        ' user and email; the encrypted password holds none. With no WHERE clause every row of
        ' details is updated. The plain password column is cleared.
        sSQL = "Update details set [IF_PASSWORD] = null,[IF_PASSWORD_ENC] = '" & sEncryptPassword & "',[IF_USERID] = '" & _
        Replace(TxtUname.Text, "'", "") & "',[TEMPSTR1] = '" & Replace(txtemail.Text, "'", "") & "'"

        ConOlEHistory.Open()
        oCommand.CommandText = sSQL

        oCommand.ExecuteNonQuery()
        oCommand.Dispose()
        ConOlEHistory.Close()

        SaveSetting("CH FIler", "Details", "UNAME", "")
        SaveSetting("CH FIler", "Details", "Password", "")
        SaveSetting("CH FIler", "Details", "Email", "")
    End Sub
    ''' <summary>
    ''' Selecting the History tab by clicking shows the hide checkbox and reloads the grid.
    ''' </summary>
    Private Sub TbControl_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TbControl.Click

        Select Case TbControl.SelectedTab.Name
            Case "History"
                ChkHidenon.Visible = True
                RefreshHistory()
        End Select

    End Sub
    ''' <summary>
    ''' Rebinds DBGrdHistory to History rows, newest first. 'ALL' shows every status, leaving out
    ''' N/A rows when ChkHidenon is checked; any other filter shows only that status, with the
    ''' filter text put into the SQL. CoSec rows are always left out. The six aliased columns must
    ''' keep this order, since the widths below and DBGrdHistory_DoubleClick read cells by index: 0
    ''' date, 1 company, 3 status, 4 submission number, 5 log.
    ''' </summary>
    Private Sub RefreshHistory()
        ' bload stops SelectionChanged from restyling rows while the data source changes; it is
        ' cleared at the end.
        bload = True
        Dim sSql As String
        sSql = "Select [DATE] as [Submitted on],[FORM_NAME] as [Company Name],RegistrationNo as [Reg No],SubType as Status,TransactionID as [Submission No],Log as [Submission] from history"
        If cboFilter.Text = "ALL" Then

            If ChkHidenon.Checked Then
                sSql = sSql & " where SubType <> 'N/A'"
                sSql = sSql & " and CosEc = false"

            Else
                sSql = sSql & " where CosEc = false"
            End If

        Else
            sSql = sSql & " where subtype = '" & cboFilter.Text & "'"
            sSql = sSql & " and CosEc = false"

        End If


        sSql = sSql & " order by date desc"
        Dim dtData As DataTable

        dtData = dbaReturnDataTableHistory(sSql, "tbl_history")

        With DBGrdHistory
            .DataSource = dtData
            If .RowCount > 0 Then
                ' The current row after a fresh bind is row 0, so m_SelectedRow is set to match,
                ' and the next selection change clears this row's highlight.
                .CurrentRow.DefaultCellStyle = m_SelectedStyle
                .Columns.Item(0).Width = 100
                .Columns.Item(1).Width = 170
                .Columns.Item(2).Width = 65
                .Columns.Item(3).Width = 70
                .Columns.Item(4).Width = 70
                .Columns.Item(5).Width = 130
                m_SelectedRow = 0
                .Columns(0).HeaderCell.SortGlyphDirection = SortOrder.Descending
            End If
        End With
        bload = False
    End Sub
    Private Sub PopulateSubmissions()

        ConOlEHistory.Open()

        Dim oCommand As New OleDb.OleDbCommand("", ConOlEHistory)
        CenterToScreen()
        Dim oData As OleDb.OleDbDataReader
        Dim strgsql As String

        ' Only pending rows are listed, after the "All" entry that checks them all. btnCheckOnline
        ' reads the id as the second ':'-separated field, so this item format and that split must
        ' change together.
        strgsql = "Select [TransactionID],[FORM_NAME],[DATE] from history where SubType <> 'N/A' and " _
        & " SubType <> 'ACCEPT' and  SubType <> 'REJECT' and  SubType <> 'ERROR'"
        strgsql = strgsql & " and CoSec = False"

        oCommand.CommandText = strgsql
        oData = oCommand.ExecuteReader()
        With cboSubmission
            .Items.Clear()
            .Items.Add("All")
            While oData.Read
                .Items.Add(oData.Item("FORM_NAME") & ":" & oData.Item("TransactionID") & ": submitted on " & oData.Item("DATE"))

            End While
        End With
        oData.Close()
        oCommand.Dispose()
        ConOlEHistory.Close()
    End Sub

    ''' <summary>
    ''' Shows the log of the double-clicked History row, but a PENDING row first offers a status
    ''' check. If any login detail is blank, FrmUserDetails collects them; on OK the check runs, and
    ''' either way the method returns without showing the log. Otherwise the check runs with the
    ''' form's details and the log follows. A non-'0' result from the check triggers an
    ''' acknowledgement with the returned id.
    ''' </summary>
    Private Sub DBGrdHistory_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DBGrdHistory.DoubleClick


        Dim dFrmLog As New FrmLog
        Dim oRow As DataGridViewRow
        Dim sTransactionID As String
        Dim dfrmUserdetails As New FrmUserDetails
        Dim iRetCode As Int16
        Dim sReturnValue As String

        If DBGrdHistory.RowCount > 0 Then

            oRow = DBGrdHistory.CurrentRow

            ' Column 3 is the status and column 4 the submission number, by the column order set
            ' in RefreshHistory.
            If Not oRow.DataBoundItem.Item(3).ToString = "N/A" Then

                If oRow.DataBoundItem.Item(3).ToString = "PENDING" Then
                    iRetCode = MsgBox("This submission has the status of Pending" & vbCrLf & "Do you want to check the status of the submission", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Check Status")

                    If iRetCode = vbYes Then

                        If txtemail.Text = "" Or TxtUname.Text = "" Or txtPassword.Text = "" Then
                            sTransactionID = oRow.DataBoundItem.Item(4).ToString

                            dfrmUserdetails.txtemail.Text = txtemail.Text
                            dfrmUserdetails.txtPassword.Text = txtPassword.Text
                            dfrmUserdetails.TxtUname.Text = TxtUname.Text

                            iRetCode = dfrmUserdetails.ShowDialog

                            If iRetCode = vbOK Then
                                TxtUname.Text = dfrmUserdetails.TxtUname.Text
                                txtPassword.Text = dfrmUserdetails.txtPassword.Text
                                txtemail.Text = dfrmUserdetails.txtemail.Text
                                lblemail.Visible = False

                                'Submission status and no over ride

                                sReturnValue = SubmitDetails(1, sTransactionID.PadLeft(6, "0"))

                                If Not sReturnValue = "0" Then
                                    SubmitDetails(2, sReturnValue)
                                End If
                            End If
                            dfrmUserdetails.Dispose()
                            dfrmUserdetails = Nothing
                            oRow.Dispose()
                            Exit Sub

                        Else

                            sTransactionID = oRow.DataBoundItem.Item(4).ToString
                            sReturnValue = SubmitDetails(1, sTransactionID.PadLeft(6, "0"))

                            If Not sReturnValue = "0" Then
                                SubmitDetails(2, sReturnValue)
                            End If
                        End If

                    End If
                End If

            End If

            dFrmLog.RtfLog.Text = "Name - " & oRow.DataBoundItem.Item(1).ToString & vbCrLf & oRow.DataBoundItem.Item(5).ToString
            dFrmLog.Text = "Submission View - " & oRow.DataBoundItem.Item(1).ToString & " " & DBGrdHistory.CurrentRow.DataBoundItem.Item(0).ToString
            dFrmLog.ShowDialog()

            dFrmLog.Dispose()

        End If
    End Sub

    Private Sub txtCompanyNumber_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCompanyNumber.GotFocus
        CtrlGotFocus(txtCompanyNumber, False)

    End Sub

    ''' <summary>
    ''' Only digits, Enter and Backspace reach the box; any other key is swallowed and lblNumerics
    ''' is shown.
    ''' </summary>
    Private Sub txtCompanyNumber_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCompanyNumber.KeyPress
        If Not Asc(e.KeyChar) = Keys.Enter And Not Asc(e.KeyChar) = Keys.Back Then


            If Not IsNumeric(e.KeyChar) Then
                lblNumerics.Visible = True
                e.Handled = True
                Exit Sub

            End If
        End If

    End Sub

    Private Sub TxtCompanyName_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCompanyName.GotFocus
        CtrlGotFocus(TxtCompanyName, False)

    End Sub

    Private Sub TxtCompanyName_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCompanyName.LostFocus
        CtrlLostFocus(TxtCompanyName)

        ' 160 matches the FORM_NAME width set by AlterFormName.
        If TxtCompanyName.Text.Length > 160 Then

            lblwarn.Visible = True

        Else
            lblwarn.Visible = False

        End If
    End Sub

    Private Sub TxtCompanyName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCompanyName.TextChanged

        If TxtCompanyName.Text.Length > 160 Then

            lblwarn.Visible = True

        Else
            lblwarn.Visible = False

        End If
    End Sub

    ''' <summary>
    ''' Checks the status of the pending submission chosen in cboSubmission, or of all of them for
    ''' 'All'. A single check is then acknowledged when SubmitDetails returns a non-'0' id.
    ''' </summary>
    Private Sub btnCheckOnline_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles btnCheckOnline.Click

        'Generate request on what we are requesting

        Dim sTransactionid As String
        Dim sResponse As String

        If cboSubmission.Text = "" Then
            MsgBox("Please select a previous submision to check", MsgBoxStyle.Information, "Nothing selected")
            Exit Sub

        ElseIf cboSubmission.Text = "All" Then
            ' 'All' sends a status request with no existing id, and its result is not acknowledged
            ' here.
            SubmitDetails(1, "")
        Else

            sTransactionid = cboSubmission.Text
            ' The id is the second ':'-separated field of the item text: 'Acme Ltd:42: submitted
            ' on ...' gives '42', which is then padded to '000042'.
            sTransactionid = Split(sTransactionid, ":")(1)

            sTransactionid = sTransactionid.PadLeft(6, "0")

            sResponse = SubmitDetails(1, sTransactionid)
            If Not sResponse = 0 Then
                SubmitDetails(2, sResponse)
            End If

        End If

    End Sub

    ''' <summary>
    ''' The dialog starts with '*.html' as its file name, and that placeholder and an empty name are
    ''' ignored. After a pick, checkFileIsXml fills any blank company name or number from the file
    ''' or reports a mismatch; its return code is not used here.
    ''' </summary>
    Private Sub BtnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBrowse.Click

        With OpenFile

            .InitialDirectory = Environ("HOMEDRIVE")
            .Filter = "Html files|*.html|Htm file|*.htm"
            .FileName = "*.html"

            If .ShowDialog = DialogResult.OK Then

                If Not .FileName = "" Then
                    If Not .FileName = "*.html" Then
                        TxtHtmlPath.Text = .FileName
                        checkFileIsXml(TxtHtmlPath.Text)
                    End If
                End If
            End If

        End With
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Button1.Enabled = False

        If Not TxtHtmlPath.Text = "" Then
            If System.IO.File.Exists(TxtHtmlPath.Text) Then
                ShellandWait(TxtHtmlPath.Text, "")
            Else
                MsgBox("Unable to preview the document as the selected path is invalid", MsgBoxStyle.Information, "Invalid file")

            End If
        Else
            MsgBox("Unable to preview the document as the selected path is invalid", MsgBoxStyle.Information, "Invalid file")

        End If
        Button1.Enabled = True

    End Sub

    ''' <summary>
    ''' Opens the given path with its associated program and returns at once: Close releases the
    ''' Process object without waiting for the started program or ending it. A start failure is
    ''' written only to the console.
    ''' </summary>
    Public Sub ShellandWait(ByVal ProcessPath As String, ByVal Arguments As String)
        Try
            Dim p As New System.Diagnostics.Process()
            p.StartInfo.Arguments = Arguments
            p.StartInfo.FileName = ProcessPath
            p.StartInfo.WindowStyle = ProcessWindowStyle.Maximized
            p.Start()
            p.Close()

        Catch ex As Exception
            Console.WriteLine("Could not start process " & ProcessPath & "  " & ex.Message.ToString)

        End Try
    End Sub

    Private Sub BtnViewDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnViewDetails.Click
        Dim dfrmWebPage As New FrmSubmit
        dfrmWebPage.ShowDialog()
    End Sub

    ''' <summary>
    ''' Only the digits of the number are kept when the box loses focus, so 'SC 012345' becomes
    ''' '012345'.
    ''' </summary>
    Private Sub txtCompanyNumber_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles txtCompanyNumber.LostFocus
        CtrlLostFocus(txtCompanyNumber)
        txtCompanyNumber.Text = Stripouttext(txtCompanyNumber.Text)

    End Sub

    ''' <summary>
    ''' Keeps only the ASCII digits 0 to 9, in their order, so 'SC-01 23' gives '0123'. An empty
    ''' string, or one with no digits, gives an empty result.
    ''' </summary>
    Function Stripouttext(ByVal stext As String) As String
        Dim sb As StringBuilder = New StringBuilder()

        If stext.Length > 0 Then

            For Each c In stext

                Select Case c
                    Case "0", "1", "2", "3", "4", "5", "6", "7", "8", "9"

                        sb.Append(c)
                    Case Else
                End Select
            Next
        End If
        Return sb.ToString
    End Function

    Private Sub TxtUname_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtUname.GotFocus
        CtrlGotFocus(TxtUname, False)

    End Sub

    Private Sub TxtUname_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtUname.LostFocus
        CtrlLostFocus(TxtUname)

    End Sub

    Private Sub txtPassword_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPassword.GotFocus
        CtrlGotFocus(txtPassword, False)
    End Sub

    Private Sub txtPassword_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPassword.LostFocus
        CtrlLostFocus(txtPassword)

    End Sub

    Private Sub txtemail_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtemail.GotFocus
        CtrlGotFocus(txtemail, False)
    End Sub

    Private Sub txtemail_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtemail.LostFocus
        CtrlLostFocus(txtemail)
        ' lblemail is shown when checkemail returns True, the same result that SubmitDetails
        ' refuses.
        If checkemail(txtemail.Text) Then
            lblemail.Visible = True
        Else
            lblemail.Visible = False

        End If

    End Sub

    Private Sub TxtCompAuth_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCompAuth.GotFocus

        CtrlGotFocus(TxtCompAuth, False)
    End Sub

    Private Sub TxtCompAuth_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCompAuth.LostFocus

        CtrlLostFocus(TxtCompAuth)
    End Sub

    Private Sub TxtHtmlPath_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHtmlPath.GotFocus
        CtrlGotFocus(TxtHtmlPath, False)
    End Sub

    Private Sub TxtHtmlPath_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHtmlPath.LostFocus
        CtrlLostFocus(TxtHtmlPath)
    End Sub

    ''' <summary>
    ''' Moves the highlight: the row remembered in m_SelectedRow loses its style, and the current
    ''' row takes m_SelectedStyle and becomes the remembered row. The handler is skipped while bload
    ''' is set during a rebind.
    ''' </summary>
    Private Sub DBGrdHistory_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DBGrdHistory.SelectionChanged
        If bload Then
            Exit Sub
        End If
        If DBGrdHistory.RowCount > 0 Then
            If m_SelectedRow >= 0 Then
                DBGrdHistory.Rows(m_SelectedRow).DefaultCellStyle = Nothing
            End If
            If Not IsNothing(DBGrdHistory.CurrentRow) Then
                m_SelectedRow = DBGrdHistory.CurrentRow.Index
                DBGrdHistory.CurrentRow.DefaultCellStyle = m_SelectedStyle
            End If

        End If

    End Sub

    ''' <summary>
    ''' Counts down the retry wait in SubmitDetails, which spins until the timer is disabled. With
    ''' Tag set to 1, the first tick raises it to 2. The second tick sees 2, disables the timer and
    ''' resets Tag, and the increment then leaves it at 1. While bExitFiling is set, nothing changes
    ''' here.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        If Not bExitFiling Then

            If Timer1.Tag = "2" Then
                Timer1.Tag = "0"
                Timer1.Enabled = False
            End If

            Timer1.Tag = Val(Timer1.Tag) + 1

        End If
    End Sub

    ''' <summary>
    ''' Opens FrmBrowser for the chosen document, handing the path over through the shared
    ''' Common._txtPreviewPath field; an empty path does nothing.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'Prints out the document

        If Not TxtHtmlPath.Text = "" Then
            If System.IO.File.Exists(TxtHtmlPath.Text) Then
                Common._txtPreviewPath = TxtHtmlPath.Text
                Dim dFrmBrowser As New FrmBrowser
                dFrmBrowser.ShowDialog()
                dFrmBrowser.Dispose()
            Else
                MsgBox("Unable to print the document as the selected path is invalid", MsgBoxStyle.Information, "Invalid file")

            End If
        End If


    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        Dim oFrmAbout As New AboutBox1
        oFrmAbout.ShowDialog()

    End Sub

    Private Sub ChangeTransactionIDToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChangeTransactionIDToolStripMenuItem.Click
        Dim dfrmModID As New ModifyTNumber
        dfrmModID.ShowDialog()


    End Sub

    ''' <summary>
    ''' Closing the form first runs FrmBrowse_FormClosing, and End then stops the whole application.
    ''' </summary>
    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click

        Me.Close()
        End

    End Sub

    ''' <summary>
    ''' Checks the chosen iXBRL file and reads values from it. The result is 0 to go on, -1 when the
    ''' file cannot be loaded as XML, -2 after a name or number mismatch message, and -3 when the
    ''' user declines to go on without a tag. A blank company number or name box is filled from the
    ''' file. It also sets sPeriodEndDate, bCompac and bllp, which SubmitDetails and SubmitHMRC use
    ''' afterwards.
    ''' </summary>
    Function checkFileIsXml(ByVal SfileName As String) As Integer

        Dim xDoc As New XmlDocument
        Dim sContent As String
        Dim iIndexPos1 As Integer
        Dim sCompanyName As String
        Dim sCompNo As String
        Dim sResponse As MsgBoxResult


        Try

            xDoc.XmlResolver = Nothing
            xDoc.Load(SfileName)

            sContent = xDoc.OuterXml

            iIndexPos1 = sContent.IndexOf("name=""uk-bus:UKCompaniesHouseRegisteredNumber"">")

            If iIndexPos1 > 0 Then

                ' The marker is 47 characters long. IndexOf is zero-based and Mid one-based, so
                ' Mid starts at iIndexPos1 + 48, the first character after the marker. The length,
                ' the end-tag index minus (iIndexPos1 + 47), covers exactly the text up to the end
                ' tag; non-digits are then stripped.
                sCompNo = Stripouttext(Mid(sContent, iIndexPos1 + 48, sContent.IndexOf("</ix:nonNumeric>", iIndexPos1) - (iIndexPos1 + 47)))

                If Not txtCompanyNumber.Text = sCompNo Then
                    If Not txtCompanyNumber.Text = "" Then
                        MsgBox("The Company Registration number(" & txtCompanyNumber.Text & ") is not the same as the registration number in the xhtml file(" & sCompNo & ")", MsgBoxStyle.Exclamation, "Incorrect Information")
                        checkFileIsXml = -2
                        Exit Function

                    Else
                        txtCompanyNumber.Text = sCompNo

                    End If
                End If
            Else

                sResponse = MsgBox("The Company Registration number tag is missing from the xhtml file" & vbCrLf & "Do you want to continue with the submission?", _
                                   MsgBoxStyle.YesNo, "Missing Tag?")

                If sResponse = vbYes Then
                    checkFileIsXml = 0
                Else
                    checkFileIsXml = -3

                End If
                ' Either answer leaves the function here, before the name, period end, bCompac and
                ' bllp are read, so those keep the values from an earlier call.
                Exit Function
            End If

            iIndexPos1 = InStr(sContent, "name=""uk-bus:EntityCurrentLegalOrRegisteredName"">")
            If iIndexPos1 > 0 Then

                ' InStr is one-based and this marker is 49 characters long, so the name starts at
                ' iIndexPos1 + 49 and runs up to the end tag.
                sCompanyName = Mid(sContent, iIndexPos1 + 49, InStr(iIndexPos1, sContent, "</ix:nonNumeric>") - (iIndexPos1 + 49))

                ' OuterXml writes & as &amp;, so the typed name is escaped the same way before the
                ' comparison. The comparison ignores case. A blank name field is filled with the
                ' unescaped file value instead of raising a mismatch.
                If Not LCase(Replace(TxtCompanyName.Text, "&", "&amp;")) = LCase(sCompanyName) Then
                    If Not TxtCompanyName.Text = "" Then
                        MsgBox("The Company Name(" & TxtCompanyName.Text & ") is not the same as the name in the xhtml file(" & sCompanyName & ")", MsgBoxStyle.Exclamation, "Incorrect Information")
                        checkFileIsXml = -2

                        Exit Function

                    Else
                        TxtCompanyName.Text = Replace(sCompanyName, "&amp;", "&")

                    End If
                End If
            Else

                sResponse = MsgBox("The Company Name tag is missing from the xhtml file" & vbCrLf & "Do you want to continue with the submission?", _
                                   MsgBoxStyle.YesNo, "Missing Tag?")

                If sResponse = vbYes Then
                    checkFileIsXml = 0
                Else
                    checkFileIsXml = -3

                End If
                Exit Function

            End If
            iIndexPos1 = InStr(sContent, "name=""uk-bus:EndDateForPeriodCoveredByReport"" format=""ixt:datelonguk"">")
            If iIndexPos1 > 0 Then
                ' 70 is the length of this marker; the second form below has a longer format name
                ' and a 79-character marker. When neither form is found, sPeriodEndDate is left
                ' unchanged.
                sPeriodEndDate = Mid(sContent, iIndexPos1 + 70, InStr(iIndexPos1, sContent, "</ix:nonNumeric>") - (iIndexPos1 + 70))

                sPeriodEndDate = Format(sPeriodEndDate, "Short Date")

            Else

                iIndexPos1 = InStr(sContent, "name=""uk-bus:EndDateForPeriodCoveredByReport"" format=""ixt2:datedaymonthyearen"">")

                If iIndexPos1 > 0 Then
                    sPeriodEndDate = Mid(sContent, iIndexPos1 + 79, InStr(iIndexPos1, sContent, "</ix:nonNumeric>") - (iIndexPos1 + 79))

                    sPeriodEndDate = Format(sPeriodEndDate, "Short Date")

                End If

            End If

            ' bCompac becomes True when a fixed marker phrase appears anywhere in the document
            ' text.
            bCompac = False
            iIndexPos1 = InStr(sContent, "Compac Accounts Production")

            If iIndexPos1 > 0 Then
                bCompac = True

            End If

            ' bllp becomes True when the LLP legal-form marker appears anywhere in the document
            ' text.
            bllp = False

            iIndexPos1 = InStr(sContent, "LIMITEDLIABILITYPARTNERSHIPLLP")

            If iIndexPos1 > 0 Then
                bllp = True
            Else
                bllp = False

            End If

            checkFileIsXml = 0
        Catch ex As Exception
            ' Any exception returns -1. That covers a file that is not well-formed XML, and a
            ' missing end tag that gives Mid a negative length.
            checkFileIsXml = -1
        End Try

    End Function

    ''' <summary>
    ''' Changes made while the box is hidden, such as the one during FrmBrowse_Load, do not reload
    ''' the grid.
    ''' </summary>
    Private Sub ChkHidenon_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkHidenon.CheckedChanged
        If Not ChkHidenon.Visible Then
            Exit Sub

        End If
        RefreshHistory()
    End Sub

    Private Sub BtnFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnFilter.Click
        RefreshHistory()

    End Sub

    ''' <summary>
    ''' Storing 1 keeps the disclaimer hidden on later loads.
    ''' </summary>
    Private Sub BtnDisclaim_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDisclaim.Click
        SaveSetting("CM+", "Controls", "Disclaim", 1)
        PanelDisclaim.Visible = False


    End Sub

    ''' <summary>
    ''' Picking a date clears the out-of-range warning that Populatefromcmdargs may have shown.
    ''' </summary>
    Private Sub DTAccountSigned_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DTAccountSigned.ValueChanged
        lblDateError.Visible = False
    End Sub

    Private Sub Label9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label9.Click

    End Sub
End Class
