''' <summary>
''' Shared state and helpers of the forms: the history database, the envelope folder, the
''' transaction counter and the text box focus colours.
''' </summary>
Public Module modCommon
    ' The history database's file name, in the DBPATH folder and in ORGFILES.
    Public sDBFilename As String = "CHHistory.mdb"
    ' Created in FrmBrowse_Load once the database is found.
    Public ConOlEHistory As OleDb.OleDbConnection
    ' The folder the envelopes are written to, set in FrmBrowse_Load.
    Public strXmlPath As String

    ''' <summary>
    ''' Joins a folder and a file name with exactly one backslash between them.
    ''' </summary>
    Public Function sCatPath(ByVal sFolder As String, ByVal sFile As String) As String
        Return sFolder.TrimEnd("\"c) & "\" & sFile.TrimStart("\"c)
    End Function

    ''' <summary>
    ''' True when the address is not valid.
    ''' </summary>
    Public Function checkemail(ByVal sEmail As String) As Boolean
        Return Not System.Text.RegularExpressions.Regex.IsMatch(sEmail, "^[^@\s]+@[^@\s]+\.[^@\s.]+$")
    End Function

    Public Sub CtrlGotFocus(ByVal oCtrl As Control, ByVal bSelectAll As Boolean)
        oCtrl.BackColor = Color.PaleTurquoise
        If bSelectAll AndAlso TypeOf oCtrl Is TextBox Then CType(oCtrl, TextBox).SelectAll()
    End Sub

    Public Sub CtrlLostFocus(ByVal oCtrl As Control)
        oCtrl.BackColor = Color.White
    End Sub

    ''' <summary>
    ''' The number the next submission takes. With bReportOnly False the number is taken and the
    ''' counter moves on to the next one.
    ''' </summary>
    Public Function GetNewSubmissionNo(ByVal bReportOnly As Boolean) As Long
        Dim lNumber As Long = Val(GetSetting("CH FIler", "Controls", "TransactionNo", "1"))
        If Not bReportOnly Then
            UpdateTransactionNo(lNumber + 1)
        End If
        Return lNumber
    End Function

    ''' <summary>
    ''' Makes lNumber the number that the next submission takes.
    ''' </summary>
    Public Sub UpdateTransactionNo(ByVal lNumber As Long)
        SaveSetting("CH FIler", "Controls", "TransactionNo", lNumber)
    End Sub

    ''' <summary>
    ''' Runs a SELECT on the history database and returns its rows.
    ''' </summary>
    Public Function dbaReturnDataTableHistory(ByVal sSql As String, ByVal sTableName As String) As DataTable
        Dim dtData As New DataTable(sTableName)
        Dim oAdapter As New OleDb.OleDbDataAdapter(sSql, ConOlEHistory)
        oAdapter.Fill(dtData)
        Return dtData
    End Function

    ''' <summary>
    ''' Reads a "dd/MM/yyyy" date whatever the culture.
    ''' </summary>
    Public Function ConvertDate(ByVal sDate As String) As Date
        Return Date.ParseExact(sDate, "dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture)
    End Function
End Module
