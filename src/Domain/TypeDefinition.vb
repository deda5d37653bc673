Namespace Domain
''' <summary>
''' Holds the enumerations shared by the module's domain, data access and controls.
''' </summary>
Public Class TypeDefinition

    ''' <summary>
    ''' The lookup categories the validation provider serves.
    ''' </summary>
    Public Enum ValidationType
        Certificate = 1
        Consideration = 2
        Report = 3
        Fee = 4
        State = 5
    End Enum

    ''' <summary>
    ''' Which certificate control the host gets; stored as a number in the options.
    ''' </summary>
    Public Enum TorrensControlType
        [Default] = 0
        WB = 1
        SolroTra_MN = 2
    End Enum

    Public Enum TorrensSaveType
        NotSet = 0
        Process = 1
        Suspend = 2
        Edit = 3
        RecordDocument = 4
    End Enum

    Public Enum TorrensFilterType
        Week = 0
        Month = 1
        Day = 2
    End Enum

    Public Enum ParameterType
        StartDate = 0
        EndDate = 1
        ID = 2
    End Enum

    ''' <summary>
    ''' Modified is 0, so a save type without a change of its own is logged as Modified.
    ''' </summary>
    Public Enum TorrensChangeType
        Modified = 0
        Created = 1
        Suspended = 2
        RecordingAttached = 3
    End Enum

    ''' <summary>
    ''' Values equal those of System.Diagnostics.EventLogEntryType, which TorrensLogEntry converts
    ''' by number.
    ''' </summary>
    Public Enum EventLogType
        [Error] = 1
        Warning = 2
        Information = 4
        SuccessAudit = 8
        FailureAudit = 16
    End Enum

End Class
End Namespace
