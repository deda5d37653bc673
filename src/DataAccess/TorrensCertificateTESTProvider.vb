' Keeps Torrens certificates in a shared in-memory list that every instance of the provider reads
' and changes, in place of a real store. CreatedTorrens builds that list on first use with two
' seeded certificates, and each one gets an owner from getOwner. The read methods GetAll,
' GetAllFiltered and the GetSingle overloads take certificates from the list and add memorials and
' transfers to them, which they fetch from Repository by certificate Id. SaveTorrensCertificate
' and SaveTorrensNumber write back into the same list. The remaining overrides return Nothing or
' False, or do nothing.
Imports AutoTorrensModule.Domain

Namespace DataAccess
''' <summary>
''' A Concrete implementation of <see cref="ATorrensCertificatesProvider"/> for
''' testing
''' </summary>
    Public Class TorrensCertificateTESTProvider
        Inherits ATorrensCertificatesProvider

        ''' <summary>
        ''' The last key that SaveTorrensCertificate gave out; it is shared, so it lasts across
        ''' instances.
        ''' </summary>
        Private Shared _newKey As Integer = 0
        ' Stores the Torrens in the created state
        Private Shared _createdTorrens As List(Of ITorrensCertificate) = Nothing

        ''' <summary>
        ''' A shared owner list that getOwner searches; Owners creates it empty on first use.
        ''' </summary>
        Private Shared _owners As List(Of ITorrensOwner) = Nothing


#Region "Get All"

        ''' <summary>
        ''' Adds memorials and transfers to the stored certificate objects themselves, then returns
        ''' the list that holds them.
        ''' </summary>
        Public Overrides Function GetAll() As IEnumerable(Of ITorrensCertificate)
            ' Create the list
            For Each certificate In CreatedTorrens()
                For Each memo In Repository.Memorials.GetMemorials(certificate.Id)
                    certificate.AddMemorial(memo)
                Next
                For Each transfer In Repository.Transfers.GetAllTransfers(certificate.Id)
                    certificate.AddTransfer(transfer)
                Next
            Next
            Return CreatedTorrens()
        End Function

        ''' <summary>
        ''' The certificates dated within the filter's StartDate and EndDate, or the one whose Id is
        ''' the filter's ID.
        ''' </summary>
        Public Overrides Function GetAllFiltered(ByVal filter As IFilter) As IEnumerable(Of ITorrensCertificate)
            ' A present ID wins over the dates. Otherwise the range is inclusive on whole days: a
            ' certificate stamped yesterday at 15:00 matches StartDate = EndDate = yesterday,
            ' because .Date drops the time.
            If filter(TypeDefinition.ParameterType.ID) IsNot Nothing Then
                Dim id As Integer = CInt(filter(TypeDefinition.ParameterType.ID))
                Return GetAll().Where(Function(t) t.Id = id).ToList()
            End If
            ' The values go into Date variables, so they are converted from whatever the filter
            ' returns for these keys.
            Dim startDate As Date = filter(TypeDefinition.ParameterType.StartDate)
            Dim endDate As Date = filter(TypeDefinition.ParameterType.EndDate)
            Return GetAll().Where(Function(t) t.CertificateDate.Date >= startDate.Date AndAlso t.CertificateDate.Date <= endDate.Date).ToList()
        End Function

#End Region

#Region "Get Single"

        ''' <summary>
        ''' A non-positive id gives a blank TorrensCertificate, not Nothing.
        ''' </summary>
        Public Overrides Function GetSingle(ByVal id As Integer) As ITorrensCertificate
            Return GetSingleTorrens(id, String.Empty, "ById")
        End Function

        ''' <summary>
        ''' An empty or Nothing number gives a blank TorrensCertificate, not Nothing.
        ''' </summary>
        Public Overrides Function GetSingle(ByVal number As String) As ITorrensCertificate
            Return GetSingleTorrens(0, number, "ByNumber")
        End Function

        ''' <summary>
        ''' The type string picks the search, and its guard must also pass; if neither branch runs,
        ''' the blank certificate made first is returned. If a search runs and finds no match, Find
        ''' returns Nothing, and Nothing is returned.
        ''' </summary>
        Private Function GetSingleTorrens(ByVal id As Integer, ByVal number As String, ByVal type As String) As ITorrensCertificate
            ' Create the certificate
            Dim certificate As New TorrensCertificate
            If type = "ById" AndAlso id > 0 Then
                certificate = CreatedTorrens.Find(Function(t) t.Id = id)
            ElseIf type = "ByNumber" AndAlso Not String.IsNullOrEmpty(number) Then
                certificate = CreatedTorrens.Find(Function(t) t.Number = number)
            End If
            ' If we have a certificate create its memorials and transfers
            If certificate IsNot Nothing AndAlso certificate.Id > 0 Then
                For Each memo In Repository.Memorials.GetMemorials(certificate.Id)
                    certificate.AddMemorial(memo)
                Next
                For Each transfer In Repository.Transfers.GetAllTransfers(certificate.Id)
                    certificate.AddTransfer(transfer)
                Next
            End If
            Return certificate
        End Function

#End Region

