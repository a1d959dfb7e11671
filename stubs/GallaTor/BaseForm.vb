' Stand-in for the GallaTor framework's base form (GallaTor.Winforms.KryptonToolkit.Forms.BaseForm,
' the vendor's, not served by any registry): the services the screen is created with, a status strip
' with a text and a progress bar, and the pipeline that turns a data worker's events into the
' Begin/End...Action overrides.
Imports GallaTor.Data
Imports GallaTor.UI.Core

Namespace GallaTor.Winforms.KryptonToolkit.Forms

    ''' <summary>What a caller sees of a framework form through an interface: its placed modal display.</summary>
    Public Interface IBaseForm
        Function ShowDialog(position As GallaTor.Winforms.Core.InitialFormPosition, owner As IWin32Window) As DialogResult
    End Interface

    Public Class BaseForm
        Inherits Form
        Implements IBaseForm

        Private ReadOnly _StatusStrip As New StatusStrip With {.Dock = DockStyle.Bottom}
        Private ReadOnly _StatusLabel As New ToolStripStatusLabel With {.Spring = True, .TextAlign = ContentAlignment.MiddleLeft}
        Private ReadOnly _ProgressBar As New ToolStripProgressBar With {.Visible = False}

        Private ReadOnly _Banniere As New Panel With {.Dock = DockStyle.Top, .Height = 48, .Visible = False}
        Private ReadOnly _BanniereTitre As New Label With {.Dock = DockStyle.Top, .Height = 22}
        Private ReadOnly _BanniereTexte As New Label With {.Dock = DockStyle.Fill}
        Private ReadOnly _BanniereImage As New PictureBox With {.Dock = DockStyle.Left, .Width = 48}

        ''' <summary>True while a designer hosts the form (never at run time).</summary>
        Protected ReadOnly Property IsDesignerHosted As Boolean
            Get
                Return Site IsNot Nothing AndAlso Site.DesignMode
            End Get
        End Property

        ''' <summary>Raised once the form is loaded and shown.</summary>
        Public Event FormLoaded As EventHandler

        Public Sub New(services As IServiceProvider)
            Me.Services = services
            _StatusStrip.Items.AddRange(New ToolStripItem() {_StatusLabel, _ProgressBar})
            _BanniereTitre.Font = New Font(_BanniereTitre.Font, FontStyle.Bold)
            _Banniere.Controls.AddRange(New Control() {_BanniereTexte, _BanniereTitre, _BanniereImage})
            Controls.Add(_Banniere)
            Controls.Add(_StatusStrip)
        End Sub

        ''' <summary>
        ''' Kept and not applied: the screens are laid out in pixels for the font they were drawn with,
        ''' which Mono measures wider; scaling them by font would push the controls that a screen
        ''' places itself (a size set in code) out of the window.
        ''' </summary>
        Public Shadows Property AutoScaleMode As AutoScaleMode

        ''' <summary>True once the form is loaded and shown (just before FormLoaded).</summary>
        Public Property Loaded As Boolean

        Protected Overrides Sub OnShown(e As EventArgs)
            MyBase.OnShown(e)
            ' Windows activates a form as it shows it; under Mono without a window manager none is activated.
            If ActiveForm IsNot Me Then OnActivated(EventArgs.Empty)
            Loaded = True
            RaiseEvent FormLoaded(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub OnLoad(e As EventArgs)
            For Each etiquette As Label In Etiquettes(Me)
                AddHandler etiquette.Paint, AddressOf PeindreLigneCoupee
            Next
            MyBase.OnLoad(e)
        End Sub

        Private Shared Iterator Function Etiquettes(parent As Control) As IEnumerable(Of Label)
            For Each c As Control In parent.Controls
                If TypeOf c Is Label Then Yield DirectCast(c, Label)
                For Each etiquette As Label In Etiquettes(c)
                    Yield etiquette
                Next
            Next
        End Function

        ''' <summary>
        ''' Mono's label lays out whole lines only, so a label lower than its font's line paints nothing
        ''' where Windows paints the line clipped: that line is painted here, placed as Windows does.
        ''' </summary>
        Private Shared Sub PeindreLigneCoupee(sender As Object, e As PaintEventArgs)
            Dim etiquette As Label = DirectCast(sender, Label)
            Dim lignes As Integer
            Using entieres As New StringFormat(StringFormatFlags.LineLimit)
                e.Graphics.MeasureString(etiquette.Text, etiquette.Font, etiquette.ClientSize, entieres, 0, lignes)
            End Using
            If lignes > 0 OrElse etiquette.Text.Length = 0 Then Return
            ' ContentAlignment: one bit a place, three a row (top, middle, bottom).
            Dim rang As Integer = CInt(Math.Log(etiquette.TextAlign, 2))
            Using format As New StringFormat(StringFormatFlags.NoWrap) With {.Alignment = CType(rang Mod 4, StringAlignment), .LineAlignment = CType(rang \ 4, StringAlignment)},
                  pinceau As New SolidBrush(etiquette.ForeColor)
                e.Graphics.DrawString(etiquette.Text, etiquette.Font, pinceau, etiquette.ClientRectangle, format)
            End Using
        End Sub

        ''' <summary>Shows the form as a dialog of <paramref name="owner"/>, placed as asked.</summary>
        Public Overloads Function ShowDialog(position As GallaTor.Winforms.Core.InitialFormPosition, owner As IWin32Window) As DialogResult Implements IBaseForm.ShowDialog
            StartPosition = If(position = GallaTor.Winforms.Core.InitialFormPosition.CentreEcran OrElse
                               position = GallaTor.Winforms.Core.InitialFormPosition.ScreenCenter,
                               FormStartPosition.CenterScreen, FormStartPosition.CenterParent)
            Dim parent As Form = TryCast(owner, Form)
            If StartPosition = FormStartPosition.CenterParent AndAlso parent IsNot Nothing Then
                ' Centred on the owner, but kept on its screen (Mono would place a dialog larger than its owner off the screen).
                Dim zone As Rectangle = Screen.FromControl(parent).WorkingArea
                StartPosition = FormStartPosition.Manual
                Location = New Point(Math.Max(zone.Left, Math.Min(parent.Left + (parent.Width - Width) \ 2, zone.Right - Width)),
                                     Math.Max(zone.Top, Math.Min(parent.Top + (parent.Height - Height) \ 2, zone.Bottom - Height)))
            End If
            Return ShowDialog(owner)
        End Function

        Protected Overrides Sub Dispose(disposing As Boolean)
            AdditionnalDispose(disposing)
            MyBase.Dispose(disposing)
        End Sub

        ''' <summary>Lets a form free its own resources when it is disposed.</summary>
        Protected Overridable Sub AdditionnalDispose(disposing As Boolean)
        End Sub

        Public Property ShowBanniere As Boolean
            Get
                Return _Banniere.Visible
            End Get
            Set(value As Boolean)
                _Banniere.Visible = value
            End Set
        End Property

        Public Property BanniereTitre As String
            Get
                Return _BanniereTitre.Text
            End Get
            Set(value As String)
                _BanniereTitre.Text = value
            End Set
        End Property

        Public Property BanniereTexte As String
            Get
                Return _BanniereTexte.Text
            End Get
            Set(value As String)
                _BanniereTexte.Text = value
            End Set
        End Property

        Public Property BanniereImage As Image
            Get
                Return _BanniereImage.Image
            End Get
            Set(value As Image)
                _BanniereImage.Image = value
            End Set
        End Property

        Public Property ShowSizeGrip As Boolean
            Get
                Return _StatusStrip.SizingGrip
            End Get
            Set(value As Boolean)
                _StatusStrip.SizingGrip = value
            End Set
        End Property

        ''' <summary>The program's service provider, handed to every screen.</summary>
        Protected Friend ReadOnly Property Services As IServiceProvider

        Public Property ShowStatusStrip As Boolean
            Get
                Return _StatusStrip.Visible
            End Get
            Set(value As Boolean)
                _StatusStrip.Visible = value
            End Set
        End Property

