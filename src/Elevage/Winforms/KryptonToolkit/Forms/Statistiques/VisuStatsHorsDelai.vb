' Lets the user search livestock movements for a given herd over a rolling one-year period, with a
' numeric delay and an entry or exit cause as filters, and shows the results in a bound list. On
' load it builds the period list and the filtered cause lists, then clears the results. The search
' handler replaces the shared _Mouvements collection and rebinds it. OnCompteElements reads that
' collection's Count for the status bar, so _Mouvements is given a value by EffacerMouvements
' before any count is shown. The entry check box chooses which loader and which cause list a
' search uses.
Imports GallaTor.Extensions
Imports GallaTor.UI.Core


Namespace Elevage.Winforms.KryptonToolkit.Forms.Statistiques
Partial Public NotInheritable Class VisuStatsHorsDelai

    ''' <summary>
    ''' Shared by the search, clear and count code; EffacerMouvements resets it to an empty instance
    ''' rather than Nothing.
    ''' </summary>
    Private _Mouvements As Lordaren.Elevage.Objets.Arsoe.MvtCollection

    Public Sub New(services As IServiceProvider)
        MyBase.New(services)

        ' L'appel est requis par le Concepteur Windows Form.
        Me.InitializeComponent()

    End Sub

    Private Sub For_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        'Remplir les combos
        ' ------------------

        Dim CbPeriode As New PeriodeComboItemCollection
        ' Periods are year-long windows whose start moves forward by three months each pass, so
        ' the 2012-01-01 start is never added itself. For example, the first pass gives 2012-04-01
        ' to 2013-03-31, and the second gives 2012-07-01 to 2013-06-30.
        Dim lDtDeb As DateOnly = New DateOnly(2012, 1, 1)
        Dim lDtFin As DateOnly
        ' Default selection if no window ends before today; otherwise the loop overwrites it with
        ' the last window added.
        Dim lTupleCourante As Tuple(Of DateOnly, DateOnly) = New Tuple(Of DateOnly, DateOnly)(New DateOnly(2012, 1, 1), New DateOnly(2012, 12, 31))

        Do
            lDtDeb = lDtDeb.AddMonths(3)
            Dim lDtFix As DateOnly = lDtDeb.AddYears(1)
            lDtFin = lDtFix.AddDays(-1)

            ' The end is tested before adding, so only windows that have fully ended by today are
            ' listed.
            If lDtFin > GallaTor.TimeDateHelpers.DateOnlyHelper.Now Then Exit Do
            CbPeriode.Add(lDtDeb, lDtFin)

            lTupleCourante = New Tuple(Of DateOnly, DateOnly)(lDtDeb, lDtFin)
        Loop

        ' Preselects the most recent complete window kept by the loop.
        cmbPeriode.Initialize(CbPeriode, lTupleCourante)

        '
        ' Charger les causes d'entrées
        ' ----------------------------

        Dim lComboCauseEtr As CauseMvtComboItemCollection = New CauseMvtComboItemCollection
        Dim lComboCauseSor As CauseMvtComboItemCollection = New CauseMvtComboItemCollection

        ' Each list begins with a catch-all item, and its id is passed as the cause filter when it
        ' is selected.
        lComboCauseEtr.Add(String.Empty, "[Toutes entrées]")
        lComboCauseSor.Add(String.Empty, "[Toutes sorties]")

        ' Entrées
        '--------

        For Each lCause As Lordaren.Elevage.Objets.Arsoe.CauseEntree In Lordaren.Elevage.Objets.Arsoe.CauseEntreeCollection.Load

            ' Only entry causes with codes N, A or P are offered; all other codes are skipped.
            Select Case lCause.Code
                Case "N", "A", "P"
                    lComboCauseEtr.Add(lCause)

            End Select

        Next

        ' Sorties
        '--------

        For Each lCause As Lordaren.Elevage.Objets.Arsoe.CauseSortie In Lordaren.Elevage.Objets.Arsoe.CauseSortieCollection.Load

            ' Only exit causes with codes E, B, C, M or H are offered.
            Select Case lCause.Code
                Case "E", "B", "C", "M", "H"
                    lComboCauseSor.Add(lCause)

            End Select

        Next

        '
        ' Initialiser les combos
        ' ----------------------

        cmbTypeMvtEntrees.Initialize(lComboCauseEtr)
        cmbTypeMvtSorties.Initialize(lComboCauseSor)

        '
        'Initialiser les mouvements et leur affichage:
        ' --------------------------------------------

        EffacerMouvements()

        ' EffacerMouvements has already counted once, so this counts a second time.
        CompteElements()

    End Sub

    Private Sub Btn_Fermer_Click(sender As Object, e As EventArgs) Handles Btn_Fermer.Click
        Me.Close()
    End Sub

    Private Class CauseMvtComboItem
        Inherits ComboItem(Of String, String)

        Public Sub New(id As String, description As String)
            MyBase.New(id, description)
        End Sub

        ''' <summary>
        ''' The id is the cause code, the text reads "code - label", and the cause object is passed
        ''' as a third argument.
        ''' </summary>
        Public Sub New(c As Lordaren.Elevage.Objets.Arsoe.CauseEntree)
            MyBase.New(c.Code, "{0} - {1}".ToFormatInvariant(c.Code, c.Libelle), c)

        End Sub

        Public Sub New(c As Lordaren.Elevage.Objets.Arsoe.CauseSortie)
            MyBase.New(c.Code, "{0} - {1}".ToFormatInvariant(c.Code, c.Libelle), c)

        End Sub

    End Class

    Private Class CauseMvtComboItemCollection
        Inherits ComboItemCollection(Of String, String, CauseMvtComboItem)

        Public Sub New()
            MyBase.New(False)
        End Sub


        Public Overloads Sub Add(id As String, description As String)
            Me.Add(New CauseMvtComboItem(id, description))
        End Sub

        Public Overloads Sub Add(c As Lordaren.Elevage.Objets.Arsoe.CauseEntree)
            Me.Add(New CauseMvtComboItem(c))
        End Sub

        Public Overloads Sub Add(c As Lordaren.Elevage.Objets.Arsoe.CauseSortie)
            Me.Add(New CauseMvtComboItem(c))
        End Sub

    End Class

    Private Class PeriodeComboItem
        Inherits ComboItem(Of Tuple(Of DateOnly, DateOnly), String)

        Public Sub New(dt1 As DateOnly, dt2 As DateOnly)
            ' The id and the third argument are two separate tuples holding the same pair of
            ' dates.
            MyBase.New(New Tuple(Of DateOnly, DateOnly)(dt1, dt2), "{0} - {1}".ToFormatInvariant(dt1.ToShortDateString, dt2.ToShortDateString), New Tuple(Of DateOnly, DateOnly)(dt1, dt2))
        End Sub
    End Class

    Private Class PeriodeComboItemCollection
        Inherits ComboItemCollection(Of Tuple(Of DateOnly, DateOnly), String, PeriodeComboItem)

        Public Sub New()
            MyBase.New(False)
        End Sub

        Public Overloads Sub Add(dt1 As DateOnly, dt2 As DateOnly)
            MyBase.Add(New PeriodeComboItem(dt1, dt2))
        End Sub

    End Class

    '
    ' Recherche des mouvements en fonctions de critères
    ' -------------------------------------------------

    Private Enum ModeVisu
        NonDefini
        Entrees
        Sorties

    End Enum

    Private Sub Btn_Rechercher_Click(sender As Object, e As EventArgs) Handles Btn_Rechercher.Click
        Dim lCheptel As Lordaren.Elevage.Objets.Arsoe.Cheptel = ucCheptel.Tiers
        Dim lPeriode As Tuple(Of DateOnly, DateOnly) = cmbPeriode.SelectedModel
        ' The delay control's value is rounded to a whole number before being used as a filter.
        Dim lNumDelai As Integer = Me.txtNumDelai.Value.Arrondi
        Dim lTypeMvtEntree As CauseMvtComboItem = CType(cmbTypeMvtEntrees.SelectedItem, CauseMvtComboItem)
        Dim lTypeMvtSortie As CauseMvtComboItem = CType(cmbTypeMvtSorties.SelectedItem, CauseMvtComboItem)

        Dim lModeVisu As ModeVisu = ModeVisu.NonDefini
        ' Only ckEntrees is read, so any state where it is unchecked searches exits.
        If ckEntrees.Checked Then lModeVisu = ModeVisu.Entrees Else lModeVisu = ModeVisu.Sorties

        ' Stops before any loading if no herd is chosen.
        If lCheptel Is Nothing Then
            UserMessage.MessageCritical("Cheptel non indiqué !", "Pour effectuer la recherche, il faut indiquer le cheptel !")
            Exit Sub
        End If

        ' Both loaders get the same herd, dates and delay; only the cause combo matching the mode
        ' supplies the filter.
        _Mouvements = If(lModeVisu = ModeVisu.Entrees,
             Lordaren.Elevage.Objets.Arsoe.MvtCollection.LoadFromCheptelStatsEntrees(lCheptel, lPeriode.Item1, lPeriode.Item2, lNumDelai, lTypeMvtEntree.Model, AddressOf HandleBaseFormEvents),
         Lordaren.Elevage.Objets.Arsoe.MvtCollection.LoadFromCheptelStatsSorties(lCheptel, lPeriode.Item1, lPeriode.Item2, lNumDelai, lTypeMvtSortie.Model, AddressOf HandleBaseFormEvents))


        ' An empty or missing result goes through EffacerMouvements, which puts a fresh empty
        ' collection back in place so the count still works.
        If _Mouvements Is Nothing OrElse _Mouvements.Count = 0 Then
            EffacerMouvements()
            UserMessage.MessageInformation("Pas de mouvements trouvés !", "Aucun mouvement  n'a été trouvé pour cette recherche.")

        Else
            ' The position is reset before the data source is swapped, and ResetBindings(False)
            ' refreshes values without rereading the schema.
            dBindMvts.Position = 0
            dBindMvts.DataSource = _Mouvements
            Me.dBindMvts.ResetBindings(False)

        End If

        CompteElements()

    End Sub

    Private Sub btnEffacerMvt_Click(sender As Object, e As EventArgs) Handles btnEffacerMvt.Click
        Me.EffacerMouvements()

    End Sub

    ''' <summary>
    ''' Both check boxes share this handler, so either change re-evaluates which cause list is
    ''' enabled.
    ''' </summary>
    Private Sub ck_CheckedChanged(sender As Object, e As EventArgs) Handles ckSorties.CheckedChanged, ckEntrees.CheckedChanged
        MajAffiche()

    End Sub

    Protected Overrides Sub OnCompteElements(e As EventArgs)
        MyBase.OnCompteElements(e)

        StatusSetInfo(FormIcons.Information, "Nb mouvements : {0}", _Mouvements.Count)

    End Sub

    '
    ' Effacer la liste
    ' ----------------

    Private Sub MajAffiche()
        cmbPeriode.ListeEnabled = True
        txtNumDelai.TextEnabled = True

        ' Each cause list is usable only while its own check box is checked.
        cmbTypeMvtEntrees.ListeEnabled = ckEntrees.Checked
        cmbTypeMvtSorties.ListeEnabled = ckSorties.Checked

    End Sub


    Private Sub EffacerMouvements()
        _Mouvements = Lordaren.Elevage.Objets.Arsoe.MvtCollection.NewInstance
        ' Binding to the item type instead of a list keeps the grid's columns while it shows no
        ' rows.
        dBindMvts.DataSource = GetType(Lordaren.Elevage.Objets.Arsoe.Mvt)
        CompteElements()

        MajAffiche()

    End Sub

    '
    '  Messages de débug pour le statut pendant la recherche
    ' ------------------------------------------------------

    Protected Overrides Sub BeginExecQueryAction(e As GallaTor.Data.BeginExecQueryEventArgs)
        MyBase.BeginExecQueryAction(e)

        ' Status shown while the query runs.
        StatusSetInfo(FormIcons.Loupe, "Recherche des éléments ...")

    End Sub

    Protected Overrides Sub BeginLoadDataAction(e As GallaTor.Data.BeginLoadDataEventArgs)
        MyBase.BeginLoadDataAction(e)

        ' Status shown while results are being loaded.
        StatusSetInfo(FormIcons.Import, "Chargement des éléments ...")

    End Sub
End Class
End Namespace
