' Gathers OpCom CSV files, either one at a time with a chosen movement type and week or by
' searching a folder with entry and exit name patterns, loads the movements they contain, and
' writes those movements as one VSE text file. Files are held in _Fichiers and movements in
' _Mouvements, each shown through its own binding source. Every action ends with CompteElements,
' whose OnCompteElements override enables controls from these collections and three busy flags.
' The steps run in order: files, then a movement load from the selected files, then the export,
' which may archive processed files before clearing the movements. User settings are read at
' construction and written back on closing and after the export folder is picked.
Imports System.ComponentModel
Imports System.IO
Imports System.IO.Abstractions
Imports Lordaren.InterServices.Objets
Imports Lordaren.Elevage.Objets
Imports Lordaren.Elevage.Objets.Arsoe
Imports Lordaren.Elevage.Objets.OpCom
Imports GallaTor.Extensions
Imports GallaTor.Objets
Imports GallaTor.UI.Core
Imports GallaTor.Winforms.KryptonToolkit.Controls

Imports System.Text
Imports GallaTor.Objets.References


Namespace Elevage.Winforms.KryptonToolkit.Forms.Ipg

''' <summary>
''' Formulaire permettant d'extraire les tiers balanc�s dans les fichiers d'un dossier dans un fichier VSE d'import OpCom.
''' </summary>
Public NotInheritable Class OpComVersVse
    Inherits GallaTor.Winforms.KryptonToolkit.Forms.BaseForm


#Region " Classes de comboboxs "

    ''' <summary>
    ''' Objet contenant une semaine.
    ''' </summary>
    Private Class SemaineComboItem
        Inherits ComboItem(Of String, String)
        '----------------------------------------------------------------------------------------------------
        ''' <summary>
        ''' Cr�e une nouvelle instance de <see cref="OpComVersVse.SemaineComboItem" />.
        ''' </summary>
        ''' <param name="item">Semaine contenu dans le combo.</param>
        Public Sub New(item As Semaine)
            ' The item is built from the week's ISO notation, a label from year and week number
            ' (week 5 of 2020 gives "2020 - Semaine 5"), and the week object itself, which the
            ' Semaine property casts back.
            MyBase.New(item.NotationISO, "{0} - Semaine {1}".ToFormatInvariant(item.NumeroAnnee, item.NumeroSemaine), item)
        End Sub

        ''' <summary>
        ''' Obtient la semaine associ�e � cette valeur de combo.
        ''' </summary>
        Public ReadOnly Property Semaine As Semaine
            Get
                Return CType(MyBase.Model, Semaine)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Collection d'objets contenant une semaine.
    ''' </summary>
    Private Class SemaineComboItemCollection
        Inherits ComboItemCollection(Of String, String, SemaineComboItem)
        '----------------------------------------------------------------------------------------------------
        ''' <summary>
        ''' Cr�e une nouvelle instance de <see cref="OpComVersVse.SemaineComboItemCollection" />.
        ''' </summary>
        Public Sub New()
            MyBase.New(False)
        End Sub
        ''' <summary>
        ''' Wraps each week in its combo item, so LoadComboSemaine can add weeks directly.
        ''' </summary>
        Public Overloads Sub Add(sem As Semaine)
            MyBase.Add(New SemaineComboItem(sem))
        End Sub
    End Class

    ''' <summary>
    ''' Objet contenant un type de mouvement.
    ''' </summary>
    Private Class TypeMvtComboItem
        Inherits ComboItem(Of TypeMouvementOpCom, String)
        ''' <summary>
        ''' The enum value is passed both as the item's key and as its model, so SelectedModel
        ''' returns the TypeMouvementOpCom that btnAddFile casts.
        ''' </summary>
        Public Sub New(id As TypeMouvementOpCom, description As String)
            MyBase.New(id, description, id)
        End Sub
    End Class

    ''' <summary>
    ''' Collection de type de mouvements.
    ''' </summary>
    Private Class TypeMvtComboItemCollection
        Inherits ComboItemCollection(Of TypeMouvementOpCom, String, TypeMvtComboItem)
        Public Sub New()
            MyBase.New(False)
        End Sub
        Public Overloads Sub Add(id As TypeMouvementOpCom, description As String)
            MyBase.Add(New TypeMvtComboItem(id, description))
        End Sub
    End Class

    ''' <summary>
    ''' Objet contenant un type d'extraction.
    ''' </summary>
    Private Class TypeExtracComboItem
        Inherits ComboItem(Of TypeExtractionOpCom, String)
        ''' <summary>
        ''' As with the movement types, the enum value serves as both key and model.
        ''' </summary>
        Public Sub New(id As TypeExtractionOpCom, description As String)
            MyBase.New(id, description, id)
        End Sub
    End Class

    ''' <summary>
    ''' Collection de types d'extractions.
    ''' </summary>
    Private Class TypeExtracComboItemCollection
        Inherits ComboItemCollection(Of TypeExtractionOpCom, String, TypeExtracComboItem)
        Public Sub New()
            MyBase.New(False)
        End Sub
        Public Overloads Sub Add(id As TypeExtractionOpCom, description As String)
            MyBase.Add(New TypeExtracComboItem(id, description))
        End Sub
    End Class

    ''' <summary>
    ''' Objet contenant un mode de recherche de fichiers OpCom.
    ''' </summary>
    Private Class FindFilesOpComModeComboItem
        Inherits ComboItem(Of FindFilesOpComMode, String)
        ''' <summary>
        ''' The search mode is its own key and model; LoadFilesAsync casts SelectedModel back to
        ''' FindFilesOpComMode.
        ''' </summary>
        Public Sub New(id As FindFilesOpComMode, description As String)
            MyBase.New(id, description, id)
        End Sub
    End Class

    ''' <summary>
    ''' Collection de modes de recherche de fichiers OpCom.
    ''' </summary>
    Private Class FindFilesOpComModeComboItemCollection
        Inherits ComboItemCollection(Of FindFilesOpComMode, String, FindFilesOpComModeComboItem)
        Public Sub New()
            MyBase.New(False)
        End Sub
        Public Overloads Sub Add(id As FindFilesOpComMode, description As String)
            MyBase.Add(New FindFilesOpComModeComboItem(id, description))
        End Sub
    End Class

#End Region

#Region " Enum "

    ''' <summary>
    ''' Type des colonnes du fichier VSE � extraire.
    ''' </summary>
    Private Enum TypeExtractionOpCom
        ''' <summary>
        ''' Extraction d'un fichier VSE des Op�rateurs Commerciaux.
        ''' </summary>
        ''' <remarks>
        ''' Destinataire � IPG.
        ''' </remarks>
        FichierVseOpCom = 1
    End Enum

