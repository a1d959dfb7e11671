' Stand-in for the GallaTor framework's object bases (GallaTor.Objets and GallaTor.Objets.Core, the
' vendor's, not served by any registry): the progress a long task reports, and the objects and
' collections whose items a user ticks in a grid, and the object enums (names spelled two ways by the
' screens are one value).
Namespace GallaTor.Objets

    ''' <summary>Where a long task stands: step <see cref="Position"/> of <see cref="Maximum"/>, on <see cref="Message"/>.</summary>
    Public Class ProgressInfo

        Public Sub New(position As Integer, maximum As Integer, message As String)
            Me.Position = position
            Me.Maximum = maximum
            Me.Message = message
        End Sub

        Public ReadOnly Property Position As Integer
        Public ReadOnly Property Maximum As Integer
        Public ReadOnly Property Message As String
    End Class

End Namespace

Namespace GallaTor.Objets.Core

    ''' <summary>A filter on a yes/no value: only yes, only no, or either (Null).</summary>
    Public Enum TriState
        [False]
        [True]
        Null
    End Enum

    ''' <summary>An object a user ticks in a list; it is ticked when created.</summary>
    Public MustInherit Class SelectableObject
        Implements INotifyPropertyChanged

        Private _Selected As Boolean = True

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        Public Property Selected As Boolean
            Get
                Return _Selected
            End Get
            Set(value As Boolean)
                _Selected = value
                OnPropertyChanged(NameOf(Selected))
            End Set
        End Property

        Protected Sub OnPropertyChanged(name As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(name))
        End Sub
    End Class

    ''' <summary>A bindable list of objects a user ticks.</summary>
    Public Class SelectableCollection(Of T As SelectableObject)
        Inherits BindingList(Of T)

        ''' <summary>The ticked items, in the list's order.</summary>
        Public ReadOnly Property SelectedItems As IList(Of T)
            Get
                Return Items.Where(Function(i) i.Selected).ToList()
            End Get
        End Property

        Public Sub SelectAll()
            For Each item As T In Items
                item.Selected = True
            Next
        End Sub

        Public Sub SelectNone()
            For Each item As T In Items
                item.Selected = False
            Next
        End Sub
    End Class

    ''' <summary>The state of an edit panel.</summary>
    Public Enum ModeMajObjet
        Aucun
        Reset = Aucun
        Creation
        Create = Creation
        Modification
        Update = Modification
    End Enum

    ''' <summary>What was done to an object, as told to the lists that show it.</summary>
    Public Enum ActionRealiseSurObjet
        None
        Creation
        Create = Creation
        MiseAJour
        Update = MiseAJour
        Suppression
        Delete = Suppression
    End Enum

End Namespace
