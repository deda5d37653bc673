' Defines serializable lookup records that implement IValidator. Each exposes an integer key
' through Value, a display text through Name and an active flag through IsActive. State is keyed
' by its id and shows its abbreviation as Name. CertificateType, Fee and ConsiderationType take
' their key, name and active flag from Friend constructors, and ControlType is keyed by a
' TorrensControlType value. Because the constructors of those four types are Friend, only code in
' this assembly can create them.
Namespace Domain
''' <summary>
''' Models a state with an id, abbreviation, full name, entry text and numeric code. As an
''' IValidator it shows the abbreviation as Name and the id as Value.
''' </summary>
<Serializable()> _
Public Class State
    Implements IValidator

    Private _stateID As Integer = 0
    Private _abbreviation As String = String.Empty
    Private _name As String = String.Empty
    Private _entry As String = String.Empty
    Private _code As Integer = 0

    ''' <summary>
    ''' Stores each argument unchanged. For example, New State(5, "AB", "Alpha", "x", 12) gives Name
    ''' "AB", FullName "ALPHA", Value 5 and Code 12.
    ''' </summary>
    Public Sub New(ByVal stateId As Integer, ByVal abbreviation As String, ByVal name As String, ByVal entry As String, ByVal code As Integer)
        _stateID = stateId
        _abbreviation = abbreviation
        _name = name
        _entry = entry
        _code = code
    End Sub

    ''' <summary>
    ''' Leaves the id and code at 0 and the three strings empty.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Property Entry() As String
        Get
            Return _entry
        End Get
        Set(ByVal value As String)
            _entry = value
        End Set
    End Property

    Public Property Code() As Integer
        Get
            Return _code
        End Get
        Set(ByVal value As Integer)
            _code = value
        End Set
    End Property

    Public Property Abbreviation() As String
        Get
            Return _abbreviation
        End Get
        Set(ByVal value As String)
            _abbreviation = value
        End Set
    End Property

    ''' <summary>
    ''' The getter upper-cases on every read, while the setter stores the text as given, so the
    ''' field keeps its original casing. A Nothing name makes the getter throw
    ''' NullReferenceException.
    ''' </summary>
    Public Property FullName() As String
        Get
            Return _name.ToUpper
        End Get
        Set(ByVal value As String)
            _name = value
        End Set
    End Property

    ''' <summary>
    ''' Shares _stateID with Value. This property is the writable path to the key, since Value has
    ''' no setter.
    ''' </summary>
    Public Property Id() As Integer
        Get
            Return _stateID
        End Get
        Set(ByVal value As Integer)
            _stateID = value
        End Set
    End Property

    ''' <summary>
    ''' Aliases Abbreviation by reading and writing the same _abbreviation field. Setting Name
    ''' therefore replaces the abbreviation and leaves the full name untouched.
    ''' </summary>
    Public Property Name() As String Implements IValidator.Name
        Get
            Return _abbreviation
        End Get
        Set(ByVal value As String)
            _abbreviation = value
        End Set
    End Property

    Public ReadOnly Property Value() As Integer Implements IValidator.Value
        Get
            Return _stateID
        End Get
    End Property

    ''' <summary>
    ''' Every State counts as active: the getter returns True regardless, and any value assigned is
    ''' discarded.
    ''' </summary>
    Public Property IsActive() As Boolean Implements IValidator.IsActive
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    Public Property ShouldDelete() As Boolean Implements IValidator.ShouldDelete
        Get
            Throw New NotImplementedException("ShouldDelete is not implemented for States Validation")
        End Get
        Set(ByVal value As Boolean)
            Throw New NotImplementedException("ShouldDelete is not implemented for States Validation")
        End Set
    End Property

End Class

''' <summary>
''' Describes a certificate type keyed by its id, with a display name, active flag, delete flag and
''' the id of a report definition.
''' </summary>
<Serializable()> _
Public Class CertificateType
    Implements IValidator

#Region " Attributes "

    ''' <summary>
    ''' Initialized to True, so an instance built with the parameterless constructor counts as
    ''' active.
    ''' </summary>
    Private _isActive As Boolean = True
    Private _name As String
    Private _shouldDelete As Boolean
    Private _value As Integer
    ''' <summary>
    ''' Stays 0 when the parameterless constructor is used; the four-argument constructor overwrites
    ''' it.
    ''' </summary>
    Private _reportDefinitionId As Integer = 0

#End Region ' Attributes

#Region "Construction"

    ''' <summary>
    ''' The only place the key returned by Value is set, because Value has no setter.
    ''' </summary>
    Friend Sub New(ByVal certificateTypeId As Integer, ByVal typeDisplay As String, ByVal isActive As Boolean, ByVal reportDefinitionId As Integer)

        _value = certificateTypeId
        _name = typeDisplay
        _isActive = isActive
        _reportDefinitionId = reportDefinitionId

    End Sub

    Friend Sub New()
    End Sub

#End Region ' Construction

