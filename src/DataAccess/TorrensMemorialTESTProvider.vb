Imports AutoTorrensModule.Domain

Namespace DataAccess
''' <summary>
''' A Concrete implementation of <see cref="ATorrensMemorialProvider"/> for
''' testing. Memorials are kept in memory per certificate Id, shared by all instances.
''' </summary>
    Public Class TorrensMemorialTESTProvider
        Inherits ATorrensMemorialProvider

        ''' <summary>
        ''' The last Id given to a memorial; shared, so Ids stay unique for the life of the process.
        ''' </summary>
        Private Shared _newKey As Integer = 0
        ' The stored memorials of each certificate, by certificate Id
        Private Shared _memorials As New Dictionary(Of Integer, List(Of ITorrensMemorial))

#Region "Get"

        ''' <summary>
        ''' A copy of the certificate's stored list, empty when it has none.
        ''' </summary>
        Public Overrides Function GetMemorials(ByVal torrensId As Integer) As IEnumerable(Of ITorrensMemorial)
            Dim stored As List(Of ITorrensMemorial) = Nothing
            If _memorials.TryGetValue(torrensId, stored) Then Return stored.ToList()
            Return New List(Of ITorrensMemorial)
        End Function

#End Region

#Region "Save & Remove"

        ''' <summary>
        ''' Stores the certificate's memorials as they now stand, replacing the stored list. A
        ''' memorial with Id 0 gets a new Id.
        ''' </summary>
        Protected Overrides Function SaveMemorials(ByVal memorials As IEnumerable(Of ITorrensMemorial), ByVal torrensId As Integer) As Boolean
            For Each memorial In memorials
                assignId(memorial)
            Next
            _memorials(torrensId) = memorials.ToList()
            Return True
        End Function

        ''' <summary>
        ''' Adds the memorial to the certificate's list, or replaces the stored one with its Id.
        ''' </summary>
        Protected Overrides Function SaveMemorial(ByVal memorial As ITorrensMemorial, ByVal torrensId As Integer) As Boolean
            If Not _memorials.ContainsKey(torrensId) Then _memorials(torrensId) = New List(Of ITorrensMemorial)
            Dim stored As List(Of ITorrensMemorial) = _memorials(torrensId)
            Dim found As Integer = stored.FindIndex(Function(m) memorial.Id > 0 AndAlso m.Id = memorial.Id)
            assignId(memorial)
            If found > -1 Then
                stored(found) = memorial
            Else
                stored.Add(memorial)
            End If
            Return True
        End Function

        ''' <summary>
        ''' Replaces the stored memorial with the same Id. False when it is not stored.
        ''' </summary>
        Protected Overrides Function SaveMemorial(ByVal memorial As ITorrensMemorial) As Boolean
            For Each stored In _memorials.Values
                Dim found As Integer = stored.FindIndex(Function(m) memorial.Id > 0 AndAlso m.Id = memorial.Id)
                If found > -1 Then
                    stored(found) = memorial
                    Return True
                End If
            Next
            Return False
        End Function

        Public Overrides Sub RemoveMemorial(ByVal memorial As ITorrensMemorial)
            For Each stored In _memorials.Values
                stored.RemoveAll(Function(m) m Is memorial OrElse (memorial.Id > 0 AndAlso m.Id = memorial.Id))
            Next
        End Sub

#End Region

#Region "Private"

        Private Sub assignId(ByVal memorial As ITorrensMemorial)
            If memorial.Id = 0 Then
                _newKey += 1
                memorial.Id = _newKey
            End If
        End Sub

#End Region

    End Class

End Namespace