#Region " Status and progress "

        Protected Friend Sub StatusSetInfo(icon As FormIcons, format As String, ParamArray args As Object())
            _StatusLabel.Text = If(args IsNot Nothing AndAlso args.Length > 0, String.Format(format, args), format)
            _StatusStrip.Refresh()
        End Sub

        Protected Sub StatusClearInfo()
            _StatusLabel.Text = String.Empty
        End Sub

        ''' <summary>Clears the status text and the progress bar.</summary>
        Protected Friend Sub ResetAllStatusInfo()
            StatusClearInfo()
            ProgressBarReset()
        End Sub

        ''' <summary>Clears what the last action left in the status strip.</summary>
        Protected Sub ResetActions()
            ResetAllStatusInfo()
        End Sub

        Protected Sub CursorSetHourglass()
            Cursor = Cursors.WaitCursor
        End Sub

        Protected Sub CursorSetDefaut()
            Cursor = Cursors.Default
        End Sub

        ''' <summary>Asks the form to count (and show) its elements: raises OnCompteElements.</summary>
        Protected Sub CompteElements()
            OnCompteElements(EventArgs.Empty)
        End Sub

        Protected Overridable Sub OnCompteElements(e As EventArgs)
        End Sub

        Protected Sub ProgressBarInitialize(max As Integer)
            _ProgressBar.Minimum = 0
            _ProgressBar.Maximum = Math.Max(max, 0)
            _ProgressBar.Value = 0
            _ProgressBar.Visible = True
        End Sub

        Protected Sub ProgressBarSetValue(value As Integer)
            _ProgressBar.Value = Math.Max(_ProgressBar.Minimum, Math.Min(value, _ProgressBar.Maximum))
        End Sub

        ''' <summary>True while the progress bar is shown.</summary>
        Protected ReadOnly Property ProgressBarInitialized As Boolean
            Get
                Return _ProgressBar.Visible
            End Get
        End Property

        Protected Sub ProgressBarReset()
            _ProgressBar.Value = 0
            _ProgressBar.Visible = False
        End Sub

