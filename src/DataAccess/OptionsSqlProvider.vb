Imports AutoTorrensModule.Domain

Namespace DataAccess
''' <summary>
''' A Concrete implementation of <see cref="AOptionsProvider"/> over the Options table. Options of
''' the whole application are the rows with UserID 0; list view settings are kept per user.
''' </summary>
    Public Class OptionsSqlProvider
        Inherits AOptionsProvider

#Region " Option keys "

        ''' <summary>
        ''' Every option is a row in Options keyed by OptionKey and UserID, with its value held as
        ''' text in OptionValue.
        ''' </summary>
        Private Const ControlTypeKey As String = "TorrensControlType"
        Private Const NotesColumnNameKey As String = "NotesColumnName"
        Private Const ListViewSettingsKey As String = "ListViewSettings"
        Private Const NextTorrensNumberKey As String = "NextTorrensNumber"
        Private Const NumberFormattingKey As String = "TorrensNumberFormatting"
        Private Const NumberFromDocumentKey As String = "TorrensNumberFromDocument"

#End Region

#Region "Application options"

        Public Overrides Function GetTorrensControlTypeForApplication() As TypeDefinition.TorrensControlType
            ' A missing row gives 0, which is cast to the control type with value 0.
            Return CType(applicationValue(Of Integer)(ControlTypeKey), TypeDefinition.TorrensControlType)
        End Function

        Public Overrides Function GetNotesColumnName() As String
            Return applicationValue(Of String)(NotesColumnNameKey)
        End Function

        Public Overrides Function GetNextTorrensNumber() As Integer
            ' A missing row gives 0.
            Return applicationValue(Of Integer)(NextTorrensNumberKey)
        End Function

        Public Overrides Sub IncrementNextAvailableTorrensNumber()
            ' Reads the current number, adds one and writes it back as text on a second
            ' connection, so "41" becomes "42". Without a row, the UPDATE changes nothing and no
            ' row is added.
            ExecuteNonQuery("UPDATE Options SET OptionValue = @Value WHERE OptionKey = @Key AND UserID = 0",
                            New Parameter("@Value", DbType.String, (GetNextTorrensNumber() + 1).ToString()),
                            New Parameter("@Key", DbType.String, NextTorrensNumberKey))
        End Sub

        Public Overrides Function GetTorrensFormatting() As String
            Return applicationValue(Of String)(NumberFormattingKey)
        End Function

        Public Overrides Function IsTorrensNumberFromDocument() As Boolean
            Return applicationValue(Of Boolean)(NumberFromDocumentKey)
        End Function

#End Region

#Region "User options"

        ''' <summary>
        ''' Nothing until settings were stored for the user.
        ''' </summary>
        Public Overrides Function GetListViewSettings(ByVal userId As Integer) As IOption
            ' The userId is used as given; 0 would read the application's row.
            Return getOption(ListViewSettingsKey, userId)
        End Function

        ''' <summary>
        ''' Replaces the user's stored settings, or adds them the first time.
        ''' </summary>
        Public Overrides Sub ChangeListViewSettingsForUser(ByVal userId As Integer, ByVal settings As String)
            ' One parameter array serves both statements; each command builds its own DbParameters
            ' from it.
            Dim parameters() As Parameter = {New Parameter("@Key", DbType.String, ListViewSettingsKey), New Parameter("@UserId", DbType.Int32, userId),
                                             New Parameter("@Value", DbType.String, settings)}
            ' Zero changed rows means the user has no row yet, so one is inserted with
            ' DepartmentID 0 and an empty Workstation.
            If ExecuteNonQuery("UPDATE Options SET OptionValue = @Value WHERE OptionKey = @Key AND UserID = @UserId", parameters) = 0 Then
                ExecuteNonQuery("INSERT INTO Options (DepartmentID, OptionKey, UserID, OptionValue, Workstation) VALUES (0, @Key, @UserId, @Value, '')", parameters)
            End If
        End Sub

#End Region

#Region "Private"

        ''' <summary>
        ''' The application's value for the key, or the default of T when the row is missing.
        ''' </summary>
        Private Function applicationValue(Of T)(ByVal key As String) As T
            ' Application options are the rows whose UserID is 0.
            Dim found As IOption = getOption(key, 0)
            ' A missing row gives T's default: 0 for Integer, False for Boolean and Nothing for
            ' String.
            If found Is Nothing Then Return Nothing
            ' The stored text is turned into T by the option's ValueType.
            Return found.ValueType(Of T)()
        End Function

        Private Function getOption(ByVal key As String, ByVal userId As Integer) As IOption
            ' The reader's ordinals follow the SELECT's column order, and when several rows match,
            ' the first row read is used.
            Return GetSingleItemQuery(Of IOption)("SELECT OptionID, DepartmentID, OptionKey, UserID, OptionValue, Workstation FROM Options WHERE OptionKey = @Key AND UserID = @UserId",
                                                  Function(reader) New TorrensOption(GetInt(reader, 0), GetInt(reader, 1), GetString(reader, 2), GetInt(reader, 3), GetString(reader, 4), GetString(reader, 5)),
                                                  New Parameter("@Key", DbType.String, key), New Parameter("@UserId", DbType.Int32, userId))
        End Function

#End Region

    End Class

End Namespace
