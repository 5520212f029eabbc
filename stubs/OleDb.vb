' Stand-in for the Jet 4.0 OLE DB provider (System.Data.OleDb), which Mono does not have. The
' history database is a SQLite file, opened through Mono.Data.Sqlite. Only the members that the
' program calls are here, and three Jet rules it relies on are kept: parameters bind by position
' and their names are ignored, + on text concatenates, and ALTER TABLE ... ALTER COLUMN succeeds
' (SQLite columns take text of any length) as long as the table and column exist.
Imports System.Data.Common
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.OleDb

    Public Class OleDbConnection
        Friend ReadOnly Connection As SqliteConnection

        ''' <summary>
        ''' Takes a Jet connection string: its Data Source is the database file. The database
        ''' password is not checked.
        ''' </summary>
        Public Sub New(ByVal sConnectionString As String)
            Dim oBuilder As New DbConnectionStringBuilder With {.ConnectionString = sConnectionString}
            Dim sFile As String = CStr(oBuilder("Data Source")).Replace("\"c, IO.Path.DirectorySeparatorChar)
            Connection = New SqliteConnection("Data Source=" & sFile & ";FailIfMissing=True")
        End Sub

        Public Sub Open()
            Connection.Open()
        End Sub

        Public Sub Close()
            Connection.Close()
        End Sub
    End Class

    Public Class OleDbParameterCollection
        Friend ReadOnly Values As New List(Of Object)

        Public Sub AddWithValue(ByVal sName As String, ByVal oValue As Object)
            Values.Add(oValue)
        End Sub
    End Class

    Public Class OleDbCommand
        Public Property CommandText As String
        Public ReadOnly Property Parameters As New OleDbParameterCollection
        Private ReadOnly oConnection As OleDbConnection

        Public Sub New(ByVal sCommandText As String, ByVal oConnection As OleDbConnection)
            CommandText = sCommandText
            Me.oConnection = oConnection
        End Sub

        ''' <summary>
        ''' The SQLite command for CommandText, in SQLite's dialect, with the values bound in the
        ''' order they were added.
        ''' </summary>
        Friend Function ToSqlite() As SqliteCommand
            Dim sSql As String = CommandText
            Dim oAlter As Match = Regex.Match(sSql, "^\s*ALTER\s+TABLE\s+(\S+)\s+ALTER\s+COLUMN\s+(\S+)", RegexOptions.IgnoreCase)
            If oAlter.Success Then
                sSql = "SELECT " & oAlter.Groups(2).Value & " FROM " & oAlter.Groups(1).Value & " WHERE 0"
            End If
            sSql = Regex.Replace(sSql, "'[^']*'|\+", Function(m) If(m.Value = "+", "||", m.Value))
            Dim oCommand As New SqliteCommand(sSql, oConnection.Connection)
            For Each oValue In Parameters.Values
                oCommand.Parameters.Add(New SqliteParameter With {.Value = oValue})
            Next
            Return oCommand
        End Function

        Public Function ExecuteNonQuery() As Integer
            Using oCommand = ToSqlite()
                Return oCommand.ExecuteNonQuery()
            End Using
        End Function

        Public Function ExecuteReader() As OleDbDataReader
            Return New OleDbDataReader(ToSqlite().ExecuteReader())
        End Function

        ''' <summary>
        ''' Each execution makes and releases its own SQLite command, so nothing is held here.
        ''' </summary>
        Public Sub Dispose()
        End Sub
    End Class

    Public Class OleDbDataReader
        Private ReadOnly oReader As SqliteDataReader

        Friend Sub New(ByVal oReader As SqliteDataReader)
            Me.oReader = oReader
        End Sub

        Public Function Read() As Boolean
            Return oReader.Read()
        End Function

        Default Public ReadOnly Property Item(ByVal sName As String) As Object
            Get
                Return oReader(sName)
            End Get
        End Property

        Public Sub Close()
            oReader.Close()
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Private ReadOnly oCommand As OleDbCommand

        Public Sub New(ByVal sSql As String, ByVal oConnection As OleDbConnection)
            oCommand = New OleDbCommand(sSql, oConnection)
        End Sub

        ''' <summary>
        ''' Opens the connection when it is closed and leaves it as it found it.
        ''' </summary>
        Public Function Fill(ByVal dtData As DataTable) As Integer
            Using oAdapter As New SqliteDataAdapter(oCommand.ToSqlite())
                Return oAdapter.Fill(dtData)
            End Using
        End Function
    End Class
End Namespace
