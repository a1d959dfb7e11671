Imports GallaTor.Winforms.KryptonToolkit.Forms
Imports Lordaren.Facturation.Objets

Namespace Facturation.Winforms.KryptonToolkit.Forms.CompteTiers

    ''' <summary>
    ''' Creates the update forms of an invoice, an order or a cotisation, each loaded with its object.
    ''' The program registers its variant in the service provider; screens that open these forms take
    ''' it from there.
    ''' </summary>
    Public MustInherit Class BaseMajFormLoader

        Private ReadOnly _Services As IServiceProvider

        Protected Sub New(services As IServiceProvider)
            _Services = services
        End Sub

        ''' <summary>The invoice's form, loaded with <paramref name="fact"/>.</summary>
        Public Function NewMajFactureForm(fact As Facture) As IMajFactureForm
            Return InternalNewMajFacture(fact, _Services)
        End Function

        ''' <summary>The order's form, loaded with <paramref name="cde"/>.</summary>
        Public Function NewMajCommandeForm(cde As Commande) As IMajCommandeForm
            Return InternalNewMajCommandeForm(cde, _Services)
        End Function

        ''' <summary>The cotisation's form, loaded with <paramref name="cot"/>.</summary>
        Public Function NewMajCotisationForm(cot As Cotisation) As IMajCotisationForm
            Return InternalNewMajCotisationForm(cot, _Services)
        End Function

        Protected MustOverride Function InternalNewMajFacture(fact As Facture, services As IServiceProvider) As IMajFactureForm
        Protected MustOverride Function InternalNewMajCommandeForm(cde As Commande, services As IServiceProvider) As IMajCommandeForm
        Protected MustOverride Function InternalNewMajCotisationForm(cot As Cotisation, services As IServiceProvider) As IMajCotisationForm

    End Class

    ''' <summary>The update form of an invoice.</summary>
    Public Interface IMajFactureForm
        Inherits IBaseForm, IDisposable
        Sub Init(fact As Facture)
        Property LectureSeule As Boolean
    End Interface

    ''' <summary>The update form of an order.</summary>
    Public Interface IMajCommandeForm
        Inherits IBaseForm
        Sub Init(cde As Commande)
        Property LectureSeule As Boolean
    End Interface

    ''' <summary>The update form of a cotisation.</summary>
    Public Interface IMajCotisationForm
        Inherits IBaseForm
        Sub Init(cotis As Cotisation)
        Property LectureSeule As Boolean
        Event CotisationUpdated As EventHandler(Of CotisationUpdatedEventArgs)
    End Interface

End Namespace
