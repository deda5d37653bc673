Imports AutoTorrensModule.Domain
Imports AutoTorrensModule.Domain.TypeDefinition

Namespace DataAccess
''' <summary>
''' A Concrete implementation of <see cref="AValidationProvider"/> over the lookup tables
''' CertificateTypes, ConsiderationTypes, Reports, Fees, States and ZipCodes.
''' </summary>
    Public Class ValidationSqlProvider
        Inherits AValidationProvider

#Region "Lists and single entries"

        Public Overrides Function GetValidationList(ByVal type As ValidationType, ByVal hideDisabledResults As Boolean) As IEnumerable(Of IValidator)
            ' "1 = 1" is always true, so getValidation can append " AND IsActive = 1" the same way
            ' for every query; a Fee list with hiding gives "SELECT ID, Name, IsActive FROM Fees
            ' WHERE 1 = 1 AND IsActive = 1".
            Return GetValidators(getValidation(type, "1 = 1", hideDisabledResults))
        End Function

        ''' <summary>
        ''' A new blank entry of the type's class when the id is 0 or not found, so a new entry can
        ''' be loaded to add.
        ''' </summary>
        Public Overrides Function GetSingleValidation(ByVal type As ValidationType, ByVal id As Integer, ByVal hideDisabled As Boolean) As IValidator
            ' With hideDisabled set, an inactive row is not found and a blank entry is returned as
            ' for an unknown id.
            Dim result As IValidator = findValidator(type, id, hideDisabled)
            If result IsNot Nothing Then Return result
            Select Case type
                Case ValidationType.Certificate : Return New CertificateType()
                Case ValidationType.Consideration : Return New ConsiderationType()
                Case ValidationType.Report : Return New Report()
                Case ValidationType.Fee : Return New Fee()
                ' Case Else covers State and any other type, so their blank entry is a State.
                Case Else : Return New State()
            End Select
        End Function

        ''' <summary>
        ''' The type's SELECT with the given WHERE clause, and only active rows when hideDisabled is
        ''' set (states have no IsActive column and are always active).
        ''' </summary>
        Protected Overrides Function getValidation(ByVal type As ValidationType, ByVal whereClause As String, ByVal hideDisabled As Boolean) As IValidation
            Dim sql As String
            Select Case type
                ' Certificate types read four columns; readValidator takes ReportDefinitionID at
                ' ordinal 3.
                Case ValidationType.Certificate : sql = "SELECT CertificateTypeID, Name, IsActive, ReportDefinitionID FROM CertificateTypes"
                ' The column order here fixes the ordinals that readValidator's Case Else reads
                ' for a State.
                Case ValidationType.State : sql = "SELECT StateID, Abbreviation, Name, Entry, Code FROM States"
                ' Consideration, Report and Fee share the same three-column shape, with the table
                ' and key given by tableName and keyColumn.
                Case Else : sql = "SELECT " & keyColumn(type) & ", Name, IsActive FROM " & tableName(type)
            End Select
            ' The WHERE clause is joined into the text; callers here pass only "1 = 1" or "key =
            ' @Id", whose value is bound later.
            sql &= " WHERE " & whereClause
            ' States are never filtered because their SELECT has no IsActive column.
            If hideDisabled AndAlso type <> ValidationType.State Then sql &= " AND IsActive = 1"
            Return New Validation(type, sql)
        End Function

        Protected Overrides Function GetValidators(ByVal validation As IValidation) As IEnumerable(Of IValidator)
            ' The query's Parameters go in as the ParamArray, and its type chooses which class
            ' readValidator builds for each row.
            Return GetListQuery(Of IValidator)(validation.Sql, Function(reader) readValidator(validation.Type, reader), validation.Parameters)
        End Function

#End Region

