Namespace Domain
''' <summary>
''' A user known through this interface only by a read-only integer UserID.
''' </summary>
Public Interface IUser
    ReadOnly Property UserID As Integer
End Interface
End Namespace
