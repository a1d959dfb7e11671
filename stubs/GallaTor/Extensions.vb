' Stand-in for the GallaTor framework's extension methods (GallaTor.Extensions, the vendor's, not
' served by any registry).
Imports System.Runtime.CompilerServices

Namespace GallaTor.Extensions

    Public Module StringExtensions

        ''' <summary>The last <paramref name="length"/> characters of the string (all of it when shorter).</summary>
        <Extension>
        Public Function Right(s As String, length As Integer) As String
            Return Strings.Right(s, length)
        End Function

        ''' <summary>String.Format with the current culture.</summary>
        <Extension>
        Public Function ToFormat(format As String, ParamArray args As Object()) As String
            Return String.Format(Globalization.CultureInfo.CurrentCulture, format, args)
        End Function

        ''' <summary>String.Format with the invariant culture.</summary>
        <Extension>
        Public Function ToFormatInvariant(format As String, ParamArray args As Object()) As String
            Return String.Format(Globalization.CultureInfo.InvariantCulture, format, args)
        End Function


    End Module

    Public Module NumberExtensions

        ''' <summary>The value rounded to the nearest whole number (halves away from zero).</summary>
        <Extension>
        Public Function Arrondi(value As Decimal) As Integer
            Return CInt(Math.Round(value, MidpointRounding.AwayFromZero))
        End Function

        ''' <summary>The value rounded to <paramref name="decimales"/> decimals (halves away from zero).</summary>
        <Extension>
        Public Function Arrondi(value As Decimal, decimales As Integer) As Decimal
            Return Math.Round(value, decimales, MidpointRounding.AwayFromZero)
        End Function

        ''' <summary>The amount in the current culture's currency, with <paramref name="decimales"/> decimals.</summary>
        <Extension>
        Public Function ToCurrencyString(value As Decimal, decimales As Integer) As String
            Return value.ToString("C" & decimales)
        End Function

        ''' <summary>A year written with four digits ("2024").</summary>
        <Extension>
        Public Function Notation4Chiffres(annee As Integer) As String
            Return annee.ToString("0000")
        End Function

        ''' <summary>The first day of the year.</summary>
        <Extension>
        Public Function PremierJour(annee As Integer) As Date
            Return New Date(annee, 1, 1)
        End Function

        ''' <summary>The last day of the year.</summary>
        <Extension>
        Public Function DernierJour(annee As Integer) As Date
            Return New Date(annee, 12, 31)
        End Function

        ''' <summary>The number with its thousands separated ("1 234").</summary>
        <Extension>
        Public Function ToNumberString(value As Integer) As String
            Return value.ToString("N0")
        End Function

        ''' <summary>The number with its thousands separated and <paramref name="decimales"/> decimals ("1 234,5").</summary>
        <Extension>
        Public Function ToNumberString(value As Decimal, decimales As Integer) As String
            Return value.ToString("N" & decimales)
        End Function

        <Extension>
        Public Function ToNumberInvariantString(value As Integer) As String
            Return value.ToString(Globalization.CultureInfo.InvariantCulture)
        End Function

    End Module

    Public Module DateExtensions

        ''' <summary>The date written with the custom format <paramref name="format"/>, whatever the culture.</summary>
        <Extension>
        Public Function ToCustomString(d As Date, format As String) As String
            Return d.ToString(format, Globalization.CultureInfo.InvariantCulture)
        End Function

    End Module

End Namespace
