' Declares two private Integer enumerations nested in the partial MajCotisation form class, so
' only this class's own code can name them. ListItemType numbers 72 entries from 0 to 71, and
' PanelType numbers 31 entries from 0 to 30. Every value is written out explicitly and neither
' range has gaps. The two enums share several member names but not their numbers, so each is a
' separate numbering.
Imports System.Drawing
Imports GallaTor.Core.Extensions
Imports Lordaren.Legacy.Elevage.Core.VB.Domain
Imports Lordaren.Legacy.Elevage.Core.VB.Domain.AgrementElevageCore
Imports Lordaren.Legacy.Elevage.Core.VB.Domain.GestionCotisation
Imports Lordaren.Legacy.Core.VB.Domain.Core
Imports Lordaren.Legacy.Krypton.VB.Core
Imports Lordaren.Facturation.Winforms.KryptonToolkit.Forms.CompteTiers
Imports Lordaren.Facturation.Winforms.KryptonToolkit.Models
Imports GallaTor.Winforms.KryptonToolkit.Forms
Imports Microsoft.VisualBasic.CompilerServices
Imports Lordaren.Legacy.Facturation.Core.VB.Domain
Imports GallaTor.Windows.Winforms.Extensions

Namespace Facturation.Winforms.KryptonToolkit.Forms.GestionCotisation
Partial Public NotInheritable Class MajCotisation
    Inherits BaseForm
    Implements IMajCotisationForm

#Region "Enums"
    ''' <summary>
    ''' Each number is written out, so a member's value does not depend on where it sits in the
    ''' list. Giving a new member a number already in use would make two names compare equal.
    ''' AdresseTiers, at 0, is what an unassigned ListItemType variable holds.
    ''' </summary>
    Private Enum ListItemType As Integer
        AdresseTiers = 0
        Annulation = 1
        Editions = 2
        LB_NombreBovins = 3
        LB_NombreBovinsHCL = 4
        LB_NombreBovinsCL = 5
        LB_NombreBovinsGdsPartAsda = 6
        LB_NombreBovinsGdsPartGds = 7
        LB_NombreBovinsGdsPartFdsea = 8
        LB_NombreBovinsGdsPartCaisseSolidarite = 9
        LB_ForPartAsda = 10
        LB_ForPartGds = 11
        LB_ForPartFdsea = 12
        LB_ForPartCaisseSolidarite = 13
        LB_ForPartEde = 14
        LB_NombreBovinsRemiseNotifElec = 15
        RemiseExceptionnelle = 16
        RemboursementStockN98 = 17
        CvoBovins = 18
        CvoForfaitBovins = 19
        LB_ForIpg = 20
        ForfaitElevageOC = 21
        CvoForfaitOC = 22
        CvoOvins = 23
        CvoCaprins = 24
        SQ_NombreBovins = 25
        SQ_NombreBovinsRemiseNotifElec = 26
        ForfaitNotifElectronique = 27
        CotisationCPB = 28
        NaissancesCPB = 29
        SQ_ForIpg = 30
        SQ_ForPartAsda = 31
        SQ_ForPartGds = 32
        SQ_ForPartFdsea = 33
        SQ_ForPartCaisseSolidarite = 34
        DocCircOC = 35
        ForfaitElevageBovin = 36
        ForfaitElevageBovinGDS = 37
        ForfaitElevageVolaille = 38
        CvoVolaille = 39
        ''' <summary>
        ''' Value 40 follows 39 here rather than sitting beside the other LB_ entries at 6 to 9. The
        ''' list keeps its numeric sequence, not grouping by name, so a new member goes at the end
        ''' with the next free number.
        ''' </summary>
        LB_NombreBovinsGdsPartCaisseSolidarite2 = 40
        SQ_NombreBovinsGdsPartAsda = 41
        SQ_NombreBovinsGdsPartGds = 42
        SQ_NombreBovinsGdsPartFdsea = 43
        SQ_NombreBovinsGdsPartCaisseSolidarite = 44
        SQ_NombreBovinsGdsPartCaisseSolidarite2 = 45
        SQ_NombreBovinsGdsPartGdsAsdaRecherche = 46
        SQ_NombreBovinsGdsPartFMSE = 47
        SQ_NombreBovinsGdsPartCaisseCoupDur = 48
        ForfaitElevageOcGds = 49
        OC_PartGds = 50
        OC_PartFmse = 51
        CvoForfaitOC_2015 = 52
        SQ_NombreBovinsGdsPartAsdaVerte = 53
        SQ_NombreBovinsGdsPartAsdaJaune = 54
        SQ_NombreBovinsGdsPartAsdaVerteJaune = 55
        VolailleCaisseCoupDur = 56
        FactMouvements = 57
        FactBouclesNaisBovin = 58
        FactBouclesN98 = 59
        FactBouclesN10 = 60
        FactBouclesN10Hdx = 61
        FactBouclesN10Fdx = 62
        FactBouclesR2 = 63
        FactBouclesR2Conv = 64
        FactBouclesR2Elec = 65
        FactBouclesR2Hdx = 66
        FactBouclesR2Fdx = 67
        CieOvinsReproducteurs = 68
        CieOvinsEngraisses = 69
        CieCaprinsReproducteurs = 70
        CieCaprinsEngraisses = 71
    End Enum

    ''' <summary>
    ''' Same-named members differ from ListItemType: AdresseTiers is 4 here against 0 there, and
    ''' Annulation is 27 against 1. Converting one enum to the other by casting its integer
    ''' therefore picks the wrong member.
    ''' </summary>
    Private Enum PanelType As Integer
        ''' <summary>
        ''' NonDefini is 0, the value a PanelType field or variable holds before anything is
        ''' assigned to it.
        ''' </summary>
        NonDefini = 0
        LivreBovins = 1
        StatNotifs = 2
        Remise = 3
        AdresseTiers = 4
        RemboursementStockN98 = 5
        CvoBovins = 6
        CvoForfaitBovins = 7
        ForfaitElevageOC = 8
        CvoOvins = 9
        CvoCaprins = 10
        CvoForfaitOC = 11
        SuiviAPCA = 12
        ForfaitNotifElectronique = 13
        CotisationCPB = 14
        NaissancesCPB = 15
        Editions = 16
        DocCirOC = 17
        ForfaitElevageBovins = 18
        ForfaitElevageVolailles = 19
        CvoVolailles = 20
        FactBouclesNaisBovin = 21
        FactBouclesN98 = 22
        FactBouclesN10 = 23
        FactBouclesR2 = 24
        FactBouclesR2Conv = 25
        FactBouclesR2Elec = 26
        ''' <summary>
        ''' Annulation takes 27 after the boucles entries at 21 to 26, again keeping the sequence
        ''' unbroken.
        ''' </summary>
        Annulation = 27
        RecensementOC = 28
        CvoForfaitOC_2015 = 29
        CaisseCoupDurVolailles = 30
    End Enum

#End Region

End Class
End Namespace
