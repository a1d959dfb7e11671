' Looks up the Equarissage establishments linked to a Cheptel and displays them. The user picks a
' Cheptel in CheptelSelect, and a successful search loads the EquarissageCommune for its
' NumeroCheptel as of today. Its EtablissementEquarissage is bound to dBindEquarrisseur. Every
' display and link handler then reads dBindEquarrisseur.Current. A new or failed search clears the
' form through ResetData.
Imports Lordaren.Elevage.Objets
Imports Lordaren.Elevage.Objets.Belterex
Imports Lordaren.Elevage.Objets.References
Imports GallaTor.Common
Imports GallaTor.Winforms.KryptonToolkit.Forms
Imports System.Windows.Forms


Namespace Elevage.Winforms.KryptonToolkit.Forms.Ipg
Public NotInheritable Class ConsultEqua
    Inherits BaseForm
    Public Sub New(services As IServiceProvider)
        MyBase.New(services)
        ' L'appel est requis par le concepteur.
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' The form opens empty, with focus on the search control.
    ''' </summary>
    Private Sub For_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ResetData()
    End Sub
    Private Sub Btn_Fermer_Click(sender As Object, e As EventArgs) Handles Btn_Fermer.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Resets first, so no stale establishment stays bound if the selected Cheptel is Nothing.
    ''' </summary>
    Private Sub LoadEquarrisseur()
        ResetData()
        Dim Civ As Lordaren.Elevage.Objets.Belterex.Cheptel = CheptelSelect.Tiers
        If Civ IsNot Nothing Then
            Dim EquarissageCommunes As EquarissageCommune = EquarissageCommune.Load(Civ.NumeroCheptel, Date.Now)
            dBindEquarrisseur.DataSource = EquarissageCommunes.EtablissementEquarissage
            ' Runs after the new DataSource is set because it reads the new Current item.
            MajAffiche()
        End If
    End Sub
    ''' <summary>
    ''' The two icons and the info panel follow the flags of the current bound item, and all are
    ''' hidden when nothing is current.
    ''' </summary>
    Private Sub MajAffiche()
        Dim equa As EquarissageEtablissement = CType(dBindEquarrisseur.Current, EquarissageEtablissement)
        If equa Is Nothing Then
            pic_Sifdda.Visible = False
            pic_Atemax.Visible = False
            panInfoEquarrisseur.Visible = False
        Else
            pic_Sifdda.Visible = equa.EstSifdda
            pic_Atemax.Visible = equa.EstAtemax
            panInfoEquarrisseur.Visible = True
        End If
    End Sub
    Private Sub ResetData()
        Me.CheptelSelect.ResetText()
        ' A BindingSource given a Type holds an empty list of that type, so bindings survive while
        ' Current becomes Nothing.
        dBindEquarrisseur.DataSource = GetType(EquarissageEtablissement)
        CheptelSelect.Focus()
        MajAffiche()
    End Sub
    ' ----------------------------------------------------------------------
    ' Evénements Générés
    ' ----------------------------------------------------------------------
    Private Sub CheptelSelect_NouvelleRecherche(sender As Object, e As EventArgs) Handles CheptelSelect.NouvelleRecherche
        ResetData()
    End Sub
    Private Sub CheptelSelect_RechercheNonTrouve(sender As Object, e As EventArgs) Handles CheptelSelect.RechercheNonTrouve
        ResetData()
    End Sub
    ''' <summary>
    ''' Only a found result loads data; the other search events clear the form.
    ''' </summary>
    Private Sub CheptelSelect_RechercheTrouve(sender As Object, e As EventArgs) Handles CheptelSelect.RechercheTrouve
        LoadEquarrisseur()
    End Sub

    Private Sub linkSiteWeb_LinkClicked(sender As Object, e As EventArgs) Handles linkSiteWeb.LinkClicked
        Dim EqaEtab As EquarissageEtablissement = CType(dBindEquarrisseur.Current, EquarissageEtablissement)
        If EqaEtab IsNot Nothing Then
            ' The Using block disposes whatever OpenUrl returns as soon as the link is opened.
            Using Navigateur.OpenUrl(EqaEtab.LienHttpSiteWeb)
            End Using
        End If
    End Sub

    Private Sub linkMailResponsable_LinkClicked(sender As Object, e As EventArgs) Handles linkMailResponsable.LinkClicked
        Dim EqaEtab As EquarissageEtablissement = CType(dBindEquarrisseur.Current, EquarissageEtablissement)
        ' Does nothing when no establishment is bound.
        If EqaEtab IsNot Nothing Then
            Using Navigateur.OpenUrl(EqaEtab.LienMailResponsable)
            End Using
        End If
    End Sub
End Class
End Namespace
