Imports System.Globalization
Imports System.Runtime.CompilerServices

''' <summary>
''' First and last days of a date's week (per the current culture's first day) and month.
''' </summary>
Public Module DateExtensions

    <Extension()>
    Public Function GetBeginningOfWeek(ByVal value As Date) As Date
        Dim offset As Integer = (7 + value.DayOfWeek - CultureInfo.CurrentCulture.DateTimeFormat.FirstDayOfWeek) Mod 7
        Return value.Date.AddDays(-offset)
    End Function

    <Extension()>
    Public Function GetEndOfWeek(ByVal value As Date) As Date
        Return value.GetBeginningOfWeek().AddDays(6)
    End Function

    <Extension()>
    Public Function GetBeginningOfMonth(ByVal value As Date) As Date
        Return New Date(value.Year, value.Month, 1)
    End Function

    <Extension()>
    Public Function GetEndOfMonth(ByVal value As Date) As Date
        Return value.GetBeginningOfMonth().AddMonths(1).AddDays(-1)
    End Function

End Module