#Region " Public Properties "

    Public Property IsActive() As Boolean Implements IValidator.IsActive
        Get
            Return _isActive
        End Get
        Set(ByVal value As Boolean)
            _isActive = value
        End Set
    End Property

    Public Property Name() As String Implements IValidator.Name
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            _name = value
        End Set
    End Property

    ''' <summary>
    ''' A plain stored flag that starts False; nothing inside this class acts on it.
    ''' </summary>
    Public Property ShouldDelete() As Boolean Implements IValidator.ShouldDelete
        Get
            Return _shouldDelete
        End Get
        Set(ByVal value As Boolean)
            _shouldDelete = value
        End Set
    End Property

    Public ReadOnly Property Value() As Integer Implements IValidator.Value
        Get
            Return _value
        End Get
    End Property

    Public Property ReportDefinitionId() As Integer
        Get
            Return _reportDefinitionId
        End Get
        Set(ByVal value As Integer)
            _reportDefinitionId = value
        End Set
    End Property

#End Region ' Public Properties

End Class

''' <summary>
''' Describes a control type whose key is a TorrensControlType value rather than a separately stored
''' integer.
''' </summary>
<Serializable()> _
Public Class ControlType
    Implements IValidator


#Region " Attributes "

    Private _isActive As Boolean = True
    Private _name As String
    Private _shouldDelete As Boolean
    Private _value As Integer
    Private _id As TypeDefinition.TorrensControlType

#End Region ' Attributes

#Region " Construction "

    ''' <summary>
    ''' Takes no active flag, so IsActive keeps its True initializer.
    ''' </summary>
    Friend Sub New(ByVal type As String, ByVal id As TypeDefinition.TorrensControlType)

        _name = type
        _id = id

    End Sub

    Friend Sub New()
    End Sub

#End Region ' Construction

#Region " Public Properties "

    ''' <summary>
    ''' The getter returns the field's True initializer, since no shown constructor changes it.
    ''' </summary>
    Public Property IsActive() As Boolean Implements IValidator.IsActive
        Get
            Return _isActive
        End Get
        Set(ByVal value As Boolean)
            Throw New NotImplementedException("IsActive on type TorrensControl has not been implemented.")
        End Set
    End Property

    Public Property Name() As String Implements IValidator.Name
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            _name = value
        End Set
    End Property

    Public Property ShouldDelete() As Boolean Implements IValidator.ShouldDelete
        Get
            Return _shouldDelete
        End Get
        Set(ByVal value As Boolean)
            Throw New NotImplementedException("ShouldDelete on type TorrensControl has not been implemented.")
        End Set
    End Property

    ''' <summary>
    ''' Returns the TorrensControlType passed to the constructor as its integer value. The
    ''' parameterless constructor leaves it at the enum's zero value.
    ''' </summary>
    Public ReadOnly Property Value() As Integer Implements IValidator.Value
        Get
            Return _id
        End Get
    End Property

#End Region ' Public Properties

End Class

''' <summary>
''' Describes a fee keyed by its id, with a display name, active flag and delete flag.
''' </summary>
<Serializable()> _
Public Class Fee
    Implements IValidator


#Region " Attributes "

    ''' <summary>
    ''' Starts True, so instances from the parameterless constructor count as active.
    ''' </summary>
    Private _isActive As Boolean = True
    Private _name As String
    Private _shouldDelete As Boolean
    Private _value As Integer

#End Region ' Attributes

#Region "Construction"

    ''' <summary>
    ''' Fixes the id at creation. Afterwards only Name, IsActive and ShouldDelete can change,
    ''' because Value has no setter.
    ''' </summary>
    Friend Sub New(ByVal feeId As Integer, ByVal feeDisplay As String, ByVal isActive As Boolean)

        _value = feeId
        _name = feeDisplay
        _isActive = isActive

    End Sub

    Friend Sub New()
    End Sub

#End Region ' Construction

#Region " Public Properties "

    Public Property IsActive() As Boolean Implements IValidator.IsActive
        Get
            Return _isActive
        End Get
        Set(ByVal value As Boolean)
            _isActive = value
        End Set
    End Property

    Public Property Name() As String Implements IValidator.Name
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            _name = value
        End Set
    End Property

    Public Property ShouldDelete() As Boolean Implements IValidator.ShouldDelete
        Get
            Return _shouldDelete
        End Get
        Set(ByVal value As Boolean)
            _shouldDelete = value
        End Set
    End Property

    Public ReadOnly Property Value() As Integer Implements IValidator.Value
        Get
            Return _value
        End Get
    End Property

#End Region ' Public Properties
End Class

''' <summary>
''' Describes a consideration type with the same key, name, active and delete members as Fee.
''' </summary>
<Serializable()> _
Public Class ConsiderationType
    Implements IValidator


#Region " Attributes "

    ''' <summary>
    ''' Starts True, so parameterless instances count as active.
    ''' </summary>
    Private _isActive As Boolean = True
    Private _name As String
    Private _shouldDelete As Boolean
    Private _value As Integer

#End Region ' Attributes

#Region "Construction"

    ''' <summary>
    ''' The key passed here is what Value returns; no other member assigns it.
    ''' </summary>
    Friend Sub New(ByVal considerationId As Integer, ByVal considerationDisplay As String, ByVal isActive As Boolean)

        _value = considerationId
        _name = considerationDisplay
        _isActive = isActive

    End Sub

    Friend Sub New()
    End Sub

#End Region ' Construction

#Region " Public Properties "

    Public Property IsActive() As Boolean Implements IValidator.IsActive
        Get
            Return _isActive
        End Get
        Set(ByVal value As Boolean)
            _isActive = value
        End Set
    End Property
    Public Property Name() As String Implements IValidator.Name
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            _name = value
        End Set
    End Property

    Public Property ShouldDelete() As Boolean Implements IValidator.ShouldDelete
        Get
            Return _shouldDelete
        End Get
        Set(ByVal value As Boolean)
            _shouldDelete = value
        End Set
    End Property

    Public ReadOnly Property Value() As Integer Implements IValidator.Value
        Get
            Return _value
        End Get
    End Property

#End Region ' Public Properties

End Class
End Namespace