#Region "Create, Change & Remove"

        ''' <summary>
        ''' Inserts the entry and returns its new id.
        ''' </summary>
        Public Overrides Function CreateValidatorEntry(ByVal validator As IValidator) As Integer
            ' The type comes from the runtime class, so an unknown class throws before any SQL
            ' runs.
            Dim type As ValidationType = validationTypeOf(validator)
            Select Case type
                Case ValidationType.Certificate
                    ' A new certificate type is always stored with IsDefault 0.
                    ExecuteNonQuery("INSERT INTO CertificateTypes (Name, IsActive, IsDefault, ReportDefinitionID) VALUES (@Name, @IsActive, 0, @ReportDefinitionID)",
                                    New Parameter("@Name", DbType.String, validator.Name), New Parameter("@IsActive", DbType.Boolean, validator.IsActive),
                                    New Parameter("@ReportDefinitionID", DbType.Int32, CType(validator, CertificateType).ReportDefinitionId))
                Case ValidationType.State
                    ExecuteNonQuery("INSERT INTO States (Abbreviation, Name, Entry, Code) VALUES (@Abbreviation, @Name, @Entry, @Code)", stateParameters(CType(validator, State)))
                Case Else
                    ' Consideration, report and fee entries share one INSERT; for a Fee it is
                    ' "INSERT INTO Fees (Name, IsActive) VALUES (@Name, @IsActive)".
                    ExecuteNonQuery("INSERT INTO " & tableName(type) & " (Name, IsActive) VALUES (@Name, @IsActive)",
                                    New Parameter("@Name", DbType.String, validator.Name), New Parameter("@IsActive", DbType.Boolean, validator.IsActive))
            End Select
            ' The new id is read back as the largest key in the table on a separate connection; if
            ' the insert got ID 8 and no larger ID exists, 8 is returned.
            Return Convert.ToInt32(ExecuteScalar("SELECT MAX(" & keyColumn(type) & ") FROM " & tableName(type)))
        End Function

        ''' <summary>
        ''' Writes the name and active flag (and a certificate type's report definition); deletes the
        ''' entry instead when ShouldDelete is set on a class that stores it.
        ''' </summary>
        Public Overrides Sub ChangeValidatorEntry(ByVal validator As IValidator)
            ' Report, State, Department and User throw from ShouldDelete, so it is read only here.
            If (TypeOf validator Is CertificateType OrElse TypeOf validator Is ConsiderationType OrElse TypeOf validator Is Fee) AndAlso validator.ShouldDelete Then
                ' The row is deleted instead of updated, and nothing further is written.
                RemoveValidator(validator)
                Return
            End If
            Dim type As ValidationType = validationTypeOf(validator)
            ' The entry's Value is its key in the table.
            Dim id As New Parameter("@Id", DbType.Int32, validator.Value)
            Select Case type
                Case ValidationType.Certificate
                    ExecuteNonQuery("UPDATE CertificateTypes SET Name = @Name, IsActive = @IsActive, ReportDefinitionID = @ReportDefinitionID WHERE CertificateTypeID = @Id",
                                    New Parameter("@Name", DbType.String, validator.Name), New Parameter("@IsActive", DbType.Boolean, validator.IsActive),
                                    New Parameter("@ReportDefinitionID", DbType.Int32, CType(validator, CertificateType).ReportDefinitionId), id)
                Case ValidationType.State
                    ' @Id is appended after the four state parameters.
                    ExecuteNonQuery("UPDATE States SET Abbreviation = @Abbreviation, Name = @Name, Entry = @Entry, Code = @Code WHERE StateID = @Id",
                                    stateParameters(CType(validator, State)).Concat({id}).ToArray())
                Case Else
                    ' The shared UPDATE covers Consideration, Report and Fee, using their table
                    ' and key column.
                    ExecuteNonQuery("UPDATE " & tableName(type) & " SET Name = @Name, IsActive = @IsActive WHERE " & keyColumn(type) & " = @Id",
                                    New Parameter("@Name", DbType.String, validator.Name), New Parameter("@IsActive", DbType.Boolean, validator.IsActive), id)
            End Select
        End Sub

        Public Overrides Sub RemoveValidator(ByVal validator As IValidator)
            Dim type As ValidationType = validationTypeOf(validator)
            ' Deletes whatever row has the key; the use check in IsValidationUsed is a separate
            ' call.
            ExecuteNonQuery("DELETE FROM " & tableName(type) & " WHERE " & keyColumn(type) & " = @Id", New Parameter("@Id", DbType.Int32, validator.Value))
        End Sub

        ''' <summary>
        ''' A certificate or consideration type is used when a certificate has it; a report when a
        ''' certificate type prints with it. Other entries count as unused.
        ''' </summary>
        Public Overrides Function IsValidationUsed(ByVal validator As IValidator) As Boolean
            If TypeOf validator Is CertificateType Then
                ' Every certificate is loaded through the repository and compared in memory.
                Return Repository.Torrens.GetAll().Any(Function(c) c.CertificateTypeId = validator.Value)
            ElseIf TypeOf validator Is ConsiderationType Then
                Return Repository.Torrens.GetAll().Any(Function(c) c.ConsiderationTypeId = validator.Value)
            ElseIf TypeOf validator Is Report Then
                ' Reports are counted in SQL, and any count above zero means the report is in use.
                Return Convert.ToInt32(ExecuteScalar("SELECT COUNT(*) FROM CertificateTypes WHERE ReportDefinitionID = @Id", New Parameter("@Id", DbType.Int32, validator.Value))) > 0
            End If
            ' Fees, states and any other class are never reported as used.
            Return False
        End Function

#End Region

#Region "Validate"

        ''' <summary>
        ''' The Validate functions return Nothing for an unknown id.
        ''' </summary>
        Public Overrides Function ValidateCertificateType(ByVal id As Integer) As CertificateType
            ' hideDisabled is False, so inactive entries are still found; CType of Nothing stays
            ' Nothing.
            Return CType(findValidator(ValidationType.Certificate, id, False), CertificateType)
        End Function

        Public Overrides Function ValidateFee(ByVal id As Integer) As Fee
            Return CType(findValidator(ValidationType.Fee, id, False), Fee)
        End Function

        Public Overrides Function ValidateConsiderationType(ByVal considerationTypeId As Integer) As ConsiderationType
            Return CType(findValidator(ValidationType.Consideration, considerationTypeId, False), ConsiderationType)
        End Function

        Public Overrides Function ValidateState(ByVal id As Integer) As State
            Return CType(findValidator(ValidationType.State, id, False), State)
        End Function

        ''' <summary>
        ''' The id of the one certificate type marked default; 0 when none or several are.
        ''' </summary>
        Public Overrides Function GetCertificateTypeDefault() As Integer
            Dim ids As List(Of Integer) = GetListQuery(Of Integer)("SELECT CertificateTypeID FROM CertificateTypes WHERE IsDefault = 1", Function(reader) GetInt(reader, 0))
            ' Two defaults give 0, and no default gives 0 as well.
            Return If(ids.Count = 1, ids(0), 0)
        End Function

        ''' <summary>
        ''' Nothing when the zip code is unknown.
        ''' </summary>
        Public Overrides Function FindZipCodeInformation(ByVal zip As String) As ZipCode
            ' The zip is bound as text and matched exactly as given.
            Return GetSingleItemQuery(Of ZipCode)("SELECT Zip, City, State, County FROM ZipCodes WHERE Zip = @Zip",
                                                  Function(reader) New ZipCode(GetString(reader, 0), GetString(reader, 1), GetString(reader, 2), GetString(reader, 3)),
                                                  New Parameter("@Zip", DbType.String, zip))
        End Function

