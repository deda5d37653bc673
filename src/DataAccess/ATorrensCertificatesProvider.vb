' Persists a torrens certificate with its memorials and transfers, and declares the lookup,
' number-check and removal members that concrete providers implement. Save works through
' Repository in a fixed order: it writes the certificate, then the memorials, then cancels flagged
' transfers and writes the transfers. Only when both child saves succeed does a Process save
' assign and store a certificate number. Results come back in the same CertificateStorageCriteria
' that was passed in, through WasSuccessfullySaved, the certificate itself and any messages the
' child saves added.
Imports AutoTorrensModule.Domain

Namespace DataAccess
    Public MustInherit Class ATorrensCertificatesProvider
        Inherits ADataHelper


#Region "Create, Save and Remove"

        Public MustOverride Function GetAll() As IEnumerable(Of ITorrensCertificate)

        Public MustOverride Function GetAllFiltered(filter As IFilter) As IEnumerable(Of ITorrensCertificate)

        Public MustOverride Function GetSingleForReport(id As Integer) As IList

        Public MustOverride Function GetSingle(id As Integer) As ITorrensCertificate

        Public MustOverride Function GetSingle(number As String) As ITorrensCertificate

        Public MustOverride Function GetSingle(id As Integer, baseOnly As Boolean) As ITorrensCertificate

        Protected MustOverride Function SaveTorrensCertificate(criteria As CertificateStorageCriteria) As Boolean

        Protected MustOverride Function SaveTorrensNumber(criteria As CertificateStorageCriteria) As Boolean

        Public MustOverride Sub CascadeDelete( certificate As ITorrensCertificate)

        Public MustOverride Sub RemoveCertificate(certificate As ITorrensCertificate)

        Public MustOverride Function IsCertificateNumberUsed(number As String) As Boolean

        Public MustOverride Function IsCertificateNumberUsed(number As String, id As Integer) As Boolean

        Public MustOverride Function GetTorrensNumber(id As Integer) As String

        Public Overloads Function Save(criteria As CertificateStorageCriteria) As CertificateStorageCriteria

            ' Status is set to Active before the certificate row is written, so a Process save
            ' stores it as active even if a later step fails.
            If criteria.SaveType = TypeDefinition.TorrensSaveType.Process Then
                criteria.TorrensCertificate.Status = TorrensStatusType.Active
            End If

            If Repository.Torrens.SaveTorrensCertificate(criteria) Then

                criteria.WasSuccessfullySaved = True

                ' Save memorial and reset transfers.
                Dim memorials As Boolean = Repository.Memorials.Save( criteria )
                
                ' Each transfer flagged TransferredFromIsCancelled is cancelled with this
                ' certificate's Id before Repository.Transfers.Save runs, so the cancellation is
                ' part of what gets written.
                For Each t In (From tr In criteria.TorrensCertificate.Transfers Where tr.TransferredFromIsCancelled = True)
                    t.Cancel(criteria.TorrensCertificate.Id)
                Next

                ' Transfers are saved even when the memorial save returned False. Both results are
                ' combined afterwards, and either one failing leaves WasSuccessfullySaved False,
                ' which skips numbering.
                Dim transfers As Boolean = Repository.Transfers.Save( criteria )

                ' Safegaurd.
                criteria.WasSuccessfullySaved = (memorials And transfers)

                If criteria.WasSuccessfullySaved Then

                    ' Deciding if Status change is neccessary.
                    Select Case criteria.SaveType

                        Case TypeDefinition.TorrensSaveType.Process
                            ' If Process, make sure to generate a number if none is given.
                            If Not criteria.TorrensCertificate.IsNumberAssigned Then
                                Dim generator As ITorrensNumberGenerator = TorrensNumberFactory.CreateGenerator( criteria.TorrensCertificate )
                                criteria.TorrensCertificate.AssignNumber(generator.GetNumber())
                            End If
                            ' If the number was already taken, this will set WasSuccessfullySaved to False...
                            If Not Repository.Torrens.SaveTorrensNumber(criteria) Then
                                ' When the number save fails, the certificate row written above
                                ' stays, but the certificate loses the number just assigned and
                                ' the result is reported as unsaved.
                                criteria.WasSuccessfullySaved = False
                                criteria.TorrensCertificate.RemoveNumber()
                            End If

                        Case TypeDefinition.TorrensSaveType.Edit
                            ' Nothing to do.

                    End Select

                End If

                ' Logs any changes to the database
                criteria.LogChange()

            End If
            ' If SaveTorrensCertificate returns False, nothing after it runs: WasSuccessfullySaved
            ' keeps its incoming value and no change is logged.
            Return criteria
        End Function

#End Region

    End Class
End Namespace
