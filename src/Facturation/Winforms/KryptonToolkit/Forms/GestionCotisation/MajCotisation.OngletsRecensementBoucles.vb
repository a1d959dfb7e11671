' Covers two areas of the cotisation update form: the sheep and goat census sub-panel, and the
' ear-tag billing sub-panels. Each numeric census field has a Validated handler that writes its
' value into the Cotisation currently held by dBindCotisation, and skips the write when the value
' has not changed. The MajAffiche_ routines read _Cotisation and _Article. They make inputs
' editable only while the cotisation is not validated, and they title each panel with the previous
' campaign's first and last day. Each reload button passes a mode code to
' _Cotisation.ChargerBoucles and then resets the binding's current item, so the controls show the
' reloaded counts. Dispose detaches the form's two handlers from _Cotisation before releasing
' components.
Imports System.ComponentModel
Imports GallaTor.Extensions
Imports GallaTor.UI.Core
Imports GallaTor.Winforms.KryptonToolkit.Forms
Imports Lordaren.Elevage.Objets.Arsoe
Imports Lordaren.Facturation.Objets

Namespace Facturation.Winforms.KryptonToolkit.Forms.GestionCotisation
Partial Public NotInheritable Class MajCotisation
    Inherits BaseForm
    Implements CompteTiers.IMajCotisationForm

#Region "Structures"

    ''' <summary>
    '''   Structure regroupant les informations pour générer les items dans : Lignes de facturation, Boucles à facturer, isonométrie et recensement.
    ''' </summary>
    Private Structure ItemInfo
        ''' <summary>
        '''   Le code du mode de décompte.
        ''' </summary>
        Public CodeModeDecompte As String

        ''' <summary>
        '''   Le type de l'item.
        ''' </summary>
        Public Type As ListItemType

        ''' <summary>
        '''   La description de l'item.
        ''' </summary>
        Public Description As String

        ''' <summary>
        '''   Indique si on doit accéder au tarif.
        ''' </summary>
        Public AvecTarif As Boolean

        ''' <summary>
        '''   Indique si on doit désactiver le bouton "facturer".
        ''' </summary>
        Public DisableFacturer As Boolean

        ''' <summary>
        '''   Le type de panel.
        ''' </summary>
        Public TypePanel As PanelType

        ''' <summary>
        '''   Indique si l'article est un CVO.
        ''' </summary>
        Public EstCVO As Boolean
    End Structure

#End Region

#Region "Méthodes"

