Imports GallaTor.Data
Imports GallaTor.Extensions
Imports GallaTor.Objets.Core
Imports GallaTor.Objets.References
Imports GallaTor.UI.Core
Imports GallaTor.UI.Specialized
Imports GallaTor.Winforms.KryptonToolkit.Controls
Imports Lordaren.Facturation.Objets
Imports Lordaren.InterServices.Objets

Namespace Facturation.Winforms.KryptonToolkit.Controls

    ''' <summary>What a payment slip's editor asks its host to open.</summary>
    Public Enum ControleBordereauAction
        ''' <summary>
        ''' EditerLot comes from Btn_Lot and SaisieTitres from Btn_Titres. Both reach the host
        ''' through DemanderAction.
        ''' </summary>
        EditerLot
        SaisieTitres
    End Enum

    ''' <summary>
    ''' Carries the slip being edited and the action asked, for BordereauActionRequested.
    ''' </summary>
    Public Class BordereauEventArgs
        Inherits EventArgs

        Public Sub New(bordereau As Bordereau, action As ControleBordereauAction)
            CurrentBordereau = bordereau
            Me.Action = action
        End Sub

        Public ReadOnly Property CurrentBordereau As Bordereau
        Public ReadOnly Property Action As ControleBordereauAction
    End Class

    ''' <summary>
    ''' The editor of a payment slip of an organisme's accounting year: a new slip takes a type of fee
    ''' and a payment mode, and on creation the payments validated so; a slip is then changed
    ''' (emission day, description), validated, its validation removed, or deleted. Each change is told
    ''' through BordereauUpdated; the slip's invoices and titles are opened by the host.
    ''' </summary>
    Public Class CtlFactureMajBordereau
        Inherits KryptonUserControl
        Implements IDataProcessingSource

        ''' <summary>
        ''' Raised only after SaveToDatabase succeeds. On creation and update the args hold
        ''' _Bordereau.Copy of the reloaded slip. On deletion they hold the slip itself, just before
        ''' the editor is emptied.
        ''' </summary>
        Public Event BordereauUpdated As EventHandler(Of BordereauUpdatedEventArgs)
        Public Event BordereauActionRequested As EventHandler(Of BordereauEventArgs)
        ''' <summary>
        ''' Relays the progress TypeCotisationCollection.Load reports through OnDataProcessing, so
        ''' the host can show it.
        ''' </summary>
        Public Event DataProcessing As EventHandler(Of DataProcessingEventArgs) Implements IDataProcessingSource.DataProcessing

        ''' <summary>
        ''' Fixed layout: the fields sit on rows at y 3 and 33, the info label beside the
        ''' description, and the buttons on a row at y 80.
        ''' </summary>
        Private ReadOnly cmbTypeCotisation As New LabeledComboBox With {.Name = "cmbTypeCotisation", .Titre = "Type de cotisation", .Location = New Point(3, 3), .Size = New Size(400, 24)}
        Private ReadOnly cmbModePaiement As New LabeledComboBox With {.Name = "cmbModePaiement", .Titre = "Mode de paiement", .Location = New Point(410, 3), .Size = New Size(250, 24)}
        Private ReadOnly txtDateEmission As New LabeledDateSelector With {.Name = "txtDateEmission", .LabelText = "Date d'émission", .Location = New Point(667, 3), .Size = New Size(220, 24)}
        Private ReadOnly txtDescription As New LabeledTextBox With {.Name = "txtDescription", .LabelText = "Description", .Location = New Point(3, 33), .Size = New Size(657, 24), .MaxLength = 200}
        Private ReadOnly lblInfo As New Label With {.Name = "lblInfo", .Location = New Point(667, 33), .Size = New Size(260, 40)}
        Private ReadOnly Btn_New As New Krypton.Toolkit.KryptonButton With {.Name = "Btn_New", .Text = "Nouveau"}
        Private ReadOnly Btn_Creer As New Krypton.Toolkit.KryptonButton With {.Name = "Btn_Creer", .Text = "Créer"}
        Private ReadOnly Btn_Enregistrer As New Krypton.Toolkit.KryptonButton With {.Name = "Btn_Enregistrer", .Text = "Enregistrer"}
        Private ReadOnly Btn_Valider As New Krypton.Toolkit.KryptonButton With {.Name = "Btn_Valider", .Text = "Valider"}
        Private ReadOnly Btn_OterValidation As New Krypton.Toolkit.KryptonButton With {.Name = "Btn_OterValidation", .Text = "Ôter validation"}
        Private ReadOnly Btn_Supprimer As New Krypton.Toolkit.KryptonButton With {.Name = "Btn_Supprimer", .Text = "Supprimer"}
        Private ReadOnly Btn_Lot As New Krypton.Toolkit.KryptonButton With {.Name = "Btn_Lot", .Text = "Factures du lot"}
        Private ReadOnly Btn_Titres As New Krypton.Toolkit.KryptonButton With {.Name = "Btn_Titres", .Text = "Saisie des titres"}
        Private ReadOnly Btn_Effacer As New Krypton.Toolkit.KryptonButton With {.Name = "Btn_Effacer", .Text = "Effacer"}

        ''' <summary>
        ''' _Bordereau and _Mode together drive MajCtl. With no slip or Reset, only New shows.
        ''' Creation is a new slip not yet saved. Modification is a saved slip.
        ''' </summary>
        Private _Bordereau As Bordereau
        Private _Annee As Annee
        Private _Organisme As Organisme
        Private _Mode As ModeMajObjet = ModeMajObjet.Reset

        Public Sub New()
            Dim boutons As Krypton.Toolkit.KryptonButton() = {Btn_New, Btn_Creer, Btn_Enregistrer, Btn_Valider, Btn_OterValidation, Btn_Supprimer, Btn_Lot, Btn_Titres, Btn_Effacer}
            For i As Integer = 0 To boutons.Length - 1
                ' The nine buttons share one row 102 px apart, 98 px wide. For example,
                ' Btn_Effacer at i = 8 starts at x = 3 + 8 × 102 = 819.
                boutons(i).SetBounds(3 + i * 102, 80, 98, 26)
            Next
            Controls.AddRange(New Control() {cmbTypeCotisation, cmbModePaiement, txtDateEmission, txtDescription, lblInfo})
            Controls.AddRange(boutons)
            AddHandler Btn_New.Click, AddressOf Btn_New_Click
            ' Créer and Enregistrer run the same save and differ only in the action, which decides
            ' whether type and mode are taken from the lists.
            AddHandler Btn_Creer.Click, Sub() Enregistrer(ActionRealiseSurObjet.Creation)
            AddHandler Btn_Enregistrer.Click, Sub() Enregistrer(ActionRealiseSurObjet.MiseAJour)
            AddHandler Btn_Valider.Click, Sub()
                                              ' Validation is set in memory, then saved together
                                              ' with the date and description fields. If the save
                                              ' fails, Enregistrer reloads the slip and shows it
                                              ' again.
                                              _Bordereau.Valider()
                                              Enregistrer(ActionRealiseSurObjet.MiseAJour)
                                          End Sub
            AddHandler Btn_OterValidation.Click, Sub()
                                                     ' Only offered when HasValidation is True. The
                                                     ' change is saved as an update, like Valider.
                                                     _Bordereau.OterValidation()
                                                     Enregistrer(ActionRealiseSurObjet.MiseAJour)
                                                 End Sub
            AddHandler Btn_Supprimer.Click, AddressOf Btn_Supprimer_Click
            AddHandler Btn_Lot.Click, Sub() DemanderAction(ControleBordereauAction.EditerLot)
            AddHandler Btn_Titres.Click, Sub() DemanderAction(ControleBordereauAction.SaisieTitres)
            ' Effacer is visible only while a slip or a new one is shown. It is the way back to
            ' New, which MajCtl keeps disabled during editing.
            AddHandler Btn_Effacer.Click, Sub() Reset()
            ' At construction there is no slip and no year or organisme, so every control is
            ' hidden except a disabled Btn_New.
            MajCtl()
        End Sub

#Region " Properties "

        Public Property BackStyleType As BackStyleType

        ''' <summary>The accounting year of the slips, in 2 digits; empty for none.</summary>
        Public Property CodeAnneeComptable As String
            Get
                ' Notation2Chiffres gives the 2-digit code that the setter reads back through New
                ' Annee.
                Return If(_Annee Is Nothing, String.Empty, _Annee.Notation2Chiffres)
            End Get
            Set(value As String)
                ' Refreshing MajCtl enables or disables New. The slip already shown is left as it
                ' is.
                _Annee = If(String.IsNullOrEmpty(value), Nothing, New Annee(value))
                MajCtl()
            End Set
        End Property

        Public Property CodeOrganisme As String
            Get
                Return If(_Organisme Is Nothing, String.Empty, _Organisme.IdOrganisme)
            End Get
            Set(value As String)
                ' Any non-empty code goes through Organisme.GetOrganisme. An empty one clears the
                ' organisme and so disables New.
                _Organisme = If(String.IsNullOrEmpty(value), Nothing, Organisme.GetOrganisme(value))
                MajCtl()
            End Set
        End Property

