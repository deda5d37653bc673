Imports AutoTorrensModule.Domain

Namespace DataAccess
    ''' <summary>
    ''' Declares transfer queries and saves for a certificate. Save is the only public way to store
    ''' transfers and always takes a CertificateStorageCriteria.
    ''' </summary>
    Public MustInherit Class ATorrensTransferProvider
        Inherits ADataHelper


#Region "Methods"

        Public MustOverride Function GetAllTransfers(certificateId As Integer) As IEnumerable(Of ITorrensTransfer)

        ''' <summary>
        ''' Queries all transfers that exist for a given Certificate.
        ''' </summary>
        ''' <param name="transfers">
        ''' Transfers to convert.
        ''' </param>
        ''' <remarks>Output DataTable Format: (Column, Type, Purpose)
        ''' 1: NumericId, Int, (Hidden), 2: TransferredFromParty, String, MasterParty Column, 3: TransferredFromId, Int, (Hidden), 4: TransferredToParty, String, DetailParty Column,
        ''' 5: Id, Int, (Hidden) PrimaryKey, 6: TransferredTo, String, TransferedTo Column, 7: Date, DateTime, Transfer Date, 8: CertificateId, Int, (Hidden) Certificate Id FK, 9: IsKeyIssue, Bool,
        ''' KeyIssue Flag, 10: IsCancelled, Bool, Cancel Flag.</remarks>
        Public MustOverride Function GetAllTransfersAsTable(transfers As IEnumerable(Of ITorrensTransfer)) As DataTable

        Public MustOverride Function GetSingleTransferCertificate(transferToId As Integer) As ITorrensTransfer

        Public MustOverride Function RemoveTransfer(transferId As Integer) As Boolean

        Protected MustOverride Function SaveTransfers(transfers As IEnumerable(Of ITorrensTransfer), torrensId As Integer) As Boolean

        Protected MustOverride Function SaveTransfer(transfer As ITorrensTransfer, torrensId As Integer) As Boolean

        Protected MustOverride Function SaveTransfer(transfer As ITorrensTransfer) As Boolean

        ''' <summary>
        ''' Never throws. On failure it adds a critical message to criteria and returns False, and
        ''' the certificate save then marks the whole save unsuccessful.
        ''' </summary>
        Public Overloads Function Save(criteria As CertificateStorageCriteria) As Boolean
            Try
                ' In the certificate save this runs after flagged transfers are cancelled, so
                ' those cancellations are stored along with the transfers.
                Return Repository.Transfers.SaveTransfers(criteria.TorrensCertificate.Transfers, criteria.TorrensCertificate.Id)
            Catch ex As Exception
                TorrensApplicationException.Handle(ex, False)
                criteria.AddCriticalMessage("Saving transfers for this certificate has failed, transfers may have to reentered.")
                Return False
            End Try
        End Function


#End Region

    End Class
End Namespace
