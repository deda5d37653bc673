' Carries the filters for one certificate search. Text filters start as empty strings, while the
' dates and type ID start as Nothing.
Namespace Model.Data
Public Class TorrensSearchCriteria

    Public Property DateFrom As DateTime? = Nothing
    Public Property CertificateNumber As String = ""
    Public Property CertificateTypeID As Integer?
    Public Property FileNumber As String = ""
    Public Property Volume As String = ""
    Public Property Page As String = ""
    Public Property OwnerNameSearchType As String = ""
    Public Property OwnerName As String = ""
    Public Property LegalSearchType As String = ""
    Public Property Legal As String = ""
    Public Property SearchTitle As String = ""
    Public Property MaxReturns As Integer = 0

    ''' <summary>
    ''' This is the backing field for DateTo. Unlike the other properties, it is written out in
    ''' full, yet its getter and setter add no checks.
    ''' </summary>
    Private _dateTo As DateTime? = Nothing
    ''' <summary>
    ''' DateTo, the last day of the range, starts as Nothing.
    ''' </summary>
    Public Property DateTo As DateTime?
        Get
            Return _dateTo
        End Get
        Set(value As DateTime?)
            _dateTo = value
        End Set
    End Property

End Class
End Namespace