#End Region

#Region " Attributs "

    ''' <summary>
    ''' Replaced by a new instance rather than cleared whenever files are reset or reloaded, so the
    ''' binding source must be repointed after each replacement.
    ''' </summary>
    Private _Fichiers As FichierOpComCollection
    ''' <summary>
    ''' Its count drives most enabling in OnCompteElements: while it holds any movement, the inputs
    ''' that define the file list are locked.
    ''' </summary>
    Private _Mouvements As MvtOpComCollection

    ''' <summary>
    ''' Last folder chosen for VSE output; it seeds the folder dialog and is saved to settings.
    ''' </summary>
    Private _VseStorageFolder As String
    ''' <summary>
    ''' Busy flags read by OnCompteElements to disable the search, load and export buttons while
    ''' their work runs.
    ''' </summary>
    Private _LoadingFiles As Boolean
    Private _LoadingMvt As Boolean
    Private _ExtractingVSE As Boolean

#End Region

#Region " Constructeur "

    ''' <summary>
    ''' Cr�e une nouvelle instance de <see cref="OpComVersVse" />.
    ''' </summary>
    Public Sub New(services As IServiceProvider)
        MyBase.New(services)

        Me.InitializeComponent()

        Me._Fichiers = FichierOpComCollection.NewInstance()
        ' Binding to the type gives the grid an empty list with the right columns before any file
        ' is added.
        Me.dBindFiles.DataSource = GetType(FichierOpCom)

        Me._Mouvements = MvtOpComCollection.NewInstance()
        Me.dBindMvts.DataSource = GetType(MvtOpCom)

        Me._LoadingFiles = False
        Me._LoadingMvt = False
        Me._ExtractingVSE = False

        Me.LoadComboTypeMvt()
        ' The year list must be filled before LoadComboSemaine, which builds its weeks from the
        ' selected year.
        Me.ctlAnnee.FillAnnees(2012)
        Me.LoadComboSemaine()
        Me.LoadComboRechFiles()
        Me.LoadComboTypeExtraction()
        Me.ctlOpenFile.Filter = "Fichier CSV (*.csv)|*.csv"

        ' Sets the initial enabled state of every control from the empty collections.
        Me.CompteElements()

        '---------- - Lit les valeurs d'initialisation ----------
        Me.LoadIniValues()
    End Sub

    ''' <summary>
    ''' Saves the current inputs so the next opening of the form restores them through
    ''' LoadIniValues.
    ''' </summary>
    Private Sub OpComVersVse_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        '---------- - Sauvegarde des valeurs utilis�es dans le fichier Ini ----------
        Me.SaveIniValues()
    End Sub


    ''' <summary>
    ''' Lit les valeurs des derniers variables stock�s dans le fichier Ini.
    ''' </summary>
    Private Sub LoadIniValues()
        Dim settings As New OpComUserSettings()

        ' Each input is restored from the matching setting that SaveIniValues writes.
        Me.ctlOpenFile.NomFichier = settings.LastPickedFileName
        Me.txtEntreeFilePattern.Text = settings.NomFichierEntrees
        Me.txtSortieFilePattern.Text = settings.NomFichierSorties
        Me.ctlSelectFolder.NomRepertoire = settings.SeekFilesFolder
        Me.txtDecalageSemaine.Value = settings.DecalageSemaine
        Me._VseStorageFolder = settings.VseStorageFolder
    End Sub

    ''' <summary>
    ''' Ecrit les valeurs utilis�es dans le fichier Ini.
    ''' </summary>
    Private Sub SaveIniValues()
        Dim settings As New OpComUserSettings()

        settings.LastPickedFileName = Me.ctlOpenFile.NomFichier
        settings.NomFichierEntrees = Me.txtEntreeFilePattern.Text
        settings.NomFichierSorties = Me.txtSortieFilePattern.Text
        settings.SeekFilesFolder = Me.ctlSelectFolder.NomRepertoire
        ' The numeric control's Value is converted to Int32 for the setting.
        settings.DecalageSemaine = Convert.ToInt32(Me.txtDecalageSemaine.Value)
        settings.VseStorageFolder = Me._VseStorageFolder
    End Sub

