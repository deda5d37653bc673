Imports AutoTorrensModule.Domain

Namespace DataAccess
''' <summary>
''' A Concrete implementation of <see cref="AEventLogProvider"/> writing to the EventLog table.
''' </summary>
    Public Class EventLogSqlProvider
        Inherits AEventLogProvider

        ''' <summary>
        ''' Stores the entry as one row; its type is stored as its number.
        ''' </summary>
        Public Overrides Sub AddEntry(ByVal entry As ILogEntry)
            ExecuteNonQuery("INSERT INTO EventLog (Title, Details, ItemID, ItemType, UserID, Workstation, EntryDateTime, EventDateTime) " &
                            "VALUES (@Title, @Details, @ItemID, @ItemType, @UserID, @Workstation, @EntryDateTime, @EventDateTime)",
                            New Parameter("@Title", DbType.String, entry.Title),
                            New Parameter("@Details", DbType.String, entry.Details),
                            New Parameter("@ItemID", DbType.Int32, entry.ItemId),
                            New Parameter("@ItemType", DbType.Int32, CInt(entry.ItemType)),
                            New Parameter("@UserID", DbType.Int32, entry.UserID),
                            New Parameter("@Workstation", DbType.String, entry.Workstation),
                            New Parameter("@EntryDateTime", DbType.DateTime, entry.EntryDateTime),
                            New Parameter("@EventDateTime", DbType.DateTime, entry.EventDateTime))
        End Sub

    End Class

End Namespace
