Imports AutoTorrensModule.Domain

Namespace DataAccess
''' <summary>
''' A Concrete implementation of <see cref="ATorrensTransferProvider"/> for
''' testing. Transfers are kept in memory, shared by all instances, each carrying its CertificateId.
''' </summary>
    Public Class TorrensTransferTESTProvider
        Inherits ATorrensTransferProvider

        ''' <summary>
        ''' The last Id given to a transfer; shared, so Ids stay unique for the life of the process.
        ''' </summary>
        Private Shared _newKey As Integer = 0
        ' Stores the transfers of every certificate
        Private Shared _transfers As New List(Of ITorrensTransfer)

#Region "Get"

        Public Overrides Function GetAllTransfers(ByVal certificateId As Integer) As IEnumerable(Of ITorrensTransfer)
            Return _transfers.Where(Function(t) t.CertificateId = certificateId).ToList()
        End Function

        ''' <summary>
        ''' The stored transfer with this Id, Nothing when there is none.
        ''' </summary>
        Public Overrides Function GetSingleTransferCertificate(ByVal transferToId As Integer) As ITorrensTransfer
            Return _transfers.Find(Function(t) t.Id = transferToId)
        End Function

        ''' <summary>
        ''' One row per transfer in the column order of the base's remarks; NumericId counts from 1.
        ''' </summary>
        Public Overrides Function GetAllTransfersAsTable(ByVal transfers As IEnumerable(Of ITorrensTransfer)) As DataTable
            Dim table As New DataTable("Transfers")
            table.Columns.Add("NumericId", GetType(Integer))
            table.Columns.Add("TransferredFromParty", GetType(String))
            table.Columns.Add("TransferredFromId", GetType(Integer))
            table.Columns.Add("TransferredToParty", GetType(String))
            table.Columns.Add("Id", GetType(Integer))
            table.Columns.Add("TransferredTo", GetType(String))
            table.Columns.Add("Date", GetType(DateTime))
            table.Columns.Add("CertificateId", GetType(Integer))
            table.Columns.Add("IsKeyIssue", GetType(Boolean))
            table.Columns.Add("IsCancelled", GetType(Boolean))
            For Each t In transfers
                table.Rows.Add(table.Rows.Count + 1, t.TransferredFromParty, t.TransferredFromId, t.TransferredToParty, t.Id, t.TransferredTo,
                               If(t.TransferDate.HasValue, CObj(t.TransferDate.Value), DBNull.Value), t.CertificateId, t.IsKeyIssue, t.IsCancelled)
            Next
            Return table
        End Function

#End Region

#Region "Save & Remove"

        Public Overrides Function RemoveTransfer(ByVal transferId As Integer) As Boolean
            Return _transfers.RemoveAll(Function(t) t.Id = transferId) > 0
        End Function

        ''' <summary>
        ''' Stores the certificate's transfers as they now stand, replacing those stored for it.
        ''' </summary>
        Protected Overrides Function SaveTransfers(ByVal transfers As IEnumerable(Of ITorrensTransfer), ByVal torrensId As Integer) As Boolean
            _transfers.RemoveAll(Function(t) t.CertificateId = torrensId)
            For Each transfer In transfers
                SaveTransfer(transfer, torrensId)
            Next
            Return True
        End Function

        ''' <summary>
        ''' Stores the transfer under the certificate Id.
        ''' </summary>
        Protected Overrides Function SaveTransfer(ByVal transfer As ITorrensTransfer, ByVal torrensId As Integer) As Boolean
            transfer.CertificateId = torrensId
            Return SaveTransfer(transfer)
        End Function

        ''' <summary>
        ''' Replaces the stored transfer with the same Id, or adds it; a transfer with Id 0 gets a new Id.
        ''' </summary>
        Protected Overrides Function SaveTransfer(ByVal transfer As ITorrensTransfer) As Boolean
            If transfer.Id = 0 Then
                _newKey += 1
                transfer.Id = _newKey
            End If
            Dim found As Integer = _transfers.FindIndex(Function(t) t.Id = transfer.Id)
            If found > -1 Then
                _transfers(found) = transfer
            Else
                _transfers.Add(transfer)
            End If
            Return True
        End Function

#End Region

    End Class

End Namespace
