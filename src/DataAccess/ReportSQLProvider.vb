' Looks up the validator stored for a certificate type, casts it to CertificateType and returns
' its report definition id. Storing hands a validator straight back to the repository's validation
' store.
Imports AutoTorrensModule.Domain
Imports DocuPro.Core.DataObjects
Imports AutoTorrensModule.Domain.TypeDefinition
Namespace DataAccess
    Public Class ReportSqlProvider
        Inherits AReportProvider
        Public Overrides Function RetrieveReport(certificateType As Integer) As Integer
            Dim validator As IValidator = Repository.Validation.GetSingleValidation(ValidationType.Certificate, certificateType, False)
            ' The cast fails if the stored validator is not a CertificateType.
            Return CType(validator, CertificateType).ReportDefinitionId
        End Function

        Public Overrides Sub StoreReportDefinition(validator As IValidator)
            Repository.Validation.ChangeValidatorEntry(validator)
        End Sub
    End Class
End Namespace
