Imports GallaTor.Winforms.KryptonToolkit.Controls
Imports Lordaren.InterServices.Objets

Namespace Winforms.KryptonToolkit.Controls

    ''' <summary>Which organismes a selector lists.</summary>
    Public Enum CtlOrganismeLoadMode
        All
        LoadNone
        CouvrantCampagne
        Individus
        Chambres
        SaisieCotisation
        CompteOrCA
        WithFilter
        OrganismeAvecSousEnsemble
        Vendeurs
        NoKeyNoBlank
        CBDEtOGDS
        TousUtilisateur
    End Enum

    ''' <summary>How a selector shows its organismes.</summary>
    Public Enum CtlOrganismeDisplayMode
        IntituleComplet
        SelectionAndCreationOnDoubleClick
    End Enum

    ''' <summary>A caption and the list of the organismes (table Organisme); Organisme is the one chosen.</summary>
    Public Class OrganismeSelector
        Inherits LabeledControl
        Implements ISupportInitialize

        Private ReadOnly _Combo As ComboBox

        Public Event OrganismeChanged As EventHandler

        Public Sub New()
            Me.New(New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList})
        End Sub

        Private Sub New(combo As ComboBox)
            MyBase.New(combo)
            _Combo = combo
            Titre = "Organisme"
            AddHandler _Combo.SelectedIndexChanged, Sub(s, e) RaiseEvent OrganismeChanged(Me, EventArgs.Empty)
        End Sub

        Public Property LoadMode As CtlOrganismeLoadMode
        Public Property DisplayMode As CtlOrganismeDisplayMode

        ''' <summary>The organisme chosen, Nothing when none is.</summary>
        Public Property Organisme As Organisme
            Get
                Return TryCast(_Combo.SelectedItem, Organisme)
            End Get
            Set(value As Organisme)
                _Combo.SelectedIndex = _Combo.Items.Cast(Of Organisme)().ToList().FindIndex(Function(o) o.IdOrganisme = value?.IdOrganisme)
            End Set
        End Property

        ''' <summary>Lists the organismes once the designer has set the load mode; with LoadNone none is chosen at first.</summary>
        Public Shadows Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Shadows Sub EndInit() Implements ISupportInitialize.EndInit
            _Combo.Items.Clear()
            _Combo.Items.AddRange(OrganismeCollection.Load().ToArray())
            If LoadMode <> CtlOrganismeLoadMode.LoadNone AndAlso _Combo.Items.Count > 0 Then _Combo.SelectedIndex = 0
        End Sub

    End Class

End Namespace
