Imports GallaTor.Objets.Core
Imports Lordaren.Facturation.Objets

Namespace Facturation.Winforms.KryptonToolkit.Controls

    ''' <summary>
    ''' Edits one poultry detail of a fee: its poultry type, placement period and birds. Saving a new
    ''' detail tells Creation, saving a loaded one MiseAJour, deleting it Suppression.
    ''' </summary>
    Public Class CtlFactureMajDetailCotisationVolaille
        Inherits UserControl

        ''' <summary>
        ''' Period, type and quantity are edited in plain WinForms controls. The buttons are handled
        ''' through WithEvents.
        ''' </summary>
        Private ReadOnly _Type As New TextBox With {.Name = "txtTypeVolaille", .Location = New Point(110, 2), .Width = 80}
        Private ReadOnly _Debut As New DateTimePicker With {.Name = "dtDebutPeriode", .Location = New Point(110, 28), .Width = 110, .Format = DateTimePickerFormat.Short}
        Private ReadOnly _Fin As New DateTimePicker With {.Name = "dtFinPeriode", .Location = New Point(230, 28), .Width = 110, .Format = DateTimePickerFormat.Short}
        ''' <summary>
        ''' The Minimum keeps its default of 0, so quantities range from 0 to 100000000.
        ''' </summary>
        Private ReadOnly _Quantite As New NumericUpDown With {.Name = "numQuantite", .Location = New Point(110, 54), .Width = 110, .Maximum = 100000000}
        Private WithEvents btnNouveau As New Button With {.Name = "btnNouveauDetail", .Text = "Nouveau", .Location = New Point(350, 2), .Width = 90}
        Private WithEvents btnEnregistrer As New Button With {.Name = "btnEnregistrerDetail", .Text = "Enregistrer", .Location = New Point(350, 28), .Width = 90}
        Private WithEvents btnSupprimer As New Button With {.Name = "btnSupprimerDetail", .Text = "Supprimer", .Location = New Point(350, 54), .Width = 90}
        ''' <summary>
        ''' Nothing means the fields describe a detail not yet created. Otherwise it is the instance
        ''' that saves update and deletions refer to.
        ''' </summary>
        Private _Detail As DetailCotisationVolaille
        Private _Disabled As Boolean

        Public Event DetailCotisationVolailleUpdated(sender As Object, e As DetailCotisationVolailleUpdatedEventArgs)

        Public Sub New()
            Controls.AddRange(New Control() {New Label With {.Text = "Type volaille", .Location = New Point(2, 5), .AutoSize = True}, _Type,
                                             New Label With {.Text = "Période", .Location = New Point(2, 31), .AutoSize = True}, _Debut, _Fin,
                                             New Label With {.Text = "Quantité", .Location = New Point(2, 57), .AutoSize = True}, _Quantite,
                                             btnNouveau, btnEnregistrer, btnSupprimer})
        End Sub

        ''' <summary>
        ''' CodeCotisation is given to a detail created on save. CampagneCotisation is the year
        ''' Reset uses for the default period.
        ''' </summary>
        Public Property CodeCotisation As Integer
        Public Property CampagneCotisation As Integer

        ''' <summary>Nothing can be changed (a validated fee).</summary>
        Public Property Disabled As Boolean
            Get
                Return _Disabled
            End Get
            Set(value As Boolean)
                _Disabled = value
                ' Every child control follows, including the labels and the three buttons.
                For Each c As Control In Controls
                    c.Enabled = Not value
                Next
            End Set
        End Property

        ''' <summary>Empties the fields for a new detail over the campaign.</summary>
        Public Sub Reset()
            _Detail = Nothing
            _Type.Text = String.Empty
            ' For a campaign N the period becomes 1 January N to 31 December N. At 0 or below the
            ' dates keep their previous values.
            If CampagneCotisation > 0 Then
                _Debut.Value = New Date(CampagneCotisation, 1, 1)
                _Fin.Value = New Date(CampagneCotisation, 12, 31)
            End If
            _Quantite.Value = 0
            ' A detail not yet saved can't be deleted.
            btnSupprimer.Enabled = False
        End Sub

        Public Sub LoadDetailCotisationVolaille(detail As DetailCotisationVolaille)
            _Detail = detail
            _Type.Text = detail.CodeTypeVolaille
            _Debut.Value = detail.DateDebutPeriode
            _Fin.Value = detail.DateFinPeriode
            ' NumericUpDown.Value throws ArgumentOutOfRangeException for a quantity outside 0 to
            ' 100000000.
            _Quantite.Value = detail.Quantite
            ' Delete follows Disabled, so a validated fee's detail can be shown but not deleted.
            btnSupprimer.Enabled = Not Disabled
        End Sub

        Private Sub btnNouveau_Click(sender As Object, e As EventArgs) Handles btnNouveau.Click
            Reset()
        End Sub

        Private Sub btnEnregistrer_Click(sender As Object, e As EventArgs) Handles btnEnregistrer.Click
            ' The action is chosen before a new detail is created, because the next line fills
            ' _Detail.
            Dim action As ActionRealiseSurObjet = If(_Detail Is Nothing, ActionRealiseSurObjet.Creation, ActionRealiseSurObjet.MiseAJour)
            ' Nothing is stored here. The new detail, with this CodeCotisation, and its action go
            ' to the DetailCotisationVolailleUpdated handler.
            If _Detail Is Nothing Then _Detail = New DetailCotisationVolaille With {.CodeCotisation = CodeCotisation}
            _Detail.CodeTypeVolaille = _Type.Text.Trim()
            _Detail.DateDebutPeriode = _Debut.Value.Date
            _Detail.DateFinPeriode = _Fin.Value.Date
            _Detail.Quantite = _Quantite.Value
            RaiseEvent DetailCotisationVolailleUpdated(Me, New DetailCotisationVolailleUpdatedEventArgs(_Detail, action))
            ' From now on the detail exists, so later saves report MiseAJour on the same object
            ' and it can be deleted.
            btnSupprimer.Enabled = True
        End Sub

        Private Sub btnSupprimer_Click(sender As Object, e As EventArgs) Handles btnSupprimer.Click
            ' With no detail loaded or saved there is nothing to report.
            If _Detail Is Nothing Then Return
            RaiseEvent DetailCotisationVolailleUpdated(Me, New DetailCotisationVolailleUpdatedEventArgs(_Detail, ActionRealiseSurObjet.Suppression))
            ' Reset comes after the event, so the handler still sees the detail as it was.
            Reset()
        End Sub

    End Class

End Namespace