#End Region

#Region " Rafraichit du formulaire "

    ''' <summary>
    ''' A la demande de mise � jour des compteurs d'�l�ments.
    ''' </summary>
    ''' <param name="e">Arguments de l'�v�nement.</param>
    Protected Overrides Sub OnCompteElements(e As EventArgs)
        MyBase.OnCompteElements(e)

        ' With any movement loaded, the controls that add or search files are locked, so the
        ' movements keep matching the listed files until they are cleared.
        Me.ctlOpenFile.TextEnabled = Me._Mouvements.Count = 0
        ' Adding a single file also needs a valid file in the picker; ctlOpenFile_FileChanged
        ' re-runs this check on each change.
        Me.btnAddFile.Enabled = Me._Mouvements.Count = 0 And Me.ctlOpenFile.FichierIsValid
        Me.cmbTypeMouvement.ListeEnabled = Me._Mouvements.Count = 0
        Me.ctlAnnee.ListeEnabled = Me._Mouvements.Count = 0
        Me.cmbSemaine.ListeEnabled = Me._Mouvements.Count = 0
        Me.cmbModeRechFiles.ListeEnabled = Me._Mouvements.Count = 0
        Me.ctlSelectFolder.TextEnabled = Me._Mouvements.Count = 0
        ' The search button stays off while LoadFilesAsync runs, which keeps a second search from
        ' starting.
        Me.btnRechFiles.Enabled = Me._Mouvements.Count = 0 And Not Me._LoadingFiles
        Me.txtEntreeFilePattern.TextEnabled = Me._Mouvements.Count = 0
        Me.txtSortieFilePattern.TextEnabled = Me._Mouvements.Count = 0

        ' Loading movements needs at least one selected file and no load already running.
        Me.btnLoadMvts.Enabled = Me._Fichiers.SelectedItems.Count > 0 And Not Me._LoadingMvt
        Me.btnClearFiles.Enabled = Me._Fichiers.Count > 0

        ' The remove column is hidden once movements exist, so files can only be removed before
        ' loading.
        Me.colRetirer.Visible = Me._Mouvements.Count = 0
        Me.txtDecalageSemaine.TextEnabled = Me._Mouvements.Count = 0

        ' Export needs at least one selected movement and no export in progress.
        Me.btnLanceExtraction.Enabled = Me._Mouvements.SelectedItems.Count > 0 And Not Me._ExtractingVSE

        Me.multiSelFiles.LinkedElementsCount = Me._Fichiers.Count
        ' Each recount resets the progress bar, so any caller that needs a bar must initialize it
        ' after its last CompteElements call.
        Me.ProgressBarReset()
        Me.StatusSetInfo(FormIcons.Information, "Nb fichiers : {0} - Nb fichiers s�lectionn�s : {1} - Nb fichiers trait�s : {2} - Nb fichiers en erreur : {3} - Nb mouvements charg�s : {4}", Me._Fichiers.Count, Me._Fichiers.SelectedItems.Count, Me._Fichiers.NombreFichiersTraites, Me._Fichiers.NombreFichiersEnErreur, Me._Mouvements.Count)
    End Sub

#End Region

