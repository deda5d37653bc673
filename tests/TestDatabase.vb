Imports System.Data.Common
Imports System.IO

' The providers and the database are shared by the whole run, so tests run one at a time.
<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Points the module at a fresh SQLite file made from AutoTorrens.sql once per test run, with a few
''' of the host's documents and a signed-in user, and reads or writes rows for the tests.
''' </summary>
Public Module TestDatabase

    Private _created As Boolean = False

    Public Sub EnsureCreated()
        If _created Then Return
        Dim file As String = Path.Combine(Path.GetTempPath(), "AutoTorrensTests-" & Guid.NewGuid().ToString("N") & ".db")
        AutoTorrensModule.My.MySettings.Default.ConnectionString = "Data Source=" & file & ";Version=3"
        Execute(System.IO.File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "AutoTorrens.sql")))
        Execute("INSERT INTO Instruments (InstrumentID, Name) VALUES (1, 'Warranty Deed'), (2, 'Mortgage');" &
                "INSERT INTO Documents (DocID, DocNumber, RecordDateTime, DocumentDate, Consideration, VolCert) VALUES " &
                "(101, 'DOC-1001', '2024-03-01 10:30:00', '2024-02-28 00:00:00', 1500.50, 'V1'), " &
                "(102, 'DOC-1002', '2024-03-02 11:00:00', '2024-03-01 00:00:00', NULL, 'V2'), " &
                "(103, 'DOC-1003', '2024-03-03 09:15:00', '2024-03-02 00:00:00', 250000, 'V3');" &
                "INSERT INTO DocInstruments (DocID, InstrumentID, Book, Page) VALUES (101, 1, '12', '345'), (102, 2, '12', '346'), (103, 1, '13', '1');" &
                "INSERT INTO ZipCodes (Zip, City, State, County) VALUES ('55401', 'Minneapolis', 'MN', 'Hennepin');")
        EventManager.CurrentUser = New User(1, "Test User", True, "Clerk")
        _created = True
    End Sub

    ''' <summary>
    ''' Sets an option of the whole application.
    ''' </summary>
    Public Sub SetOption(key As String, value As String)
        Execute("UPDATE Options SET OptionValue = @p0 WHERE OptionKey = @p1 AND UserID = 0", value, key)
    End Sub

    Public Function Execute(sql As String, ParamArray values() As Object) As Integer
        Using connection = Open(), command = CreateCommand(connection, sql, values)
            Return command.ExecuteNonQuery()
        End Using
    End Function

    ''' <summary>
    ''' The first column of each row, as text.
    ''' </summary>
    Public Function Query(sql As String, ParamArray values() As Object) As List(Of String)
        Dim result As New List(Of String)
        Using connection = Open(), command = CreateCommand(connection, sql, values), reader = command.ExecuteReader()
            While reader.Read()
                result.Add(Convert.ToString(reader.GetValue(0)))
            End While
        End Using
        Return result
    End Function

    ''' <summary>
    ''' Title and details of each log entry about the item, as "Title: Details".
    ''' </summary>
    Public Function LogEntries(itemId As Integer) As List(Of String)
        Return Query("SELECT Title || ': ' || Details FROM EventLog WHERE ItemID = @p0 ORDER BY EventLogID", itemId)
    End Function

    Public Function ErrorCount() As Integer
        Return CInt(Query("SELECT COUNT(*) FROM EventLog WHERE ItemType = 1")(0))
    End Function

    Private Function Open() As DbConnection
        Dim connection = DbProviderFactories.GetFactory("Mono.Data.Sqlite").CreateConnection()
        connection.ConnectionString = AutoTorrensModule.My.MySettings.Default.ConnectionString
        connection.Open()
        Return connection
    End Function

    Private Function CreateCommand(connection As DbConnection, sql As String, values() As Object) As DbCommand
        Dim command = connection.CreateCommand()
        command.CommandText = sql
        For i = 0 To values.Length - 1
            Dim parameter = command.CreateParameter()
            parameter.ParameterName = "@p" & i
            parameter.Value = values(i)
            command.Parameters.Add(parameter)
        Next
        Return command
    End Function

End Module
