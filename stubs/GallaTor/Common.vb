' Stand-in for the GallaTor framework's common helpers (GallaTor.Common, the vendor's, not served by
' any registry): opening a web page or a mail link in the system's handler.
Namespace GallaTor.Common

    Public NotInheritable Class Navigateur

        Private Sub New()
        End Sub

        ''' <summary>When set (by a test), the links are added to it instead of being opened.</summary>
        Public Shared Property Enregistrement As IList(Of String)

        ''' <summary>Opens <paramref name="url"/> with the system's handler; gives the process started (Nothing when none).</summary>
        Public Shared Function OpenUrl(url As String) As IDisposable
            If Enregistrement IsNot Nothing Then
                Enregistrement.Add(url)
                Return Nothing
            End If
            ' Mono on Linux no longer hands a URL to the desktop's handler itself: xdg-open is that handler.
            If Environment.OSVersion.Platform = PlatformID.Unix Then
                Return System.Diagnostics.Process.Start(New System.Diagnostics.ProcessStartInfo("xdg-open", """" & url & """") With {.UseShellExecute = False})
            End If
            Return System.Diagnostics.Process.Start(New System.Diagnostics.ProcessStartInfo(url) With {.UseShellExecute = True})
        End Function

    End Class

End Namespace