#End Region

#Region "Private"

        ''' <summary>
        ''' The entry with this id, Nothing when there is none.
        ''' </summary>
        Private Function findValidator(ByVal type As ValidationType, ByVal id As Integer, ByVal hideDisabled As Boolean) As IValidator
            ' Cast to the private class because IValidation has no setter for Parameters;
            ' getValidation here always builds that class.
            Dim validation As Validation = CType(getValidation(type, keyColumn(type) & " = @Id", hideDisabled), Validation)
            ' Binds the value for the "@Id" placeholder written into the WHERE clause.
            validation.Parameters = {New Parameter("@Id", DbType.Int32, id)}
            ' FirstOrDefault gives Nothing when no row matches.
            Return GetValidators(validation).FirstOrDefault()
        End Function

        Private Function readValidator(ByVal type As ValidationType, ByVal reader As IDataReader) As IValidator
            Select Case type
                Case ValidationType.Certificate
                    Return New CertificateType(GetInt(reader, 0), GetString(reader, 1), GetBoolean(reader, 2), GetInt(reader, 3))
                Case ValidationType.Consideration
                    Return New ConsiderationType(GetInt(reader, 0), GetString(reader, 1), GetBoolean(reader, 2))
                Case ValidationType.Report
                    ' The constructor leaves IsActive False.
                    Return New Report(GetInt(reader, 0), GetString(reader, 1)) With {.IsActive = GetBoolean(reader, 2)}
                Case ValidationType.Fee
                    Return New Fee(GetInt(reader, 0), GetString(reader, 1), GetBoolean(reader, 2))
                Case Else
                    ' A State is built from id, abbreviation, name, entry and code, in the column
                    ' order of its SELECT.
                    Return New State(GetInt(reader, 0), GetString(reader, 1), GetString(reader, 2), GetString(reader, 3), GetInt(reader, 4))
            End Select
        End Function

        Private Function stateParameters(ByVal state As State) As Parameter()
            ' The State's FullName is stored in the Name column.
            Return {New Parameter("@Abbreviation", DbType.String, state.Abbreviation), New Parameter("@Name", DbType.String, state.FullName),
                    New Parameter("@Entry", DbType.String, state.Entry), New Parameter("@Code", DbType.Int32, state.Code)}
        End Function

        Private Function validationTypeOf(ByVal validator As IValidator) As ValidationType
            If TypeOf validator Is CertificateType Then Return ValidationType.Certificate
            If TypeOf validator Is ConsiderationType Then Return ValidationType.Consideration
            If TypeOf validator Is Report Then Return ValidationType.Report
            If TypeOf validator Is Fee Then Return ValidationType.Fee
            If TypeOf validator Is State Then Return ValidationType.State
            ' Any class not matched above has no table, so this throws ArgumentException naming
            ' the class.
            Throw New ArgumentException("No lookup table stores a " & validator.GetType().Name & ".", "validator")
        End Function

        Private Function tableName(ByVal type As ValidationType) As String
            Select Case type
                Case ValidationType.Certificate : Return "CertificateTypes"
                Case ValidationType.Consideration : Return "ConsiderationTypes"
                Case ValidationType.Report : Return "Reports"
                Case ValidationType.Fee : Return "Fees"
                ' Any type not listed maps to States.
                Case Else : Return "States"
            End Select
        End Function

        Private Function keyColumn(ByVal type As ValidationType) As String
            Select Case type
                Case ValidationType.Certificate : Return "CertificateTypeID"
                Case ValidationType.Consideration : Return "ConsiderationTypeID"
                Case ValidationType.Report : Return "ReportID"
                ' Fees use ID as their key column, unlike the other tables.
                Case ValidationType.Fee : Return "ID"
                Case Else : Return "StateID"
            End Select
        End Function

        ''' <summary>
        ''' One lookup query; its values are set through Parameters once it is built.
        ''' </summary>
        Private Class Validation
            Implements IValidation

            Private _type As ValidationType
            Private _sql As String
            ''' <summary>
            ''' Starts as an empty array, so a query with no bound values passes no parameters.
            ''' </summary>
            Private _parameters As Parameter() = {}

            Public Sub New(ByVal type As ValidationType, ByVal sql As String)
                _type = type
                _sql = sql
            End Sub

            Public ReadOnly Property Type() As ValidationType Implements IValidation.Type
                Get
                    Return _type
                End Get
            End Property

            Public ReadOnly Property Sql() As String Implements IValidation.Sql
                Get
                    Return _sql
                End Get
            End Property

            ''' <summary>
            ''' The setter is used only by findValidator, to bind the id after the SQL is built.
            ''' </summary>
            Public Property Parameters() As Parameter() Implements IValidation.Parameters
                Get
                    Return _parameters
                End Get
                Set(ByVal value As Parameter())
                    _parameters = value
                End Set
            End Property

        End Class

#End Region

    End Class

End Namespace