#Region " Actions sur les fichiers "

    ''' <summary>
    ''' Refreshes the Add button, whose state depends on whether the picked file is valid.
    ''' </summary>
    Private Sub ctlOpenFile_FileChanged(sender As Object, e As EventArgs) Handles ctlOpenFile.FileChanged
        '---------- - Mise � jour  formulaire ----------
        Me.CompteElements()
    End Sub

    Private Sub LoadComboTypeMvt()
        Dim typeExtraction As New TypeMvtComboItemCollection()
        typeExtraction.Add(TypeMouvementOpCom.Entree, "Entr�es")
        typeExtraction.Add(TypeMouvementOpCom.Sortie, "Sorties")
        Me.cmbTypeMouvement.Initialize(typeExtraction)
    End Sub

    Private Sub LoadComboSemaine()
        ' Weeks are taken from the selected year, so this runs again whenever the year changes.
        Dim anneeSel As Annee = Me.ctlAnnee.Annee.ToOldAnnee
        Dim semaineCol As New SemaineComboItemCollection()
        For Each sem As Semaine In Semaine.GetAllWeekOfYear(anneeSel)
            semaineCol.Add(sem)
        Next
        Me.cmbSemaine.Initialize(semaineCol)
    End Sub

    Private Sub ctlAnnee_AnneeChanged(sender As Object, e As EventArgs) Handles ctlAnnee.AnneeChanged
        Me.LoadComboSemaine()
    End Sub

    ''' <summary>
    ''' A file that does not exist is ignored silently; otherwise it is tagged with the selected
    ''' movement type and week.
    ''' </summary>
    Private Sub btnAddFile_Click(sender As Object, e As EventArgs) Handles btnAddFile.Click
        Dim f As IFileInfo = Me.ctlOpenFile.Fichier
        If f.Exists Then
            Dim typeMvt As TypeMouvementOpCom = CType(Me.cmbTypeMouvement.SelectedModel, TypeMouvementOpCom)
            Dim sem As Semaine = CType(Me.cmbSemaine.SelectedModel, Semaine)

            Me._Fichiers.Add(New FichierOpCom(f, typeMvt, sem))
            ' The source switches from the type placeholder to the real collection here, and
            ' ResetBindings redraws the grid with the new row.
            Me.dBindFiles.DataSource = Me._Fichiers
            Me.dBindFiles.ResetBindings(False)

            Me.CompteElements()

            ' The picker is cleared and starts next time in the folder of the file just added.
            Me.ctlOpenFile.ClearValue()
            Me.ctlOpenFile.InitialDirectory = f.DirectoryName
        End If
    End Sub

    Private Sub LoadComboRechFiles()
        Dim rechCol As New FindFilesOpComModeComboItemCollection()
        ' Only one search mode is offered, folders laid out by year then week.
        rechCol.Add(FindFilesOpComMode.StructAnneeSemaine, "Structure de dossier '...\ann�e\semaine'")
        Me.cmbModeRechFiles.Initialize(rechCol)
    End Sub

    Private Sub btnRechFiles_Click(sender As Object, e As EventArgs) Handles btnRechFiles.Click
        Me.LoadFilesAsync()
    End Sub

    ''' <summary>
    ''' Handling this event keeps the grid from showing its default error dialog for a bad cell
    ''' value.
    ''' </summary>
    Private Sub dGridFichiers_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles dGridFichiers.DataError
        e.Cancel = True
    End Sub

    Private Sub dGridFichiers_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles dGridFichiers.CurrentCellDirtyStateChanged
        ' A checkbox edit is committed at once instead of when the cell is left, so the selected
        ' count and the Load button update on each tick.
        If TypeOf CType(sender, GallaTor.Winforms.KryptonToolkit.Controls.DataGridView).CurrentCell Is DataGridViewCheckBoxCell Then
            Me.dGridFichiers.CommitEdit(DataGridViewDataErrorContexts.Commit)
            Me.CompteElements()
            Me.dBindFiles.ResetCurrentItem()
        End If
    End Sub

    Private Sub dGridFichiers_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dGridFichiers.CellClick
        ' Clicks on header cells carry a -1 index and are ignored.
        If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then
            Return
        End If
        Dim colType As String = Me.dGridFichiers.Columns(e.ColumnIndex).Name

        ' The row acted on is the binding source's current item, which the click has just made
        ' current.
        Dim mvt As FichierOpCom = CType(Me.dBindFiles.Current, FichierOpCom)
        If mvt IsNot Nothing Then
            Select Case colType
                Case "colBtnViewFile"
                    ' The file opens with the desktop's application for its type, as a link does.
                    GallaTor.Common.Navigateur.OpenUrl(mvt.Fichier.FullName)
                    Return

                Case "colRetirer"
                    ' Removes the row through the binding source, which also removes it from
                    ' _Fichiers.
                    Me.dBindFiles.RemoveCurrent()
                    Me.CompteElements()
                    Return
            End Select
        End If
    End Sub

    Private Sub btnLoadMvts_Click(sender As Object, e As EventArgs) Handles btnLoadMvts.Click
        Me.LoadMouvementsAsync()
    End Sub

    Private Sub multiSelFiles_SelectAll(sender As Object, e As EventArgs) Handles multiSelFiles.SelectAll
        ' Selection changes alter the Load button and the status counts, hence the recount.
        Me._Fichiers.SelectAll()
        Me.CompteElements()
    End Sub

    Private Sub multiSelFiles_SelectNone(sender As Object, e As EventArgs) Handles multiSelFiles.SelectNone
        Me._Fichiers.SelectNone()
        Me.CompteElements()
    End Sub

    Private Sub btnClearFiles_Click(sender As Object, e As EventArgs) Handles btnClearFiles.Click
        Me.CursorSetHourglass()
        Me.EffacerFichiers()
        Me.CursorSetDefaut()
    End Sub

    ''' <summary>
    ''' Clearing files also clears the movements built from them.
    ''' </summary>
    Private Sub EffacerFichiers()
        Me._Fichiers = FichierOpComCollection.NewInstance()
        Me.dBindFiles.DataSource = GetType(FichierOpCom)
        Me.EffacerMouvements()
    End Sub

    Private Sub btnClearMvt_Click(sender As Object, e As EventArgs) Handles btnClearMvt.Click
        Me.CursorSetHourglass()
        Me.EffacerMouvements()
        Me.CursorSetDefaut()
    End Sub

    Private Sub EffacerMouvements()
        ' File statuses are reset along with the movements, so no file is still counted as
        ' processed once the movements built from it are gone.
        Me._Fichiers.ResetAllStatut()
        Me._Mouvements = MvtOpComCollection.NewInstance()
        Me.dBindMvts.DataSource = GetType(MvtOpCom)
        Me.CompteElements()
    End Sub

    Private Sub LoadComboTypeExtraction()
        Dim typeExtraction As New TypeExtracComboItemCollection()
        typeExtraction.Add(TypeExtractionOpCom.FichierVseOpCom, "Fichier VSE Op�rateurs commerciaux")
        Me.cmbTypeExtraction.Initialize(typeExtraction)
    End Sub

