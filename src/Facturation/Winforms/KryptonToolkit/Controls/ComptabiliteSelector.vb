Imports GallaTor.Winforms.KryptonToolkit.Controls
Imports Lordaren.Facturation.Objets

Namespace Facturation.Winforms.KryptonToolkit.Controls

    ''' <summary>Which accountings a ComptabiliteSelector lists.</summary>
    Public Enum ComptabiliteSelectorLoadMode
        ''' <summary>
        ''' Comptautise keeps only the accountings whose EstComptautise is True, NonComptautise
        ''' keeps only those whose EstComptautise is False, and ComptautiseAndNonComptautise keeps
        ''' every accounting LoadAll returns.
        ''' </summary>
        Comptautise
        NonComptautise
        ComptautiseAndNonComptautise
    End Enum

    ''' <summary>A caption and the list of accountings; Comptabilite is the one chosen (Nothing when none).</summary>
    Public Class ComptabiliteSelector
        Inherits LabeledControl

        ''' <summary>
        ''' This is the same combo that is passed to the base constructor, kept here so the
        ''' selection can be read and set.
        ''' </summary>
        Private ReadOnly _Combo As ComboBox

        Public Event ComptabiliteChanged As EventHandler

        Public Sub New()
            ' DropDownList means only a listed accounting can be chosen. Typed text never becomes
            ' the selection.
            Me.New(New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList})
        End Sub

        Private Sub New(combo As ComboBox)
            MyBase.New(combo)
            _Combo = combo
            LabelText = "Comptabilité"
            ' Raised on every selected index change, including one made by the Comptabilite setter
            ' from code. The sender is this selector, not the combo.
            AddHandler _Combo.SelectedIndexChanged, Sub(s, e) RaiseEvent ComptabiliteChanged(Me, EventArgs.Empty)
        End Sub

        ''' <summary>
        ''' Read only in OnHandleCreated. Set it before the control is shown, because changing it
        ''' later does not reload the list.
        ''' </summary>
        Public Property LoadMode As ComptabiliteSelectorLoadMode = ComptabiliteSelectorLoadMode.ComptautiseAndNonComptautise

        Public Property Comptabilite As Comptabilite
            Get
                Return TryCast(_Combo.SelectedItem, Comptabilite)
            End Get
            Set(value As Comptabilite)
                ' Items are matched on IdComptabilite rather than on the instance, so a separately
                ' loaded accounting with the same id selects the listed item. Nothing, an unknown
                ' id, or a set made before the list is filled leaves no item selected.
                _Combo.SelectedItem = _Combo.Items.OfType(Of Comptabilite).FirstOrDefault(Function(c) value IsNot Nothing AndAlso c.IdComptabilite = value.IdComptabilite)
            End Set
        End Property

        ''' <summary>Lists the accountings of the load mode, once the control is shown.</summary>
        Protected Overrides Sub OnHandleCreated(e As EventArgs)
            MyBase.OnHandleCreated(e)
            ' Skipped in the designer. Items.Count > 0 stops a second fill, with duplicates, when
            ' the handle is created again.
            If DesignMode OrElse _Combo.Items.Count > 0 Then Return
            For Each c As Comptabilite In Objets.Comptabilite.LoadAll()
                ' (LoadMode = Comptautise) is True in Comptautise mode and False in NonComptautise
                ' mode. An accounting is added only when its EstComptautise equals that value.
                If LoadMode = ComptabiliteSelectorLoadMode.ComptautiseAndNonComptautise OrElse
                   c.EstComptautise = (LoadMode = ComptabiliteSelectorLoadMode.Comptautise) Then _Combo.Items.Add(c)
            Next
        End Sub

    End Class

End Namespace
