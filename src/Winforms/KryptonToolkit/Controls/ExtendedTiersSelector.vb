Imports Lordaren.Elevage.Objets.Belterex
Imports Lordaren.InterServices.Objets

Namespace Winforms.KryptonToolkit.Controls

    ''' <summary>
    ''' Finds a herd by a part of its number or name: "Rechercher" lists the herds of the EDE database
    ''' (the tiers every AllowedTiers accepts); a single match is chosen at once, otherwise the user picks one in the list.
    ''' </summary>
    Public Class ExtendedTiersSelector
        Inherits UserControl
        Implements ISupportInitialize

        Private ReadOnly _Texte As New TextBox With {.Location = New Point(8, 8), .Width = 220, .Name = "txtRecherche"}
        Private ReadOnly _Rechercher As New Button With {.Location = New Point(236, 6), .Width = 90, .Text = "Rechercher", .Name = "btnRecherche"}
        Private ReadOnly _Resultats As New ListBox With {.Location = New Point(8, 34), .Size = New Size(318, 110), .Name = "lstResultats"}
        Private ReadOnly _Choix As New Label With {.Location = New Point(336, 8), .Size = New Size(380, 60), .Name = "lblTiers"}

        ''' <summary>The user starts a new search: the previous tiers is dropped.</summary>
        Public Event NouvelleRecherche As EventHandler
        Public Event RechercheTrouve As EventHandler
        Public Event RechercheNonTrouve As EventHandler

        Public Sub New()
            Controls.AddRange(New Control() {_Texte, _Rechercher, _Resultats, _Choix})
            AddHandler _Rechercher.Click, Sub(s, e) Rechercher()
            AddHandler _Texte.KeyDown, Sub(s, e) If e.KeyCode = Keys.Enter Then Rechercher()
            AddHandler _Resultats.SelectedIndexChanged, Sub(s, e) Choisir(TryCast(_Resultats.SelectedItem, Resultat)?.Tiers)
        End Sub

        Public Property AllowedTiers As TiersFilterMode
        Public Property AutoLoadTiers As Boolean

        ''' <summary>The tiers chosen, or Nothing.</summary>
        Public ReadOnly Property Tiers As Tiers

        ''' <summary>The text searched for.</summary>
        Public Property TexteRecherche As String
            Get
                Return _Texte.Text
            End Get
            Set(value As String)
                _Texte.Text = value
            End Set
        End Property

        ''' <summary>Searches the tiers whose number or name holds the text typed.</summary>
        Public Sub Rechercher()
            _Tiers = Nothing
            _Choix.Text = String.Empty
            _Resultats.Items.Clear()
            RaiseEvent NouvelleRecherche(Me, EventArgs.Empty)
            Dim trouves As List(Of Tiers) = If(_Texte.Text.Trim() = String.Empty, New List(Of Tiers), Cheptel.Search(_Texte.Text).Cast(Of Tiers)().ToList())
            If trouves.Count = 0 Then
                RaiseEvent RechercheNonTrouve(Me, EventArgs.Empty)
                Return
            End If
            For Each t As Tiers In trouves
                _Resultats.Items.Add(New Resultat(t))
            Next
            If trouves.Count = 1 Then _Resultats.SelectedIndex = 0
        End Sub

        Private Sub Choisir(t As Tiers)
            If t Is Nothing Then Return
            _Tiers = t
            _Choix.Text = t.FormattedNumeroTiers & Environment.NewLine & t.Denomination & Environment.NewLine & t.Commune
            RaiseEvent RechercheTrouve(Me, EventArgs.Empty)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Private Class Resultat
            Public Sub New(t As Tiers)
                Tiers = t
            End Sub

            Public ReadOnly Property Tiers As Tiers

            Public Overrides Function ToString() As String
                Return Tiers.FormattedNumeroTiers & " - " & Tiers.Denomination
            End Function
        End Class

    End Class

End Namespace
