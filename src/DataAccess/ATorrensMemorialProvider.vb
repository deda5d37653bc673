' Declares how memorials are read, written and removed for a certificate, and supplies Save, which
' the certificate provider calls after the certificate row is written. Save passes the
' certificate's memorials and its Id to SaveMemorials through Repository.Memorials.
Imports AutoTorrensModule.Domain

Namespace DataAccess
    Public MustInherit Class ATorrensMemorialProvider
        Inherits ADataHelper


#Region "Save, Change & Remove"

        Public MustOverride Function GetMemorials(torrensId As Integer) As IEnumerable(Of ITorrensMemorial)

        Protected MustOverride Function SaveMemorials(memorials As IEnumerable(Of ITorrensMemorial), torrensId As Integer) As Boolean

        Protected MustOverride Function SaveMemorial(memorial As ITorrensMemorial, torrensId As Integer) As Boolean

        Protected MustOverride Function SaveMemorial(memorial As ITorrensMemorial) As Boolean

        Public MustOverride Sub RemoveMemorial(memorial As ITorrensMemorial)

        Public Overloads Function Save(criteria As CertificateStorageCriteria) As Boolean
            Try
                Return Repository.Memorials.SaveMemorials(criteria.TorrensCertificate.Memorials, criteria.TorrensCertificate.Id)
            Catch ex As Exception
                TorrensApplicationException.Handle(ex, False)
                criteria.AddCriticalMessage("Saving memorials for this certificate has failed, memorials may have to reentered.")
                Return False
            End Try
        End Function

#End Region

    End Class
End Namespace
