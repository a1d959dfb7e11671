Namespace Facturation.Objets.DictionarySpecialized

    ''' <summary>The species a fee is for (BO, OC, VO).</summary>
    Public NotInheritable Class CotisationEspeceDictionary
        Inherits RefFacturationDiversDictionary

        Private Sub New()
            MyBase.New("COTESP")
        End Sub

        Public Shared Function NewInstance() As CotisationEspeceDictionary
            Return New CotisationEspeceDictionary
        End Function
    End Class

    ''' <summary>How the quantity of a fee's article is counted.</summary>
    Public NotInheritable Class CotisationModeDecompteDictionary
        Inherits RefFacturationDiversDictionary

        Private Sub New()
            MyBase.New("COTDEC")
        End Sub

        Public Shared Function NewInstance() As CotisationModeDecompteDictionary
            Return New CotisationModeDecompteDictionary
        End Function
    End Class

    ''' <summary>The departments a fee type selects its breeders in.</summary>
    Public NotInheritable Class CotisationDeptSelectionDictionary
        Inherits RefFacturationDiversDictionary

        Private Sub New()
            MyBase.New("COTDEP")
        End Sub

        Public Shared Function NewInstance() As CotisationDeptSelectionDictionary
            Return New CotisationDeptSelectionDictionary
        End Function
    End Class

    ''' <summary>The sub-types of fee.</summary>
    Public NotInheritable Class CotisationSousTypeDictionary
        Inherits RefFacturationDiversDictionary

        Private Sub New()
            MyBase.New("COTSTY")
        End Sub

        Public Shared Function NewInstance() As CotisationSousTypeDictionary
            Return New CotisationSousTypeDictionary
        End Function
    End Class

    ''' <summary>How the breeders of a fee type are selected.</summary>
    Public NotInheritable Class CotisationModeSelectionDictionary
        Inherits RefFacturationDiversDictionary

        Private Sub New()
            MyBase.New("COTSEL")
        End Sub

        Public Shared Function NewInstance() As CotisationModeSelectionDictionary
            Return New CotisationModeSelectionDictionary
        End Function
    End Class

    ''' <summary>The kinds of poultry of the poultry hardship fund.</summary>
    Public NotInheritable Class EspeceAtmVolailleDictionary
        Inherits RefFacturationDiversDictionary

        Private Sub New()
            MyBase.New("ESPVOL")
        End Sub

        Public Shared Function NewInstance() As EspeceAtmVolailleDictionary
            Return New EspeceAtmVolailleDictionary
        End Function
    End Class

End Namespace
