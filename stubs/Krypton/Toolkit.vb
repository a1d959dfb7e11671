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
        ToolTip
        SuperTip
        KeyTip
        Custom1
        Custom2
        Custom3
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

    ''' <summary>A palette state: the border and back settings a designer sets.</summary>
    Public Class PaletteState
        Public ReadOnly Property Border As New PaletteBorder
        Public ReadOnly Property Back As New PaletteBack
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

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
