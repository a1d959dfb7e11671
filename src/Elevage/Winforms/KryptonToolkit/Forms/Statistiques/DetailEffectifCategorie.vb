' Shows the categories counted in one Effectif and the cattle attached to each. On load the form
' binds the Effectif, fills the filter combo and calls MajDecompte. Each change of the filter
' calls MajDecompte again, which points dBind_Categories at the matching category list and shows
' the total head count. The Effectif property must be set before the form loads.
Imports Lordaren.Elevage.Objets.Statistiques
Imports GallaTor.UI.Specialized
Imports GallaTor.UI.Core
Imports GallaTor.Extensions
Imports GallaTor.Winforms.KryptonToolkit.Controls
Imports GallaTor.Winforms.KryptonToolkit
Imports GallaTor.Winforms.KryptonToolkit.Forms

Namespace Elevage.Winforms.KryptonToolkit.Forms.Statistiques
Public Class DetailEffectifCategorie
    Inherits BaseForm

    Public Sub New(services As IServiceProvider)
        MyBase.New(services)
        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().

    End Sub


#Region "PARAMETRES"
    Private _Effectif As Effectif
    Public Property Effectif() As Effectif
        Get
            Return _Effectif
        End Get
        Set(value As Effectif)
            _Effectif = value
        End Set
    End Property
#End Region


    Private Sub For_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Loading without an Effectif set fails with this exception instead of showing an empty
        ' form.
        If Effectif Is Nothing Then Throw New ArgumentNullException(NameOf(Effectif))

        Me.BanniereTitre = "Visualisation détaillée des bovins du cheptel " & Effectif.Cheptel.FormattedNumeroTiers & " - " & Effectif.DateEffectif.ToShortDateString
        Me.BanniereTexte = "Cette fenêtre affiche les catégories comptabilisées et les bovins qui sont rattachés à chaque catégorie."

        Me.dBind_Effectif.DataSource = Effectif

        Me.dBind_Effectif.ResetBindings(False)

        Dim items As New IntegerComboItemCollection
        ' Value 1 is read by MajDecompte as the DecompteTout list.
        items.Add(1, "Tout les bovins", 1)
        '-- Le filtre pension uniquement est obligatoirement accessible au mode PENSION
        If Effectif.HasPension Then
            ' Value 2 selects DecomptePensionUniquement, so it is offered only when the Effectif
            ' has pensions.
            items.Add(2, "Uniquement les pensions", 2)
        End If
        Me.cmbFiltre.Initialize(items)

        '-- Décompte
        MajDecompte()

    End Sub

    Private Sub Btn_Fermer_Click(sender As Object, e As EventArgs) Handles Btn_Fermer.Click
        Me.Close()
    End Sub

    Private Sub cmbFiltre_ValueChanged(sender As Object, e As EventArgs) Handles cmbFiltre.ValueChanged
        MajDecompte()
    End Sub

    Private Sub MajDecompte()
        '-- Décompte
        Dim decompte As Int32 = 0
        ' With nothing selected, the full list is used, as for value 1.
        If Me.cmbFiltre.SelectedModel IsNot Nothing Then
            ' Any value other than 1 or 2 leaves DataMember unchanged and shows a count of 0.
            Select Case CType(Me.cmbFiltre.SelectedModel, Int32)
                Case 1
                    Me.dBind_Categories.DataMember = "DecompteTout"
                    For Each cat As EffectifDetailCategorie In Effectif.DecompteTout
                        ' For example, categories holding 12 and 30 bovines give a displayed total
                        ' of 42.
                        decompte += cat.NombreBovins
                    Next
                Case 2
                    Me.dBind_Categories.DataMember = "DecomptePensionUniquement"
                    For Each cat As EffectifDetailCategorie In Effectif.DecomptePensionUniquement
                        decompte += cat.NombreBovins
                    Next
            End Select
        Else
            Me.dBind_Categories.DataMember = "DecompteTout"
            For Each cat As EffectifDetailCategorie In Effectif.DecompteTout
                decompte += cat.NombreBovins
            Next
        End If
        Me.Txt_NbBov.Text = decompte.ToNumberString()
        ' Resetting after DataMember changes makes the controls bound to dBind_Categories read the
        ' newly chosen list.
        Me.dBind_Categories.ResetBindings(False)
    End Sub

End Class
End Namespace