#Region "Save Torrens"

        ''' <summary>
        ''' There are three outcomes. A positive Id already in the list replaces that entry. An Id
        ''' of zero or less that is not in the list is added under a new key. Any other case throws,
        ''' for example a positive Id that is not in the list.
        ''' </summary>
        Protected Overrides Function SaveTorrensCertificate(ByVal criteria As CertificateStorageCriteria) As Boolean
            ' Does the Torrens exist?
            Dim found As Integer = CreatedTorrens.FindIndex(Function(t) t.Id = criteria.TorrensCertificate.Id)
            If criteria.TorrensCertificate.Id > 0 AndAlso found > -1 Then
                ' Was found so just update
                CreatedTorrens(found) = criteria.TorrensCertificate
            ElseIf criteria.TorrensCertificate.Id <= 0 AndAlso found = -1 Then
                ' Add to the master list
                _newKey = New Random().Next
                ' A key that is already taken is moved up by one until it is free, e.g. 57 becomes 58.
                While CreatedTorrens.Exists(Function(t) t.Id = _newKey)
                    _newKey += 1
                End While
                ' The key is written onto the caller's certificate, so the caller sees its new Id.
                criteria.TorrensCertificate.Id = _newKey
                CreatedTorrens().Add(criteria.TorrensCertificate)
            Else
                Throw New ApplicationException("A Torrens Object was found in the master list without an Id")
            End If
            Return True
        End Function

        ''' <summary>
        ''' Searches only the in-memory list for an exact Number match.
        ''' </summary>
        Public Overrides Function IsCertificateNumberUsed(ByVal number As String) As Boolean
            Return CreatedTorrens.Exists(Function(t) t.Number = number)
        End Function

        ''' <summary>
        ''' A number that another certificate holds is refused; otherwise the certificate, which
        ''' carries the number, is stored again.
        ''' </summary>
        Protected Overrides Function SaveTorrensNumber(ByVal criteria As CertificateStorageCriteria) As Boolean
            Dim certificate As ITorrensCertificate = criteria.TorrensCertificate
            ' The certificate is left out of its own check, so saving it again with its current
            ' number passes.
            If CreatedTorrens.Exists(Function(t) t.Id <> certificate.Id AndAlso t.Number = certificate.Number) Then
                Return False
            End If
            ' Finds the entry by Id and replaces the whole certificate.
            CreatedTorrens(CreatedTorrens.FindIndex(Function(t) t.Id = certificate.Id)) = certificate
            Return True
        End Function

#End Region

#Region "Private - required files"

        ''' <summary>
        ''' Builds the list lazily on first call and then reuses it. The two seeded certificates
        ''' have Ids 1 and 2 and are dated one and two days before that first call.
        ''' </summary>
        Private Function CreatedTorrens() As List(Of ITorrensCertificate)
            If _createdTorrens Is Nothing Then
                _createdTorrens = New List(Of ITorrensCertificate)
                _createdTorrens.Add(New TorrensCertificate(1, 1, "RT123409R", DateTime.Now.AddDays(-1), 1, "Mortgage", 100000.99D, New TorrensLegal("Legal description"),
                                                           status:=TorrensStatusType.Active, linkedCertificates:="001", units:="1", notesType:="2",
                                                           notesText:="notes",
                                                           referenceNumber:="refNumber",
                                                           associated:=True) With {
                                    .Owner = getOwner(.Id)
                                    })
                _createdTorrens.Add(New TorrensCertificate(2, 2, "UYIWE98MN", DateTime.Now.AddDays(-2), 1, "Mortgage", 100000.99D, New TorrensLegal("Legal description"),
                                                           status:=TorrensStatusType.Active, linkedCertificates:="001", units:="1", notesType:="2",
                                                           notesText:="notes",
                                                           referenceNumber:="refNumber",
                                                           associated:=True) With {
                                    .Owner = getOwner(.Id)
                                    })
            End If
            Return _createdTorrens
        End Function

        ''' <summary>
        ''' The first owner with this certificate id; otherwise a new blank owner.
        ''' </summary>
        Private Function getOwner(ByVal id As Integer) As ITorrensOwner
            ' When several owners share the Id, the first in list order is used.
            Dim result As List(Of ITorrensOwner) = Owners.FindAll(Function(o) o.TorrensCertificateId = id)
            If result.Count > 0 Then
                Return result.Item(0)
            Else
                Return New TorrensOwner
            End If
        End Function

        Private Function Owners() As List(Of ITorrensOwner)
            If _owners Is Nothing Then
                _owners = New List(Of ITorrensOwner)
            End If
            Return _owners
        End Function

#End Region

#Region "Not Implemented"

        ''' <summary>
        ''' These overrides return Nothing, False or 0, or do nothing, so callers get no data from
        ''' them here.
        ''' </summary>
        Public Overrides Function GetSingle(ByVal id As Integer, ByVal baseOnly As Boolean) As ITorrensCertificate
            Return Nothing
        End Function

        Public Overrides Function GetSingleForReport(id As Integer) As IList
            Return Nothing
        End Function



        Public Overrides Function GetTorrensNumber(ByVal id As Integer) As String
            Return Nothing
        End Function

        Public Overrides Function IsCertificateNumberUsed(number As String, id As Integer) As Boolean
            Return False
        End Function


        Public Overrides Sub CascadeDelete(certificate As ITorrensCertificate)
            ' Do Nothing
        End Sub

        Public Overrides Sub RemoveCertificate(certificate As ITorrensCertificate)

        End Sub

#End Region

    End Class

End Namespace
