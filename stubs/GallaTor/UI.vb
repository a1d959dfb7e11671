' Stand-in for the GallaTor framework's UI helpers (GallaTor.UI.Core, the vendor's, not served by any
' registry): UserMessage over MessageBox, and the icons a form shows in its status bar.
Namespace GallaTor.UI.Core

    Public Enum FormIcons
        None
        Information
        Processing
        Loupe
        Import
        Imprime
        Sablier
        Ouvrir
        Disquette
    End Enum

    ''' <summary>The buttons of a question; OuiNon is YesNo under its French name.</summary>
    Public Enum MessageQuestionType
        YesNo
        OuiNon = YesNo
        NoYes
        YesNoCancel
        Warning
        warningOKCancel
    End Enum

    ''' <summary>The answer to a question; Non is No under its French name.</summary>
    Public Enum UserMessageResponse
        None
        OK
        Cancel
        Yes
        No
        Non = No
    End Enum

    ''' <summary>
    ''' Messages shown to the user. When <see cref="Enregistrement"/> is set (by a test), messages are
    ''' added to it as "title|text" instead of being shown, and questions get <see cref="ReponseEnregistree"/>.
    ''' A "\n" written in a message's text is a line break.
    ''' </summary>
    Public NotInheritable Class UserMessage

        Private Sub New()
        End Sub

        Public Shared Property Enregistrement As IList(Of String)
        Public Shared Property ReponseEnregistree As UserMessageResponse = UserMessageResponse.Yes

        Private Shared Function Show(title As String, format As String, args As Object(), buttons As MessageBoxButtons,
                                     icon As MessageBoxIcon, Optional defaultButton As MessageBoxDefaultButton = MessageBoxDefaultButton.Button1) As DialogResult
            format = format?.Replace("\n", Environment.NewLine)
            Dim text As String = If(args IsNot Nothing AndAlso args.Length > 0, String.Format(format, args), format)
            If Enregistrement IsNot Nothing Then
                Enregistrement.Add(title & "|" & text)
                Return DialogResult.None
            End If
            Return MessageBox.Show(text, title, buttons, icon, defaultButton)
        End Function

        Public Shared Sub MessageCritical(title As String, format As String, ParamArray args As Object())
            Show(title, format, args, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Sub

        Public Shared Sub MessageInformation(title As String, format As String, ParamArray args As Object())
            Show(title, format, args, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Sub

        Public Shared Sub MessageWarning(title As String, format As String, ParamArray args As Object())
            Show(title, format, args, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Sub

        Public Shared Sub MessageException(ex As Exception)
            Show("Erreur", ex.Message, Nothing, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Sub

        Public Shared Function MessageQuestion(type As MessageQuestionType, title As String, format As String, ParamArray args As Object()) As UserMessageResponse
            Dim result As DialogResult
            Select Case type
                Case MessageQuestionType.NoYes
                    result = Show(title, format, args, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                Case MessageQuestionType.YesNoCancel
                    result = Show(title, format, args, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                Case MessageQuestionType.Warning
                    result = Show(title, format, args, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning)
                Case MessageQuestionType.warningOKCancel
                    result = Show(title, format, args, MessageBoxButtons.OKCancel, MessageBoxIcon.Warning)
                Case Else
                    result = Show(title, format, args, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            End Select
            If Enregistrement IsNot Nothing Then Return ReponseEnregistree
            Select Case result
                Case DialogResult.OK : Return UserMessageResponse.OK
                Case DialogResult.Cancel : Return UserMessageResponse.Cancel
                Case DialogResult.Yes : Return UserMessageResponse.Yes
                Case DialogResult.No : Return UserMessageResponse.No
                Case Else : Return UserMessageResponse.None
            End Select
        End Function

    End Class

End Namespace

Namespace GallaTor.Winforms.Core

    ''' <summary>Where a dialog opens; several names stand for the same place.</summary>
    Public Enum InitialFormPosition
        [Default]
        CenterParent
        CenterOwner = CenterParent
        CenterOnParent = CenterParent
        CenterParentForm = CenterParent
        CenteredOnOwnerForm = CenterParent
        CenteredToParent = CenterParent
        Magic = CenterParent
        ScreenCenter
        CentreEcran = ScreenCenter
    End Enum

End Namespace
