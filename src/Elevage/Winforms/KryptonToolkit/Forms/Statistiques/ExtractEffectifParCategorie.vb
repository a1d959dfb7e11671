' Builds a list of herd headcount records (Effectif), one per herd, date and extraction mode, that
' the user can calculate, export to an .xls file, inspect or remove. Entries come from a single
' herd typed in by hand or, in bulk, from every membership loaded for the chosen date, and they
' all go through AjouterCheptel, which refuses duplicates. The collection _Effectifs is shown in
' the grid through dBind_Effectifs, and its changes, grid check boxes and current-row moves all
' call CompteElements. The OnCompteElements override then refreshes the status bar and button
' states. _LockCompteElements stops that refresh during calculation and export.
Imports Lordaren.Elevage.Objets

Imports GallaTor.Winforms.KryptonToolkit.Controls

Namespace Elevage.Winforms.KryptonToolkit.Forms.Statistiques

Partial Public NotInheritable Class ExtractEffectifParCategorie
    Inherits GallaTor.Winforms.KryptonToolkit.Forms.BaseForm

    Public Sub New(ByVal services As IServiceProvider)
        MyBase.New(services)

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' The combo items carry the mode object itself as their model, which is why SelectedModel can
    ''' later be cast back to ModeExtractionEffectif. Capping MaxDate at the current time keeps a
    ''' future headcount date from being picked.
    ''' </summary>
    Private Sub For_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim items As New UI.Specialized.StringComboItemCollection()
        For Each mode As Objets.References.ModeExtractionEffectif In Objets.References.ModeExtractionEffectifCollection.Load
            items.Add(mode.IdModeExtraction, mode.LibelleModeExtraction, mode)
        Next
        Me.cmbModeExtraction.Initialize(items)

        InitCheptels()

        dBind_Effectifs.DataSource = Me._Effectifs

        Me.dtPick_DtEffectif.MaxDate = DateTime.Now

        Me.CompteElements()
    End Sub

#Region "Events"

    ''' <summary>
    ''' Declared WithEvents so that its ListChanged event reaches _Effectifs_ListChanged. Because of
    ''' WithEvents, replacing the instance in ClearListe moves that handler to the new collection.
    ''' </summary>
    Private WithEvents _Effectifs As Objets.Statistiques.EffectifCollection = Objets.Statistiques.EffectifCollection.NewInstance()
    ''' <summary>
    ''' While True, OnCompteElements does nothing, so status and button refreshes triggered during
    ''' calculation or export do not overwrite the progress messages.
    ''' </summary>
    Private _LockCompteElements As Boolean


    ''' <summary>
    ''' A check box edit is normally committed only when the cell is left. Committing here pushes
    ''' the Selected value into the bound Effectif at once, so the selection counts and button
    ''' states update on the click itself.
    ''' </summary>
    Private Sub dGrid_Effectifs_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dGrid_Effectifs.CurrentCellDirtyStateChanged
        If TypeOf (CType(sender, DataGridView).CurrentCell) Is DataGridViewCheckBoxCell Then
            Me.dGrid_Effectifs.CommitEdit(DataGridViewDataErrorContexts.Commit)

            Me.CompteElements()
            Me.dBind_Effectifs.ResetCurrentItem()
        End If
    End Sub

    Private Sub dGrid_Effectifs_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dGrid_Effectifs.DoubleClick
        Me.ShowDetail()
    End Sub

    ''' <summary>
    ''' Handling the event with Cancel set keeps the grid from showing its own error dialog for bad
    ''' cell values.
    ''' </summary>
    Private Sub dGrid_Effectifs_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles dGrid_Effectifs.DataError
        e.Cancel = True
    End Sub

    Private Sub Btn_Fermer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Btn_Fermer.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The checks run in order and report only the first missing field. Whatever the outcome, focus
    ''' goes back to the herd field for the next entry.
    ''' </summary>
    Private Sub Btn_Ajouter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Btn_Ajouter.Click
        If Me.cmbModeExtraction.SelectedModel Is Nothing Then
            UI.Core.UserMessage.MessageWarning("Mode d'extraction non renseigné !", "Le mode d'extraction n'est pas renseigné.")
        ElseIf Me.uChep_Cheptel.Tiers Is Nothing Then
            UI.Core.UserMessage.MessageWarning("Cheptel non renseigné !", "Le numéro de cheptel n'est pas renseigné.")
        ElseIf Not Me.dtPick_DtEffectif.Checked Then
            UI.Core.UserMessage.MessageWarning("Date d'effectif non renseignée !", "La date de l'effectif n'est pas renseignée.")
        Else
            Dim modeExtraction As Objets.References.ModeExtractionEffectif = CType(Me.cmbModeExtraction.SelectedModel, Objets.References.ModeExtractionEffectif)
            Me.AjouterCheptel(Me.uChep_Cheptel.Tiers, DateOnly.FromDateTime(Me.dtPick_DtEffectif.Value), modeExtraction)
        End If
        Me.uChep_Cheptel.Focus()
    End Sub

    ''' <summary>
    ''' Unlike Btn_Ajouter, no herd is needed here, because the herds come from the memberships
    ''' loaded for the selected date.
    ''' </summary>
    Private Sub Btn_RechercherMasse_Click(sender As Object, e As EventArgs) Handles Btn_RechercherMasse.Click
        Me.CursorSetHourglass()

        If Me.cmbModeExtraction.SelectedModel Is Nothing Then
            UI.Core.UserMessage.MessageWarning("Mode d'extraction non renseigné !", "Le mode d'extraction n'est pas renseigné.")
        ElseIf Not Me.dtPick_DtEffectif.Checked Then
            UI.Core.UserMessage.MessageWarning("Date d'effectif non renseignée !", "La date de l'effectif n'est pas renseignée.")
        Else
            Dim modeExtraction As Objets.References.ModeExtractionEffectif = CType(Me.cmbModeExtraction.SelectedModel, Objets.References.ModeExtractionEffectif)

            Dim resultAdherents As Objets.GestionCheptel.AdhesionCfgCollection = Objets.GestionCheptel.AdhesionCfgCollection.Load(Me.dtPick_DtEffectif.Value, AddressOf HandleBaseFormEvents)

            ' On efface la liste des cheptels.
            Me.ClearListe()

            ' On ajoute les adhérents à la liste.
            If Not resultAdherents Is Nothing AndAlso resultAdherents.Count <> 0 Then
                ' The list was cleared just before, so the results replace the previous list
                ' rather than adding to it. Memberships without a herd are skipped, and a herd
                ' already added shows AjouterCheptel's duplicate warning.
                For Each adhesioncfg As Objets.GestionCheptel.AdhesionCfg In resultAdherents
                    If Not adhesioncfg.Cheptel Is Nothing Then
                        Me.AjouterCheptel(adhesioncfg.Cheptel, DateOnly.FromDateTime(Me.dtPick_DtEffectif.Value), modeExtraction)
                    End If
                Next
            End If
        End If

        ' The count reported is the size of the list after this step, not the number of
        ' memberships read.
        UI.Core.UserMessage.MessageInformation("Fin de la recherche", "La recherche a permis de charger {0} cheptels pour le calcul.", Me._Effectifs.Count)

        Me.CursorSetDefaut()
    End Sub

    ''' <summary>
    ''' Calculates every selected headcount, then offers to export the whole collection in the same
    ''' step. The lock keeps OnCompteElements quiet until both are finished.
    ''' </summary>
    Private Sub Btn_CalcEffectifs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Btn_CalcEffectifs.Click
        Me.CursorSetHourglass()

        _LockCompteElements = True

        Me.StatusSetInfo(UI.Core.FormIcons.Sablier, "Calcul des effectifs ...")
        Me.ProgressBarInitialize(Me._Effectifs.NombreTotalSelectionne)

        Dim i As Integer
        ' The counter advances only on selected rows, so it runs from 1 up to the total given to
        ' ProgressBarInitialize. With five rows where rows 0, 2 and 4 are selected, the bar is set
        ' to 1, 2 and 3.
        Dim progressValue As Integer = 1 ' --> for Me.ProgressBarSetValue(progressValue)
        For i = 0 To Me._Effectifs.Count - 1
            ' A VB For evaluates its upper bound once, so this guard stops the loop if the
            ' collection has shrunk meanwhile.
            If i > Me._Effectifs.Count - 1 Then
                Exit For
            End If

            Dim effectif As Objets.Statistiques.Effectif = Me._Effectifs.Item(i)
            If effectif.Selected Then
                Me.ProgressBarSetValue(progressValue)

                Me.StatusSetInfo(UI.Core.FormIcons.Processing, "Calcul des effectifs ... Cheptel " & effectif.NumeroCheptel.ToString())
                effectif.Calculate()

                progressValue += 1
            End If
        Next

        ' Rebinding after the loop makes the grid show the values Calculate filled in.
        Me.dBind_Effectifs.ResetBindings(False)
        Me.ProgressBarReset()


        Dim FileName As String
        Me.StatusSetInfo(UI.Core.FormIcons.Disquette, "Sélection du fichier destination pour l'exportation ...")
        FileName = Me.AskFileName()

        ' An empty name means the save dialog was cancelled, and the export is skipped.
        If Not String.IsNullOrEmpty(FileName) Then
            Me.StatusSetInfo(UI.Core.FormIcons.Processing, "Extraction des effectifs calculés vers '{0}' ...", FileName)
            Try
                Dim EffectifVersXls As New Process.Export.EffectifCategorieVersXls(FileName)
                Call EffectifVersXls.ExportXls(Me._Effectifs)
            Catch ex As System.Runtime.InteropServices.COMException
                UI.Core.UserMessage.MessageException(ex)
            End Try
        End If

        _LockCompteElements = False

        Me.ResetAllStatusInfo()
    End Sub

    ''' <summary>
    ''' Exports the current collection without recalculating it first.
    ''' </summary>
    Private Sub Btn_ExportXLS_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Btn_ExportXLS.Click
        Me.CursorSetHourglass()

        _LockCompteElements = True

        Dim FileName As String
        Me.StatusSetInfo(UI.Core.FormIcons.Disquette, "Sélection du fichier destination pour l'exportation ...")
        FileName = Me.AskFileName()

        If Not String.IsNullOrEmpty(FileName) Then
            Me.StatusSetInfo(UI.Core.FormIcons.Processing, "Extraction des effectifs calculés vers '{0}' ...", FileName)
            Try
                Dim EffectifVersXls As New Process.Export.EffectifCategorieVersXls(FileName)
                Call EffectifVersXls.ExportXls(Me._Effectifs)
            Catch ex As System.Runtime.InteropServices.COMException
                UI.Core.UserMessage.MessageException(ex)
            End Try
        End If

        _LockCompteElements = False

        Me.ResetAllStatusInfo()
    End Sub

    Private Sub Btn_Detail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Btn_Detail.Click
        Me.ShowDetail()
    End Sub

    ''' <summary>
    ''' Removes every selected row. The loop walks indexes and adjusts them itself, because removal
    ''' shifts the later rows down.
    ''' </summary>
    Private Sub Btn_Supprimer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Btn_Supprimer.Click
        Me.CursorSetHourglass()

        Me.StatusSetInfo(UI.Core.FormIcons.Sablier, "Suppression des effectifs ...")
        Me.ProgressBarInitialize(Me._Effectifs.NombreTotalSelectionne)

        Dim i As Integer
        Dim progressValue As Integer = 1 ' --> for Me.ProgressBarSetValue(progressValue)
        For i = 0 To Me._Effectifs.Count - 1
            If i > Me._Effectifs.Count - 1 Then
                Exit For
            End If

            Dim effect As Objets.Statistiques.Effectif = Me._Effectifs.Item(i)

            If effect.Selected Then
                Me.ProgressBarSetValue(progressValue)

                Me.StatusSetInfo(UI.Core.FormIcons.Processing, "Suppression des effectifs ... Cheptel {0}", effect.NumeroCheptel)

                Me._Effectifs.RemoveAt(i)
                ' After RemoveAt, the next row moves into slot i, so stepping back makes the next
                ' iteration look at it. With three rows all selected, i goes 0, 0, 0 and then hits
                ' the guard above, because the bound fixed at 2 is now above the empty list's
                ' Count - 1.
                i = i - 1
                progressValue += 1
            End If
        Next


        Me.MajAffiche()

        Me.ResetAllStatusInfo()
    End Sub

#Region "Selection des anomalies à ne pas controler"

    ''' <summary>
    ''' ResetBindings is needed so the grid check boxes show the new Selected values set on the
    ''' objects.
    ''' </summary>
    Private Sub MultiSelectCheptels_SelectAll(ByVal sender As Object, ByVal e As EventArgs) Handles MultiSelectCheptels.SelectAll
        Me._Effectifs.SelectAll()
        Me.dBind_Effectifs.ResetBindings(False)

        Me.CompteElements()
    End Sub

    Private Sub MultiSelectCheptels_SelectNone(ByVal sender As Object, ByVal e As EventArgs) Handles MultiSelectCheptels.SelectNone
        Me._Effectifs.SelectNone()
        Me.dBind_Effectifs.ResetBindings(False)

        Me.CompteElements()
    End Sub

#End Region

    Private Sub Btn_ResetListe_Click(sender As Object, e As EventArgs) Handles Btn_ResetListe.Click
        Me.ClearListe()
    End Sub

#End Region

#Region "Methodes d'acces aux donnees"

    Private Sub InitCheptels()
        Me.dGrid_Effectifs.AutoGenerateColumns = False

        Me.dGrid_Effectifs.DataSource = Me.dBind_Effectifs
    End Sub

    Private Sub MajAffiche()
        Me.CompteElements()
    End Sub

#End Region

#Region "Methodes de service"

    ''' <summary>
    ''' Uses the stored headcount for this herd, date and mode when Effectif.Load returns one.
    ''' Otherwise it creates a new Effectif holding only those three keys.
    ''' </summary>
    Private Sub AjouterCheptel(ByVal chept As Objets.Arsoe.Cheptel, _
                               ByVal dtEffectif As DateOnly, _
                               ByVal modeExtr As Objets.References.ModeExtractionEffectif)
        Dim effect As Objets.Statistiques.Effectif = Objets.Statistiques.Effectif.Load(chept, dtEffectif, modeExtr.IdModeExtraction)

        If effect Is Nothing Then
            effect = New Objets.Statistiques.Effectif()
            effect.NumeroCheptel = chept.NumeroCheptel
            effect.DateEffectif = dtEffectif
            effect.ModeExtraction = modeExtr
        End If

        ' A record with the same herd number, date and mode code is already listed. Only a warning
        ' is shown, and nothing is added.
        For Each effectSearch As Objets.Statistiques.Effectif In Me._Effectifs
            If effectSearch.NumeroCheptel.Equals(effect.NumeroCheptel) AndAlso _
                effectSearch.DateEffectif = effect.DateEffectif AndAlso _
                effectSearch.CodeModeExtraction = effect.CodeModeExtraction Then
                UI.Core.UserMessage.MessageWarning("Effectif déjà dans la liste !", _
                                   "L'effectif pour le cheptel '" & _
                                   effect.NumeroCheptel.ToString() & _
                                   "' à la date du " & effect.DateEffectif.ToShortDateString & " par le mode '" & effect.ModeExtraction.LibelleModeExtraction & "' est déjà présent dans la liste.")
                Return
            End If
        Next

        Me._Effectifs.Add(effect)

    End Sub

    ''' <summary>
    ''' Data entry is enabled only when at least one extraction mode was loaded into the combo.
    ''' Calculate, export and delete need at least one selected row.
    ''' </summary>
    Protected Overrides Sub OnCompteElements(e As EventArgs)
        If Not _LockCompteElements Then
            MyBase.OnCompteElements(e)

            Me.dtPick_DtEffectif.DateEnabled = Me.cmbModeExtraction.Count > 0
            Me.uChep_Cheptel.NumTiersEnabled = Me.cmbModeExtraction.Count > 0
            Me.Btn_Ajouter.Enabled = Me.cmbModeExtraction.Count > 0

            If Me._Effectifs Is Nothing Then
                Me.StatusSetInfo(UI.Core.FormIcons.Information, "Nb cheptels : {0}  -  Nb cheptels sélect. : {1}", 0, 0)
                Me.Btn_CalcEffectifs.Enabled = False
                Me.Btn_ExportXLS.Enabled = False
                Me.Btn_Detail.Enabled = False

                Me.MultiSelectCheptels.LinkedElementsCount = 0
            Else
                Me.StatusSetInfo(UI.Core.FormIcons.Information, "Nb cheptels : {0}  -  Nb cheptels sélect. : {1}", Me._Effectifs.Count, Me._Effectifs.NombreTotalSelectionne)

                Me.Btn_CalcEffectifs.Enabled = (Me._Effectifs.NombreTotalSelectionne <> 0)
                Me.Btn_ExportXLS.Enabled = (Me._Effectifs.NombreTotalSelectionne <> 0)

                ' Current is Nothing when the list is empty, which disables the Detail button.
                Dim effect As Objets.Statistiques.Effectif = CType(Me.dBind_Effectifs.Current, Objets.Statistiques.Effectif)

                ' This uses the same test as ShowDetail: a DateExtraction other than its type's
                ' default value and at least one animal. The button and a double-click therefore
                ' agree on which rows can be opened.
                Me.Btn_Detail.Enabled = Not effect Is Nothing AndAlso Not effect.DateExtraction = Nothing AndAlso effect.NombreBovins > 0

                Me.MultiSelectCheptels.LinkedElementsCount = Me._Effectifs.Count
                Me.Btn_Supprimer.Enabled = (Me._Effectifs.NombreTotalSelectionne > 0)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Builds a new empty collection instead of clearing the old one, then points the binding
    ''' source at it and refreshes the counts.
    ''' </summary>
    Private Sub ClearListe()
        Me._Effectifs = Objets.Statistiques.EffectifCollection.NewInstance()

        Me.dBind_Effectifs.DataSource = Me._Effectifs
        Me.dBind_Effectifs.ResetBindings(False)

        Me.CompteElements()
    End Sub

    ''' <summary>
    ''' The suggested name combines the headcount date and today's date. Each "/" becomes "-"
    ''' because Windows file names cannot contain "/", so a date shown as dd/MM/yyyy gives
    ''' dd-MM-yyyy. An empty string is returned on cancel.
    ''' </summary>
    Private Function AskFileName() As String
        With Me.dial_SaveXls
            .CheckFileExists = True
            .DefaultExt = "xls"
            .FileName = "Comptages au " & Me.dtPick_DtEffectif.Value.ToShortDateString().Replace("/", "-") & "  -  " & DateTime.Now.ToShortDateString().Replace("/", "-")
            .Filter = "Fichier Excel (*.xls)|*.xls"
            .InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
            .CreatePrompt = False
            ' This second assignment is the one that applies, so a file name that does not exist
            ' yet is accepted.
            .CheckFileExists = False
            .Title = "Enregistrer le fichier Excel d'extraction sous ..."

            If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                Return .FileName
            Else
                Return String.Empty
            End If
        End With
    End Function

    ''' <summary>
    ''' Opens the detail dialog only for a current row that passes the same test as the Detail
    ''' button. The animals are reloaded from the database first, and the Using block disposes the
    ''' dialog once it closes.
    ''' </summary>
    Private Sub ShowDetail()
        Dim effect As Objets.Statistiques.Effectif = TryCast(Me.dBind_Effectifs.Current, Objets.Statistiques.Effectif)

        If Not effect Is Nothing AndAlso Not effect.NombreBovins = 0 AndAlso Not effect.DateExtraction = Nothing Then
            Me.CursorSetHourglass()
            effect.ForceLoadBovinsFromDatabase()
            Me.CursorSetDefaut()

            Using form As New DetailEffectifCategorie(Me.Services)
                form.Effectif = effect
                form.ShowDialog(GallaTor.Winforms.Core.InitialFormPosition.Magic, Me)
            End Using

        End If
    End Sub


    ''' <summary>
    ''' The base handling runs first, then the status bar shows that a search is in progress.
    ''' </summary>
    Protected Overrides Sub BeginExecQueryAction(ByVal e As GallaTor.Data.BeginExecQueryEventArgs)
        MyBase.BeginExecQueryAction(e)

        Me.StatusSetInfo(UI.Core.FormIcons.Loupe, "Recherche des effectifs ...")
    End Sub

    Protected Overrides Sub BeginLoadDataAction(ByVal e As GallaTor.Data.BeginLoadDataEventArgs)
        MyBase.BeginLoadDataAction(e)

        Me.StatusSetInfo(UI.Core.FormIcons.Import, "Chargement des effectifs ...")
    End Sub

#End Region

    ''' <summary>
    ''' Any change to the collection refreshes the grid and the counts and button states.
    ''' </summary>
    Private Sub _Effectifs_ListChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs) Handles _Effectifs.ListChanged
        Me.dBind_Effectifs.ResetBindings(False)
        Me.CompteElements()
    End Sub

    ''' <summary>
    ''' Recounting on each row change keeps the Detail button in line with the current row.
    ''' </summary>
    Private Sub dBind_Effectifs_CurrentChanged(sender As Object, e As EventArgs) Handles dBind_Effectifs.CurrentChanged
        Me.CompteElements()
    End Sub
End Class
End Namespace
