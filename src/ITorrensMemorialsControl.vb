Imports AutoTorrensModule.Domain

''' <summary>
''' The memorials list of a certificate. The host answers MemorialSelected with its memorial dialog
''' and hands the result back through SaveMemorial.
''' </summary>
Public Interface ITorrensMemorialsControl
    Inherits ITorrensControl

    Event MemorialSelected As EventHandler(Of TorrensMemorialEventArgs)
    Event DocumentSelected As EventHandler(Of TorrensEventArgs(Of Integer))
    Property CanAddMemorials As Boolean
    Property CanEditMemorials As Boolean
    Property CanDeleteMemorials As Boolean
    ReadOnly Property Memorials As IEnumerable(Of ITorrensMemorial)
    Sub LoadMemorials(memorials As IEnumerable(Of ITorrensMemorial))
    Sub RebindMemorials()
    Function SaveMemorial(memorial As ITorrensMemorial) As IEnumerable(Of ITorrensMemorial)
    Function AssignSortOrder() As Integer
    Sub Closing()
    Sub SetSecurity()
End Interface
