''' <summary>
''' Gives the whole program one shared instance of each of seven data-access providers, with the
''' concrete class for each chosen by a type name in application settings. Each getter creates its
''' provider on first read, caches it in a shared field, and returns that same object on every later
''' read. Callers depend only on the abstract provider types.
''' </summary>
Public Class Repository
    ''' <summary>
    ''' Each shared field holds the cached provider for one property; Nothing means it has not been
    ''' created yet.
    ''' </summary>
    Private Shared _torrensInstance As DataAccess.ATorrensCertificatesProvider = Nothing
    Private Shared _validationInstance As DataAccess.AValidationProvider = Nothing
    Private Shared _memorialInstance As DataAccess.ATorrensMemorialProvider = Nothing
    Private Shared _documentInstance As DataAccess.ATorrensDocumentProvider = Nothing
    Private Shared _optionsInstance As DataAccess.AOptionsProvider = Nothing
    Private Shared _transfersInstance As DataAccess.ATorrensTransferProvider = Nothing
    Private Shared _eventsInstance As DataAccess.AEventLogProvider = Nothing

    Public Shared ReadOnly Property Torrens() As DataAccess.ATorrensCertificatesProvider
        Get
            If _torrensInstance Is Nothing Then
                ' Type.GetType returns Nothing for a name it cannot resolve, and CreateInstance
                ' then throws, so nothing is cached and the next read tries again. A name that is
                ' not assembly-qualified is only looked up in the calling assembly and mscorlib. A
                ' created object that does not derive from the property's type fails on
                ' assignment.
                _torrensInstance = Activator.CreateInstance(Type.GetType(My.Settings.TorrensProvider))
            End If
            Return _torrensInstance
        End Get
    End Property

    Public Shared ReadOnly Property Validation() As DataAccess.AValidationProvider
        Get
            If _validationInstance Is Nothing Then
                _validationInstance = Activator.CreateInstance(Type.GetType(My.Settings.ValidationProvider))
            End If
            Return _validationInstance
        End Get
    End Property

    Public Shared ReadOnly Property Memorials() As DataAccess.ATorrensMemorialProvider
        Get
            If _memorialInstance Is Nothing Then
                _memorialInstance = Activator.CreateInstance(Type.GetType(My.Settings.MemorialProvider))
            End If
            Return _memorialInstance
        End Get
    End Property

    Public Shared ReadOnly Property Documents() As DataAccess.ATorrensDocumentProvider
        Get
            If _documentInstance Is Nothing Then
                _documentInstance = Activator.CreateInstance(Type.GetType(My.Settings.DocumentProvider))
            End If
            Return _documentInstance
        End Get
    End Property

    Public Shared ReadOnly Property Options() As DataAccess.AOptionsProvider
        Get
            If _optionsInstance Is Nothing Then
                _optionsInstance = Activator.CreateInstance(Type.GetType(My.Settings.OptionsProvider))
            End If
            Return _optionsInstance
        End Get
    End Property

    Public Shared ReadOnly Property Transfers() As DataAccess.ATorrensTransferProvider
        Get
            If _transfersInstance Is Nothing Then
                _transfersInstance = Activator.CreateInstance(Type.GetType(My.Settings.TransfersProvider))
            End If
            Return _transfersInstance
        End Get
    End Property

    Public Shared ReadOnly Property Events() As DataAccess.AEventLogProvider
        Get
            If _eventsInstance Is Nothing Then
                ' The setting key is spelled EventsPrvoider, and the settings entry must carry
                ' that same spelling.
                _eventsInstance = Activator.CreateInstance(Type.GetType(My.Settings.EventsPrvoider))
            End If
            Return _eventsInstance
        End Get
    End Property
End Class
