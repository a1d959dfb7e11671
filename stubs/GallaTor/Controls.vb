' Stand-in for the GallaTor framework's labelled controls (GallaTor.Winforms.KryptonToolkit.Controls,
' the vendor's, not served by any registry): a caption on the left of an input control.
Imports System.IO.Abstractions

Namespace GallaTor.Winforms.KryptonToolkit.Controls

    Public Enum BackStyleType
        Disabled
        Transparent
        Transparente = Transparent
        Flat
        OnDialog
        Opaque
        OpaqueWhenFocused
        Alternate
        Arrondi
        BackDivBackStyle
        Control
        ControlParentBackcolor
        Grid
        Inherit
        UseParent
        UserControlInheritedStyle
    End Enum

    ''' <summary>A caption and an input control side by side.</summary>
    Public MustInherit Class LabeledControl
        Inherits UserControl
        Implements ISupportInitialize

        ' The caption keeps the labelled controls' caption font (that of the designers' labelled controls),
        ' whatever Font a designer gives the control for its box, so that the box keeps the room its
        ' designer gave it.
        Private Shared ReadOnly PoliceTitre As New Font("Arial", 8.25F)
        Private ReadOnly _Label As New Label With {.Dock = DockStyle.Left, .AutoSize = True, .TextAlign = ContentAlignment.MiddleLeft, .Font = PoliceTitre}

        ''' <summary>Titre is the caption under another name.</summary>
        Public Property Titre As String
            Get
                Return LabelText
            End Get
            Set(value As String)
                LabelText = value
            End Set
        End Property

        Protected Sub New(input As Control)
            input.Dock = DockStyle.Fill
            Controls.Add(input)
            Controls.Add(_Label)
            ' Mono hands a source DBNull for an empty value even where its property is a String, which
            ' fails the control's validation (and so every close of its form); .NET hands Nothing.
            ' Mono's bindings don't read the value again when their BindingSource tells that an item's
            ' property changed, as .NET's do: the control reads its binding of that property (unless it
            ' is being edited).
            AddHandler DataBindings.CollectionChanged,
                Sub(s, e)
                    Dim b As Binding = TryCast(e.Element, Binding)
                    If b Is Nothing Then Return
                    b.DataSourceNullValue = Nothing
                    Dim source As BindingSource = TryCast(b.DataSource, BindingSource)
                    If source Is Nothing OrElse e.Action <> CollectionChangeAction.Add Then Return
                    AddHandler source.ListChanged, Sub(s2, e2)
                                                       If e2.ListChangedType = ListChangedType.ItemChanged AndAlso e2.PropertyDescriptor IsNot Nothing AndAlso
                                                          e2.PropertyDescriptor.Name = b.BindingMemberInfo.BindingField AndAlso b.Control Is Me AndAlso Not ContainsFocus Then b.ReadValue()
                                                   End Sub
                End Sub
        End Sub

        Public Property LabelText As String
            Get
                Return _Label.Text
            End Get
            Set(value As String)
                _Label.Text = value
            End Set
        End Property

        Public Property BackStyleType As BackStyleType

        Public Property ShowLabel As Boolean
            Get
                Return _Label.Visible
            End Get
            Set(value As Boolean)
                _Label.Visible = value
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

    End Class

    ''' <summary>A file path typed or chosen with an open-file dialog.</summary>
    Public Class LabeledOpenFileTextBox
        Inherits LabeledControl

        Private Shared ReadOnly _FileSystem As IFileSystem = New FileSystem()
        Private ReadOnly _TextBox As TextBox
        Private ReadOnly _Button As Button

        Public Sub New()
            Me.New(New TextBox)
        End Sub

        Private Sub New(textBox As TextBox)
            MyBase.New(textBox)
            _TextBox = textBox
            _Button = New Button With {.Text = "...", .Dock = DockStyle.Right, .Width = 26}
            AddHandler _Button.Click, AddressOf Choisir
            AddHandler _TextBox.TextChanged, Sub(s, e) RaiseEvent FileChanged(Me, EventArgs.Empty)
            Controls.Add(_Button)
        End Sub

        ''' <summary>Raised when the path shown changes.</summary>
        Public Event FileChanged As EventHandler

        Public Property InitialDirectory As String
        Public Property Filter As String

        Public Property [ReadOnly] As Boolean
            Get
                Return _TextBox.ReadOnly
            End Get
            Set(value As Boolean)
                _TextBox.ReadOnly = value
            End Set
        End Property

        ''' <summary>The path shown.</summary>
        Public Property NomFichier As String
            Get
                Return _TextBox.Text
            End Get
            Set(value As String)
                _TextBox.Text = value
            End Set
        End Property

        ''' <summary>The file chosen, or Nothing when no path is given.</summary>
        Public ReadOnly Property Fichier As IFileInfo
            Get
                If String.IsNullOrWhiteSpace(NomFichier) Then Return Nothing
                Return _FileSystem.FileInfo.New(NomFichier)
            End Get
        End Property

        ''' <summary>True when the path names an existing file.</summary>
        Public ReadOnly Property FichierIsValid As Boolean
            Get
                Return Fichier IsNot Nothing AndAlso Fichier.Exists
            End Get
        End Property

        Public Property TextEnabled As Boolean
            Get
                Return _TextBox.Enabled
            End Get
            Set(value As Boolean)
                _TextBox.Enabled = value
                _Button.Enabled = value
            End Set
        End Property

        Public Sub ClearValue()
            NomFichier = String.Empty
        End Sub

        Private Sub Choisir(sender As Object, e As EventArgs)
            Using dlg As New OpenFileDialog With {.InitialDirectory = InitialDirectory, .Filter = Filter, .CheckFileExists = False, .FileName = NomFichier}
                If dlg.ShowDialog(FindForm()) = DialogResult.OK Then NomFichier = dlg.FileName
            End Using
        End Sub

    End Class

    ''' <summary>A folder path typed or chosen with a folder dialog.</summary>
    Public Class LabeledSelectFolderTextBox
        Inherits LabeledControl

        Private Shared ReadOnly _FileSystem As IFileSystem = New FileSystem()
        Private ReadOnly _TextBox As TextBox
        Private ReadOnly _Button As Button

        Public Sub New()
            Me.New(New TextBox)
        End Sub

        Private Sub New(textBox As TextBox)
            MyBase.New(textBox)
            _TextBox = textBox
            _Button = New Button With {.Text = "...", .Dock = DockStyle.Right, .Width = 26}
            AddHandler _Button.Click, AddressOf Choisir
            Controls.Add(_Button)
        End Sub

        ''' <summary>The path shown.</summary>
        Public Property NomRepertoire As String
            Get
                Return _TextBox.Text
            End Get
            Set(value As String)
                _TextBox.Text = value
            End Set
        End Property

        ''' <summary>The folder chosen, or Nothing when no path is given.</summary>
        Public ReadOnly Property Repertoire As IDirectoryInfo
            Get
                If String.IsNullOrWhiteSpace(NomRepertoire) Then Return Nothing
                Return _FileSystem.DirectoryInfo.New(NomRepertoire)
            End Get
        End Property

        ''' <summary>True when the path names an existing folder.</summary>
        Public ReadOnly Property RepertoireIsValid As Boolean
            Get
                Return Repertoire IsNot Nothing AndAlso Repertoire.Exists
            End Get
        End Property

        Public Property TextEnabled As Boolean
            Get
                Return _TextBox.Enabled
            End Get
            Set(value As Boolean)
                _TextBox.Enabled = value
                _Button.Enabled = value
            End Set
        End Property

        Private Sub Choisir(sender As Object, e As EventArgs)
            Using dlg As New FolderBrowserDialog With {.SelectedPath = NomRepertoire}
                If dlg.ShowDialog(FindForm()) = DialogResult.OK Then NomRepertoire = dlg.SelectedPath
            End Using
        End Sub

    End Class

    ''' <summary>A date that may be left empty (unticked), which reads as Date.MinValue.</summary>
    Public Class LabeledDateSelector
        Inherits LabeledControl

        Private WithEvents _Picker As DateTimePicker

        Public Sub New()
            Me.New(New DateTimePicker With {.ShowCheckBox = True, .Format = DateTimePickerFormat.Short})
        End Sub

        Private Sub New(picker As DateTimePicker)
            MyBase.New(picker)
            _Picker = picker
        End Sub

        ''' <summary>The Delete key empties the date (unticks the box).</summary>
        Public Property ClearOnDeletePressed As Boolean

        Private Sub Picker_KeyDown(sender As Object, e As KeyEventArgs) Handles _Picker.KeyDown
            If ClearOnDeletePressed AndAlso e.KeyCode = Keys.Delete Then _Picker.Checked = False
        End Sub

        Public Property CustomFormat As String
            Get
                Return _Picker.CustomFormat
            End Get
            Set(value As String)
                _Picker.CustomFormat = value
            End Set
        End Property

        Public Property Format As DateTimePickerFormat
            Get
                Return _Picker.Format
            End Get
            Set(value As DateTimePickerFormat)
                _Picker.Format = value
            End Set
        End Property

        Public Property MinDate As Date
            Get
                Return _Picker.MinDate
            End Get
            Set(value As Date)
                _Picker.MinDate = value
            End Set
        End Property

        Public Property MaxDate As Date
            Get
                Return _Picker.MaxDate
            End Get
            Set(value As Date)
                _Picker.MaxDate = value
            End Set
        End Property

        ''' <summary>The text shown in place of an empty date (kept: the picker shows its box unticked).</summary>
        Public Property CustomNullText As String

        Public Property [ReadOnly] As Boolean
            Get
                Return Not _Picker.Enabled
            End Get
            Set(value As Boolean)
                _Picker.Enabled = Not value
            End Set
        End Property

        ''' <summary>A date is chosen (the box is ticked).</summary>
        Public Property Checked As Boolean
            Get
                Return _Picker.Checked
            End Get
            Set(value As Boolean)
                _Picker.Checked = value
            End Set
        End Property

        Public Property DateEnabled As Boolean
            Get
                Return _Picker.Enabled
            End Get
            Set(value As Boolean)
                _Picker.Enabled = value
            End Set
        End Property

        ''' <summary>The date chosen, or Date.MinValue when none is.</summary>
        Public Property Value As Date
            Get
                Return If(_Picker.Checked, _Picker.Value.Date, Date.MinValue)
            End Get
            Set(value As Date)
                _Picker.Checked = (value <> Date.MinValue)
                If value <> Date.MinValue Then _Picker.Value = value
            End Set
        End Property

    End Class

    ''' <summary>A caption and a text box; events of the text box are raised by the control.</summary>
    Public Class LabeledTextBox
        Inherits LabeledControl

        Private ReadOnly _TextBox As TextBox

        Public Sub New()
            Me.New(New TextBox)
        End Sub

        Private Sub New(textBox As TextBox)
            MyBase.New(textBox)
            _TextBox = textBox
            AddHandler _TextBox.TextChanged, Sub(s, e) OnTextChanged(e)
            AddHandler _TextBox.KeyDown, Sub(s, e) OnKeyDown(e)
            AddHandler _TextBox.LostFocus, Sub(s, e) OnLostFocus(e)
        End Sub

        <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)>
        Public Overrides Property Text As String
            Get
                Return _TextBox.Text
            End Get
            Set(value As String)
                _TextBox.Text = value
            End Set
        End Property

        Public Property MaxLength As Integer
            Get
                Return _TextBox.MaxLength
            End Get
            Set(value As Integer)
                _TextBox.MaxLength = value
            End Set
        End Property

        Public Property [ReadOnly] As Boolean
            Get
                Return _TextBox.ReadOnly
            End Get
            Set(value As Boolean)
                _TextBox.ReadOnly = value
            End Set
        End Property

        Public Property Multiline As Boolean
            Get
                Return _TextBox.Multiline
            End Get
            Set(value As Boolean)
                _TextBox.Multiline = value
            End Set
        End Property

        Public Property TextAlign As HorizontalAlignment
            Get
                Return _TextBox.TextAlign
            End Get
            Set(value As HorizontalAlignment)
                _TextBox.TextAlign = value
            End Set
        End Property

        Public Property CharacterCasing As CharacterCasing
            Get
                Return _TextBox.CharacterCasing
            End Get
            Set(value As CharacterCasing)
                _TextBox.CharacterCasing = value
            End Set
        End Property

        Public Property TextBackColor As Color
            Get
                Return _TextBox.BackColor
            End Get
            Set(value As Color)
                If Not value.IsEmpty Then _TextBox.BackColor = value
            End Set
        End Property

        Public Property TextEnabled As Boolean
            Get
                Return _TextBox.Enabled
            End Get
            Set(value As Boolean)
                _TextBox.Enabled = value
            End Set
        End Property

        Public Overrides ReadOnly Property Focused As Boolean
            Get
                Return _TextBox.Focused
            End Get
        End Property

        Public Shadows Function Focus() As Boolean
            Return _TextBox.Focus()
        End Function

    End Class

    ''' <summary>A text box for a decimal number between MinimumValue and MaximumValue.</summary>
    Public Class DecimalTextBox
        Inherits TextBox
        Implements ISupportInitialize

        Private _Value As Decimal

        Public Event ValueChanged As EventHandler

        Public Sub New()
            TextAlign = HorizontalAlignment.Right
        End Sub

        Public Property MinimumValue As Decimal = Decimal.MinValue
        Public Property MaximumValue As Decimal = Decimal.MaxValue
        Public Property MaximumDecimales As Integer = 2
        Public Property ShowZero As Boolean = True
        Public Property TextColor As Color
        Public Property ContentBackColor As Color
        Public Property ErrorTextColor As Color
        Public Property ErrorContentBackColor As Color

        Public Property TextEnabled As Boolean
            Get
                Return Enabled
            End Get
            Set(value As Boolean)
                Enabled = value
            End Set
        End Property

        Public Property Value As Decimal
            Get
                Return _Value
            End Get
            Set(value As Decimal)
                value = Math.Round(Math.Max(MinimumValue, Math.Min(MaximumValue, value)), MaximumDecimales)
                Dim changed As Boolean = (value <> _Value)
                _Value = value
                Text = If(value = 0D AndAlso Not ShowZero, String.Empty, value.ToString("N" & MaximumDecimales))
                If changed Then RaiseEvent ValueChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Protected Overrides Sub OnValidating(e As CancelEventArgs)
            Dim d As Decimal
            If String.IsNullOrWhiteSpace(Text) Then
                Value = 0D
            ElseIf Decimal.TryParse(Text.Replace(" ", ""), d) Then
                Value = d
            Else
                Value = _Value
            End If
            MyBase.OnValidating(e)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>A caption and a decimal text box.</summary>
    Public Class LabeledDecimalTextBox
        Inherits LabeledControl

        Private ReadOnly _Box As DecimalTextBox

        Public Event ValueChanged As EventHandler

        Public Sub New()
            Me.New(New DecimalTextBox)
        End Sub

        Private Sub New(box As DecimalTextBox)
            MyBase.New(box)
            _Box = box
            AddHandler _Box.ValueChanged, Sub(s, e) RaiseEvent ValueChanged(Me, e)
        End Sub

        Public Property Value As Decimal
            Get
                Return _Box.Value
            End Get
            Set(value As Decimal)
                _Box.Value = value
            End Set
        End Property

        Public Property MinimumValue As Decimal
            Get
                Return _Box.MinimumValue
            End Get
            Set(value As Decimal)
                _Box.MinimumValue = value
            End Set
        End Property

        Public Property MaximumValue As Decimal
            Get
                Return _Box.MaximumValue
            End Get
            Set(value As Decimal)
                _Box.MaximumValue = value
            End Set
        End Property

        Public Property MaximumDecimales As Integer
            Get
                Return _Box.MaximumDecimales
            End Get
            Set(value As Integer)
                _Box.MaximumDecimales = value
            End Set
        End Property

        Public Property ShowZero As Boolean
            Get
                Return _Box.ShowZero
            End Get
            Set(value As Boolean)
                _Box.ShowZero = value
            End Set
        End Property

        Public Property MaxLength As Integer
            Get
                Return _Box.MaxLength
            End Get
            Set(value As Integer)
                _Box.MaxLength = value
            End Set
        End Property

        Public Property TextEnabled As Boolean
            Get
                Return _Box.Enabled
            End Get
            Set(value As Boolean)
                _Box.Enabled = value
            End Set
        End Property

        Public Property TextColor As Color
        Public Property ContentBackColor As Color
        Public Property ErrorTextColor As Color
        Public Property ErrorContentBackColor As Color
    End Class

    ''' <summary>A caption and a drop-down list of combo items (see GallaTor.UI.Core.IComboItem).</summary>
    Public Class LabeledComboBox
        Inherits LabeledControl

        Private ReadOnly _Combo As ComboBox

        Public Event ValueChanged As EventHandler

        Public Sub New()
            Me.New(New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList})
        End Sub

        Private Sub New(combo As ComboBox)
            MyBase.New(combo)
            _Combo = combo
            AddHandler _Combo.SelectedIndexChanged, Sub(s, e)
                                                        RaiseEvent SelectedValueChanged(Me, EventArgs.Empty)
                                                        RaiseEvent ValueChanged(Me, EventArgs.Empty)
                                                        EcrireValeurChoisie()
                                                    End Sub
        End Sub

        ''' <summary>Raised before ValueChanged, so a binding on SelectedValue has pushed the value when ValueChanged runs.</summary>
        Public Event SelectedValueChanged As EventHandler

        ''' <summary>Fills the list with <paramref name="items"/> and selects the item whose id or model is <paramref name="selected"/>.</summary>
        Public Sub Initialize(items As IEnumerable, Optional selected As Object = Nothing)
            _Combo.Items.Clear()
            For Each item As GallaTor.UI.Core.IComboItem In items
                _Combo.Items.Add(item)
            Next
            If selected IsNot Nothing Then
                SelectedValue = selected
            ElseIf _Combo.Items.Count > 0 Then
                _Combo.SelectedIndex = 0
            End If
        End Sub

        Public Sub Clear()
            _Combo.Items.Clear()
            RaiseEvent ValueChanged(Me, EventArgs.Empty)
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _Combo.Items.Count
            End Get
        End Property

        ' .NET writes a control's value to its source on BindingSource.EndEdit; Mono doesn't, so the
        ' item chosen is written at once to a source bound on validation.
        Private Sub EcrireValeurChoisie()
            For Each b As Binding In DataBindings
                If b.IsBinding AndAlso b.DataSourceUpdateMode = DataSourceUpdateMode.OnValidation AndAlso SelectedItem IsNot Nothing Then b.WriteValue()
            Next
        End Sub

        Public Sub SelectFirstItem()
            If _Combo.Items.Count > 0 Then _Combo.SelectedIndex = 0
        End Sub

        Public ReadOnly Property SelectedItem As GallaTor.UI.Core.IComboItem
            Get
                Return TryCast(_Combo.SelectedItem, GallaTor.UI.Core.IComboItem)
            End Get
        End Property

        Public ReadOnly Property SelectedModel As Object
            Get
                Return SelectedItem?.Model
            End Get
        End Property

        Public Function GiveSelectedModel(Of T)() As T
            Return If(SelectedModel Is Nothing, Nothing, CType(SelectedModel, T))
        End Function

        ''' <summary>The id of the item chosen; setting it chooses the item with that id (or that model).</summary>
        Public Property SelectedValue As Object
            Get
                Return SelectedItem?.IdValue
            End Get
            Set(value As Object)
                For i As Integer = 0 To _Combo.Items.Count - 1
                    Dim item = DirectCast(_Combo.Items(i), GallaTor.UI.Core.IComboItem)
                    If Object.Equals(item.IdValue, value) OrElse Object.Equals(item.Model, value) Then
                        _Combo.SelectedIndex = i
                        Return
                    End If
                Next
                _Combo.SelectedIndex = -1
            End Set
        End Property

        Public Property ListeEnabled As Boolean
            Get
                Return _Combo.Enabled
            End Get
            Set(value As Boolean)
                _Combo.Enabled = value
            End Set
        End Property
    End Class

    ''' <summary>A caption and a list of years; Annee is the year chosen (Nothing when none).</summary>
    Public Class AnneeSelector
        Inherits LabeledControl

        Private ReadOnly _Combo As ComboBox

        Public Event AnneeChanged As EventHandler

        Public Sub New()
            Me.New(New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList})
        End Sub

        Private Sub New(combo As ComboBox)
            MyBase.New(combo)
            _Combo = combo
            AddHandler _Combo.SelectedIndexChanged, Sub(s, e) RaiseEvent AnneeChanged(Me, EventArgs.Empty)
            FillAnnees(Date.Today.Year - 10)
        End Sub

        ''' <summary>Lists the years from <paramref name="premiere"/> to next year, the current one chosen.</summary>
        Public Sub FillAnnees(premiere As Integer)
            FillAnnees(premiere, Date.Today.Year + 1)
        End Sub

        ''' <summary>Lists the years from <paramref name="premiere"/> to <paramref name="derniere"/>, the current one (or the last) chosen.</summary>
        Public Sub FillAnnees(premiere As Integer, derniere As Integer)
            _Combo.Items.Clear()
            For a As Integer = derniere To premiere Step -1
                _Combo.Items.Add(a)
            Next
            Dim courante As Integer = Math.Min(Date.Today.Year, derniere)
            _Combo.SelectedItem = If(_Combo.Items.Contains(courante), CObj(courante), If(_Combo.Items.Count > 0, _Combo.Items(0), Nothing))
        End Sub

        ''' <summary>Lists the years from <paramref name="premiere"/> to the current one, or to next year when <paramref name="anneeSuivante"/>.</summary>
        Public Sub FillAnnees(premiere As Integer, anneeSuivante As Boolean)
            FillAnnees(premiere, Date.Today.Year + If(anneeSuivante, 1, 0))
        End Sub

        Public Property Annee As GallaTor.Objets.References.Annee
            Get
                If _Combo.SelectedItem Is Nothing Then Return Nothing
                Return New GallaTor.Objets.References.Annee(CInt(_Combo.SelectedItem))
            End Get
            Set(value As GallaTor.Objets.References.Annee)
                If value Is Nothing Then
                    _Combo.SelectedIndex = -1
                Else
                    If Not _Combo.Items.Contains(value.AnneeNumber) Then _Combo.Items.Add(value.AnneeNumber)
                    _Combo.SelectedItem = value.AnneeNumber
                End If
            End Set
        End Property

        Public Property ListeEnabled As Boolean
            Get
                Return _Combo.Enabled
            End Get
            Set(value As Boolean)
                _Combo.Enabled = value
            End Set
        End Property
    End Class

    ''' <summary>Two links that ask to tick all or none of the rows of a list.</summary>
    Public Class MultiSelect
        Inherits UserControl
        Implements ISupportInitialize

        ' Two boxes, ticked and empty, so both fit the 50 pixels the screens give the control.
        Private ReadOnly _Tous As New LinkLabel With {.Text = ChrW(&H2611), .AutoSize = True, .Dock = DockStyle.Left}
        Private ReadOnly _Aucun As New LinkLabel With {.Text = ChrW(&H2610), .AutoSize = True, .Dock = DockStyle.Left}
        Private ReadOnly _Aide As New ToolTip

        Public Event SelectAll As EventHandler
        Public Event SelectNone As EventHandler

        Public Sub New()
            Controls.Add(_Aucun)
            Controls.Add(_Tous)
            AddHandler _Tous.LinkClicked, Sub(s, e) PerformSelectAll()
            AddHandler _Aucun.LinkClicked, Sub(s, e) PerformSelectNone()
            _Aide.SetToolTip(_Tous, "Tout sélectionner")
            _Aide.SetToolTip(_Aucun, "Tout désélectionner")
        End Sub

        Public Sub PerformSelectAll()
            RaiseEvent SelectAll(Me, EventArgs.Empty)
        End Sub

        Public Sub PerformSelectNone()
            RaiseEvent SelectNone(Me, EventArgs.Empty)
        End Sub

        Public Property LinkedElementsCount As Integer

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>
    ''' The framework's grid: a Windows Forms DataGridView with its menu settings. Under Mono the grid
    ''' keeps the columns it matched when first bound, and a BindingSource on another BindingSource
    ''' neither follows a DataMember naming a list of the other's current row nor keeps a DataMember
    ''' set before its DataSource: this grid binds again when the kind of rows of its source changes,
    ''' and itself follows such a list (when the DataMember was dropped, the list property of the
    ''' other's rows that holds this grid's columns).
    ''' </summary>
    Public Class DataGridView
        Inherits System.Windows.Forms.DataGridView

        Public Property DisableContextMenu As Boolean
        Public Property DisableTopLeftMenu As Boolean
        Public Property HideOuterBorders As Boolean

        ''' <summary>Empties the grid's context menu.</summary>
        Public Sub ResetMenuContextuel()
            If ContextMenuStrip Is Nothing Then
                ContextMenuStrip = New ContextMenuStrip
                AddHandler ContextMenuStrip.Opening, Sub(s, e)
                                                         For Each i As ToolStripItem In ContextMenuStrip.Items
                                                             Dim cmd = TryCast(i.Tag, Krypton.Toolkit.KryptonCommand)
                                                             If cmd IsNot Nothing Then i.Enabled = cmd.Enabled
                                                         Next
                                                     End Sub
            End If
            ContextMenuStrip.Items.Clear()
        End Sub

        ''' <summary>Adds a heading (a line that can't be clicked) to the context menu.</summary>
        Public Sub ContextAddHeading(text As String)
            If ContextMenuStrip Is Nothing Then ResetMenuContextuel()
            ContextMenuStrip.Items.Add(New ToolStripLabel(text) With {.Font = New Font(Font, FontStyle.Bold)})
        End Sub

        ''' <summary>Adds the entries to the context menu; each runs its command, enabled as the command is when the menu opens.</summary>
        Public Sub ContextAddMenuItems(items As Krypton.Toolkit.KryptonContextMenuItems)
            If ContextMenuStrip Is Nothing Then ResetMenuContextuel()
            For Each itm As Krypton.Toolkit.KryptonContextMenuItem In items.Items
                Dim cmd As Krypton.Toolkit.KryptonCommand = itm.KryptonCommand
                ContextMenuStrip.Items.Add(New ToolStripMenuItem(itm.Text, Nothing, Sub(s, e) cmd.PerformExecute()) With {.Tag = cmd})
            Next
        End Sub

        ''' <summary>Tells that a check box was ticked or unticked (Mono's grid doesn't).</summary>
        Protected Overrides Sub OnCellContentClick(e As DataGridViewCellEventArgs)
            MyBase.OnCellContentClick(e)
            If TypeOf CurrentCell Is DataGridViewCheckBoxCell AndAlso Not IsCurrentCellDirty AndAlso
               Not Object.Equals(CurrentCell.EditedFormattedValue, CurrentCell.FormattedValue) Then
                OnCurrentCellDirtyStateChanged(EventArgs.Empty)
            End If
        End Sub

        Private _AjoutEnCours As Boolean

        ''' <summary>Adds one row when the user enters the new row (Mono's grid, moving onto the row it has just added, adds a second one).</summary>
        Protected Overrides Sub OnUserAddedRow(e As DataGridViewRowEventArgs)
            If _AjoutEnCours OrElse _LigneValidee Then
                _LigneValidee = False
                Return
            End If
            _AjoutEnCours = True
            Try
                MyBase.OnUserAddedRow(e)
            Finally
                _AjoutEnCours = False
            End Try
        End Sub

        Private _LigneValidee As Boolean

        ''' <summary>
        ''' Keeps the item of the new row once one of its cells is edited, as the .NET grid does (Mono's grid leaves it
        ''' pending, then moves onto a new row, which cancels it and adds another).
        ''' </summary>
        Protected Overrides Sub OnCellEndEdit(e As DataGridViewCellEventArgs)
            MyBase.OnCellEndEdit(e)
            Dim cm = TryCast(If(MyBase.DataSource Is Nothing, Nothing, BindingContext(MyBase.DataSource, MyBase.DataMember)), CurrencyManager)
            If AllowUserToAddRows AndAlso e.RowIndex = NewRowIndex AndAlso cm IsNot Nothing AndAlso cm.Position = e.RowIndex Then
                cm.EndCurrentEdit()
                _LigneValidee = True
            End If
        End Sub

        ''' <summary>Commits the current cell's edit to the bound item (Mono's grid only does so when the edit ends).</summary>
        Public Shadows Function CommitEdit(context As DataGridViewDataErrorContexts) As Boolean
            Dim fait As Boolean = MyBase.CommitEdit(context)
            Return EndEdit() AndAlso fait
        End Function
        Private _Source As Object
        Private _Parent As BindingSource
        Private _Lie As Object
        Private _Colonnes As String

        Public Shadows Property DataSource As Object
            Get
                Return _Source
            End Get
            Set(value As Object)
                Dim ancien = TryCast(_Source, BindingSource)
                If ancien IsNot Nothing Then RemoveHandler ancien.ListChanged, AddressOf Source_ListChanged
                _Source = value
                Dim bs = TryCast(value, BindingSource)
                If bs IsNot Nothing Then AddHandler bs.ListChanged, AddressOf Source_ListChanged
                _Lie = Nothing
                Lier()
            End Set
        End Property

        Private Sub Source_ListChanged(sender As Object, e As ListChangedEventArgs)
            If e.ListChangedType = ListChangedType.Reset OrElse e.ListChangedType = ListChangedType.PropertyDescriptorChanged Then Lier()
        End Sub

        ''' <summary>The list property of the parent's current row that this grid shows (its source's DataMember when Mono dropped it), or Nothing when it shows its source itself.</summary>
        Private Function Membre(bs As BindingSource, parent As BindingSource) As String
            If Not String.IsNullOrEmpty(bs.DataMember) Then Return Nothing
            Dim noms = Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.DataPropertyName).Where(Function(n) Not String.IsNullOrEmpty(n)).ToList()
            Dim proprietes As PropertyDescriptorCollection = parent.GetItemProperties(Nothing)
            If noms.Count = 0 OrElse noms.All(Function(n) proprietes.Find(n, False) IsNot Nothing) Then Return Nothing
            Return proprietes.Cast(Of PropertyDescriptor).Where(Function(p) GetType(IList).IsAssignableFrom(p.PropertyType) AndAlso
                noms.All(Function(n) p.PropertyType.GetProperty("Item", {GetType(Integer)})?.PropertyType?.GetProperty(n) IsNot Nothing)).Select(Function(p) p.Name).FirstOrDefault()
        End Function

        Private Sub Lier()
            Dim cible As Object = _Source
            Dim bs = TryCast(_Source, BindingSource)
            Dim parent = TryCast(bs?.DataSource, BindingSource)
            Dim nom As String = If(parent Is Nothing, Nothing, Membre(bs, parent))
            If nom Is Nothing Then parent = Nothing
            If parent IsNot _Parent Then
                If _Parent IsNot Nothing Then RemoveHandler _Parent.CurrentChanged, AddressOf Parent_CurrentChanged
                _Parent = parent
                If parent IsNot Nothing Then AddHandler parent.CurrentChanged, AddressOf Parent_CurrentChanged
            End If
            If parent IsNot Nothing Then
                Dim courant As Object = If(parent.Position >= 0 AndAlso parent.Position < parent.Count, parent(parent.Position), Nothing)
                cible = If(courant Is Nothing, Nothing, TypeDescriptor.GetProperties(courant)(nom)?.GetValue(courant))
            End If
            Dim colonnes As String = If(cible Is Nothing, "", String.Join(",", ListBindingHelper.GetListItemProperties(cible).Cast(Of PropertyDescriptor).Select(Function(p) p.Name)))
            If cible Is _Lie AndAlso colonnes = _Colonnes Then Return
            _Lie = cible
            _Colonnes = colonnes
            MyBase.DataSource = Nothing
            MyBase.DataSource = cible
        End Sub

        Private Sub Parent_CurrentChanged(sender As Object, e As EventArgs)
            Lier()
        End Sub

        Private _AjustementPrevu As Boolean

        ''' <summary>
        ''' Sizes the columns to their cells whenever the rows change, when the grid asks AllCells (Mono's grid leaves
        ''' such a column at its minimum width): each visible column takes its widest formatted cell or its heading.
        ''' </summary>
        Protected Overrides Sub OnRowsAdded(e As DataGridViewRowsAddedEventArgs)
            MyBase.OnRowsAdded(e)
            PrevoirAjustement()
        End Sub

        Protected Overrides Sub OnRowsRemoved(e As DataGridViewRowsRemovedEventArgs)
            MyBase.OnRowsRemoved(e)
            PrevoirAjustement()
        End Sub

        Protected Overrides Sub OnHandleCreated(e As EventArgs)
            MyBase.OnHandleCreated(e)
            PrevoirAjustement()
        End Sub

        ''' <summary>Sizes the columns once the rows being added or removed are all there.</summary>
        Private Sub PrevoirAjustement()
            If AutoSizeColumnsMode <> DataGridViewAutoSizeColumnsMode.AllCells OrElse _AjustementPrevu OrElse Not IsHandleCreated Then Return
            _AjustementPrevu = True
            BeginInvoke(New Action(AddressOf AjusterColonnes))
        End Sub

        Private Sub AjusterColonnes()
            _AjustementPrevu = False
            For Each col As DataGridViewColumn In Columns
                If Not col.Visible OrElse col.InheritedAutoSizeMode <> DataGridViewAutoSizeColumnMode.AllCells Then Continue For
                Dim largeur As Integer = TextRenderer.MeasureText(col.HeaderText, If(ColumnHeadersDefaultCellStyle.Font, Font)).Width + 20
                For Each ligne As DataGridViewRow In Rows
                    Dim texte = TryCast(ligne.Cells(col.Index).FormattedValue, String)
                    If texte IsNot Nothing Then largeur = Math.Max(largeur, TextRenderer.MeasureText(texte, If(col.InheritedStyle.Font, Font)).Width + 8)
                Next
                col.Width = largeur
            Next
        End Sub

        ''' <summary>
        ''' Binds the column to its new property, as the .NET grid does: Mono's grid keeps a bound column on
        ''' the property it was first bound to, until the grid is bound again.
        ''' </summary>
        ''' <summary>Gives a combo column the cell that shows the labels of its list (DataGridViewListeCell).</summary>
        Protected Overrides Sub OnColumnAdded(e As DataGridViewColumnEventArgs)
            Dim colonne = TryCast(e.Column, DataGridViewComboBoxColumn)
            If colonne IsNot Nothing AndAlso TypeOf colonne.CellTemplate IsNot DataGridViewListeCell Then
                colonne.CellTemplate = New DataGridViewListeCell With {.DataSource = colonne.DataSource, .DisplayMember = colonne.DisplayMember, .ValueMember = colonne.ValueMember}
            End If
            MyBase.OnColumnAdded(e)
        End Sub

        Protected Overrides Sub OnColumnDataPropertyNameChanged(e As DataGridViewColumnEventArgs)
            MyBase.OnColumnDataPropertyNameChanged(e)
            If DataSource IsNot Nothing Then
                Dim source As Object = DataSource
                DataSource = Nothing
                DataSource = source
            End If
        End Sub
    End Class

    ''' <summary>
    ''' A combo cell that shows the label (DisplayMember) of its value (ValueMember) from its list, and takes back the
    ''' value of the label chosen, as the .NET cell does (Mono's cell shows the value and stores the label).
    ''' </summary>
    Public Class DataGridViewListeCell
        Inherits DataGridViewComboBoxCell

        Private Shared Function Membre(item As Object, nom As String) As Object
            Return If(String.IsNullOrEmpty(nom), item, TypeDescriptor.GetProperties(item).Find(nom, True)?.GetValue(item))
        End Function

        ''' <summary>The member <paramref name="vers"/> of the item whose member <paramref name="de"/> is <paramref name="valeur"/>, Nothing when none.</summary>
        Private Function Chercher(valeur As Object, de As String, vers As String) As Object
            Dim liste = TryCast(If(DataSource Is Nothing, Nothing, ListBindingHelper.GetList(DataSource)), IEnumerable)
            If liste Is Nothing OrElse valeur Is Nothing Then Return Nothing
            For Each item As Object In liste
                If Object.Equals(Membre(item, de), valeur) Then Return Membre(item, vers)
            Next
            Return Nothing
        End Function

        Protected Overrides Function GetFormattedValue(value As Object, rowIndex As Integer, ByRef cellStyle As DataGridViewCellStyle, valueTypeConverter As TypeConverter,
                                                       formattedValueTypeConverter As TypeConverter, context As DataGridViewDataErrorContexts) As Object
            Dim libelle As Object = Chercher(value, ValueMember, DisplayMember)
            Return If(libelle Is Nothing, MyBase.GetFormattedValue(value, rowIndex, cellStyle, valueTypeConverter, formattedValueTypeConverter, context), libelle.ToString())
        End Function

        Public Overrides Function ParseFormattedValue(formattedValue As Object, cellStyle As DataGridViewCellStyle, formattedValueTypeConverter As TypeConverter,
                                                      valueTypeConverter As TypeConverter) As Object
            Return If(Chercher(formattedValue, DisplayMember, ValueMember), MyBase.ParseFormattedValue(formattedValue, cellStyle, formattedValueTypeConverter, valueTypeConverter))
        End Function

        ''' <summary>Opens the list on the cell's label (Mono's opens it on the first).</summary>
        Public Overrides Sub InitializeEditingControl(rowIndex As Integer, initialFormattedValue As Object, dataGridViewCellStyle As DataGridViewCellStyle)
            MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)
            Dim liste = TryCast(DataGridView.EditingControl, ComboBox)
            If liste IsNot Nothing AndAlso DataSource IsNot Nothing Then liste.SelectedIndex = liste.FindStringExact(If(initialFormattedValue, "").ToString())
        End Sub
    End Class

    ''' <summary>A column that shows an image for its value.</summary>
    Public Class DataGridViewIconColumn
        Inherits DataGridViewImageColumn

        ''' <summary>Shows each value as the image that <paramref name="iconSet"/> gives for it.</summary>
        Public Sub DefineIconSet(iconSet As DataGridViewIconSet)
            CellTemplate = New DataGridViewIconCell With {.IconSet = iconSet}
        End Sub
    End Class

    ''' <summary>The images that an icon column shows for the values of its cells.</summary>
    Public MustInherit Class DataGridViewIconSet
        ''' <summary>The image for <paramref name="value"/>, or Nothing for none.</summary>
        Public MustOverride Function GetIcon(value As Object) As Image
    End Class

    ''' <summary>A cell of an icon column: its value is drawn as the icon set's image.</summary>
    Public Class DataGridViewIconCell
        Inherits DataGridViewImageCell

        Public Property IconSet As DataGridViewIconSet

        Public Overrides Function Clone() As Object
            Dim c = DirectCast(MyBase.Clone(), DataGridViewIconCell)
            c.IconSet = IconSet
            Return c
        End Function

        Protected Overrides Function GetFormattedValue(value As Object, rowIndex As Integer, ByRef cellStyle As DataGridViewCellStyle,
                                                       valueTypeConverter As TypeConverter, formattedValueTypeConverter As TypeConverter,
                                                       context As DataGridViewDataErrorContexts) As Object
            If IconSet Is Nothing OrElse TypeOf value Is Image Then Return MyBase.GetFormattedValue(value, rowIndex, cellStyle, valueTypeConverter, formattedValueTypeConverter, context)
            Return If(IconSet.GetIcon(value), New Bitmap(1, 1))
        End Function
    End Class

    ''' <summary>A text column for decimal numbers.</summary>
    Public Class DataGridViewDecimalTextBoxColumn
        Inherits DataGridViewTextBoxColumn

        Public Property MinimumValue As Decimal
        Public Property MaximumValue As Decimal
        Public Property MaximumDecimales As Integer
        Public Property MaxLength As Integer
    End Class

    ''' <summary>A group box with a caption, whose panel holds the controls.</summary>
    Public Class GroupBoxPanel
        Inherits Krypton.Toolkit.KryptonGroupBox

        Public Property BackStyleType As BackStyleType
        Public Property CaptionStyle As Krypton.Toolkit.LabelStyle
    End Class

    ''' <summary>Base of the framework's user controls.</summary>
    Public Class KryptonUserControl
        Inherits UserControl
        Implements ISupportInitialize

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Private ReadOnly Property ParentBaseForm As Global.GallaTor.Winforms.KryptonToolkit.Forms.BaseForm
            Get
                Return TryCast(ParentForm, Global.GallaTor.Winforms.KryptonToolkit.Forms.BaseForm)
            End Get
        End Property

        ''' <summary>The services of the form that holds the control.</summary>
        Protected ReadOnly Property Services As IServiceProvider
            Get
                Return ParentBaseForm?.Services
            End Get
        End Property

        Protected ReadOnly Property IsDesignerHosted As Boolean
            Get
                Return DesignMode
            End Get
        End Property

        Protected Sub ParentCursorSetHourglass()
            If ParentForm IsNot Nothing Then ParentForm.Cursor = Cursors.WaitCursor
        End Sub

        Protected Sub ParentCursorSetDefaut()
            If ParentForm IsNot Nothing Then ParentForm.Cursor = Cursors.Default
        End Sub

        Protected Sub ParentStatusSetInfo(icon As Global.GallaTor.UI.Core.FormIcons, text As String)
            ParentBaseForm?.StatusSetInfo(icon, text)
        End Sub

        Protected Sub ParentResetAllStatusInfo()
            ParentBaseForm?.ResetAllStatusInfo()
        End Sub
    End Class

    ''' <summary>A file path to write, typed or chosen with a save-file dialog.</summary>
    Public Class LabeledSaveFileTextBox
        Inherits LabeledControl

        Private ReadOnly _TextBox As TextBox

        Public Sub New()
            Me.New(New TextBox)
        End Sub

        Private Sub New(textBox As TextBox)
            MyBase.New(textBox)
            _TextBox = textBox
            Dim bouton As New Button With {.Text = "...", .Dock = DockStyle.Right, .Width = 26}
            AddHandler bouton.Click, Sub()
                                         Using dlg As New SaveFileDialog With {.Filter = Filter, .FileName = NomFichier}
                                             If dlg.ShowDialog(FindForm()) = DialogResult.OK Then NomFichier = dlg.FileName
                                         End Using
                                     End Sub
            Controls.Add(bouton)
        End Sub

        Public Property Filter As String

        ''' <summary>The path shown.</summary>
        Public Property NomFichier As String
            Get
                Return _TextBox.Text
            End Get
            Set(value As String)
                _TextBox.Text = value
            End Set
        End Property

    End Class

End Namespace
