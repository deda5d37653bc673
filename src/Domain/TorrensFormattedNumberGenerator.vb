Imports System.Text.RegularExpressions

Namespace Domain
''' <summary>
''' Uses the Torrens Certificate Formatting Option to assign a Formatted Torrens Number
''' </summary>
''' <remarks></remarks>
Public Class TorrensFormattedNumberGenerator
    Implements ITorrensNumberGenerator

#Region " Attributes "

    Private _nextNumber As Integer
    Private _numberFormatting As String = String.Empty
    Private _formattedExample As String
    Private _realValue As String

#End Region ' Attributes

#Region " Public Properties "

    ''' <summary>
    ''' The next Torrens Number to assign Torrens Certificates
    ''' </summary>
    ''' <value></value>
    ''' <returns>Next Torrens Number</returns>
    ''' <remarks></remarks>
    Public Property NextNumber() As Integer
        Get
            Return _nextNumber
        End Get
        Set(ByVal value As Integer)
            _nextNumber = value
        End Set
    End Property

    ''' <summary>
    ''' The Torrens formatting string used to generate the next formatted Torrens Number
    ''' </summary>
    ''' <value></value>
    ''' <returns>Formatting String</returns>
    ''' <remarks></remarks>
    Public Property Formatting() As String
        Get
            Return _numberFormatting
        End Get
        Set(ByVal value As String)
            _numberFormatting = value
        End Set
    End Property

    ''' <summary>
    ''' Returns a formatted next Torrens Number.
    ''' </summary>
    ''' <value></value>
    ''' <returns>Formatted Torrens Number.</returns>
    ''' <remarks>Does not increment the TorrensNumber in the Database.</remarks>
    Public ReadOnly Property Example() As String
        Get
            ' Built from the values cached in the constructor, while GetNumber rereads the
            ' options. The two can differ if the options change, and time tags use the moment of
            ' each call.
            Return getRealTimeExampleNumber()
        End Get
    End Property

#End Region ' Public Properties

#Region " Construction "

    ''' <summary>
    ''' Constructor to initialize the NextNumber and NumberFormatting values through the repository object.
    ''' </summary>
    ''' <remarks>Skips numbers that are already used by a certificate before reading the next number and formatting.</remarks>
    Public Sub New()

        ' Has to run before the fields are read. It keeps advancing the stored counter while the
        ' formatted number is already on a certificate, so the cached values start at a free
        ' number.
        While Repository.Torrens.IsCertificateNumberUsed(getRealTimeTorrensNumber)
            Repository.Options.IncrementNextAvailableTorrensNumber()
        End While

        _nextNumber = getNextNumber()
        _numberFormatting = getFormatForNumber()

    End Sub

#End Region ' Construction

#Region " Private Functions "

    ''' <summary>
    ''' Gets the next Torrens Number to use in certificates.
    ''' </summary>
    ''' <returns>Next available Torrens Number</returns>
    ''' <remarks>Does not increment the number.</remarks>
    Private Function getNextNumber() As Integer

        Return Repository.Options.GetNextTorrensNumber()

    End Function

    ''' <summary>
    ''' Returns the formatting for the Torrens Number.
    ''' </summary>
    ''' <returns>Torrens Formatting String</returns>
    ''' <remarks></remarks>
    Private Function getFormatForNumber() As String

        Return Repository.Options.GetTorrensFormatting()

    End Function

#End Region ' Private Functions

#Region " Public Functions "

    ''' <summary>
    ''' Generates the next available number based on the settings for assigning Torrens Numbers.
    ''' </summary>
    ''' <value></value>
    ''' <returns>Next number based on entered formatting and NextTorrensNumber options</returns>
    ''' <remarks>Reads the current number and formatting from the database without incrementing the number.</remarks>
    Public Function GetNumber() As String Implements ITorrensNumberGenerator.GetNumber

        ' Rereads the counter and the format on every call, and never increments the counter.
        Return getRealTimeTorrensNumber()

    End Function


    Private Function getRealTimeExampleNumber() As String
        Return FormatTorrensNumber(_nextNumber, _numberFormatting)
    End Function

    Private Function getRealTimeTorrensNumber() As String

        Return FormatTorrensNumber(getNextNumber(), getFormatForNumber())

    End Function

#End Region ' Public Functions

#Region " Protected Functions "

    ''' <summary>
    ''' Formats the entered number according to the tags entered in the numberFormatting parameter.
    ''' </summary>
    ''' <param name="torrensNumber">Number to format</param>
    ''' <param name="numberFormatting">Formatting pattern as tags within a string</param>
    ''' <returns>Final formatted string</returns>
    ''' <remarks></remarks>
    Protected Function FormatTorrensNumber(ByVal torrensNumber As Integer, ByVal numberFormatting As String) As String

        Dim formattedTorrensNumber As String

        ' Each tag is replaced in turn. The regex for "mil" needs ":" or "]" right after the name,
        ' so it never consumes "[mil0]".
        formattedTorrensNumber = numberFormatting

        ' [inc] is replaced with the incrementing number
        formattedTorrensNumber = ReplaceTag(formattedTorrensNumber, "[inc]", torrensNumber.ToString())

        ' [year] is replaced with the current year
        formattedTorrensNumber = Me.ReplaceTag(formattedTorrensNumber, "[year]", Now.Year.ToString())

        ' [doy] is replaced with the current day of the year
        formattedTorrensNumber = Me.ReplaceTag(formattedTorrensNumber, "[doy]", Now.DayOfYear.ToString())

        ' 24 hour time (military)
        formattedTorrensNumber = ReplaceTag(formattedTorrensNumber, "[mil]", Format(Now(), "HHmmss"))

        ' 24 hour time (military) without seconds
        formattedTorrensNumber = ReplaceTag(formattedTorrensNumber, "[mil0]", Format(Now(), "HHmm0"))

        Return formattedTorrensNumber

    End Function

    ''' <summary>
    ''' Replace Torrens Formatting Tags with valid values
    ''' </summary>
    ''' <param name="source">Source string to perform replacement</param>
    ''' <param name="tag">RegEx value to find and replace</param>
    ''' <param name="value">Value to replace the RegEx tag with</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ReplaceTag(ByVal source As String, ByVal tag As String, ByVal value As String) As String

        ' Finds the digits after the colon in a matched tag, used as the zero-pad width.
        Dim numberExpression As New Regex(":(\d+)")

        ' Convert tag to just the value (ex. from [inc] to inc + to RegExp)
        Dim plainTag As String = tag.Replace("[", "")
        plainTag = plainTag.Replace("]", "")
        ' The regex is case sensitive, so only lower-case tags in the pattern are replaced.
        plainTag = plainTag.ToLower()

        ' Setup the RegEx function
        Dim regExp As New Regex("\[" + plainTag + "(:+\d+)?\]")

        Dim result As String = source

        For Each entry As Match In regExp.Matches(source)

            ' If a digit was found in the entry value we'll use that for the regularExpression
            Dim entryVal As String = entry.Value
            ' Val of an empty match gives 0, so a tag without a width is inserted unpadded.
            Dim length As Integer = Val(numberExpression.Match(entryVal).Groups(1).Value)
            Dim replaceValue As String

            If length > 0 Then
                ' PadLeft only lengthens. For example, "[inc:6]" with 42 gives "000042", and
                ' "[inc:2]" with 123 stays "123".
                replaceValue = value.PadLeft(length, "0")
            Else
                replaceValue = value
            End If

            ' Replace the value within the formatting string
            result = result.Replace(entryVal, replaceValue)

        Next

        Return result

    End Function

#End Region ' Protected Functions

End Class
End Namespace
