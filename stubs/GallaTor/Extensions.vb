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

    End Module

End Namespace
