Imports GallaTor.Objets.Core
Imports Lordaren.Core.Data
Imports Microsoft.Data.SqlClient

Namespace Facturation.Objets

    ''' <summary>
    ''' What the billing of the fees asks of an invoice: the user ticks it, puts it into billing with
    ''' its billing date and payment deadline, or takes it out, and the dates are saved.
    ''' </summary>
    Partial Public Class Facture
        Inherits SelectableObject

        ''' <summary>The day the invoice was put into billing; Nothing while it is not.</summary>
        Public Property DateMiseFacturation As Date?
        ''' <summary>The day the invoice is to be paid by; Nothing while it is not put into billing.</summary>
        Public Property DateLimitePaiement As Date?

        Public ReadOnly Property IdentifiantTiers As String
            Get
                Return NumeroTiers
            End Get
        End Property

        Public ReadOnly Property Destinataire1 As String
            Get
                Return NomTiers
            End Get
        End Property

        Public ReadOnly Property Commune As String
            Get
                Return CommuneTiers
            End Get
        End Property

        Public ReadOnly Property LibelleTotalTtc As Decimal
            Get
                Return MontantTotal
            End Get
        End Property

        ''' <summary>
        ''' Puts the invoice into billing on <paramref name="dateMiseFacturation"/>, to be paid by
        ''' <paramref name="dateLimite"/>. A cancelled or fully paid invoice, or a deadline before the
        ''' billing date, is left as it is and False is given.
        ''' </summary>
        Public Function MettreFacturation(dateMiseFacturation As DateOnly, dateLimite As DateOnly, cvo As ParamCvo) As Boolean
            If Annule OrElse RestePayer <= 0D OrElse dateLimite < dateMiseFacturation Then Return False
            Me.DateMiseFacturation = New Date(dateMiseFacturation.Year, dateMiseFacturation.Month, dateMiseFacturation.Day)
            DateLimitePaiement = New Date(dateLimite.Year, dateLimite.Month, dateLimite.Day)
            Return True
        End Function

        ''' <summary>Takes the invoice out of billing; False when it is not in billing or some of it is paid.</summary>
        Public Function OterMiseFacturation() As Boolean
            If Not DateMiseFacturation.HasValue OrElse TotalPaye > 0D Then Return False
            DateMiseFacturation = Nothing
            DateLimitePaiement = Nothing
            Return True
        End Function

        ''' <summary>Writes the billing dates.</summary>
        Public Sub SaveToDatabase()
            Using w = NewLordarenDataWorker.NewInstance
                w.ExecuteNonQuery(CommandType.Text, "UPDATE Facture SET DateMiseFacturation = @Dt, DateLimitePaiement = @Limite WHERE IdFacture = @Id",
                                  New SqlParameter("@Dt", If(DateMiseFacturation, CObj(DBNull.Value))),
                                  New SqlParameter("@Limite", If(DateLimitePaiement, CObj(DBNull.Value))), New SqlParameter("@Id", IdFacture))
            End Using
        End Sub

    End Class

    ''' <summary>
    ''' The CVO settings that a billing pass shares between its invoices. The invoices of the fees
    ''' carry their CVO in their amounts, so putting them into billing reads none of them here.
    ''' </summary>
    Public NotInheritable Class ParamCvo

        Private Sub New()
        End Sub

        Public Shared Function NewInstance() As ParamCvo
            Return New ParamCvo
        End Function

    End Class

End Namespace
