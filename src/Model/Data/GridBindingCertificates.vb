' Presents a list of certificates to DevExpress grids as master rows with two detail relations,
' memorials and transfers, through IRelationList.
Namespace Model.Data
    Public Class GridBindingCertificates
        Inherits List(Of TorrensCertificate)
        Implements DevExpress.Data.IRelationList

        ''' <summary>
        ''' The constructor copies the given certificates into this list; passing Nothing makes
        ''' AddRange throw.
        ''' </summary>
        Sub New(certificates As List(Of TorrensCertificate))
            Me.AddRange(certificates)
        End Sub

        Public Function GetDetailList(index As Integer, relationIndex As Integer) As IList Implements DevExpress.Data.IRelationList.GetDetailList
            Dim master = Me(index)
            ' Relation 0 returns memorials ordered by SortOrder, so SortOrder values 3, 1, 2 come
            ' back as 1, 2, 3. Every other relationIndex returns transfers in their stored order.
            If relationIndex = 0 Then
                If master.Memorials IsNot Nothing AndAlso master.Memorials.Count > 0 Then
                    Return master.Memorials.OrderBy(Function(x) x.SortOrder).ToList
                End If
            Else
                If master.Transfers IsNot Nothing AndAlso master.Transfers.Count > 0 Then
                    Return master.Transfers.ToList
                End If
            End If
            ' Nothing is returned when the chosen collection is Nothing or empty.
            Return Nothing
        End Function

        Public Function GetRelationName(index As Integer, relationIndex As Integer) As String Implements DevExpress.Data.IRelationList.GetRelationName
            ' Index -999999 gives an empty name; for any other index only relationIndex decides
            ' the name.
            If index = -999999 Then
                Return String.Empty
            Else
                If relationIndex = 0 Then
                    Return "Memorials"
                ElseIf relationIndex = 1 Then
                    Return "Transfers"
                Else
                    Return "Wrong Relation Indices"
                End If
            End If
        End Function

        Public Function IsMasterRowEmpty(index As Integer, relationIndex As Integer) As Boolean Implements DevExpress.Data.IRelationList.IsMasterRowEmpty
            ' No master row is reported empty, even one whose GetDetailList result is Nothing.
            Return False
        End Function

        Public ReadOnly Property RelationCount As Integer Implements DevExpress.Data.IRelationList.RelationCount
            Get
                Return 2
            End Get
        End Property

    End Class
End Namespace
