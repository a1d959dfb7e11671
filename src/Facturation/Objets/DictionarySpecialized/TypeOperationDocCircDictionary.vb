Namespace Facturation.Objets.DictionarySpecialized

    ''' <summary>The kinds of movement of the stock of movement-document sheets (references DOCOPE).</summary>
    Public NotInheritable Class TypeOperationDocCircDictionary
        Inherits RefFacturationDiversDictionary

        Private Sub New()
            MyBase.New("DOCOPE")
        End Sub

        Public Shared Function NewInstance() As TypeOperationDocCircDictionary
            Return New TypeOperationDocCircDictionary
        End Function
    End Class

End Namespace
