' Lists certificate types through a context built from DataManager.ConnectionString, so
' InitializeConnection must run before construction.
Namespace Model.Data
Public Class CertificateTypeProvider
    Private ReadOnly _data As New TorrensEntities(DataManager.ConnectionString)

#Region "Select"
    Public Function GetAll() As IEnumerable(Of TorrensCertificateType)
        Return From ct In _data.TorrensCertificateTypes
    End Function

#End Region


End Class
End Namespace
