Imports System.Data.Common

Namespace DataAccess
''' <summary>
''' Runs the providers' SQL. Connections come from the ADO.NET provider named by the
''' DatabaseProvider setting, opened with the ConnectionString setting, one per call.
''' </summary>
Public MustInherit Class ADataHelper

#Region "Queries"

    ''' <summary>
    ''' The first row read by the function, or Nothing when there is no row.
    ''' </summary>
    Protected Function GetSingleItemQuery(Of T)(ByVal sql As String, ByVal read As Func(Of IDataReader, T), ByVal ParamArray parameters() As Parameter) As T
        ' Connection, command and reader are disposed in reverse order when Using ends, also on
        ' the early Return. Only the first row is read, and any further rows are ignored.
        Using connection = OpenConnection(), command = CreateCommand(connection, sql, parameters), reader = command.ExecuteReader()
            If reader.Read() Then Return read(reader)
        End Using
        ' Nothing becomes T's default: null for a reference type, 0 for Integer.
        Return Nothing
    End Function

    ''' <summary>
    ''' Each row becomes one item through read; with no rows the result is an empty list, never
    ''' Nothing.
    ''' </summary>
    Protected Function GetListQuery(Of T)(ByVal sql As String, ByVal read As Func(Of IDataReader, T), ByVal ParamArray parameters() As Parameter) As List(Of T)
        Dim result As New List(Of T)
        Using connection = OpenConnection(), command = CreateCommand(connection, sql, parameters), reader = command.ExecuteReader()
            While reader.Read()
                result.Add(read(reader))
            End While
        End Using
        Return result
    End Function

    ''' <summary>
    ''' Returns the number of rows changed.
    ''' </summary>
    Protected Function ExecuteNonQuery(ByVal sql As String, ByVal ParamArray parameters() As Parameter) As Integer
        Using connection = OpenConnection(), command = CreateCommand(connection, sql, parameters)
            ' The Return inside Using still disposes both objects. The rows-affected count is what
            ' OptionsSqlProvider uses to choose between UPDATE and INSERT.
            Return command.ExecuteNonQuery()
        End Using
    End Function

    Protected Function ExecuteScalar(ByVal sql As String, ByVal ParamArray parameters() As Parameter) As Object
        Using connection = OpenConnection(), command = CreateCommand(connection, sql, parameters)
            ' Gives the first column of the first row, Nothing for no rows, or DBNull for a NULL
            ' value; callers convert the result themselves.
            Return command.ExecuteScalar()
        End Using
    End Function

    Private Function OpenConnection() As DbConnection
        ' Opens a new connection on every call with no shared transaction, so an insert followed
        ' by a select runs on two separate connections.
        Dim connection As DbConnection = DbProviderFactories.GetFactory(My.Settings.DatabaseProvider).CreateConnection()
        connection.ConnectionString = My.Settings.ConnectionString
        connection.Open()
        Return connection
    End Function

    ''' <summary>
    ''' Each Parameter becomes a new DbParameter bound by name and DbType, with Nothing already
    ''' turned into DBNull by Parameter.Value; an empty ParamArray adds none.
    ''' </summary>
    Private Function CreateCommand(ByVal connection As DbConnection, ByVal sql As String, ByVal parameters() As Parameter) As DbCommand
        Dim command As DbCommand = connection.CreateCommand()
        command.CommandText = sql
        For Each p In parameters
            Dim dbParameter As DbParameter = command.CreateParameter()
            dbParameter.ParameterName = p.Name
            dbParameter.DbType = p.Type
            dbParameter.Value = p.Value
            command.Parameters.Add(dbParameter)
        Next
        Return command
    End Function

#End Region

#Region "Column readers: DBNull gives Nothing, 0, False or an empty string"

    Protected Function GetInt(ByVal reader As IDataReader, ByVal ordinal As Integer) As Integer
        ' A NULL column gives 0, which cannot be told apart from a stored 0.
        Return If(reader.IsDBNull(ordinal), 0, Convert.ToInt32(reader.GetValue(ordinal)))
    End Function

    Protected Function GetString(ByVal reader As IDataReader, ByVal ordinal As Integer) As String
        Return If(reader.IsDBNull(ordinal), String.Empty, Convert.ToString(reader.GetValue(ordinal)))
    End Function

    Protected Function GetBoolean(ByVal reader As IDataReader, ByVal ordinal As Integer) As Boolean
        ' AndAlso skips Convert for DBNull, which becomes False.
        Return Not reader.IsDBNull(ordinal) AndAlso Convert.ToBoolean(reader.GetValue(ordinal))
    End Function

    Protected Function GetDate(ByVal reader As IDataReader, ByVal ordinal As Integer) As Date?
        ' NULL becomes an empty Date? rather than Date.MinValue.
        If reader.IsDBNull(ordinal) Then Return Nothing
        Return Convert.ToDateTime(reader.GetValue(ordinal))
    End Function

    Protected Function GetNullableDecimal(ByVal reader As IDataReader, ByVal ordinal As Integer) As Decimal?
        If reader.IsDBNull(ordinal) Then Return Nothing
        ' NULL becomes an empty Decimal? rather than 0.
        Return Convert.ToDecimal(reader.GetValue(ordinal))
    End Function

#End Region

End Class
End Namespace