#Region "Sous Panel Recensement OC"

    ''' <summary>
    ''' Applies the given census to the cotisation and then tells the user the outcome. The
    ''' information box is shown in both cases: when rec is Nothing the message says no census was
    ''' found, otherwise it names the census year in four-digit notation.
    ''' </summary>
    Private Sub MajRecensementOvinsCaprins(rec As RecensementOC)
        Dim Message As String

        ' This call comes before the Nothing check, so AppliquerRecensementOC also receives
        ' Nothing when no census exists and decides for itself what that means for the cotisation.
        _Cotisation.AppliquerRecensementOC(rec)
        If rec Is Nothing Then
            Message = "Aucun recensement n'a été trouvé."
        Else
            ' ToFormatInvariant puts the year into the {0} placeholder without depending on the
            ' current culture.
            Message = "Cette prestation est désormais calculée sur la base recensement {0}.".ToFormatInvariant(rec.AnneeBdni.Notation4Chiffres)
        End If

        UserMessage.MessageInformation("Mise à jour effectuée.", Message)
    End Sub

    ''' <summary>
    ''' The ten Validated handlers in this region all follow the same pattern: read the Cotisation
    ''' currently held by the binding, compare it with the control's value, and assign only when the
    ''' two differ.
    ''' </summary>
    Private Sub txtNum_OvinsLaitReproducteurs_Validated(sender As Object, e As EventArgs) _
        Handles txtNum_OvinsLaitReproducteurs.Validated
        ' Current must hold a Cotisation. If it is Nothing, the cast yields Nothing and the
        ' property access on the next line throws.
        Dim c As Cotisation = CType(dBindCotisation.Current, Cotisation)

        ' The equality check stops a field that was merely tabbed through from calling the
        ' property setter again, along with any change notification that setter raises.
        If c.OvinsLaitReproducteurs = txtNum_OvinsLaitReproducteurs.Value Then Exit Sub

        c.OvinsLaitReproducteurs = txtNum_OvinsLaitReproducteurs.Value
    End Sub

    Private Sub txtNum_OvinsViandeReproducteurs_Validated(sender As Object, e As EventArgs) _
        Handles txtNum_OvinsViandeReproducteurs.Validated
        Dim c As Cotisation = CType(dBindCotisation.Current, Cotisation)

        If c.OvinsViandeReproducteurs = txtNum_OvinsViandeReproducteurs.Value Then Exit Sub

        c.OvinsViandeReproducteurs = txtNum_OvinsViandeReproducteurs.Value
    End Sub

    Private Sub txtNum_CaprinsLaitReproducteurs_Validated(sender As Object, e As EventArgs) _
        Handles txtNum_CaprinsLaitReproducteurs.Validated
        Dim c As Cotisation = CType(dBindCotisation.Current, Cotisation)

        If c.CaprinsLaitReproducteurs = txtNum_CaprinsLaitReproducteurs.Value Then Exit Sub

        c.CaprinsLaitReproducteurs = txtNum_CaprinsLaitReproducteurs.Value
    End Sub

    Private Sub txtNum_CaprinsViandeReproducteurs_Validated(sender As Object, e As EventArgs) _
        Handles txtNum_CaprinsViandeReproducteurs.Validated
        Dim c As Cotisation = CType(dBindCotisation.Current, Cotisation)

        If c.CaprinsViandeReproducteurs = txtNum_CaprinsViandeReproducteurs.Value Then Exit Sub

        c.CaprinsViandeReproducteurs = txtNum_CaprinsViandeReproducteurs.Value
    End Sub

    ''' <summary>
    ''' The "AnneePasse" control feeds the property named OvinsLaitNesAnneePassee; the control and
    ''' property names do not match one-to-one.
    ''' </summary>
    Private Sub txtNum_OvinsLaitAnneePasse_Validated(sender As Object, e As EventArgs) _
        Handles txtNum_OvinsLaitAnneePasse.Validated
        Dim c As Cotisation = CType(dBindCotisation.Current, Cotisation)

        If c.OvinsLaitNesAnneePassee = txtNum_OvinsLaitAnneePasse.Value Then Exit Sub

        c.OvinsLaitNesAnneePassee = txtNum_OvinsLaitAnneePasse.Value
    End Sub

    Private Sub txtNum_OvinsViandeAnneePasse_Validated(sender As Object, e As EventArgs) _
        Handles txtNum_OvinsViandeAnneePasse.Validated
        Dim c As Cotisation = CType(dBindCotisation.Current, Cotisation)

        If c.OvinsViandeNesAnneePassee = txtNum_OvinsViandeAnneePasse.Value Then Exit Sub

        c.OvinsViandeNesAnneePassee = txtNum_OvinsViandeAnneePasse.Value
    End Sub

    ''' <summary>
    ''' Writes the caprine dairy count of animals born last year, through CaprinsLaitNesAnneePassee.
    ''' </summary>
    Private Sub txtNum_CaprinsLaitAnneePasse_Validated(sender As Object, e As EventArgs) _
        Handles txtNum_CaprinsLaitAnneePasse.Validated
        Dim c As Cotisation = CType(dBindCotisation.Current, Cotisation)

        If c.CaprinsLaitNesAnneePassee = txtNum_CaprinsLaitAnneePasse.Value Then Exit Sub

        c.CaprinsLaitNesAnneePassee = txtNum_CaprinsLaitAnneePasse.Value
    End Sub

    Private Sub txtNum_CaprinsViandeAnneePasse_Validated(sender As Object, e As EventArgs) _
        Handles txtNum_CaprinsViandeAnneePasse.Validated
        Dim c As Cotisation = CType(dBindCotisation.Current, Cotisation)

        If c.CaprinsViandeNesAnneePassee = txtNum_CaprinsViandeAnneePasse.Value Then Exit Sub

        c.CaprinsViandeNesAnneePassee = txtNum_CaprinsViandeAnneePasse.Value
    End Sub

    ''' <summary>
    ''' The "Engraisse" control maps to OvinsEngraissesAnneePassee, the previous year's fattened
    ''' count.
    ''' </summary>
    Private Sub txtNum_OvinsEngraisse_Validated(sender As Object, e As EventArgs) _
        Handles txtNum_OvinsEngraisse.Validated
        Dim c As Cotisation = CType(dBindCotisation.Current, Cotisation)

        If c.OvinsEngraissesAnneePassee = txtNum_OvinsEngraisse.Value Then Exit Sub

        c.OvinsEngraissesAnneePassee = txtNum_OvinsEngraisse.Value
    End Sub

    ''' <summary>
    ''' Same mapping as the ovine handler above, applied to CaprinsEngraissesAnneePassee.
    ''' </summary>
    Private Sub txtNum_CaprinsEngraisse_Validated(sender As Object, e As EventArgs) _
        Handles txtNum_CaprinsEngraisse.Validated
        Dim c As Cotisation = CType(dBindCotisation.Current, Cotisation)

        If c.CaprinsEngraissesAnneePassee = txtNum_CaprinsEngraisse.Value Then Exit Sub

        c.CaprinsEngraissesAnneePassee = txtNum_CaprinsEngraisse.Value
    End Sub

