' Supplies Torrens documents. The GetDocument overloads read the database: each runs a joined SQL
' query through the inherited GetSingleItemQuery, and getDocumentFromReader maps the resulting
' row. SaveDocument does not touch the database. It writes to a shared in-memory list, which
' Documents seeds with twelve documents on first use. The GetDocument overloads do not look at
' that list, and SaveDocument does not query. The lookup and party overrides return Nothing or 0.
Imports AutoTorrensModule.Domain
Imports System.Data

Namespace DataAccess
    ''' <summary>
    ''' A Concrete implementation of <see cref="ATorrensDocumentProvider"/> for
    ''' testing
    ''' </summary>
    Public Class TorrensDocumentTESTProvider
        Inherits ATorrensDocumentProvider

#Region "Document Methods"

        ''' <summary>
        ''' Shared by all instances and created by Documents on first call.
        ''' </summary>
        Private Shared _documents As List(Of ITorrensDocument) = Nothing

#Region "Get Single"

        Public Overrides Function GetDocument(ByVal id As Integer) As ITorrensDocument
            ' The inner joins mean a document is returned only when it has a DocInstruments row
            ' whose InstrumentID matches an Instruments row. The aliases InstrumentType, Page and
            ' Book are the column names that getDocumentFromReader reads.
            Const SQL As String = "SELECT Instruments.Name AS InstrumentType, Documents.*, " & _
                                  "DocInstruments.Page as Page, DocInstruments.Book as Book FROM Documents " & _
                                  "INNER JOIN DocInstruments ON Documents.DocID = DocInstruments.DocID " & _
                                  "INNER JOIN Instruments ON DocInstruments.InstrumentID = Instruments.InstrumentID " & _
                                  "Where Documents.DocId = @DocId"
            ' Passes the id as a typed Int32 parameter, not as text in the SQL.
            Dim result As ITorrensDocument = GetSingleItemQuery(Of ITorrensDocument)(SQL, AddressOf getDocumentFromReader, New Parameter("@DocId", DbType.Int32, id))
            ' When no row matches, a new blank TorrensDocument is returned instead of Nothing.
            If Not result Is Nothing Then
                Return result
            Else
                Return New TorrensDocument
            End If
        End Function

        Public Overrides Function GetDocument(ByVal number As String) As ITorrensDocument
            Const SQL As String = "SELECT Instruments.Name AS InstrumentType, Documents.*, " & _
                                  "DocInstruments.Page as Page, DocInstruments.Book as Book FROM Documents " & _
                                  "INNER JOIN DocInstruments ON Documents.DocID = DocInstruments.DocID " & _
                                  "INNER JOIN Instruments ON DocInstruments.InstrumentID = Instruments.InstrumentID " & _
                                  "Where Documents.DocNumber = @DocNumber"
            ' Same query as the Id overload, but matched on DocNumber with a string parameter.
            Dim result As ITorrensDocument = GetSingleItemQuery(Of ITorrensDocument)(SQL, AddressOf getDocumentFromReader, New Parameter("@DocNumber", DbType.String, number))
            If Not result Is Nothing Then
                Return result
            Else
                Return New TorrensDocument
            End If
        End Function

        ''' <summary>
        ''' Returns False only when document is Nothing. Otherwise it updates the document, adds it,
        ''' or throws, under the same rules as saving a certificate.
        ''' </summary>
        Public Function SaveDocument(ByVal document As ITorrensDocument) As Boolean
            Dim found As Integer
            Dim newId As Integer
            If Not document Is Nothing Then
                found = Documents.FindIndex(Function(t) t.Id = document.Id)
                ' A positive Id that is not in the list falls through to the Else and throws.
                If document.Id > 0 AndAlso found > -1 Then
                    ' Was found so just update
                    Documents().Item(found) = document
                ElseIf document.Id <= 0 AndAlso found = -1 Then
                    ' Add to the master list
                    newId = New Random().Next(100, 10000)
                    ' Next(100, 10000) gives 100 to 9999 because the upper bound is exclusive,
                    ' which stays clear of the seeded Ids 1 to 12. An Id that is already taken is
                    ' moved up by one until it is free. The Id is set on the caller's object.
                    While Documents.Exists(Function(t) t.Id = newId)
                        newId += 1
                    End While
                    ' Sets the Id on the caller's object before it is stored, so the list and the
                    ' caller hold the same reference.
                    document.Id = newId
                    Documents().Add(document)
                Else
                    Throw New ApplicationException("A Torrens Object was found in the master list without an Id")
                End If
                Return True
            End If
            Return False
        End Function

#End Region

#Region "Private - Required Files"

        ''' <summary>
        ''' Seeds Ids 1 to 12 once and then returns the same list. The empty strings and 0D fill the
        ''' fields that the reader fills from InstrumentType, Book, Page, Consideration and VolCert.
        ''' </summary>
        Private Function Documents() As List(Of ITorrensDocument)
            If _documents Is Nothing Then
                _documents = New List(Of ITorrensDocument)
                ' Populate with Test Data
                _documents.Add(New TorrensDocument(1, "werwerwt56", New DateTime(2009, 9, 1), Nothing, "", "", "", 0D, ""))
                _documents.Add(New TorrensDocument(2, "787rqwe9r87", New DateTime(2009, 9, 2), New DateTime(2009, 9, 3), "", "", "", 0D, ""))
                _documents.Add(New TorrensDocument(3, "896q8werqwe", New DateTime(2009, 9, 3), New DateTime(2009, 9, 4), "", "", "", 0D, ""))
                _documents.Add(New TorrensDocument(4, "98q67weqwwe", New DateTime(2009, 9, 4), New DateTime(2009, 9, 5), "", "", "", 0D, ""))
                _documents.Add(New TorrensDocument(5, "7896w9fg8sd", New DateTime(2009, 9, 5), New DateTime(2009, 9, 4), "", "", "", 0D, ""))
                _documents.Add(New TorrensDocument(6, "35346sgvbdhn", New DateTime(2009, 9, 6), New DateTime(2009, 9, 7), "", "", "", 0D, ""))
                _documents.Add(New TorrensDocument(7, "5646754dfhrt", New DateTime(2009, 9, 7), New DateTime(2009, 9, 6), "", "", "", 0D, ""))
                _documents.Add(New TorrensDocument(8, "65465dfxcvvv", New DateTime(2009, 9, 8), New DateTime(2009, 9, 9), "", "", "", 0D, ""))
                _documents.Add(New TorrensDocument(9, "4872efsdvsdg", New DateTime(2009, 9, 9), New DateTime(2009, 9, 10), "", "", "", 0D, ""))
                _documents.Add(New TorrensDocument(10, "23423fbntuu", New DateTime(2009, 9, 10), New DateTime(2009, 9, 11), "", "", "", 0D, ""))
                _documents.Add(New TorrensDocument(11, "56461328677", New DateTime(2009, 9, 11), New DateTime(2009, 9, 11), "", "", "", 0D, ""))
                _documents.Add(New TorrensDocument(12, "db6u8fngbjn", New DateTime(2009, 9, 12), New DateTime(2009, 9, 11), "", "", "", 0D, ""))
            End If
            Return _documents
        End Function

#End Region

        ''' <summary>
        ''' Looks up each column by name with GetOrdinal, so the query must return every named
        ''' column. Consideration is read through GetNullableDecimal.
        ''' </summary>
        Private Function getDocumentFromReader(ByVal reader As IDataReader) As ITorrensDocument
            Return New TorrensDocument(GetInt(reader, reader.GetOrdinal("DocId")), _
                                       GetString(reader, reader.GetOrdinal("DocNumber")), _
                                       GetDate(reader, reader.GetOrdinal("RecordDateTime")), _
                                       GetDate(reader, reader.GetOrdinal("DocumentDate")), _
                                       GetString(reader, reader.GetOrdinal("InstrumentType")), _
                                       GetString(reader, reader.GetOrdinal("Book")), _
                                       GetString(reader, reader.GetOrdinal("Page")), _
                                       GetNullableDecimal(reader, reader.GetOrdinal("Consideration")), GetString(reader, reader.GetOrdinal("VolCert")))
        End Function

#End Region

#Region "Not Implemented"


        ''' <summary>
        ''' These overrides return Nothing or 0 and do no lookup.
        ''' </summary>
        Public Overrides Function GetDocumentsLookup(ByVal number As String, Optional ByVal departmentId As Integer = -1) As System.Collections.Generic.IEnumerable(Of String)
            Return Nothing
        End Function

        Public Overrides Function GetRunningFavorDefault(ByVal docId As Integer) As String
            Return Nothing
        End Function

        Public Overrides Function PartiesToDocument(ByVal documentId As Integer) As System.Collections.Generic.IEnumerable(Of ITorrensDocumentParty)
            Return Nothing
        End Function

        Public Overrides Function PartiesToDocument(ByVal documentId As Integer, ByVal type As PartyType) As System.Collections.Generic.IEnumerable(Of ITorrensDocumentParty)
            Return Nothing
        End Function

        Public Overrides Function PartyToDocument(ByVal documentId As Integer) As ITorrensDocumentParty
            Return Nothing
        End Function

        Public Overrides Function GetDocumentIdFromNumber(number As String) As Integer
            Return 0
        End Function

#End Region

    End Class

End Namespace