#End Region

#Region " Actions principales "


    Private Sub btnFermer_Click(sender As Object, e As EventArgs) Handles btnFermer.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The busy flag and recount disable the export button while the export and its dialogs run.
    ''' </summary>
    Private Sub btnLanceExtraction_Click(sender As Object, e As EventArgs) Handles btnLanceExtraction.Click
        Me.CursorSetHourglass()

        Me._ExtractingVSE = True
        Me.CompteElements()

        ' Only the VSE OpCom export is handled; any other selected value does nothing.
        Dim typeExport As TypeExtractionOpCom = CType(Me.cmbTypeExtraction.SelectedValue, TypeExtractionOpCom)
        Select Case typeExport
            Case TypeExtractionOpCom.FichierVseOpCom
                Me.Export_Traitement1()
        End Select

        Me.CursorSetDefaut()

        Me._ExtractingVSE = False
        Me.CompteElements()
    End Sub

    ''' <summary>
    ''' Extraction � partir du traitement 1.
    ''' </summary>
    Private Sub Export_Traitement1()
        ' With no movements there is nothing to write and no dialog is shown.
        If Me._Mouvements IsNot Nothing AndAlso Me._Mouvements.Count > 0 Then

            Dim strValue As String
            Me.StatusSetInfo(FormIcons.Ouvrir, "S�lection du r�pertoire de destination du fichier VSE ...")
            Me.dial_Folder.SelectedPath = Me._VseStorageFolder
            Me.dial_Folder.Description = "S�lectionner le r�pertoire de destination du fichier VSE"
            ' A cancelled dialog or an empty path stops the export with nothing written.
            If Me.dial_Folder.ShowDialog() = DialogResult.OK AndAlso Not String.IsNullOrEmpty(Me.dial_Folder.SelectedPath) Then
                Me._VseStorageFolder = Me.dial_Folder.SelectedPath
                ' The chosen folder is saved at once, before the file is written.
                Me.SaveIniValues()
                ' The name joins the folder, the OpCom number of the first movement and a
                ' to-the-second timestamp, so exports made in different seconds never share a
                ' name.
                Dim fileToCreate As String = "{0}\VSE_OpCom_{1}_{2}.txt".ToFormatInvariant(Me._VseStorageFolder, Me._Mouvements.Item(0).OpCom.Numero, Date.Now.ToCustomString("yyyyMMddHHmmss"))
                Try
                    ' Passing False overwrites any existing file of that name instead of appending
                    ' to it.
                    Using FileOut As New StreamWriter(fileToCreate, False, Encoding.Default)

                        Me.StatusSetInfo(FormIcons.Disquette, "V�rification des tiers et cr�ation du fichier de VSE ...")
                        Me.ProgressBarInitialize(Me._Mouvements.Count)

                        Dim i As Integer = 0
                        For Each mvt As MvtOpCom In Me._Mouvements
                            ' The FICH INF header is written once, before the first movement,
                            ' carrying the total count; with 3 movements the file has the header
                            ' and then lines numbered 1, 2 and 3.
                            If i = 0 Then
                                strValue = GetVse_FICH_INF(mvt, Me._Mouvements.Count)
                                FileOut.WriteLine(strValue)
                            End If
                            ' The counter is raised before use, so movement numbers in E9 start at
                            ' 1 and end at Count.
                            i += 1
                            Me.ProgressBarSetValue(i)

                            Dim codeDestinataire As String
                            ' A gathering centre number starting with "67" gives "067IPG" and any
                            ' other gives "068IPG": "67123" gives the first, "68001" the second.
                            If mvt.CentreRassemblement.Numero.StartsWith("67", StringComparison.OrdinalIgnoreCase) Then
                                codeDestinataire = "067IPG"
                            Else
                                codeDestinataire = "068IPG"
                            End If
                            If mvt.TypeMouvement = TypeMouvementOpCom.Entree Then
                                strValue = GetVse_ENTR_CRE(i, codeDestinataire, mvt)
                            ElseIf mvt.TypeMouvement = TypeMouvementOpCom.Sortie Then
                                strValue = GetVse_SORT_CRE(i, codeDestinataire, mvt)
                            Else
                                ' Only entries and exits have a VSE line builder; any other type
                                ' throws here.
                                Throw New InvalidOperationException("Le type de mouvement '{0}' n'est pas pr�vu dans le traitement d'export VSE.".ToFormatInvariant(mvt.TypeMouvement))
                            End If
                            If Not String.IsNullOrEmpty(strValue) Then
                                FileOut.WriteLine(strValue)
                            End If
                        Next

                        FileOut.Flush()
                    End Using

                Catch ex As UnauthorizedAccessException
                    UserMessage.MessageException(ex)
                    Return
                Catch ex As IO.IOException
                    UserMessage.MessageException(ex)
                    Return
                End Try

                '-- Stocke r�sultat et force raffraichissement du grille des mouvements --
                Me.StatusClearInfo()
                Me.ProgressBarReset()

                ' Reported only after the writer has closed without error.
                UserMessage.MessageInformation("Fin d'extraction de fichier VSE", "L'extraction du fichier VSE s'est termin�e avec succ�s." & Environment.NewLine & "Le fichier '{0}' a �t� cr�� avec {1} mouvements.", fileToCreate, Me._Mouvements.Count)

                '-- Si ok, on demande si on archive les fichiers traites --
                If UserMessage.MessageQuestion(MessageQuestionType.YesNo, "Archiver les fichiers trait�s ?", "L'extraction des VSE s'�tant bien d�roul�e, voulez-vous archiver les fichiers correspondants aux mouvements extraits ?") = UserMessageResponse.Yes Then
                    ' Archiving runs before EffacerMouvements, which calls ResetAllStatut on the
                    ' files, while the processed files still carry the Traite status that
                    ' ArchiverFichiers checks.
                    Me.ArchiverFichiers()
                End If

                '-- Efface des mouvements --
                Me.EffacerMouvements()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds one entry line: E8 holds the OpCom number, E9 the line number and E10 the destination
    ''' code, then C1 to C10 hold the animal, date, gathering centre and client; entries write "F"
    ''' in C5 and also write C12 as 0.
    ''' </summary>
    Private Shared Function GetVse_ENTR_CRE(numVse As Integer, codeDestinataire As String, mvt As MvtOpCom) As String
        Dim ligneVse As New Vse("ENTR", "CRE", CdcBdni.Souche)
        Dim vnd As String = mvt.OpCom.Numero
        ligneVse.WriteZone("E8", vnd)
        ligneVse.WriteZone("E9", numVse)
        ligneVse.WriteZone("E10", codeDestinataire)
        ligneVse.WriteZone("C1", mvt.Bovin.CodePays)
        ligneVse.WriteZone("C2", mvt.Bovin.NumeroNational)
        ligneVse.WriteZone("C3", "10")
        ligneVse.WriteZone("C4", mvt.DateMouvement)
        ligneVse.WriteZone("C5", "F")
        ligneVse.WriteZone("C6", mvt.CentreRassemblement.CodePays)
        ligneVse.WriteZone("C7", mvt.CentreRassemblement.Numero)
        ligneVse.WriteZone("C8", mvt.Client.CodePays)
        ligneVse.WriteZone("C9", mvt.Client.Numero)
        ligneVse.WriteZone("C10", mvt.DenominationClient)
        ligneVse.WriteZone("C12", 0)
        Return ligneVse.ToString()
    End Function

    ''' <summary>
    ''' Same zones as the entry line except that C5 is "S" and C12 is not written.
    ''' </summary>
    Private Shared Function GetVse_SORT_CRE(numVse As Integer, codeDestinataire As String, mvt As MvtOpCom) As String
        Dim ligneVse As New Vse("SORT", "CRE", CdcBdni.Souche)
        Dim vnd As String = mvt.OpCom.Numero
        ligneVse.WriteZone("E8", vnd)
        ligneVse.WriteZone("E9", numVse)
        ligneVse.WriteZone("E10", codeDestinataire)
        ligneVse.WriteZone("C1", mvt.Bovin.CodePays)
        ligneVse.WriteZone("C2", mvt.Bovin.NumeroNational)
        ligneVse.WriteZone("C3", "10")
        ligneVse.WriteZone("C4", mvt.DateMouvement)
        ligneVse.WriteZone("C5", "S")
        ligneVse.WriteZone("C6", mvt.CentreRassemblement.CodePays)
        ligneVse.WriteZone("C7", mvt.CentreRassemblement.Numero)
        ligneVse.WriteZone("C8", mvt.Client.CodePays)
        ligneVse.WriteZone("C9", mvt.Client.Numero)
        ligneVse.WriteZone("C10", mvt.DenominationClient)
        Return ligneVse.ToString()
    End Function

    ''' <summary>
    ''' Header line: the OpCom number goes in E3 and, with the ".E00000X" suffix, in C1; C3 holds
    ''' the number of movement lines that follow.
    ''' </summary>
    Private Shared Function GetVse_FICH_INF(mvt As MvtOpCom, nbEnr As Integer) As String
        Dim ligneVse As New Vse("FICH", "INF", CdcBdni.Souche)
        Dim vnd As String = mvt.OpCom.Numero
        ligneVse.WriteZone("E3", vnd)
        ligneVse.WriteZone("E4", "054ARS")
        ligneVse.WriteZone("E9", 0)
        ligneVse.WriteZone("E12", 3)
        ligneVse.WriteZone("E13", "N")
        ligneVse.WriteZone("C1", vnd & ".E00000X")
        ligneVse.WriteZone("C3", nbEnr)
        ligneVse.WriteZone("C8", 0)
        Return ligneVse.ToString()
    End Function

