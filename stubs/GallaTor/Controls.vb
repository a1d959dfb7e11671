' Stand-in for the GallaTor framework's labelled controls (GallaTor.Winforms.KryptonToolkit.Controls,
' the vendor's, not served by any registry): a caption on the left of an input control.
Imports System.IO.Abstractions

Namespace GallaTor.Winforms.KryptonToolkit.Controls

    Public Enum BackStyleType
        Disabled
        Transparent
        Flat
        OnDialog
        Opaque
    End Enum

    ''' <summary>A caption and an input control side by side.</summary>
    Public MustInherit Class LabeledControl
        Inherits UserControl
        Implements ISupportInitialize

        Private ReadOnly _Label As New Label With {.Dock = DockStyle.Left, .AutoSize = True, .TextAlign = ContentAlignment.MiddleLeft}

        Protected Sub New(input As Control)
            input.Dock = DockStyle.Fill
            Controls.Add(input)
            Controls.Add(_Label)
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
            Controls.Add(_Button)
        End Sub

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

        Private Sub Choisir(sender As Object, e As EventArgs)
            Using dlg As New OpenFileDialog With {.InitialDirectory = InitialDirectory, .Filter = Filter, .CheckFileExists = False, .FileName = NomFichier}
                If dlg.ShowDialog(FindForm()) = DialogResult.OK Then NomFichier = dlg.FileName
            End Using
        End Sub

    End Class

    ''' <summary>A date that may be left empty (unticked), which reads as Date.MinValue.</summary>
    Public Class LabeledDateSelector
        Inherits LabeledControl

        Private ReadOnly _Picker As DateTimePicker

        Public Sub New()
            Me.New(New DateTimePicker With {.ShowCheckBox = True})
        End Sub

        Private Sub New(picker As DateTimePicker)
            MyBase.New(picker)
            _Picker = picker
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

End Namespace
