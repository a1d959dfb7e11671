Imports Lordaren.Core.Data
Imports Lordaren.InterServices.Objets

Namespace Winforms.KryptonToolkit.Controls

    ''' <summary>A list of the holders (table Tiers) to choose the one a fee bills.</summary>
    Public Class TiersDetenteurSelector
        Inherits UserControl

        ''' <summary>
        ''' WithEvents lets the handler below use Handles; DisplayMember makes each holder show its
        ''' Denomination.
        ''' </summary>
        Private WithEvents _Liste As New ComboBox With {.Name = "cmbDetenteur", .Dock = DockStyle.Fill, .DropDownStyle = ComboBoxStyle.DropDownList, .DisplayMember = "Denomination"}
        ''' <summary>
        ''' Set on the first time the control is shown, so the holders are read once.
        ''' </summary>
        Private _Charge As Boolean

        ''' <summary>Another holder was chosen.</summary>
        Public Event DetenteurChanged As EventHandler

        Public Sub New()
            Controls.Add(_Liste)
            ' The label is added after the filling list, so it is docked first and takes the left
            ' edge, and the list fills what is left.
            Controls.Add(New Label With {.Text = "Détenteur", .Dock = DockStyle.Left, .AutoSize = True, .TextAlign = ContentAlignment.MiddleLeft})
        End Sub

        Protected Overrides Sub OnVisibleChanged(e As EventArgs)
            MyBase.OnVisibleChanged(e)
            ' Later shows do nothing, so the list is not refreshed after the first load.
            If Not Visible OrElse _Charge Then Return
            _Charge = True
            Using w = NewLordarenDataWorker.NewInstance
                For Each r As DataRow In w.GetDataTable(Nothing, CommandType.Text, "SELECT * FROM Tiers ORDER BY Denomination").Rows
                    _Liste.Items.Add(Tiers.FromRow(r))
                Next
            End Using
        End Sub

        Public ReadOnly Property SelectedTiers As Tiers
            Get
                ' Nothing when no holder is chosen.
                Return TryCast(_Liste.SelectedItem, Tiers)
            End Get
        End Property

        Public Property ListeEnabled As Boolean
            Get
                Return _Liste.Enabled
            End Get
            Set(value As Boolean)
                _Liste.Enabled = value
            End Set
        End Property

        ''' <summary>
        ''' This event comes only from the user's choice, so setting the selection in code raises no
        ''' DetenteurChanged.
        ''' </summary>
        Private Sub _Liste_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles _Liste.SelectionChangeCommitted
            RaiseEvent DetenteurChanged(Me, EventArgs.Empty)
        End Sub

    End Class

End Namespace