#End Region

#Region " Fonctions perso "

    ''' <summary>
    ''' Each archived file is removed from the list and the scan restarts from index 0, because
    ''' removal shifts later indexes and the loop bound was fixed at the start.
    ''' </summary>
    Private Sub ArchiverFichiers()
        Dim i As Integer

Start:
        For i = 0 To Me._Fichiers.Count - 1
            Dim fichOpCom As FichierOpCom = Me._Fichiers(i)
            ' Files not processed, or whose Archiver call returns False, stay in the list and are
            ' skipped on each pass; with A processed, B not, C processed, A is archived, then the
            ' scan restarts, skips B and archives C, leaving only B.
            If fichOpCom.Statut = StatutFichierOpCom.Traite Then
                Dim res As Boolean = fichOpCom.Archiver()
                If res Then
                    '-- Parcours � nouveau la collection pour v�rifier si il reste des fichiers � archiver --
                    Me._Fichiers.RemoveAt(i)
                    GoTo Start
                End If
            End If
        Next
    End Sub

#End Region

#Region " Appels asynchrones "

    ''' <summary>
    ''' Charge asynchronement la liste des fichiers.
    ''' </summary>
    Private Async Sub LoadFilesAsync()
        ' The flag and recount disable the search button before the await, so a second click
        ' cannot start another search.
        Me._LoadingFiles = True
        Me.CompteElements()

        ' The previous file list and its movements are dropped before searching, even when the
        ' inputs turn out invalid.
        Me.EffacerFichiers()
        ' Needs a valid folder, both name patterns and a search mode; otherwise only the busy flag
        ' is cleared.
        If Me.ctlSelectFolder.RepertoireIsValid AndAlso
                Not String.IsNullOrWhiteSpace(Me.txtEntreeFilePattern.Text) AndAlso
                   Not String.IsNullOrWhiteSpace(Me.txtSortieFilePattern.Text) AndAlso
                Me.cmbModeRechFiles.SelectedModel IsNot Nothing Then

            Dim folder As IDirectoryInfo = Me.ctlSelectFolder.Repertoire
            Dim patternEntree As String = Me.txtEntreeFilePattern.Text
            Dim patternSortie As String = Me.txtSortieFilePattern.Text
            Dim findMode As FindFilesOpComMode = CType(Me.cmbModeRechFiles.SelectedModel, FindFilesOpComMode)

            Me.StatusSetInfo(FormIcons.Sablier, "Recherches des fichiers en cours ...")
            Me.CursorSetHourglass()

            ' Progress is created on the UI thread, so ProgressFiles_Report runs there and may
            ' update controls.
            Dim progress = New Progress(Of ProgressInfo)(AddressOf Me.ProgressFiles_Report)
            ' ConfigureAwait(True) resumes on the UI thread, as the binding and status updates
            ' that follow require.
            Me._Fichiers = Await FichierOpComCollection.LoadAsync(folder, patternEntree, patternSortie, findMode, progress).ConfigureAwait(True)

            Me.dBindFiles.DataSource = Me._Fichiers

            Me.CursorSetDefaut()
            Me._LoadingFiles = False
            Me.CompteElements()

            ' An empty result leaves the form usable and only warns, naming the searched folder.
            If Me._Fichiers.Count = 0 Then
                UserMessage.MessageWarning("Aucun fichier charg�", "La recherche s'est termin�e sans trouver de fichiers correspondants aux crit�res recherch�s dans le dossier '{0}' et ses sous-dossiers.", folder.FullName)
            End If
        Else
            Me._LoadingFiles = False
            Me.CompteElements()
        End If
    End Sub
    Private Sub ProgressFiles_Report(obj As ProgressInfo)
        If obj IsNot Nothing Then
            ' The bar is reset by CompteElements before the search, so the first report sets its
            ' maximum from the loader's value.
            If Not Me.ProgressBarInitialized Then
                Me.ProgressBarInitialize(obj.Maximum)
            End If
            Me.ProgressBarSetValue(obj.Position)
            Me.StatusSetInfo(FormIcons.Import, "Chargement du fichier {0} en cours ...", obj.Message)
        End If
    End Sub

    ''' <summary>
    ''' Charge asynchronement la liste des mouvements � partir des fichiers.
    ''' </summary>
    Private Async Sub LoadMouvementsAsync()
        Me._LoadingMvt = True
        ' EffacerMouvements recounts, which disables the Load button now that the flag is set.
        Me.EffacerMouvements()

        Try
            Me.StatusSetInfo(FormIcons.Sablier, "Chargement des mouvement dans les fichiers en cours ...")
            Me.CursorSetHourglass()

            '-------------------------------------------
            ' Charge les mouvements � partir des fichiers
            '-------------------------------------------
            Dim progress = New Progress(Of ProgressInfo)(AddressOf Me.ProgressMvt_Report)

            ' Initialized after EffacerMouvements, since its recount resets the bar; the bar
            ' counts files, and ProgressMvt_Report only moves its position.
            Me.ProgressBarInitialize(Me._Fichiers.Count)
            ' The week offset from the form is passed as an Int32 to the loader.
            Me._Mouvements = Await MvtOpComCollection.LoadAsync(Me._Fichiers, Convert.ToInt32(Me.txtDecalageSemaine.Value), progress).ConfigureAwait(True)

            '-----------------------------------------
            ' Associe les mouvements � la grille
            '-----------------------------------------
            Me.dBindMvts.DataSource = Me._Mouvements
            If Me._Mouvements.Count = 0 Then
                UserMessage.MessageWarning("Aucun mouvement charg�", "Aucun mouvement n'a pu �tre charg� � partir de la liste de fichiers s�lectionn�e.")
            Else
                UserMessage.MessageInformation("Importation de mouvements OpCom", "L'importation est termin�e. Elle a permis de r�cup�rer {0} mouvements contenus dans les fichiers CSV.", Me._Mouvements.Count)
            End If

        Catch ex As IOException
            UserMessage.MessageException(ex)
            UserMessage.MessageCritical("Importation de mouvements OpCom", "L'importation n'a pas pu �tre r�alis�e suite � une erreur.")
            Me.EffacerMouvements()

            Me._Fichiers.SelectAll()

        Finally
            Me.CursorSetDefaut()
            Me._LoadingMvt = False
            Me.CompteElements()
        End Try

    End Sub
    ''' <summary>
    ''' Does not initialize the bar; it relies on LoadMouvementsAsync having set the maximum to the
    ''' file count.
    ''' </summary>
    Private Sub ProgressMvt_Report(obj As ProgressInfo)
        If obj IsNot Nothing Then
            Me.ProgressBarSetValue(obj.Position)
            Me.StatusSetInfo(FormIcons.Import, "Chargement des mouvements du fichier {0} en cours ...", obj.Message)
        End If
    End Sub

#End Region

End Class

End Namespace
