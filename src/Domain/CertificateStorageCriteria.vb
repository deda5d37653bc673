' Carries one certificate and the kind of save requested, plus user-facing critical messages and a
' success flag the caller sets. The constructor rejects a missing certificate or an unset save
' type before assigning anything. LogChange derives a change type from the save type and whether
' the certificate already has a real number, then logs it through EventManager. Recording a
' document is logged with its own event name and a description naming the recorded document's
' number, fetched from the repository.
Imports AutoTorrensModule.Domain.TypeDefinition
Namespace Domain
    Public Class CertificateStorageCriteria

        Private _saveType As TorrensSaveType
        Private _torrensCertificate As ITorrensCertificate
        ''' <summary>
        ''' Stays False until a caller sets WasSuccessfullySaved; nothing in this class changes it.
        ''' </summary>
        Private _isSaved As Boolean = False
        ''' <summary>
        ''' Created with the object so adding and reading messages never meets Nothing; the getter
        ''' hands out this same list, so callers can alter it directly.
        ''' </summary>
        Private _criticalMessages As List(Of String) = New List(Of String)()
        ''' <summary>
        ''' Written only by LogChange, from the certificate's state at that moment.
        ''' </summary>
        Private _changeEventType As TorrensChangeType

        ''' <value>Represents the type of save to perform</value>
        ''' <returns>a TorrensSaveType enumeration</returns>
        Public ReadOnly Property SaveType As TorrensSaveType
            Get
                SaveType = _saveType
            End Get
        End Property

        ''' <value>Represents the certificate to save</value>
        ''' <returns>an ITorrensCertificate</returns>
        Public ReadOnly Property TorrensCertificate As ITorrensCertificate
            Get
                TorrensCertificate = _torrensCertificate
            End Get
        End Property

        ''' <value>Represents a list of user messages to display</value>
        ''' <returns>a list of strings</returns>
        Public ReadOnly Property CriticalMessages As List(Of String)
            Get
                CriticalMessages = _criticalMessages
            End Get
        End Property

        Public Property WasSuccessfullySaved As Boolean
            Get
                WasSuccessfullySaved = _isSaved
            End Get
            Set(value As Boolean)
                _isSaved = value
            End Set
        End Property

        ''' <param name="torrensCertificate">Represents the Certificate to save</param>
        ''' <param name="typeOfSave">Represents the type of save</param>
        Public Sub New(ByVal torrensCertificate As ITorrensCertificate,
                       ByVal typeOfSave As TorrensSaveType)
            If torrensCertificate Is Nothing Then Throw New ArgumentNullException("torrensCertificate", "The Torrens Certificate is null.")
            If typeOfSave = TorrensSaveType.NotSet Then Throw New InvalidConstraintException("Type of Save must be assigned a value.")
            _torrensCertificate = torrensCertificate
            _saveType = typeOfSave
        End Sub
        ''' <summary>Adds the message to the list of criticalmessages</summary>
        Public Sub AddCriticalMessage(ByVal message As String)
            _criticalMessages.Add(message)
        End Sub
        Public Sub LogChange()
            ' Recomputed on every call, so a number assigned after construction is taken into
            ' account.
            _changeEventType = VerifyChangeType(_torrensCertificate, _saveType)
            If _changeEventType = TorrensChangeType.RecordingAttached Then
                Dim evnt As String = "Recording Attached"
                ' If the recorded document cannot be found, the description ends with the bare
                ' prefix.
                Dim desc As String = "Torrens certificate was recorded as Document " & GetDocumentNumber(_torrensCertificate)
                EventManager.LogChange(_torrensCertificate, evnt, desc)
            Else
                ' Every other outcome uses the EventManager overload that takes the change type
                ' itself.
                EventManager.LogChange(_torrensCertificate, _changeEventType)
            End If

        End Sub
        Private Function VerifyChangeType(ByVal torrensCertificate As ITorrensCertificate,
                                          ByVal currentChange As TorrensSaveType) As TorrensChangeType
            ' A number counts as assigned unless it is empty, Nothing or the placeholder "<- auto
            ' ->".
            Dim assignedNumber As Boolean = Not (String.IsNullOrEmpty(torrensCertificate.Number) _
                                                OrElse torrensCertificate.Number = "<- auto ->")

            ' Checked first, so recording wins whatever the number.
            If currentChange = TorrensSaveType.RecordDocument Then Return TorrensChangeType.RecordingAttached

            ' Example: number "<- auto ->" with Process gives Suspended; number "123" with Process
            ' gives Created, with Suspend gives Modified.
            If assignedNumber = False AndAlso (currentChange = TorrensSaveType.Suspend Or currentChange = TorrensSaveType.Process) Then
                Return TorrensChangeType.Suspended
            ElseIf assignedNumber = True AndAlso currentChange = TorrensSaveType.Suspend Then
                Return TorrensChangeType.Modified
            ElseIf assignedNumber = True AndAlso currentChange = TorrensSaveType.Process Then
                Return TorrensChangeType.Created
            Else
                ' For an enum this returns its zero value, which LogChange then logs like any
                ' other change type.
                Return Nothing
            End If
        End Function
        Private Function GetDocumentNumber(ByVal torrensCertificate As Domain.ITorrensCertificate) As String
            ' Uses the certificate's RecordedDocumentId; a missing document yields an empty string
            ' rather than an error.
            Dim recordDocument As ITorrensDocument = Repository.Documents.GetDocument(torrensCertificate.RecordedDocumentId)
            If recordDocument IsNot Nothing Then
                Return recordDocument.Number
            Else : Return String.Empty
            End If
        End Function
    End Class
End Namespace