#End Region

#Region " Methods "

        ''' <summary>Empties the editor: only New is offered, once a year and an organisme are set.</summary>
        Public Sub Reset()
            _Bordereau = Nothing
            _Mode = ModeMajObjet.Reset
            MajCtl()
        End Sub

        ''' <summary>Shows <paramref name="bordereau"/> to change it.</summary>
        Public Sub LoadBordereau(bordereau As Bordereau)
            ' Nothing is refused here, because MajCtl and the buttons read _Bordereau without
            ' checking it in Modification mode.
            If bordereau Is Nothing Then Throw New ArgumentNullException(NameOf(bordereau))
            _Bordereau = bordereau
            _Mode = ModeMajObjet.Modification
            ' Each list holds only the slip's own type and mode. They can't change after creation,
            ' and MajCtl locks them outside Creation.
            cmbTypeCotisation.Initialize(New IntegerComboItemCollection From {{bordereau.IdTypeCotisation, bordereau.LibelleTypeCotisation, Nothing}})
            cmbModePaiement.Initialize(New StringComboItemCollection From {{bordereau.CodeTypeBordereau, bordereau.LibelleTypeBordereau, Nothing}})
            txtDateEmission.Value = bordereau.DateEmission
            txtDescription.Text = bordereau.Description
            MajCtl()
        End Sub

        Private Sub MajCtl()
            ' For example, with a new slip in Creation, edition and creation are True and
            ' modification is False. The fields show, the lists are enabled, and only Créer
            ' appears among the action buttons. In Modification the lists lock, Créer hides and
            ' the six other buttons show.
            Dim edition As Boolean = _Bordereau IsNot Nothing AndAlso _Mode <> ModeMajObjet.Reset
            Dim creation As Boolean = edition AndAlso _Mode = ModeMajObjet.Creation
            Dim modification As Boolean = edition AndAlso Not creation
            ' New needs both an organisme and a year, and is disabled while a slip is shown.
            Btn_New.Enabled = Not edition AndAlso _Organisme IsNot Nothing AndAlso _Annee IsNot Nothing
            For Each c As Control In New Control() {cmbTypeCotisation, cmbModePaiement, txtDateEmission, txtDescription, lblInfo, Btn_Effacer}
                c.Visible = edition
            Next
            cmbTypeCotisation.ListeEnabled = creation
            cmbModePaiement.ListeEnabled = creation
            Btn_Creer.Visible = creation
            For Each c As Control In New Control() {Btn_Enregistrer, Btn_Valider, Btn_OterValidation, Btn_Supprimer, Btn_Lot, Btn_Titres}
                c.Visible = modification
            Next
            ' Neither Reset nor Creation has a saved slip whose validation or totals could be
            ' shown.
            If Not modification Then Return
            ' A validated slip can't be changed nor deleted until its validation is removed.
            Btn_Enregistrer.Enabled = Not _Bordereau.HasValidation
            Btn_Valider.Enabled = Not _Bordereau.HasValidation
            Btn_OterValidation.Enabled = _Bordereau.HasValidation
            Btn_Supprimer.Enabled = Not _Bordereau.HasValidation
            txtDateEmission.DateEnabled = Not _Bordereau.HasValidation
            txtDescription.TextEnabled = Not _Bordereau.HasValidation
            ' Shows the number, the payment count and the total in currency with 2 decimals. A
            ' validated slip adds a second line with its validation day, read from
            ' DateValidation.Value.
            lblInfo.Text = "Bordereau n°{0} : {1} paiement(s), {2:C2}{3}".ToFormat(_Bordereau.LibelleNumeroOrdre, _Bordereau.NombrePaiements, _Bordereau.MontantTotal,
                If(_Bordereau.HasValidation, vbLf & "Validé le " & _Bordereau.DateValidation.Value.ToShortDateString(), String.Empty))
        End Sub

        ''' <summary>
        ''' Passed to TypeCotisationCollection.Load as its callback. The sender is kept as the
        ''' loader gave it.
        ''' </summary>
        Private Sub OnDataProcessing(sender As Object, e As DataProcessingEventArgs)
            RaiseEvent DataProcessing(sender, e)
        End Sub