#End Region

#Region "Sous Panel boucles N98/N10 ou boucles R2"

    ''' <summary>
    ''' Sets up the bovine birth ear-tag panel. The N10 total and the overall total are never
    ''' editable here. The HDX, FDX and N98 counts and the reload button are enabled only while
    ''' CotisationValidee is False, so a validated cotisation is shown read-only.
    ''' </summary>
    Private Sub MajAffiche_FacturationBouclesNaisBovin()
        ' Both the cotisation and the article must be loaded. Otherwise the panel keeps whatever
        ' state it had, even though this method does not read _Article itself.
        If _Cotisation Is Nothing OrElse _Article Is Nothing Then Exit Sub
        txtNbFactBouclesN10_BNAI.TextEnabled = False
        txtNbFactBouclesN10HDX_BNAI.TextEnabled = Not _Cotisation.CotisationValidee
        txtNbFactBouclesN10FDX_BNAI.TextEnabled = Not _Cotisation.CotisationValidee
        txtNbFactBouclesN98_BNAI.TextEnabled = Not _Cotisation.CotisationValidee
        txtNbFactBoucles_BNAI.TextEnabled = False
        btnReloadFacturationBouclesNaisBovin.Enabled = Not _Cotisation.CotisationValidee
        ' The period is taken from Campagne - 1. For campaign N, the title shows the first and
        ' last day of campaign N-1, the period whose ear tags are being billed.
        lblTitFacturationBouclesNaisBovin.Text = "Facturation boucles N98/N10 - {0} au {1}".ToFormatInvariant(
            (_Cotisation.Campagne - 1).PremierJour.ToShortDateString, (_Cotisation.Campagne - 1).DernierJour.ToShortDateString)
    End Sub

    Private Sub btnReloadFacturationBouclesNaisBovin_Click(sender As Object, e As EventArgs) _
        Handles btnReloadFacturationBouclesNaisBovin.Click
        ' A cotisation with no tiers number is ignored, so ChargerBoucles is only asked to load
        ' tags for an identified tiers.
        If _Cotisation Is Nothing OrElse _Cotisation.NumeroTiers Is Nothing Then Exit Sub
        _Cotisation.ChargerBoucles("BNAI")
        ' Resetting the current item makes the bound controls reread the counts that
        ' ChargerBoucles just loaded. Without it, the screen would keep showing the old values.
        dBindCotisation.ResetCurrentItem()
    End Sub


    ''' <summary>
    ''' N98-only panel: a single count plus the reload button, both locked once the cotisation is
    ''' validated.
    ''' </summary>
    Private Sub MajAffiche_FacturationBouclesN98()
        If _Cotisation Is Nothing OrElse _Article Is Nothing Then Exit Sub
        txtNbFactBouclesN98_BN98.TextEnabled = Not _Cotisation.CotisationValidee
        btnReloadFacturationBouclesN98.Enabled = Not _Cotisation.CotisationValidee
        lblTitFacturationBouclesN98.Text = "Facturation boucles N98 - {0} au {1}".ToFormatInvariant(
            (_Cotisation.Campagne - 1).PremierJour.ToShortDateString, (_Cotisation.Campagne - 1).DernierJour.ToShortDateString)
    End Sub

    Private Sub btnReloadFacturationBouclesN98_Click(sender As Object, e As EventArgs) _
        Handles btnReloadFacturationBouclesN98.Click
        If _Cotisation Is Nothing OrElse _Cotisation.NumeroTiers Is Nothing Then Exit Sub
        _Cotisation.ChargerBoucles("BN98")
        dBindCotisation.ResetCurrentItem()
    End Sub

    ''' <summary>
    ''' Chooses the N10 layout from the article's mode code. BN10 shows HDX and FDX and allows the
    ''' total to be edited. N10H shows only HDX, and N10F only FDX; in both of these the total is
    ''' read-only. Any other code leaves the controls unchanged.
    ''' </summary>
    Private Sub MajAffiche_FacturationBouclesN10()
        If _Cotisation Is Nothing OrElse _Article Is Nothing Then Exit Sub
        Select Case _Article.CodeModeDecompte
            Case "BN10"
                txtNbFactBouclesN10HDX_BN10.Visible = True
                txtNbFactBouclesN10HDX_BN10.TextEnabled = Not _Cotisation.CotisationValidee
                txtNbFactBouclesN10FDX_BN10.Visible = True
                txtNbFactBouclesN10FDX_BN10.TextEnabled = Not _Cotisation.CotisationValidee
                txtNbFactBouclesN10_BN10.TextEnabled = Not _Cotisation.CotisationValidee
                btnReloadFacturationN10.Enabled = Not _Cotisation.CotisationValidee
                ' Unlike the bovine birth panel, here the N10 total stays editable under BN10, as
                ' long as the cotisation is not validated.
                lblTitFacturationBoucleN10.Text = "Facturation boucles N10 - {0} au {1}".ToFormatInvariant(
                    (_Cotisation.Campagne - 1).PremierJour.ToShortDateString, (_Cotisation.Campagne - 1).DernierJour.ToShortDateString)
            Case "N10H"
                txtNbFactBouclesN10HDX_BN10.Visible = True
                txtNbFactBouclesN10HDX_BN10.TextEnabled = Not _Cotisation.CotisationValidee
                ' Hiding FDX under N10H means only the HDX count can be entered for this article.
                txtNbFactBouclesN10FDX_BN10.Visible = False
                txtNbFactBouclesN10_BN10.TextEnabled = False
                btnReloadFacturationN10.Enabled = Not _Cotisation.CotisationValidee
                lblTitFacturationBoucleN10.Text = "Facturation boucles N10 HDX - {0} au {1}".ToFormatInvariant(
                    (_Cotisation.Campagne - 1).PremierJour.ToShortDateString, (_Cotisation.Campagne - 1).DernierJour.ToShortDateString)
            Case "N10F"
                txtNbFactBouclesN10HDX_BN10.Visible = False
                txtNbFactBouclesN10FDX_BN10.Visible = True
                txtNbFactBouclesN10FDX_BN10.TextEnabled = Not _Cotisation.CotisationValidee
                txtNbFactBouclesN10_BN10.TextEnabled = False
                btnReloadFacturationN10.Enabled = Not _Cotisation.CotisationValidee
                lblTitFacturationBoucleN10.Text = "Facturation boucles N10 FDX - {0} au {1}".ToFormatInvariant(
                    (_Cotisation.Campagne - 1).PremierJour.ToShortDateString, (_Cotisation.Campagne - 1).DernierJour.ToShortDateString)
        End Select
    End Sub

    Private Sub btnReloadFacturationN10_Click(sender As Object, e As EventArgs) _
        Handles btnReloadFacturationN10.Click
        If _Cotisation Is Nothing OrElse _Cotisation.NumeroTiers Is Nothing Then Exit Sub
        ' The reload always requests "BN10", including when the article's mode is N10H or N10F.
        ' Those variants differ only in what the panel displays.
        _Cotisation.ChargerBoucles("BN10")
        dBindCotisation.ResetCurrentItem()
    End Sub

    ''' <summary>
    ''' R2 panel that combines conventional and electronic tags. The electronic subtotal and the
    ''' overall total are always read-only. HDX, FDX and conventional counts are editable until
    ''' validation.
    ''' </summary>
    Private Sub MajAffiche_FacturationBouclesR2()
        If _Cotisation Is Nothing OrElse _Article Is Nothing Then Exit Sub
        txtNbFactBouclesR2Elec_BREB.TextEnabled = False
        txtNbFactBouclesR2HDX_BREB.TextEnabled = Not _Cotisation.CotisationValidee
        txtNbFactBouclesR2FDX_BREB.TextEnabled = Not _Cotisation.CotisationValidee
        txtNbFactBouclesR2Conv_BREB.TextEnabled = Not _Cotisation.CotisationValidee
        txtNbFactBouclesR2_BREB.TextEnabled = False
        btnReloadFacturationR2.Enabled = Not _Cotisation.CotisationValidee
        lblTitFacturationBouclesR2.Text = "Facturation boucles R2 (Conv. + Elec.) - {0} au {1}".ToFormatInvariant(
            (_Cotisation.Campagne - 1).PremierJour.ToShortDateString, (_Cotisation.Campagne - 1).DernierJour.ToShortDateString)
    End Sub

    Private Sub btnReloadFacturationR2_Click(sender As Object, e As EventArgs) _
        Handles btnReloadFacturationR2.Click
        If _Cotisation Is Nothing OrElse _Cotisation.NumeroTiers Is Nothing Then Exit Sub
        ' "BREB" loads the combined R2 data that feeds all five fields of this panel.
        _Cotisation.ChargerBoucles("BREB")
        dBindCotisation.ResetCurrentItem()
    End Sub

    ''' <summary>
    ''' Conventional R2 panel: one count and the reload button, both locked once the cotisation is
    ''' validated.
    ''' </summary>
    Private Sub MajAffiche_FacturationBouclesR2Conv()
        If _Cotisation Is Nothing OrElse _Article Is Nothing Then Exit Sub
        txtNbFactBouclesR2Conv_BR2C.TextEnabled = Not _Cotisation.CotisationValidee
        btnReloadFacturationR2Conv.Enabled = Not _Cotisation.CotisationValidee
        lblTitFacturationBouclesR2Conv.Text = "Facturation boucles R2 conv. - {0} au {1}".ToFormatInvariant(
            (_Cotisation.Campagne - 1).PremierJour.ToShortDateString, (_Cotisation.Campagne - 1).DernierJour.ToShortDateString)
    End Sub

    Private Sub btnReloadFacturationR2Conv_Click(sender As Object, e As EventArgs) _
        Handles btnReloadFacturationR2Conv.Click
        If _Cotisation Is Nothing OrElse _Cotisation.NumeroTiers Is Nothing Then Exit Sub
        _Cotisation.ChargerBoucles("BR2C")
        dBindCotisation.ResetCurrentItem()
    End Sub

    ''' <summary>
    ''' Same structure as the N10 layout. BR2E shows HDX and FDX with an editable electronic total.
    ''' R2EH keeps only HDX and R2EF keeps only FDX, and in both the electronic total is read-only.
    ''' Other codes change nothing.
    ''' </summary>
    Private Sub MajAffiche_FacturationBouclesR2Elec()
        If _Cotisation Is Nothing OrElse _Article Is Nothing Then Exit Sub
        Select Case _Article.CodeModeDecompte
            Case "BR2E"
                txtNbFactBouclesR2HDX_BR2E.Visible = True
                txtNbFactBouclesR2HDX_BR2E.TextEnabled = Not _Cotisation.CotisationValidee
                txtNbFactBouclesR2FDX_BR2E.Visible = True
                txtNbFactBouclesR2FDX_BR2E.TextEnabled = Not _Cotisation.CotisationValidee
                txtNbFactBouclesR2Elec_BR2E.TextEnabled = Not _Cotisation.CotisationValidee
                btnReloadFacturationR2Elec.Enabled = Not _Cotisation.CotisationValidee
                lblTitFacturationBouclesR2Elec.Text = "Facturation boucles R2 Elec. - {0} au {1}".ToFormatInvariant(
                    (_Cotisation.Campagne - 1).PremierJour.ToShortDateString, (_Cotisation.Campagne - 1).DernierJour.ToShortDateString)
            Case "R2EH"
                txtNbFactBouclesR2HDX_BR2E.Visible = True
                txtNbFactBouclesR2HDX_BR2E.TextEnabled = Not _Cotisation.CotisationValidee
                txtNbFactBouclesR2FDX_BR2E.Visible = False
                ' With only one chip type shown, the electronic total cannot be typed in directly.
                txtNbFactBouclesR2Elec_BR2E.TextEnabled = False
                btnReloadFacturationR2Elec.Enabled = Not _Cotisation.CotisationValidee
                lblTitFacturationBouclesR2Elec.Text = "Facturation boucles R2 HDX - {0} au {1}".ToFormatInvariant(
                    (_Cotisation.Campagne - 1).PremierJour.ToShortDateString, (_Cotisation.Campagne - 1).DernierJour.ToShortDateString)
            Case "R2EF"
                txtNbFactBouclesR2HDX_BR2E.Visible = False
                txtNbFactBouclesR2FDX_BR2E.Visible = True
                txtNbFactBouclesR2FDX_BR2E.TextEnabled = Not _Cotisation.CotisationValidee
                txtNbFactBouclesR2Elec_BR2E.TextEnabled = False
                btnReloadFacturationR2Elec.Enabled = Not _Cotisation.CotisationValidee
                lblTitFacturationBouclesR2Elec.Text = "Facturation boucles R2 FDX - {0} au {1}".ToFormatInvariant(
                    (_Cotisation.Campagne - 1).PremierJour.ToShortDateString, (_Cotisation.Campagne - 1).DernierJour.ToShortDateString)
        End Select
    End Sub

    Private Sub btnReloadFacturationR2Elec_Click(sender As Object, e As EventArgs) _
        Handles btnReloadFacturationR2Elec.Click
        If _Cotisation Is Nothing OrElse _Cotisation.NumeroTiers Is Nothing Then Exit Sub
        ' The mode code is fixed to "BR2E" whichever of the three R2 electronic variants the
        ' article uses.
        _Cotisation.ChargerBoucles("BR2E")
        dBindCotisation.ResetCurrentItem()
    End Sub

