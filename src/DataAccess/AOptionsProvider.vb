Imports AutoTorrensModule.Domain

Namespace DataAccess
''' <summary>
''' Declares the module's options: the control type, list settings per user and Torrens numbering.
''' </summary>
Public MustInherit Class AOptionsProvider
    Inherits ADataHelper

    Public MustOverride Function GetTorrensControlTypeForApplication() As TypeDefinition.TorrensControlType

    Public MustOverride Function GetNotesColumnName() As String

    ''' <summary>
    ''' Nothing until settings were stored for the user.
    ''' </summary>
    Public MustOverride Function GetListViewSettings(userId As Integer) As IOption

    Public MustOverride Sub ChangeListViewSettingsForUser(userId As Integer, settings As String)

    Public MustOverride Sub IncrementNextAvailableTorrensNumber()

    Public MustOverride Function GetNextTorrensNumber() As Integer

    Public MustOverride Function GetTorrensFormatting() As String

    ''' <summary>
    ''' True when a processed certificate takes its recorded document's number.
    ''' </summary>
    Public MustOverride Function IsTorrensNumberFromDocument() As Boolean

End Class
End Namespace
