' Stand-in for the GallaTor framework's object bases (GallaTor.Objets and GallaTor.Objets.Core, the
' vendor's, not served by any registry): the progress a long task reports, and the objects and
' collections whose items a user ticks in a grid, and the object enums (names spelled two ways by the
' screens are one value), and bindable lists that a grid sorts by a column.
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

    ''' <summary>A bindable list that a bound grid sorts by clicking a column (by the bound property).</summary>
    Public Class SortableBindingList(Of T)
        Inherits BindingList(Of T)

        Private _SortProperty As PropertyDescriptor
        Private _SortDirection As ListSortDirection

        Protected Overrides ReadOnly Property SupportsSortingCore As Boolean
            Get
                Return True
            End Get
        End Property

        Protected Overrides ReadOnly Property IsSortedCore As Boolean
            Get
                Return _SortProperty IsNot Nothing
            End Get
        End Property

        Protected Overrides ReadOnly Property SortPropertyCore As PropertyDescriptor
            Get
                Return _SortProperty
            End Get
        End Property

        Protected Overrides ReadOnly Property SortDirectionCore As ListSortDirection
            Get
                Return _SortDirection
            End Get
        End Property

        ''' <summary>Sorts the items by the value of <paramref name="prop"/> (empty values first when ascending).</summary>
        Protected Overrides Sub ApplySortCore(prop As PropertyDescriptor, direction As ListSortDirection)
            Dim sens As Integer = If(direction = ListSortDirection.Ascending, 1, -1)
            Dim liste = DirectCast(Items, List(Of T))
            Dim tries = liste.Select(Function(item, rang) New With {item, rang}).ToList()
            tries.Sort(Function(a, b)
                           Dim c As Integer = Collections.Comparer.Default.Compare(prop.GetValue(a.item), prop.GetValue(b.item)) * sens
                           Return If(c <> 0, c, a.rang.CompareTo(b.rang))
                       End Function)
            liste.Clear()
            liste.AddRange(tries.Select(Function(x) x.item))
            _SortProperty = prop
            _SortDirection = direction
            OnListChanged(New ListChangedEventArgs(ListChangedType.Reset, -1))
        End Sub

        Protected Overrides Sub RemoveSortCore()
            _SortProperty = Nothing
        End Sub

    End Class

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

    ''' <summary>A bindable, sortable list of objects a user ticks.</summary>
    Public Class SelectableCollection(Of T As SelectableObject)
        Inherits SortableBindingList(Of T)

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

    Public Enum DataState
        ''' <summary>Not in the database yet.</summary>
        NewItem
        ''' <summary>As read from (or last saved to) the database.</summary>
        Read
        ''' <summary>Read, then changed.</summary>
        Modified
        ''' <summary>To be deleted on the next save.</summary>
        Deleted
    End Enum

End Namespace