#End Region

    ''' <summary>
    '''   Libère les ressources utilisées par <see cref="MajCotisation" />.
    ''' </summary>
    ''' <param name="disposing">
    '''   <see langword="True" /> - libère les ressources managés et non managés.<br />
    '''   <see langword="False" /> - libère seulement les ressources non managés.
    ''' </param>
    Protected Overrides Sub Dispose(disposing As Boolean)
        ' Si déjà disposé.
        If _Disposed Then
            ' Quitte.
            Exit Sub
        End If

        ' Handlers are detached only on an explicit dispose. Otherwise _Cotisation would keep a
        ' reference to this form and keep calling its handlers after it was disposed.
        If disposing Then
            If Me._Cotisation IsNot Nothing Then
                RemoveHandler Me._Cotisation.DataStateChanged, AddressOf _Cotisation_DataStateChanged
                RemoveHandler Me._Cotisation.PropertyChanged, AddressOf _Cotisation_PropertyChanged
            End If

            ' The null-conditional call covers the case where the components container was never
            ' created.
            components?.Dispose()
        End If

        ' The flag is set before the base call, so any later call to Dispose stops at the guard
        ' above and does not detach handlers or release components a second time.
        _Disposed = True
        MyBase.Dispose(disposing)
    End Sub

#End Region

End Class
End Namespace
