' Stand-in for the GallaTor framework's UI helpers (GallaTor.UI.Core, the vendor's, not served by any
' registry): UserMessage over MessageBox, and the icons a form shows in its status bar.
Namespace GallaTor.UI.Core

    Public Enum FormIcons
        None
        Information
        Processing
        Loupe
        Import
        Sablier
        Ouvrir
        Disquette
    End Enum

    ''' <summary>
    ''' Messages shown to the user. When <see cref="Enregistrement"/> is set (by a test), messages are
    ''' added to it as "title|text" instead of being shown.
    ''' </summary>
    Public NotInheritable Class UserMessage

        Private Sub New()
        End Sub

        Public Shared Property Enregistrement As IList(Of String)

        Private Shared Sub Show(title As String, format As String, args As Object(), icon As MessageBoxIcon)
            Dim text As String = If(args IsNot Nothing AndAlso args.Length > 0, String.Format(format, args), format)
            If Enregistrement IsNot Nothing Then
                Enregistrement.Add(title & "|" & text)
            Else
                MessageBox.Show(text, title, MessageBoxButtons.OK, icon)
            End If
        End Sub

        Public Shared Sub MessageCritical(title As String, format As String, ParamArray args As Object())
            Show(title, format, args, MessageBoxIcon.Error)
        End Sub

        Public Shared Sub MessageInformation(title As String, format As String, ParamArray args As Object())
            Show(title, format, args, MessageBoxIcon.Information)
        End Sub

    End Class

End Namespace
