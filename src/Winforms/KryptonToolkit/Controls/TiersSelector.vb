Imports GallaTor.Winforms.KryptonToolkit.Controls
Imports Lordaren.Elevage.Objets.Arsoe
Imports Lordaren.Core.Entities
Imports Lordaren.InterServices.Objets

Namespace Winforms.KryptonToolkit.Controls

    ''' <summary>
    ''' The number of a herd typed by the user, and the herd it names (looked up in the database),
    ''' whose name is shown beside it.
    ''' </summary>
    Public Class TiersSelector
        Inherits UserControl
        Implements ISupportInitialize

        Private ReadOnly _Numero As New TextBox With {.Name = "txtNumTiers", .Dock = DockStyle.Left, .Width = 90}
        Private ReadOnly _Nom As New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleLeft}
        Private _Tiers As Tiers
        Private _NumeroCharge As String

        Public Sub New()
            Controls.Add(_Nom)
            Controls.Add(_Numero)
            ' No number is pushed to a bound object as Nothing (not as DBNull).
            AddHandler DataBindings.CollectionChanged, Sub(s, e) If TypeOf e.Element Is Binding Then DirectCast(e.Element, Binding).DataSourceNullValue = Nothing
            AddHandler _Numero.Validated, Sub(s, e)
                                              _Nom.Text = If(TryCast(Tiers, Cheptel)?.Denomination, If(_Numero.TextLength = 0, "", "Inconnu"))
                                              RaiseEvent NumeroTiersChanged(Me, EventArgs.Empty)
                                          End Sub
        End Sub

        Public Event NumeroTiersChanged As EventHandler

        ''' <summary>The number typed (Nothing when none); setting it shows that number and its herd.</summary>
        <Bindable(True)>
        Public Property NumeroTiers As NumeroTiers
            Get
                If _Numero.Text.Trim() = String.Empty Then Return Nothing
                Return If(Tiers?.NumeroTiers, New NumeroTiers(_Numero.Text.Trim(), TypeTiersEnum.Cheptel))
            End Get
            Set(value As NumeroTiers)
                If value?.Numero = NumeroTiers?.Numero Then Return
                _Numero.Text = If(value?.Numero, String.Empty)
                _Nom.Text = If(TryCast(Tiers, Cheptel)?.Denomination, If(_Numero.TextLength = 0, "", "Inconnu"))
                RaiseEvent NumeroTiersChanged(Me, EventArgs.Empty)
            End Set
        End Property

        ''' <summary>Clears the number.</summary>
        Public Sub Reset()
            NumeroTiers = Nothing
        End Sub

        Public Property AllowedTiers As TiersFilterMode
        Public Property AutoLoadTiers As Boolean
        Public Property BackStyleType As BackStyleType

        Public Property MaxLength As Integer
            Get
                Return _Numero.MaxLength
            End Get
            Set(value As Integer)
                _Numero.MaxLength = value
            End Set
        End Property

        Public Property NumTiersEnabled As Boolean
            Get
                Return _Numero.Enabled
            End Get
            Set(value As Boolean)
                _Numero.Enabled = value
            End Set
        End Property

        ''' <summary>The herd whose number is typed, or Nothing when none is known by it.</summary>
        Public ReadOnly Property Tiers As Tiers
            Get
                If _Numero.Text <> _NumeroCharge Then
                    _NumeroCharge = _Numero.Text
                    _Tiers = Cheptel.Load(_Numero.Text)
                End If
                Return _Tiers
            End Get
        End Property

        Public Shadows Function Focus() As Boolean
            Return _Numero.Focus()
        End Function

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

    End Class

End Namespace
