' Declares the data access behind validation lists, keyed by TypeDefinition.ValidationType, with
' flags for leaving out disabled entries. It covers reading, creating, changing and removing
' validator entries, checking whether an entry is in use, and resolving ids or a zip code into
' domain values such as certificate types, fees and states. Every member is abstract, so all
' behaviour comes from a derived provider.
Imports AutoTorrensModule.Domain

Namespace DataAccess
    Public MustInherit Class AValidationProvider
        Inherits ADataHelper

#Region "Methods"

        Public MustOverride Function GetValidationList(type As TypeDefinition.ValidationType, hideDisabledResults As Boolean) As IEnumerable(Of IValidator)

        Public MustOverride Function GetSingleValidation(type As TypeDefinition.ValidationType, id As Integer, hideDisabled As Boolean) As IValidator

        ''' <summary>
        ''' The filter arrives as a String whereClause rather than typed criteria, so the caller
        ''' composes it for the chosen ValidationType.
        ''' </summary>
        Protected MustOverride Function getValidation(type As TypeDefinition.ValidationType, whereClause As String, hideDisabled As Boolean) As IValidation

        Protected MustOverride Function GetValidators(validation As IValidation) As IEnumerable(Of IValidator)

        Public MustOverride Function CreateValidatorEntry(validator As IValidator) As Integer

        Public MustOverride Sub ChangeValidatorEntry(validator As IValidator)

        Public MustOverride Sub RemoveValidator(validator As IValidator)

        Public MustOverride Function ValidateCertificateType(id As Integer) As Domain.CertificateType

        ''' <summary>
        ''' Get the certificate type defined as the default type. Returns 0 if nothing was found or when multiple entries where detected.
        ''' </summary>
        Public MustOverride Function GetCertificateTypeDefault() As Integer

        Public MustOverride Function ValidateFee(id As Integer) As Fee

        Public MustOverride Function ValidateConsiderationType(considerationTypeId As Integer) As ConsiderationType

        Public MustOverride Function ValidateState(id As Integer) As State

        Public MustOverride Function IsValidationUsed(validator As IValidator) As Boolean

        Public MustOverride Function FindZipCodeInformation(zip As String) As ZipCode

#End Region

    End Class
End Namespace