#End Region

#Region " Data events "

        ''' <summary>Handed to the data layer, which reports each step of its work through it.</summary>
        Protected Sub HandleBaseFormEvents(sender As Object, e As DataProcessingEventArgs)
            If TypeOf e Is BeginExecQueryEventArgs Then
                BeginExecQueryAction(DirectCast(e, BeginExecQueryEventArgs))
            ElseIf TypeOf e Is EndExecQueryEventArgs Then
                EndExecQueryAction(DirectCast(e, EndExecQueryEventArgs))
            ElseIf TypeOf e Is BeginLoadDataEventArgs Then
                BeginLoadDataAction(DirectCast(e, BeginLoadDataEventArgs))
            ElseIf TypeOf e Is DataLoadingEventArgs Then
                DataLoadingAction(DirectCast(e, DataLoadingEventArgs))
            ElseIf TypeOf e Is EndLoadDataEventArgs Then
                EndLoadDataAction(DirectCast(e, EndLoadDataEventArgs))
            End If
        End Sub

        ''' <summary>Shows the data steps that <paramref name="source"/> reports, until disconnected.</summary>
        Protected Sub ConnectBaseFormEvents(source As IDataProcessingSource)
            AddHandler source.DataProcessing, AddressOf HandleBaseFormEvents
        End Sub

        Protected Sub DisconnectBaseFormEvents(source As IDataProcessingSource)
            RemoveHandler source.DataProcessing, AddressOf HandleBaseFormEvents
        End Sub

        Protected Overridable Sub BeginExecQueryAction(e As BeginExecQueryEventArgs)
            Cursor = Cursors.WaitCursor
        End Sub

        Protected Overridable Sub EndExecQueryAction(e As EndExecQueryEventArgs)
        End Sub

        Protected Overridable Sub BeginLoadDataAction(e As BeginLoadDataEventArgs)
        End Sub

        Protected Overridable Sub DataLoadingAction(e As DataLoadingEventArgs)
        End Sub

        Protected Overridable Sub EndLoadDataAction(e As EndLoadDataEventArgs)
            Cursor = Cursors.Default
        End Sub

#End Region

        ''' <summary>Adds to <paramref name="dGrid"/> a text column bound to <paramref name="dataPropertyName"/>; an empty date (Date.MinValue) shows nothing.</summary>
        Public Shared Sub CreateColumn(dGrid As System.Windows.Forms.DataGridView, dataPropertyName As String, headerText As String, width As Integer,
                                       frozen As Boolean, [readOnly] As Boolean, format As String, alignment As DataGridViewContentAlignment, sortable As Boolean)
            dGrid.AutoGenerateColumns = False
            Dim col As New DataGridViewTextBoxColumn With {.Name = dataPropertyName, .DataPropertyName = dataPropertyName, .HeaderText = headerText,
                .Width = width, .ReadOnly = [readOnly], .SortMode = If(sortable, DataGridViewColumnSortMode.Automatic, DataGridViewColumnSortMode.NotSortable)}
            col.DefaultCellStyle.Format = format
            col.DefaultCellStyle.Alignment = alignment
            dGrid.Columns.Add(col)
            col.Frozen = frozen
            AddHandler dGrid.CellFormatting, Sub(sender, e)
                                                 If e.ColumnIndex <> col.Index OrElse Not Equals(e.Value, Date.MinValue) Then Return
                                                 e.Value = String.Empty
                                                 e.FormattingApplied = True
                                             End Sub
        End Sub

    End Class

    ''' <summary>The framework's plain form: a BaseForm.</summary>
    Public Class SimpleBaseForm
        Inherits BaseForm

        Public Sub New(services As IServiceProvider)
            MyBase.New(services)
        End Sub
    End Class

End Namespace
