Imports GallaTor.Objets.Core

Namespace Elevage.Objets.ControlePerfLait

    ''' <summary>
    ''' One milk-recording agent's activity over a year, month by month: the hours worked (Duree), their
    ''' running sum from January (Cumul), the balance against the hours due on the month's working days
    ''' (Solde) and its running sum (CumulSolde). A month that is not counted (to come, or the current
    ''' one when it is excluded) has no value. Index 0 holds the year: the total of the counted months.
    ''' </summary>
    Public Class BilanAnnuelActiviteCL
        Inherits SelectableObject

        ''' <summary>
        ''' Each of the four arrays has 13 slots: 0 for the year and 1 to 12 for the months. A month
        ''' the constructor does not reach stays Nothing, so its properties give Nothing rather than
        ''' zero.
        ''' </summary>
        Private ReadOnly Duree(12) As Decimal?
        Private ReadOnly Cumul(12) As Decimal?
        Private ReadOnly Solde(12) As Decimal?
        Private ReadOnly CumulSolde(12) As Decimal?

        ''' <summary>
        ''' Computes the bilan of months 1 to <paramref name="dernierMois"/> from the hours worked each month
        ''' (index 1 to 12) and the hours due each month (working days times the agent's daily hours).
        ''' </summary>
        Public Sub New(idControleur As Integer, nomControleurComplet As String, zoneLibelle As String,
                       heures As Decimal(), heuresDues As Decimal(), dernierMois As Integer)
            ' The whole bilan is fixed in this constructor: every property only reads what is
            ' stored here, and nothing changes it afterwards.
            Me.IdControleur = idControleur
            Me.NomControleurComplet = nomControleurComplet
            Me.ZoneLibelle = zoneLibelle
            ' Both totals start at zero. A bilan with no counted month (dernierMois 0) still has 0
            ' at index 0, while all twelve months are Nothing.
            Dim total As Decimal = 0D
            Dim totalSolde As Decimal = 0D
            ' heures and heuresDues are read from index 1 to dernierMois, so each needs at least
            ' dernierMois + 1 items, and dernierMois above 12 would go past the 13 slots and
            ' throw. Example: 150 hours worked in January and 140 in February, against 147 and 140
            ' due, give Duree 150 and 140, Cumul 150 and 290, Solde 3 and 0, and CumulSolde 3 and
            ' 3.
            For m As Integer = 1 To dernierMois
                total += heures(m)
                totalSolde += heures(m) - heuresDues(m)
                Duree(m) = heures(m)
                Cumul(m) = total
                ' A negative Solde means fewer hours worked than due; 130 worked against 147 due
                ' gives -17.
                Solde(m) = heures(m) - heuresDues(m)
                CumulSolde(m) = totalSolde
            Next
            ' Index 0 of Duree and of Cumul take the same total, and index 0 of Solde and of
            ' CumulSolde the same balance. Annee_Duree therefore always equals Annee_Cumul, and
            ' Annee_Solde always equals Annee_CumulSolde; in the example above they are 290 and 3.
            Duree(0) = total
            Cumul(0) = total
            Solde(0) = totalSolde
            CumulSolde(0) = totalSolde
        End Sub

        Public ReadOnly Property IdControleur As Integer
        Public ReadOnly Property NomControleurComplet As String
        Public ReadOnly Property ZoneLibelle As String

        #Region "Duree"
        ''' <summary>
        ''' Nothing when January is outside the counted months, that is when dernierMois is below 1.
        ''' Every other month property of the four groups works the same way with its own index.
        ''' </summary>
        Public ReadOnly Property Janvier_Duree As Decimal?
            Get
                Return Duree(1)
            End Get
        End Property

        Public ReadOnly Property Fevrier_Duree As Decimal?
            Get
                Return Duree(2)
            End Get
        End Property

        Public ReadOnly Property Mars_Duree As Decimal?
            Get
                Return Duree(3)
            End Get
        End Property

        Public ReadOnly Property Avril_Duree As Decimal?
            Get
                Return Duree(4)
            End Get
        End Property

        ''' <summary>
        ''' May's hours, present once dernierMois reaches 5.
        ''' </summary>
        Public ReadOnly Property Mai_Duree As Decimal?
            Get
                Return Duree(5)
            End Get
        End Property

        Public ReadOnly Property Juin_Duree As Decimal?
            Get
                Return Duree(6)
            End Get
        End Property

        Public ReadOnly Property Juillet_Duree As Decimal?
            Get
                Return Duree(7)
            End Get
        End Property

        Public ReadOnly Property Aout_Duree As Decimal?
            Get
                Return Duree(8)
            End Get
        End Property

        Public ReadOnly Property Septembre_Duree As Decimal?
            Get
                Return Duree(9)
            End Get
        End Property

        Public ReadOnly Property Octobre_Duree As Decimal?
            Get
                Return Duree(10)
            End Get
        End Property

        Public ReadOnly Property Novembre_Duree As Decimal?
            Get
                Return Duree(11)
            End Get
        End Property

        ''' <summary>
        ''' December has a value only when all twelve months are counted, which means dernierMois is
        ''' 12.
        ''' </summary>
        Public ReadOnly Property Decembre_Duree As Decimal?
            Get
                Return Duree(12)
            End Get
        End Property

        ''' <summary>
        ''' The hours of the counted months added together. It is 0, not Nothing, when no month is
        ''' counted.
        ''' </summary>
        Public ReadOnly Property Annee_Duree As Decimal?
            Get
                Return Duree(0)
            End Get
        End Property
        #End Region

        #Region "Cumul"
        ''' <summary>
        ''' The running sum stops at January itself, so this equals Janvier_Duree whenever January
        ''' is counted.
        ''' </summary>
        Public ReadOnly Property Janvier_Cumul As Decimal?
            Get
                Return Cumul(1)
            End Get
        End Property

        Public ReadOnly Property Fevrier_Cumul As Decimal?
            Get
                Return Cumul(2)
            End Get
        End Property

        Public ReadOnly Property Mars_Cumul As Decimal?
            Get
                Return Cumul(3)
            End Get
        End Property

        Public ReadOnly Property Avril_Cumul As Decimal?
            Get
                Return Cumul(4)
            End Get
        End Property

        Public ReadOnly Property Mai_Cumul As Decimal?
            Get
                Return Cumul(5)
            End Get
        End Property

        Public ReadOnly Property Juin_Cumul As Decimal?
            Get
                Return Cumul(6)
            End Get
        End Property

        Public ReadOnly Property Juillet_Cumul As Decimal?
            Get
                Return Cumul(7)
            End Get
        End Property

        Public ReadOnly Property Aout_Cumul As Decimal?
            Get
                Return Cumul(8)
            End Get
        End Property

        Public ReadOnly Property Septembre_Cumul As Decimal?
            Get
                Return Cumul(9)
            End Get
        End Property

        Public ReadOnly Property Octobre_Cumul As Decimal?
            Get
                Return Cumul(10)
            End Get
        End Property

        Public ReadOnly Property Novembre_Cumul As Decimal?
            Get
                Return Cumul(11)
            End Get
        End Property

        ''' <summary>
        ''' The running sum at December, so it equals Annee_Cumul when all twelve months are
        ''' counted.
        ''' </summary>
        Public ReadOnly Property Decembre_Cumul As Decimal?
            Get
                Return Cumul(12)
            End Get
        End Property

        ''' <summary>
        ''' Set from the same total as Annee_Duree, whatever dernierMois is.
        ''' </summary>
        Public ReadOnly Property Annee_Cumul As Decimal?
            Get
                Return Cumul(0)
            End Get
        End Property
        #End Region

        #Region "Solde"
        ''' <summary>
        ''' Hours worked in January minus hours due in January; it is positive when more was worked
        ''' than due.
        ''' </summary>
        Public ReadOnly Property Janvier_Solde As Decimal?
            Get
                Return Solde(1)
            End Get
        End Property

        Public ReadOnly Property Fevrier_Solde As Decimal?
            Get
                Return Solde(2)
            End Get
        End Property

        Public ReadOnly Property Mars_Solde As Decimal?
            Get
                Return Solde(3)
            End Get
        End Property

        Public ReadOnly Property Avril_Solde As Decimal?
            Get
                Return Solde(4)
            End Get
        End Property

        Public ReadOnly Property Mai_Solde As Decimal?
            Get
                Return Solde(5)
            End Get
        End Property

        Public ReadOnly Property Juin_Solde As Decimal?
            Get
                Return Solde(6)
            End Get
        End Property

        Public ReadOnly Property Juillet_Solde As Decimal?
            Get
                Return Solde(7)
            End Get
        End Property

        Public ReadOnly Property Aout_Solde As Decimal?
            Get
                Return Solde(8)
            End Get
        End Property

        Public ReadOnly Property Septembre_Solde As Decimal?
            Get
                Return Solde(9)
            End Get
        End Property

        Public ReadOnly Property Octobre_Solde As Decimal?
            Get
                Return Solde(10)
            End Get
        End Property

        Public ReadOnly Property Novembre_Solde As Decimal?
            Get
                Return Solde(11)
            End Get
        End Property

        Public ReadOnly Property Decembre_Solde As Decimal?
            Get
                Return Solde(12)
            End Get
        End Property

        ''' <summary>
        ''' The balance of all counted months, the same value as Annee_CumulSolde.
        ''' </summary>
        Public ReadOnly Property Annee_Solde As Decimal?
            Get
                Return Solde(0)
            End Get
        End Property
        #End Region

        #Region "CumulSolde"
        ''' <summary>
        ''' Only the January balance, since the running sum starts there.
        ''' </summary>
        Public ReadOnly Property Janvier_CumulSolde As Decimal?
            Get
                Return CumulSolde(1)
            End Get
        End Property

        Public ReadOnly Property Fevrier_CumulSolde As Decimal?
            Get
                Return CumulSolde(2)
            End Get
        End Property

        Public ReadOnly Property Mars_CumulSolde As Decimal?
            Get
                Return CumulSolde(3)
            End Get
        End Property

        Public ReadOnly Property Avril_CumulSolde As Decimal?
            Get
                Return CumulSolde(4)
            End Get
        End Property

        Public ReadOnly Property Mai_CumulSolde As Decimal?
            Get
                Return CumulSolde(5)
            End Get
        End Property

        Public ReadOnly Property Juin_CumulSolde As Decimal?
            Get
                Return CumulSolde(6)
            End Get
        End Property

        Public ReadOnly Property Juillet_CumulSolde As Decimal?
            Get
                Return CumulSolde(7)
            End Get
        End Property

        Public ReadOnly Property Aout_CumulSolde As Decimal?
            Get
                Return CumulSolde(8)
            End Get
        End Property

        Public ReadOnly Property Septembre_CumulSolde As Decimal?
            Get
                Return CumulSolde(9)
            End Get
        End Property

        Public ReadOnly Property Octobre_CumulSolde As Decimal?
            Get
                Return CumulSolde(10)
            End Get
        End Property

        Public ReadOnly Property Novembre_CumulSolde As Decimal?
            Get
                Return CumulSolde(11)
            End Get
        End Property

        ''' <summary>
        ''' The balance from January through December. In the example above, a bilan stopping at
        ''' February leaves this Nothing while Annee_CumulSolde is 3.
        ''' </summary>
        Public ReadOnly Property Decembre_CumulSolde As Decimal?
            Get
                Return CumulSolde(12)
            End Get
        End Property

        ''' <summary>
        ''' Equal to the CumulSolde of the last counted month, or 0 when no month is counted.
        ''' </summary>
        Public ReadOnly Property Annee_CumulSolde As Decimal?
            Get
                Return CumulSolde(0)
            End Get
        End Property
        #End Region

    End Class

End Namespace
