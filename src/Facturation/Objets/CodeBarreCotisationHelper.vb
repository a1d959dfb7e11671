Imports System.Globalization
Imports GallaTor.Extensions

Namespace Facturation.Objets

    ''' <summary>The layouts of a fee's barcode.</summary>
    Public Enum CodeBarreCotisationVersion
        ''' <summary>24 digits: the fee's number, its type and the amount to pay.</summary>
        Version1
        ''' <summary>36 digits: the fee's number, its type, the total, the optional articles' part and the total without them.</summary>
        Version2
    End Enum

    ''' <summary>What a fee's barcode holds, or why it could not be read (ErrorMessage).</summary>
    Public Class CodeBarreCotisationElements

        Public Property ErrorMessage As String
        Public Property CodeBarreVersion As CodeBarreCotisationVersion
        Public Property CodeTypeCotisation As Integer
        Public Property FactureNumeroOrdre As Integer
        ''' <summary>Version 1: the amount to pay; version 2: the total with the optional articles.</summary>
        Public Property Montant1 As Decimal
        ''' <summary>Version 2: the optional articles alone.</summary>
        Public Property Montant2 As Decimal
        ''' <summary>Version 2: the total without the optional articles.</summary>
        Public Property Montant3 As Decimal

        Public ReadOnly Property HasError As Boolean
            Get
                Return Not String.IsNullOrEmpty(ErrorMessage)
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Reads the barcode printed on a fee's bill. Digits only: 5 of the issuer (not read), 10 of the
    ''' fee's order number, 3 of its type, then amounts of 6 digits in cents: one (version 1, 24 digits,
    ''' e.g. 354310000000023698001500: fee 23, type 698, 15.00) or three (version 2, 36 digits).
    ''' </summary>
    Public NotInheritable Class CodeBarreCotisationHelper

        Private Sub New()
        End Sub

        Public Shared Function ParseSequenceCodeBarre(sequence As String) As CodeBarreCotisationElements
            Dim result As New CodeBarreCotisationElements
            Dim code As String = If(sequence, String.Empty).Trim()
            If Not code.All(Function(c) c >= "0"c AndAlso c <= "9"c) Then
                result.ErrorMessage = "Le code barre saisi ({0}) ne doit contenir que des chiffres.".ToFormatInvariant(code)
            ElseIf code.Length <> 24 AndAlso code.Length <> 36 Then
                result.ErrorMessage = "Le code barre saisi ({0}) doit compter 24 ou 36 chiffres, et non {1}.".ToFormatInvariant(code, code.Length)
            Else
                result.CodeBarreVersion = If(code.Length = 24, CodeBarreCotisationVersion.Version1, CodeBarreCotisationVersion.Version2)
                result.FactureNumeroOrdre = Integer.Parse(code.Substring(5, 10), CultureInfo.InvariantCulture)
                result.CodeTypeCotisation = Integer.Parse(code.Substring(15, 3), CultureInfo.InvariantCulture)
                result.Montant1 = Montant(code, 18)
                If result.CodeBarreVersion = CodeBarreCotisationVersion.Version2 Then
                    result.Montant2 = Montant(code, 24)
                    result.Montant3 = Montant(code, 30)
                End If
            End If
            Return result
        End Function

        Private Shared Function Montant(code As String, debut As Integer) As Decimal
            Return Decimal.Parse(code.Substring(debut, 6), CultureInfo.InvariantCulture) / 100D
        End Function

    End Class

End Namespace
