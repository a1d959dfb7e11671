' Stand-in for Krypton.Toolkit (the Krypton controls for Windows Forms, not served by any registry
' here): thin subclasses of the matching Windows Forms controls, with the properties the designers
' set. Values.Text and Values.Image are mapped onto the plain control; palette settings are kept.
Namespace Krypton.Toolkit

    <Flags>
    Public Enum PaletteDrawBorders
        None = 0
        Top = 1
        Bottom = 2
        Left = 4
        Right = 8
        All = 15
        Inherit = 16
    End Enum

    Public Enum LabelStyle
        NormalControl
        NormalPanel
        BoldControl
        BoldPanel
        ItalicControl
        ItalicPanel
        TitleControl
        TitlePanel
        GroupBoxCaption
        GroupBoxCaptionPanel
        TitleInverted
        ToolTip
        SuperTip
        KeyTip
        Custom1
        Custom2
        Custom3
    End Enum

    Public Enum PaletteRelativeAlign
        Inherit
        Near
        Center
        Far
    End Enum

    Public Enum SeparatorStyle
        LowProfile
        HighProfile
        HighInternalProfile
    End Enum

    Public Enum PaletteBackStyle
        PanelClient
        PanelAlternate
        GroupPanel
        GroupPanelAlternate
        GroupClientLowProfile
    End Enum

    Public Enum PaletteBorderStyle
        ControlClient
        GroupPanel
    End Enum

    Public Enum PaletteColorStyle
        Inherit
        Solid
        Linear
    End Enum

    Public Enum ButtonStyle
        Standalone
        BreadCrumb
    End Enum

    Public Enum PaletteButtonSpecStyle
        Generic
        ArrowUp
        ArrowDown
    End Enum

    ''' <summary>Border settings of a palette state (kept, not drawn).</summary>
    Public Class PaletteBorder
        Public Property DrawBorders As PaletteDrawBorders = PaletteDrawBorders.Inherit
        Public Property Rounding As Single
        Public Property Width As Integer
        Public Property Color1 As Color
        Public Property Color2 As Color
    End Class

    ''' <summary>Back settings of a palette state (kept, not drawn).</summary>
    Public Class PaletteBack
        Public Property Color1 As Color
        Public Property Color2 As Color
    End Class

    ''' <summary>Text settings of a palette state (kept, not drawn).</summary>
    Public Class PaletteText
        Public Property TextH As PaletteRelativeAlign
        Public Property TextV As PaletteRelativeAlign
        Public Property Font As Font
        Public Property Color1 As Color
        Public Property Color2 As Color
        Public Property ColorStyle As PaletteColorStyle
    End Class

    ''' <summary>Image settings of a palette state (kept, not drawn).</summary>
    Public Class PaletteImage
        Public Property ImageH As PaletteRelativeAlign
        Public Property ImageV As PaletteRelativeAlign
    End Class

    ''' <summary>Content settings of a palette state (kept, not drawn).</summary>
    Public Class PaletteContent
        Public ReadOnly Property ShortText As New PaletteText
        Public ReadOnly Property LongText As New PaletteText
        Public ReadOnly Property Image As New PaletteImage
        Public Property TextH As PaletteRelativeAlign
        Public Property Color1 As Color
    End Class

    ''' <summary>A palette state: the border, back and content settings a designer sets.</summary>
    Public Class PaletteState
        Public Property TextColor As Color
        Public ReadOnly Property Border As New PaletteBorder
        Public ReadOnly Property Back As New PaletteBack
        Public ReadOnly Property Content As New PaletteContent
        Public ReadOnly Property ShortText As New PaletteText
        Public Property Font As Font
        Public Property ColorStyle As PaletteColorStyle
        Public Property Color1 As Color
        Public Property Color2 As Color
    End Class

    ''' <summary>Text and image of a Krypton control, mapped onto the plain control.</summary>
    Public Class ContentValues
        Private ReadOnly _Owner As Control
        Private _Image As Image

        Public Sub New(owner As Control)
            _Owner = owner
        End Sub

        Public Property Text As String
            Get
                Return _Owner.Text
            End Get
            Set(value As String)
                _Owner.Text = value
            End Set
        End Property

        Public Property ExtraText As String

        Public Property Image As Image
            Get
                Return _Image
            End Get
            Set(value As Image)
                _Image = value
                If TypeOf _Owner Is ButtonBase Then
                    DirectCast(_Owner, ButtonBase).Image = value
                    DirectCast(_Owner, ButtonBase).ImageAlign = ContentAlignment.MiddleLeft
                    DirectCast(_Owner, ButtonBase).TextImageRelation = TextImageRelation.ImageBeforeText
                End If
            End Set
        End Property

        Public Property DropDownArrowColor As Color
        ''' <summary>The caption of a group box.</summary>
        Public Property Heading As String
            Get
                Return _Owner.Text
            End Get
            Set(value As String)
                _Owner.Text = value
            End Set
        End Property

        Public Property Description As String
    End Class

    Public Class KryptonButton
        Inherits Button

        Public Sub New()
            Values = New ContentValues(Me)
        End Sub

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property Values As ContentValues
        Public ReadOnly Property StateCommon As New PaletteState
    End Class

    Public Class KryptonLabel
        Inherits Label

        Public Sub New()
            Values = New ContentValues(Me)
            AutoSize = True
        End Sub

        Public ReadOnly Property Values As ContentValues
        Public ReadOnly Property StateCommon As New PaletteState

        Private _LabelStyle As LabelStyle = LabelStyle.NormalControl
        Public Property LabelStyle As LabelStyle
            Get
                Return _LabelStyle
            End Get
            Set(value As LabelStyle)
                _LabelStyle = value
                If value = LabelStyle.BoldControl OrElse value = LabelStyle.BoldPanel OrElse
                   value = LabelStyle.TitleControl OrElse value = LabelStyle.TitlePanel Then
                    Font = New Font(Font, FontStyle.Bold)
                End If
            End Set
        End Property
    End Class

    ''' <summary>The inner panel of a group; the designers add the controls to it.</summary>
    Public Class KryptonGroupPanel
        Inherits Panel
        Implements ISupportInitialize

        Public ReadOnly Property StateCommon As New PaletteState

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class KryptonGroup
        Inherits Panel
        Implements ISupportInitialize

        Public Sub New()
            Panel = New KryptonGroupPanel With {.Dock = DockStyle.Fill}
            BorderStyle = BorderStyle.FixedSingle
            Controls.Add(Panel)
        End Sub

        Public ReadOnly Property Panel As KryptonGroupPanel
        Public ReadOnly Property StateCommon As New PaletteState
        Public Property GroupBackStyle As PaletteBackStyle
        Public Property GroupBorderStyle As PaletteBorderStyle

        ''' <summary>While a designer fills the panel, the panel keeps its size (the group's is set last).</summary>
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            Panel.Dock = DockStyle.None
        End Sub

        ''' <summary>The panel fills the group; its anchored controls keep the margins the designer gave them.</summary>
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Dim anchors = Panel.Controls.Cast(Of Control)().ToDictionary(Function(c) c, Function(c) c.Anchor)
            For Each c As Control In anchors.Keys
                c.Anchor = AnchorStyles.Top Or AnchorStyles.Left
            Next
            Panel.Bounds = ClientRectangle
            For Each c As Control In anchors.Keys
                c.Anchor = anchors(c)
            Next
            Panel.Dock = DockStyle.Fill
        End Sub
    End Class

    Public Class KryptonCheckBox
        Inherits CheckBox

        ''' <summary>Grows to its content but keeps the size the designer gave (Mono's check box leaves its box out of its size: one labelled by an image alone would shrink to the image).</summary>
        Public Sub New()
            Values = New ContentValues(Me)
            AutoSize = True
            SetAutoSizeMode(AutoSizeMode.GrowOnly)
        End Sub

        ''' <summary>In front of its neighbours: a label laid over the box's edge would hide it (Mono paints the label's background).</summary>
        Protected Overrides Sub OnParentChanged(e As EventArgs)
            MyBase.OnParentChanged(e)
            BringToFront()
        End Sub

        Public ReadOnly Property Values As ContentValues
        Public ReadOnly Property StateCommon As New PaletteState
        Public Property LabelStyle As LabelStyle
    End Class

    Public Class KryptonRadioButton
        Inherits RadioButton

        Public Sub New()
            Values = New ContentValues(Me)
            AutoSize = True
        End Sub

        Public ReadOnly Property Values As ContentValues
        Public ReadOnly Property StateCommon As New PaletteState
        Public Property LabelStyle As LabelStyle
    End Class

    ''' <summary>A label shown as a link: a click raises LinkClicked.</summary>
    Public Class KryptonLinkLabel
        Inherits KryptonLabel

        Public Event LinkClicked As EventHandler

        Public Sub New()
            ForeColor = Color.Blue
            Font = New Font(Font, FontStyle.Underline)
            Cursor = Cursors.Hand
        End Sub

        Protected Overrides Sub OnClick(e As EventArgs)
            MyBase.OnClick(e)
            RaiseEvent LinkClicked(Me, e)
        End Sub
    End Class

    ''' <summary>A label whose text wraps on several lines.</summary>
    Public Class KryptonWrapLabel
        Inherits Label

        Public ReadOnly Property StateCommon As New PaletteState
        Public Property LabelStyle As LabelStyle
    End Class

    Public Class KryptonTextBox
        Inherits TextBox

        Public ReadOnly Property StateCommon As New PaletteState
    End Class

    Public Class KryptonNumericUpDown
        Inherits NumericUpDown

        Public ReadOnly Property StateCommon As New PaletteState
    End Class

    Public Class KryptonListBox
        Inherits ListBox

        Public ReadOnly Property StateCommon As New PaletteState
    End Class

    ''' <summary>An entry of a KryptonListBox, shown by its short text.</summary>
    Public Class KryptonListItem
        Inherits Component

        Public Property ShortText As String
        Public Property LongText As String
        Public Property Tag As Object

        Public Overrides Function ToString() As String
            Return ShortText
        End Function
    End Class

    Public Class KryptonPanel
        Inherits Panel
        Implements ISupportInitialize

        Public ReadOnly Property StateCommon As New PaletteState
        Public Property PanelBackStyle As PaletteBackStyle

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>A separating line (a thin panel).</summary>
    Public Class KryptonBorderEdge
        Inherits Panel

        Public Sub New()
            BackColor = SystemColors.ControlDark
            Size = New Size(50, 1)
        End Sub

        Public ReadOnly Property StateCommon As New PaletteState
        Public Property Orientation As Orientation
    End Class

    ''' <summary>A group box whose client panel holds the controls.</summary>
    Public Class KryptonGroupBox
        Inherits GroupBox
        Implements ISupportInitialize

        Public Sub New()
            Values = New ContentValues(Me)
            Panel = New KryptonGroupPanel With {.Dock = DockStyle.Fill}
            Controls.Add(Panel)
        End Sub

        Public ReadOnly Property Values As ContentValues
        Public ReadOnly Property Panel As KryptonGroupPanel
        Public ReadOnly Property StateCommon As New PaletteState
        Public Property GroupBackStyle As PaletteBackStyle

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>The header values of a header group: the heading is shown in its title bar.</summary>
    Public Class HeaderValues
        Private ReadOnly _Title As Label

        Public Sub New(title As Label)
            _Title = title
        End Sub

        Public Property Heading As String
            Get
                Return _Title.Text
            End Get
            Set(value As String)
                _Title.Text = value
            End Set
        End Property

        Public Property Description As String
        Public Property Image As Image
    End Class

    ''' <summary>A button shown in a header group's title bar.</summary>
    Public Class ButtonSpecHeaderGroup
        Inherits Component

        Friend ReadOnly Button As New Button With {.Dock = DockStyle.Right, .AutoSize = True}

        Public Event Click As EventHandler

        Public Sub New()
            AddHandler Button.Click, Sub(s, e) PerformClick()
        End Sub

        Public Sub PerformClick()
            If Button.Enabled Then
                RaiseEvent Click(Me, EventArgs.Empty)
                KryptonCommand?.PerformExecute()
            End If
        End Sub

        Public Property Text As String
            Get
                Return Button.Text
            End Get
            Set(value As String)
                Button.Text = value
            End Set
        End Property

        Public Property Image As Image
            Get
                Return Button.Image
            End Get
            Set(value As Image)
                Button.Image = value
            End Set
        End Property

        Public Property Type As PaletteButtonSpecStyle
        Public Property UniqueName As String

        Public Property Visible As Boolean
            Get
                Return Button.Visible
            End Get
            Set(value As Boolean)
                Button.Visible = value
            End Set
        End Property
        Public Property KryptonCommand As KryptonCommand
    End Class

    Public Class ButtonSpecCollection
        Inherits List(Of ButtonSpecHeaderGroup)

        Friend Added As Action(Of ButtonSpecHeaderGroup)

        Public Shadows Sub Add(item As ButtonSpecHeaderGroup)
            MyBase.Add(item)
            Added?.Invoke(item)
        End Sub

        Public Shadows Sub AddRange(items As ButtonSpecHeaderGroup())
            For Each spec As ButtonSpecHeaderGroup In items
                Add(spec)
            Next
        End Sub
    End Class

    ''' <summary>A panel with a title bar (heading and buttons) above its client panel.</summary>
    Public Class KryptonHeaderGroup
        Inherits Panel
        Implements ISupportInitialize

        Private ReadOnly _Header As New Panel With {.Dock = DockStyle.Top, .Height = 24}
        Private ReadOnly _Title As New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleLeft}

        Public Sub New()
            Panel = New KryptonGroupPanel With {.Dock = DockStyle.Fill}
            ValuesPrimary = New HeaderValues(_Title)
            ValuesSecondary = New HeaderValues(New Label)
            _Header.Controls.Add(_Title)
            Controls.Add(Panel)
            Controls.Add(_Header)
            ButtonSpecs.Added = Sub(b)
                                    _Header.Controls.Add(b.Button)
                                    AddHandler b.Click, Sub() If b.Type <> PaletteButtonSpecStyle.Generic Then Collapsed = Not Collapsed
                                End Sub
        End Sub

        Private _Collapsed As Boolean

        ''' <summary>Only the title bar shows when collapsed; an arrow button of the header toggles it.</summary>
        Public Property Collapsed As Boolean
            Get
                Return _Collapsed
            End Get
            Set(value As Boolean)
                If value = _Collapsed Then Return
                _Collapsed = value
                AutoSize = False
                Panel.Visible = Not value
                ' Opened, the group is as tall as its header and the controls of its panel.
                Height = _Header.Height + If(value, 0, Panel.Controls.Cast(Of Control)().Select(Function(c) c.Bottom).DefaultIfEmpty(0).Max() + 4)
                For Each b As ButtonSpecHeaderGroup In ButtonSpecs.Where(Function(x) x.Type <> PaletteButtonSpecStyle.Generic)
                    b.Type = If(value, PaletteButtonSpecStyle.ArrowUp, PaletteButtonSpecStyle.ArrowDown)
                Next
            End Set
        End Property

        Public ReadOnly Property Panel As KryptonGroupPanel
        Public ReadOnly Property ValuesPrimary As HeaderValues
        Public ReadOnly Property ValuesSecondary As HeaderValues
        Public ReadOnly Property ButtonSpecs As New ButtonSpecCollection
        Public ReadOnly Property StateCommon As New PaletteState
        Public Property HeaderVisibleSecondary As Boolean

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>A command: an action with a text and an image, executed by the controls tied to it.</summary>
    Public Class KryptonCommand
        Inherits Component

        Public Event Execute As EventHandler

        Public Property Text As String
        Public Property ImageSmall As Image
        Public Property Enabled As Boolean = True

        Public Sub PerformExecute()
            If Enabled Then RaiseEvent Execute(Me, EventArgs.Empty)
        End Sub
    End Class

    ''' <summary>An entry of a context menu, tied to a command that gives its state and action.</summary>
    Public Class KryptonContextMenuItem
        Inherits Component

        Public Sub New(text As String)
            Me.Text = text
        End Sub

        Public Property Text As String
        Public Property KryptonCommand As KryptonCommand
    End Class

    ''' <summary>A group of context menu entries.</summary>
    Public Class KryptonContextMenuItems
        Inherits Component

        Public ReadOnly Property Items As New List(Of KryptonContextMenuItem)
    End Class

    Public Class KryptonSplitContainer
        Inherits SplitContainer
        Implements ISupportInitialize

        Public Sub New()
            MyBase.Panel1.Controls.Add(Panel1)
            MyBase.Panel2.Controls.Add(Panel2)
        End Sub

        Public ReadOnly Property StateCommon As New PaletteState
        Public Property SeparatorStyle As SeparatorStyle

        ''' <summary>The panels the controls go in, each filling one side of the splitter.</summary>
        Public Shadows ReadOnly Property Panel1 As New KryptonSplitterPanel With {.Dock = DockStyle.Fill}
        Public Shadows ReadOnly Property Panel2 As New KryptonSplitterPanel With {.Dock = DockStyle.Fill}

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class KryptonSplitterPanel
        Inherits Panel
        Implements ISupportInitialize

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class KryptonDataGridViewButtonColumn
        Inherits DataGridViewButtonColumn

        Public Property ButtonStyle As ButtonStyle
    End Class

End Namespace
