Namespace Domain
''' <summary>
''' EventArgs for Torrens Report Events.
''' </summary>
''' <remarks></remarks>
Public Class TorrensReportEventArgs
    Inherits EventArgs

End Class
End Namespace
