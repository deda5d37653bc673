' Holds one read-only audit log entry behind ILogEntry: details, entry and event times, item ID
' and type, title, user ID and workstation. Constructors set every value. The public one stamps
' both times with the current local time and leaves the workstation empty, so the Workstation
' getter fills it from GetMachineName on first read and keeps that result.
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Runtime.CompilerServices
Imports AutoTorrensModule.Domain.TypeDefinition


Namespace Domain

Public Class TorrensLogEntry
    Implements ILogEntry

#Region "Private Structures and Functions"
    Private _details As String = String.Empty
    Private _entryDate As Date?
    Private _eventDate As Date?
    Private _itemId As Integer = 0
    Private _itemType As EventLogType
    Private _title As String = String.Empty
    Private _userId As Integer = 0
    Private _workstation As String = String.Empty

    ''' <summary>
    ''' Private function to get the current machine name when creating a new entry
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetMachineName() As String
        Dim hostName As String
        Try
            hostName = Environment.GetEnvironmentVariable("CLIENTNAME")

            ' A "Console" value is cleared so that the local machine name is used instead.
            If hostName = "Console" Then hostName = ""

        Catch ex As Exception
            'the method used to retrieve the hostname was unable to determine it at this time.
            hostName = ""
        End Try


        ' A missing variable returns Nothing, which the VB = operator treats as equal to "", so an
        ' unset variable, "Console" and a failed lookup all reach the machine name.
        If hostName = "" Then
            hostName = Environment.MachineName
        End If

        Return hostName
    End Function

#End Region

#Region "Public Properties and Functions"


    Public ReadOnly Property Details As String Implements ILogEntry.Details
        Get
            Return _details
        End Get

    End Property

    Public ReadOnly Property EntryDateTime As Date? Implements ILogEntry.EntryDateTime
        Get
            ' With no value the getter ends without a Return and yields Nothing, an empty Date?.
            If _entryDate.HasValue Then
                Return _entryDate
            End If

        End Get

    End Property


    Public ReadOnly Property EventDateTime As Date? Implements ILogEntry.EventDateTime
        Get
            If _eventDate.HasValue Then
                Return _eventDate
            End If

        End Get

    End Property

    Public ReadOnly Property ItemId As Integer Implements ILogEntry.ItemId
        Get
            Return _itemId
        End Get

    End Property

    Public ReadOnly Property ItemType As EventLogType Implements ILogEntry.ItemType
        Get
            Return _itemType
        End Get

    End Property

    Public ReadOnly Property Title As String Implements ILogEntry.Title
        Get
            Return _title
        End Get

    End Property

    Public ReadOnly Property UserId As Integer Implements ILogEntry.UserID
        Get
            Return _userId
        End Get

    End Property

    Public ReadOnly Property Workstation As String Implements ILogEntry.Workstation
        Get
            If String.IsNullOrEmpty(_workstation) Then

                _workstation = GetMachineName()
            End If

            Return _workstation
        End Get

    End Property

#End Region

    Friend Sub New(details As String, entryDate As Date?, eventDate As Date?, itemId As Integer, itemType As EventLogEntryType, title As String, userId As Integer, workstation As String)
        _details = details
        _entryDate = entryDate
        _eventDate = eventDate
        _itemId = itemId
        ' Converts by underlying numeric value, and the public constructor converts the other way
        ' first, so a type passed there reaches _itemType unchanged.
        _itemType = CType(itemType, EventLogType)
        _title = title
        _userId = userId
        _workstation = workstation

    End Sub

    ''' <summary>
    ''' String fields keep their empty initializers, dates stay Nothing and the type stays at its
    ''' zero value.
    ''' </summary>
    Friend Sub New()
        _itemId = 0

        _userId = 0
    End Sub

    Public Sub New(title As String, details As String, itemID As Integer, user As IUser, type As EventLogType)
        ' user must not be Nothing because its UserID is read here. Passing String.Empty for the
        ' workstation defers it to the Workstation getter.
        Me.New(details, DateTime.Now, DateTime.Now, itemID, CType(type, EventLogEntryType), title, user.UserID, String.Empty)


    End Sub


End Class

End Namespace
