Imports AutoTorrensModule.Domain

Namespace DataAccess
''' <summary>
''' Declares how a certificate type's report definition is read and stored.
''' </summary>
Public MustInherit Class AReportProvider

    Public MustOverride Function RetrieveReport(certificateType As Integer) As Integer

    Public MustOverride Sub StoreReportDefinition(validator As IValidator)

End Class
End Namespace
