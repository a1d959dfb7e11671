' Supplies the concrete edit forms for invoices, orders and contributions to the base loader's
' three creation hooks. Each hook builds its form from the given service provider, binds the
' entity through Init, and returns the form typed as the matching form interface.
Option Strict On
Option Explicit On

Imports Lordaren.Facturation.Winforms.KryptonToolkit.Forms
Imports Lordaren.Facturation.Winforms.KryptonToolkit.Forms.Commandes
Imports Lordaren.Facturation.Winforms.KryptonToolkit.Forms.GestionCotisation

Namespace Facturation.Winforms.KryptonToolkit.Forms.CompteTiers
    Public NotInheritable Class ElevageMajFormLoader
        Inherits BaseMajFormLoader

        ''' <summary>
        ''' The provider goes to the base constructor unchanged, and this class declares no fields
        ''' of its own.
        ''' </summary>
        Public Sub New(services As IServiceProvider)
            MyBase.New(services)
        End Sub

        Protected Overrides Function InternalNewMajFacture(fact As Facturation.Objets.Facture, services As IServiceProvider) As IMajFactureForm
            Dim form As New MajFacture(services)
            ' Init runs before the return, so the caller receives a form already loaded with the
            ' invoice.
            form.Init(fact)
            Return form
        End Function

        Protected Overrides Function InternalNewMajCommandeForm(cde As Facturation.Objets.Commande, services As IServiceProvider) As IMajCommandeForm
            Dim form As New MajCommande(services)
            form.Init(cde)
            Return form
        End Function

        Protected Overrides Function InternalNewMajCotisationForm(cot As Facturation.Objets.Cotisation, services As IServiceProvider) As IMajCotisationForm
            Dim form As New MajCotisation(services)
            form.Init(cot)
            Return form
        End Function
    End Class
End Namespace
