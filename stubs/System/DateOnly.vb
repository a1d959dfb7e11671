' Stand-in for System.DateOnly, a .NET 6 type that net48 lacks: a calendar day without a time, with
' the members the program calls.
Imports System.Globalization

Namespace System

    ''' <summary>A calendar day (no time part).</summary>
    <ComponentModel.TypeConverter(GetType(DateOnly.Convertisseur))>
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
            ' Formats the day as a midnight Date. So a format with a time part, such as "t", gives
            ' midnight's time here, whereas .NET's DateOnly throws a FormatException for it. A
            ' null or empty format falls back to "d", and a null provider falls back to the
            ' current culture.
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

        ''' <summary>Turns a Date into its day and back, for a date control bound to a day.</summary>
        Friend Class Convertisseur
            Inherits ComponentModel.TypeConverter

            Public Overrides Function CanConvertFrom(context As ComponentModel.ITypeDescriptorContext, sourceType As Type) As Boolean
                Return sourceType Is GetType(Date) OrElse MyBase.CanConvertFrom(context, sourceType)
            End Function

            Public Overrides Function ConvertFrom(context As ComponentModel.ITypeDescriptorContext, culture As CultureInfo, value As Object) As Object
                Return If(TypeOf value Is Date, FromDateTime(CDate(value)), MyBase.ConvertFrom(context, culture, value))
            End Function

            Public Overrides Function CanConvertTo(context As ComponentModel.ITypeDescriptorContext, destinationType As Type) As Boolean
                Return destinationType Is GetType(Date) OrElse MyBase.CanConvertTo(context, destinationType)
            End Function

            Public Overrides Function ConvertTo(context As ComponentModel.ITypeDescriptorContext, culture As CultureInfo, value As Object, destinationType As Type) As Object
                Return If(destinationType Is GetType(Date) AndAlso TypeOf value Is DateOnly, DirectCast(value, DateOnly)._Date, MyBase.ConvertTo(context, culture, value, destinationType))
            End Function
        End Class

    End Structure

End Namespace
