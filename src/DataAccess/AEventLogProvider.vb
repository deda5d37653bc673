Imports AutoTorrensModule.Domain

Namespace DataAccess
''' <summary>
''' Declares where the module's log entries are written.
''' </summary>
Public MustInherit Class AEventLogProvider
    Inherits ADataHelper

    Public MustOverride Sub AddEntry(entry As ILogEntry)

End Class
End Namespace
