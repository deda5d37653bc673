' Holds one process-wide Entity Framework connection string that data providers such as
' CertificateTypeProvider read when they build their contexts. InitializeConnection composes it
' from a server and database name and marks the module ready. Until then ConnectionString is
' Nothing and ConnectionInitialized is False. GetConnectionInfo builds a short-lived context only
' to read its connection string back.
Imports System.Data.EntityClient
Imports System.Data.SqlClient
Imports AutoTorrensModule.Model.Data.Table

Namespace Model.Data
    Public Module DataManager

        Private _connectionString As String
        Private _connectionInitialized As Boolean = False

        Public ReadOnly Property ConnectionString() As String
            Get
                Return _connectionString
            End Get
        End Property

        Public ReadOnly Property ConnectionInitialized() As Boolean
            Get
                Return _connectionInitialized
            End Get
        End Property

        Public Sub InitializeConnection(server As String, database As String)
            ' Calling this again replaces the string, but contexts already created keep the one
            ' they were given.
            _connectionString = getConnectionString(server, database)
            _connectionInitialized = True
        End Sub

        Public Function GetConnectionInfo() As String
            Using c As New TorrensEntities(_connectionString)
                Return c.Connection.ConnectionString
            End Using
        End Function

        ''' <summary>
        ''' Return a connection string for connecting to the Databinded (EntityFramework) database using specified server and database.
        ''' </summary>
        ''' <param name="server"></param>
        ''' <param name="database"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function getConnectionString(server As String, database As String) As String
            Dim sqlStringBuilder As New SqlConnectionStringBuilder
            sqlStringBuilder.DataSource = server
            sqlStringBuilder.InitialCatalog = database
            ' Windows authentication of the running account is used, so no user name or password
            ' is placed in the string.
            sqlStringBuilder.IntegratedSecurity = True
            sqlStringBuilder.ApplicationName = "Document Pro Titles"
            Dim sqlConnectionString = sqlStringBuilder.ToString

            Dim entityStringBuilder As New EntityConnectionStringBuilder
            entityStringBuilder.Provider = "System.Data.SqlClient"
            entityStringBuilder.ProviderConnectionString = sqlConnectionString
            entityStringBuilder.Metadata = "res://*/DataAccess.TorrensModel.csdl|res://*/DataAccess.TorrensModel.ssdl|res://*/DataAccess.TorrensModel.msl"
            ' Assigning to the function name sets the return value, with the SQL string nested
            ' inside as the provider connection string.
            getConnectionString = entityStringBuilder.ToString
        End Function

    End Module
End Namespace
