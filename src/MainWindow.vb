Imports Lordaren.Apps.GestIpg
Imports Lordaren.Authentication.Entities
Imports Lordaren.Elevage.UIWorkers
Imports Lordaren.Elevage.Winforms.KryptonToolkit.Forms.ControleLaitier
Imports Lordaren.Elevage.Winforms.KryptonToolkit.Forms.Ipg
Imports Lordaren.Elevage.Winforms.KryptonToolkit.Forms.Statistiques
Imports Lordaren.Facturation.Winforms.KryptonToolkit.Forms.Compta
Imports Lordaren.Facturation.Winforms.KryptonToolkit.Forms.GestionCotisation
Imports Lordaren.Facturation.Winforms.KryptonToolkit.Forms.CompteTiers
Imports Lordaren.Facturation.Winforms.KryptonToolkit.Forms.Extractions
Imports Microsoft.Extensions.DependencyInjection

''' <summary>
''' The main window: one menu entry per top-level screen, grouped as the folders are. Each entry
''' creates its screen with the program's service provider and shows it.
''' </summary>
Public Class MainWindow
    Inherits Form

    ''' <summary>
    ''' Handed to every screen's factory on each click, so all screens share the singletons
    ''' registered in BuildServices.
    ''' </summary>
    Private ReadOnly _Services As IServiceProvider
    Private ReadOnly _Menu As New MenuStrip

    ''' <summary>
    ''' Builds the menu groups first, then adds the entries under them, then prunes the groups that
    ''' ended up with no entry; the pruning must come last because it only sees the entries already
    ''' added.
    ''' </summary>
    Public Sub New(services As IServiceProvider)
        _Services = services
        Text = "Lordaren"
        ' The whole screen, so that each screen centred on it is whole.
        StartPosition = FormStartPosition.Manual
        ' The primary screen's working area leaves out the taskbar, so the window has this size
        ' even when it is restored from maximized.
        Bounds = Screen.PrimaryScreen.WorkingArea
        WindowState = FormWindowState.Maximized
        ' Naming the strip as the form's main menu lets the keyboard reach it and lets child menus
        ' merge into it.
        MainMenuStrip = _Menu
        Controls.Add(_Menu)

        ' The order of these calls is the order of the menus; a group keeps its place even though
        ' its entries are added further down.
        Dim elevage As ToolStripMenuItem = Groupe(_Menu.Items, "Elevage")
        Dim ipg As ToolStripMenuItem = Groupe(elevage.DropDownItems, "IPG")
        Dim statistiques As ToolStripMenuItem = Groupe(elevage.DropDownItems, "Statistiques")
        Dim controleLaitier As ToolStripMenuItem = Groupe(elevage.DropDownItems, "Contrôle laitier")
        Dim facturation As ToolStripMenuItem = Groupe(_Menu.Items, "Facturation")
        Dim gestionCotisation As ToolStripMenuItem = Groupe(facturation.DropDownItems, "Gestion cotisation")
        Dim compteTiers As ToolStripMenuItem = Groupe(facturation.DropDownItems, "Compte tiers")
        Dim compta As ToolStripMenuItem = Groupe(facturation.DropDownItems, "Compta")
        Dim extractions As ToolStripMenuItem = Groupe(facturation.DropDownItems, "Extractions")

        ' Each Entree appends to its group, so a group lists its entries in call order: IPG shows
        ' ExportEco68, OpComVersVse, ConsultEqua, MapElevage, VerifCheptelsOctagri, then
        ' StockDocCirc, though they are not written together.
        Entree(ipg, "ExportEco68", "Extraction du fichier CSV ECO68", Function(s) New ExportEco68(s))
        Entree(ipg, "OpComVersVse", "Fichier VSE des opérateurs commerciaux", Function(s) New OpComVersVse(s))
        Entree(statistiques, "ExtractEffectifParCategorie", "Effectifs par catégorie", Function(s) New ExtractEffectifParCategorie(s))
        Entree(statistiques, "VisuStatsHorsDelai", "Mouvements hors délai", Function(s) New VisuStatsHorsDelai(s))
        Entree(statistiques, "ImportationCalculUbe", "Importation du calcul UBE de GEREMIE", Function(s) New ImportationCalculUbe(s))
        Entree(gestionCotisation, "GestionTypeCotis", "Paramétrage des types de cotisation", Function(s) New GestionTypeCotis(s))
        Entree(gestionCotisation, "ExtractCotisation", "Extraction des cotisations annuelles", Function(s) New ExtractCotisation(s))
        Entree(gestionCotisation, "VerifCotisationMvtBovin", "Vérification des cotisations sur mouvements bovins", Function(s) New VerifCotisationMvtBovin(s))
        Entree(gestionCotisation, "VerifCotisationEffBovin", "Vérification des cotisations sur effectif bovin", Function(s) New VerifCotisationEffBovin(s))
        Entree(compta, "GestBordereauxAtm", "Bordereaux de reversement A.T.M", Function(s) New GestBordereauxAtm(s))
        Entree(compta, "GestBordereauxTransDetteAtm", "Bordereaux de transfert de dette A.T.M", Function(s) New GestBordereauxTransDetteAtm(s))
        ' Both entries here open the same unpaid accounts screen, each in its own mode, through
        ' SuiviImpayes.
        Entree(compteTiers, "SuiviImpayeTiersCL", "Contrôle laitier", Function(s) SuiviImpayes(s, ModeSuiviImpayeTiers.ControleLaitier))
        Entree(compteTiers, "SuiviImpayeTiersIpg", "IPG / flag passeport", Function(s) SuiviImpayes(s, ModeSuiviImpayeTiers.IpgFlagPasseport))
        Entree(ipg, "ConsultEqua", "Consultation équarrissage", Function(s) New ConsultEqua(s))
        Entree(ipg, "MapElevage", "Localisation d'une exploitation", Function(s) New MapElevage(s))
        Entree(ipg, "VerifCheptelsOctagri", "Vérification des cheptels dans OCTAGRI", Function(s) New VerifCheptelsOctagri(s))
        Entree(controleLaitier, "SuiviActiviteCL", "Suivi des activités des agents", Function(s) New SuiviActiviteCL(s))
        Entree(extractions, "ExtrListBouclesBovElec", "Listes de boucles électroniques bovines", Function(s) New ExtrListBouclesBovElec(s))
        Entree(ipg, "StockDocCirc", "Stock de documents de circulation ovins/caprins", Function(s) New StockDocCirc(s))
        Entree(gestionCotisation, "CotisationBilan", "Bilan et extractions par type de cotisation", Function(s) New CotisationBilan(s))
        Entree(gestionCotisation, "CotisationBilanPeriode", "Bilan et extractions par bordereau", Function(s) New CotisationBilanPeriode(s))
        Entree(gestionCotisation, "CotisationPrintListe", "Impression des listes", Function(s) New CotisationPrintListe(s))
        ' CotisationPrintListe is also the plain entry above; this entry goes through ListeImpayes
        ' so that the same screen opens in its unpaid mode.
        Entree(gestionCotisation, "CotisationPrintListeImpayes", "Impression des listes des impayés", Function(s) ListeImpayes(s))
        Entree(gestionCotisation, "FactListeCompta", "Liste pour comptabilité", Function(s) New FactListeCompta(s))
        Entree(gestionCotisation, "GestBordereaux", "Gestion des bordereaux", Function(s) New GestBordereaux(s))
        Entree(gestionCotisation, "ValidePaiementBordereau", "Validation des cotisations pour bordereaux", Function(s) New ValidePaiementBordereau(s))
        Entree(gestionCotisation, "MiseFacturationCotisation", "Mise en facturation des cotisations", Function(s) New MiseFacturationCotisation(s))
        Entree(gestionCotisation, "RetraitCvoCotisation", "Retrait de la CVO des cotisations impayées", Function(s) New RetraitCvoCotisation(s))
        Entree(gestionCotisation, "ValideArticlesFacultatifs", "Validation des prestations facultatives", Function(s) New ValideArticlesFacultatifs(s))

        RetirerGroupesVides(_Menu.Items)
    End Sub

    ''' <summary>The program's services, built once at start.</summary>
    Public Shared Function BuildServices() As IServiceProvider
        ' A singleton's factory runs on its first request and its result is reused, so the user is
        ' loaded by the login name once per provider; the worker is transient and comes new on
        ' each request; BaseMajFormLoader requests get the ElevageMajFormLoader.
        Return New ServiceCollection() _
            .AddSingleton(Of GestIpgRuntimeSettings)(Function(p) New GestIpgRuntimeSettings(User.Load(Environment.UserName))) _
            .AddTransient(Of IBilanBoucBovinElecUIWorker, BilanBoucBovinElecUIWorker)() _
            .AddSingleton(Of BaseMajFormLoader)(Function(p) New ElevageMajFormLoader(p)) _
            .BuildServiceProvider()
    End Function

    ''' <summary>The unpaid accounts screen in <paramref name="mode"/>, with the program's form loader.</summary>
    Private Shared Function SuiviImpayes(s As IServiceProvider, mode As ModeSuiviImpayeTiers) As Form
        ' The loader resolved here is the singleton, so every unpaid accounts screen gets the same
        ' instance.
        Dim f As New SuiviImpayeTiers(s, s.GetService(Of BaseMajFormLoader)())
        ' The mode is set before the form goes back to Entree, so the screen is already set up
        ' when it is shown.
        f.Init(mode)
        Return f
    End Function

    ''' <summary>The fee lists' screen in its unpaid mode.</summary>
    Private Shared Function ListeImpayes(s As IServiceProvider) As Form
        ' Init(True) picks the unpaid mode before the screen is shown.
        Dim f As New CotisationPrintListe(s)
        f.Init(True)
        Return f
    End Function

    ''' <summary>
    ''' No Name is given here, and RetirerGroupesVides relies on that to tell a group from an entry.
    ''' </summary>
    Private Shared Function Groupe(items As ToolStripItemCollection, text As String) As ToolStripMenuItem
        Dim item As New ToolStripMenuItem(text)
        items.Add(item)
        Return item
    End Function

    ''' <summary>Removes the groups that hold no entry.</summary>
    Private Shared Sub RetirerGroupesVides(items As ToolStripItemCollection)
        ' The list is a copy, so items can be removed from the collection while the loop runs.
        For Each item As ToolStripMenuItem In items.OfType(Of ToolStripMenuItem)().ToList()
            ' Sub-groups are pruned first, so a group whose sub-groups were all removed has no
            ' drop-down items left and goes too in the same pass.
            If item.HasDropDownItems Then RetirerGroupesVides(item.DropDownItems)
            ' Entries carry a Name set by Entree, so an entry is never removed, even though it has
            ' no drop-down items.
            If Not item.HasDropDownItems AndAlso String.IsNullOrEmpty(item.Name) Then items.Remove(item)
        Next
    End Sub

    ''' <summary>
    ''' The Name set here marks the item as an entry for RetirerGroupesVides; create runs on each
    ''' click, so every click builds and shows a new screen.
    ''' </summary>
    Private Sub Entree(parent As ToolStripMenuItem, name As String, text As String, create As Func(Of IServiceProvider, Form))
        Dim item As New ToolStripMenuItem(text) With {.Name = name}
        ' A screen that refuses to open (its constructor throws) says why.
        AddHandler item.Click, Sub()
                                   Dim screen As Form
                                   Try
                                       screen = create(_Services)
                                   Catch ex As Exception
                                       ' The exception is shown to the user and nothing is opened;
                                       ' the menu stays usable.
                                       GallaTor.UI.Core.UserMessage.MessageException(ex)
                                       Return
                                   End Try
                                   ' A screen that doesn't choose its place is centred too: Mono's cascade of default places can push a tall one off the screen.
                                   If screen.StartPosition = FormStartPosition.WindowsDefaultLocation Then screen.StartPosition = FormStartPosition.CenterParent
                                   ' The main window is the owner, so the screen stays above it
                                   ' and is minimized and closed with it.
                                   screen.Show(Me)
                               End Sub
        parent.DropDownItems.Add(item)
    End Sub

End Class
