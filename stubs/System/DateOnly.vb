' Stand-in for System.DateOnly, a .NET 6 type that net48 lacks: a calendar day without a time, with
' the members the program calls.
Imports System.Globalization

Namespace System

    ''' <summary>A calendar day (no time part).</summary>
    Public Structure DateOnly
        Implements IComparable(Of DateOnly), IEquatable(Of DateOnly), IFormattable

        Private ReadOnly _Date As Date

        Public Sub New(year As Integer, month As Integer, day As Integer)
            _Date = New Date(year, month, day)
        End Sub

        Public Shared Function FromDateTime(value As Date) As DateOnly
            Return New DateOnly(value.Year, value.Month, value.Day)
        End Function

        Public ReadOnly Property Year As Integer
            Get
                Return _Date.Year
            End Get
        End Property

        Public ReadOnly Property Month As Integer
            Get
                Return _Date.Month
            End Get
        End Property

        Public ReadOnly Property Day As Integer
            Get
                Return _Date.Day
            End Get
        End Property

        Public Function AddDays(value As Integer) As DateOnly
            Return FromDateTime(_Date.AddDays(value))
        End Function

        Public Function AddMonths(value As Integer) As DateOnly
            Return FromDateTime(_Date.AddMonths(value))
        End Function

        Public Function AddYears(value As Integer) As DateOnly
            Return FromDateTime(_Date.AddYears(value))
        End Function

        Public Function ToShortDateString() As String
            Return _Date.ToShortDateString()
        End Function

        Public Overrides Function ToString() As String
            Return ToShortDateString()
        End Function

        ''' <summary>Formats the day as a Date at midnight is formatted (a grid column's "d" format).</summary>
        Public Overloads Function ToString(format As String, provider As IFormatProvider) As String Implements IFormattable.ToString
            Return _Date.ToString(If(String.IsNullOrEmpty(format), "d", format), If(provider, CultureInfo.CurrentCulture))
        End Function

        Public Function CompareTo(other As DateOnly) As Integer Implements IComparable(Of DateOnly).CompareTo
            Return _Date.CompareTo(other._Date)
        End Function

        Public Overloads Function Equals(other As DateOnly) As Boolean Implements IEquatable(Of DateOnly).Equals
            Return _Date = other._Date
        End Function

        Public Overrides Function Equals(obj As Object) As Boolean
            Return TypeOf obj Is DateOnly AndAlso Equals(DirectCast(obj, DateOnly))
        End Function

        Public Overrides Function GetHashCode() As Integer
            Return _Date.GetHashCode()
        End Function

        Public Shared Operator =(a As DateOnly, b As DateOnly) As Boolean
            Return a._Date = b._Date
        End Operator

        Public Shared Operator <>(a As DateOnly, b As DateOnly) As Boolean
            Return a._Date <> b._Date
        End Operator

        Public Shared Operator <(a As DateOnly, b As DateOnly) As Boolean
            Return a._Date < b._Date
        End Operator

        Public Shared Operator >(a As DateOnly, b As DateOnly) As Boolean
            Return a._Date > b._Date
        End Operator

        Public Shared Operator <=(a As DateOnly, b As DateOnly) As Boolean
            Return a._Date <= b._Date
        End Operator

        Public Shared Operator >=(a As DateOnly, b As DateOnly) As Boolean
            Return a._Date >= b._Date
        End Operator

    End Structure

End Namespace