#End Region

#Region " Buttons "

        ''' <summary>A new slip: the types of fee of the organisme (latest campaign first) and its payment modes (a GDS takes no D).</summary>
        Private Sub Btn_New_Click(sender As Object, e As EventArgs)
            ' The hourglass covers both reference loads and is restored at the end of the method.
            ParentCursorSetHourglass()
            ' The new slip gets only organisme and year here. Type, mode, date and description are
            ' written by Enregistrer at creation.
            _Bordereau = New Bordereau With {.CodeOrganisme = _Organisme.IdOrganisme, .AnneeComptable = _Annee}
            Dim types As New IntegerComboItemCollection
            For Each t As TypeCotisation In TypeCotisationCollection.Load(_Organisme, AddressOf OnDataProcessing)
                ' Each item is shown as "campaign year - label", keyed by IdTypeCotisation, with
                ' the TypeCotisation itself as third value.
                types.Add(t.IdTypeCotisation, "{0} - {1}".ToFormat(t.Campagne.AnneeNumber, t.Libelle), t)
            Next
            cmbTypeCotisation.Initialize(types)
            Dim modes As New StringComboItemCollection
            ' Payment modes are read from the "FATYPA" references for the codes C, E, V, M, A and
            ' L, plus D when the organisme is not EstGds.
            For Each m As RefFacturationDivers In RefFacturationDiversCollection.Load("FATYPA", If(_Organisme.EstGds, {"C", "E", "V", "M", "A", "L"}, {"C", "E", "V", "M", "A", "L", "D"}))
                modes.Add(m.ValRef, m.LibRef, m)
            Next
            cmbModePaiement.Initialize(modes)
            txtDateEmission.Value = Date.Today
            txtDescription.Text = String.Empty
            ' Creation is set only after both lists are filled, so MajCtl shows them enabled and
            ' full.
            _Mode = ModeMajObjet.Creation
            MajCtl()
            ParentCursorSetDefaut()
        End Sub

        ''' <summary>Saves the slip (created with the type and mode chosen), reads it back and tells the host.</summary>
        Private Sub Enregistrer(action As ActionRealiseSurObjet)
            If action = ActionRealiseSurObjet.Creation Then
                ' Both choices are checked before anything is written to the slip. A missing one
                ' leaves the editor unchanged in Creation.
                If cmbTypeCotisation.SelectedValue Is Nothing OrElse cmbModePaiement.SelectedValue Is Nothing Then
                    UserMessage.MessageWarning("Création impossible", "Choisissez le type de cotisation et le mode de paiement du bordereau.")
                    Return
                End If
                _Bordereau.IdTypeCotisation = CInt(cmbTypeCotisation.SelectedValue)
                _Bordereau.CodeTypeBordereau = CStr(cmbModePaiement.SelectedValue)
            End If
            ' Only the date part is kept, so a time in the selector never reaches the slip.
            _Bordereau.DateEmission = txtDateEmission.Value.Date
            _Bordereau.Description = txtDescription.Text
            ParentCursorSetHourglass()
            ' On success the slip is read back, so both the event and the editor show what was
            ' stored. LoadBordereau then switches a just-created slip to Modification.
            If _Bordereau.SaveToDatabase() Then
                _Bordereau.Reload()
                RaiseEvent BordereauUpdated(Me, New BordereauUpdatedEventArgs(_Bordereau.Copy, action))
                LoadBordereau(_Bordereau)
            ElseIf action <> ActionRealiseSurObjet.Creation Then
                _Bordereau.Reload()
                LoadBordereau(_Bordereau)
            End If
            ParentCursorSetDefaut()
        End Sub

        Private Sub Btn_Supprimer_Click(sender As Object, e As EventArgs)
            ' Anything but Yes leaves the slip untouched.
            If UserMessage.MessageQuestion(MessageQuestionType.OuiNon, "Suppression d'un bordereau",
                    "Supprimer le bordereau n°" & _Bordereau.LibelleNumeroOrdre & " ? Ses paiements validés attendront un autre bordereau.") <> UserMessageResponse.Yes Then Return
            ' Deletion takes effect through SaveToDatabase, whose result decides whether the host
            ' is told and the editor emptied. On failure the slip is reloaded and stays shown.
            _Bordereau.Delete()
            If _Bordereau.SaveToDatabase() Then
                RaiseEvent BordereauUpdated(Me, New BordereauUpdatedEventArgs(_Bordereau, ActionRealiseSurObjet.Suppression))
                Reset()
            Else
                _Bordereau.Reload()
            End If
        End Sub

        ''' <summary>Asks the host to open the slip's invoices or titles, then shows the slip as it is now, unless the host emptied the editor.</summary>
        Private Sub DemanderAction(action As ControleBordereauAction)
            ' Kept apart because a handler may call Reset or LoadBordereau with another slip while
            ' the event runs.
            Dim bordereau As Bordereau = _Bordereau
            RaiseEvent BordereauActionRequested(Me, New BordereauEventArgs(bordereau, action))
            ' If the host replaced or emptied the editor's slip, that state is kept and nothing is
            ' reloaded.
            If _Bordereau IsNot bordereau Then Return
            ' Reloaded so the payment count, total and validation shown reflect what the host did
            ' with the invoices or titles.
            bordereau.Reload()
            LoadBordereau(bordereau)
        End Sub

#End Region

    End Class

End Namespace
