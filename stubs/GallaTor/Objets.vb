' Stand-in for the GallaTor framework's object bases (GallaTor.Objets and GallaTor.Objets.Core, the
' vendor's, not served by any registry): the progress a long task reports, and the objects and
' collections whose items a user ticks in a grid, and the object enums (names spelled two ways by the
' screens are one value), bindable lists that a grid sorts by a column. Entity and EntityCollection:
' the state of a business object (new, read, modified, deleted), its save to and reload from the
' database through a data worker, and the list that deletes the rows removed from it.
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports GallaTor.Data.SqlServer
Imports GallaTor.UI.Core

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

    ''' <summary>A filter on a yes/no value: only yes, only no, or either (Null, the default value: a filter left Nothing takes no side).</summary>
    Public Enum TriState
        [False] = 1
        [True] = 2
        Null = 0
        All = Null
        Use = Null
        UseDefault = Null
        Inderminate = Null
        Undefined = Null
        DontCare = Null
        NotDefinedYet = Null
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

        ''' <summary>Forgets the listeners (for a copy made with MemberwiseClone).</summary>
        Protected Sub DetachListeners()
            PropertyChangedEvent = Nothing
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

        Public ReadOnly Property NombreTotalSelectionne As Integer
            Get
                Return Items.Where(Function(i) i.Selected).Count()
            End Get
        End Property
    End Class

    ''' <summary>The state of an edit panel.</summary>
    Public Enum ModeMajObjet
        Aucun
        Reset = Aucun
        Creation
        Create = Creation
        Modification
        Update = Modification
        Ajout = Creation
        Consultation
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
        Aucune = None
        Add = Creation
        Ajout = Creation
        AddedNew = Creation
        Updated = MiseAJour
        Modification = MiseAJour
        Edited = MiseAJour
        Deleted = Suppression
        Refresh
        Restored = Refresh
        Invalidate
        Read
        Consultation = Read
        MiseATrue
        MiseAFalse
        MiseAJourCollection
    End Enum

    ''' <summary>Where an entity stands against the database.</summary>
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

    Public Class DataStateChangedEventArgs
        Inherits EventArgs

        Public Sub New(oldState As DataState, newState As DataState)
            Me.OldState = oldState
            Me.NewState = newState
        End Sub

        Public ReadOnly Property OldState As DataState
        Public ReadOnly Property NewState As DataState
    End Class

    ''' <summary>
    ''' Base of a business object kept in the database. A derived class reads and writes its row
    ''' (Fetch, Insert, Update, DeleteRow) and sets its values through SetValue, which marks the
    ''' object modified and tells the bound controls.
    ''' </summary>
    Public MustInherit Class Entity
        Inherits SelectableObject

        Private _DataState As DataState = DataState.NewItem
        ' A new object's values before its first change, which Reload puts back.
        Private _Initial As Entity

        Public Event DataStateChanged As EventHandler(Of DataStateChangedEventArgs)

        ''' <summary>Identifies the object in memory; a copy keeps it.</summary>
        <Browsable(False)>
        Public ReadOnly Property ObjectId As Guid = Guid.NewGuid()

        Private _RaisePropertyChangeEvents As Boolean = True
        Private _ChangesHeld As Boolean

        ''' <summary>While False, changes raise no PropertyChanged; set back to True, one PropertyChanged tells of them all.</summary>
        <Browsable(False)>
        Public Property RaisePropertyChangeEvents As Boolean
            Get
                Return _RaisePropertyChangeEvents
            End Get
            Set(value As Boolean)
                _RaisePropertyChangeEvents = value
                If value AndAlso _ChangesHeld Then
                    _ChangesHeld = False
                    OnPropertyChanged(String.Empty)
                End If
            End Set
        End Property

        ''' <summary>Tells the listeners of a change, or holds it while RaisePropertyChangeEvents is False.</summary>
        Private Sub Notify(name As String)
            If _RaisePropertyChangeEvents Then OnPropertyChanged(name) Else _ChangesHeld = True
        End Sub

        <Browsable(False)>
        Public ReadOnly Property DataState As DataState
            Get
                Return _DataState
            End Get
        End Property

        ''' <summary>True when the object holds something to save.</summary>
        <Browsable(False)>
        Public ReadOnly Property IsDirty As Boolean
            Get
                Return _DataState <> DataState.Read
            End Get
        End Property

        Protected Sub SetValue(Of T)(ByRef field As T, value As T, <CallerMemberName> Optional name As String = Nothing)
            If Object.Equals(field, value) Then Return
            If _DataState = DataState.NewItem AndAlso _Initial Is Nothing Then _Initial = DirectCast(MemberwiseClone(), Entity)
            field = value
            MarkModified()
            Notify(name)
        End Sub

        ''' <summary>A read object becomes modified (for a change made outside SetValue, such as in a child list).</summary>
        Protected Sub MarkModified()
            If _DataState = DataState.Read Then SetDataState(DataState.Modified)
        End Sub

        Private Sub SetDataState(value As DataState)
            If _DataState = value Then Return
            Dim old As DataState = _DataState
            _DataState = value
            RaiseEvent DataStateChanged(Me, New DataStateChangedEventArgs(old, value))
        End Sub

        ''' <summary>Marks the object to be deleted by the next save.</summary>
        Public Sub Delete()
            SetDataState(DataState.Deleted)
        End Sub

        ''' <summary>The object now stands as it is in the database (after a load or a save).</summary>
        Public Overridable Sub AcceptChanges()
            _Initial = Nothing
            If _DataState <> DataState.Deleted Then SetDataState(DataState.Read)
        End Sub

        ''' <summary>A copy with the same values, state and ObjectId, and no listeners.</summary>
        Public Overridable Function Copy() As Entity
            Dim c As Entity = DirectCast(MemberwiseClone(), Entity)
            c.DetachListeners()
            c.DataStateChangedEvent = Nothing
            Return c
        End Function

#Region " Database "

        ''' <summary>A data worker on the database that holds the object.</summary>
        Protected MustOverride Function NewDataWorker() As SqlDataWorker

        ''' <summary>Reads the object's row (and its children) by its key.</summary>
        Protected MustOverride Sub Fetch(worker As SqlDataWorker)
        Protected MustOverride Sub Insert(worker As SqlDataWorker)
        Protected MustOverride Sub Update(worker As SqlDataWorker)
        Protected MustOverride Sub DeleteRow(worker As SqlDataWorker)

        ''' <summary>Saves the object's children, after the object itself is inserted or updated.</summary>
        Protected Overridable Sub SaveChildren(worker As SqlDataWorker)
        End Sub

        ''' <summary>
        ''' Saves the object and its children in one transaction. On an error the transaction is
        ''' rolled back, the error is shown, the object keeps its changes and False is given.
        ''' </summary>
        Public Function SaveToDatabase() As Boolean
            If _DataState = DataState.Read Then Return True
            Using worker As SqlDataWorker = NewDataWorker()
                Dim uid As Guid = worker.BeginTransaction()
                Try
                    SaveToDatabase(worker)
                    worker.CommitTransaction(uid)
                Catch ex As Exception
                    worker.RollbackTransaction(uid)
                    UserMessage.MessageException(ex)
                    Return False
                End Try
            End Using
            AcceptChanges()
            Return True
        End Function

        ''' <summary>Writes the object's changes with <paramref name="worker"/>, inside the caller's transaction.</summary>
        Public Sub SaveToDatabase(worker As SqlDataWorker)
            Select Case _DataState
                Case DataState.NewItem
                    Insert(worker)
                    SaveChildren(worker)
                Case DataState.Modified
                    Update(worker)
                    SaveChildren(worker)
                Case DataState.Deleted
                    DeleteRow(worker)
            End Select
        End Sub

        ''' <summary>Drops the changes: a stored object is read again, a new one gets back its first values.</summary>
        Public Sub Reload()
            If _DataState = DataState.NewItem Then
                If _Initial IsNot Nothing Then RestoreInitial()
                ReloadNew()
            Else
                Using worker As SqlDataWorker = NewDataWorker()
                    Fetch(worker)
                End Using
                AcceptChanges()
                SetDataState(DataState.Read)
            End If
            Notify(String.Empty)
        End Sub

        ''' <summary>Lets a new object drop what its first values don't hold (its children).</summary>
        Protected Overridable Sub ReloadNew()
        End Sub

        Private Sub RestoreInitial()
            Dim t As Type = [GetType]()
            While t IsNot GetType(Entity)
                For Each f As FieldInfo In t.GetFields(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly)
                    If Not GetType([Delegate]).IsAssignableFrom(f.FieldType) Then f.SetValue(Me, f.GetValue(_Initial))
                Next
                t = t.BaseType
            End While
            _Initial = Nothing
        End Sub

#End Region

    End Class

    ''' <summary>
    ''' A bindable list of entities: selection ticks, search by ObjectId, and the entities removed
    ''' from it, deleted on the next save when DeleteOnListRemove is set.
    ''' </summary>
    Public Class EntityCollection(Of T As Entity)
        Inherits SelectableCollection(Of T)

        Private ReadOnly _Removed As New List(Of T)

        ''' <summary>A row removed from the list is deleted from the database on the next save.</summary>
        Public Property DeleteOnListRemove As Boolean

        ''' <summary>A row added through AddNew is committed at once, rather than when the grid leaves it.</summary>
        Public Property AutoValidateOnAdding As Boolean = True

        Protected Overrides Sub RemoveItem(index As Integer)
            Dim item As T = Me(index)
            MyBase.RemoveItem(index)
            If DeleteOnListRemove AndAlso item.DataState <> DataState.NewItem Then
                item.Delete()
                _Removed.Add(item)
            End If
        End Sub

        Protected Overrides Function AddNewCore() As Object
            Dim item As Object = MyBase.AddNewCore()
            If AutoValidateOnAdding Then EndNew(IndexOf(DirectCast(item, T)))
            Return item
        End Function

        ''' <summary>The index of the item with this ObjectId, -1 when none has it.</summary>
        Public Function FindObjectIndexByGuid(id As Guid) As Integer
            For i As Integer = 0 To Count - 1
                If Me(i).ObjectId = id Then Return i
            Next
            Return -1
        End Function

        ''' <summary>True when an item or a removed one holds something to save.</summary>
        Public ReadOnly Property IsDirty As Boolean
            Get
                Return _Removed.Count > 0 OrElse Items.Any(Function(i) i.IsDirty)
            End Get
        End Property

        ''' <summary>Writes the removed items' deletion and the items' changes, inside the caller's transaction.</summary>
        Public Sub SaveToDatabase(worker As SqlDataWorker)
            For Each item As T In _Removed
                item.SaveToDatabase(worker)
            Next
            For Each item As T In Me
                item.SaveToDatabase(worker)
            Next
        End Sub

        Public Sub AcceptChanges()
            _Removed.Clear()
            For Each item As T In Me
                item.AcceptChanges()
            Next
        End Sub

        ''' <summary>Empties the list without deleting anything.</summary>
        Public Sub Reset()
            Clear()
            _Removed.Clear()
        End Sub

        ''' <summary>The items not marked for deletion.</summary>
        Public ReadOnly Property ActiveItems As IEnumerable(Of T)
            Get
                Return Items.Where(Function(i) i.DataState <> DataState.Deleted).ToList()
            End Get
        End Property

        ''' <summary>
        ''' Takes in what a form did to <paramref name="item"/>: a created item is added, an updated one
        ''' replaces the item of the same ObjectId, a deleted one is removed. An updated or deleted item
        ''' that the list does not hold raises UpdateEntityCollectionException.
        ''' </summary>
        Public Sub UpdateElement(item As T, action As ActionRealiseSurObjet)
            If item Is Nothing Then Throw New ArgumentNullException(NameOf(item))
            Dim i As Integer = FindObjectIndexByGuid(item.ObjectId)
            If action = ActionRealiseSurObjet.Creation AndAlso i = -1 Then
                Add(item)
            ElseIf i = -1 Then
                Throw New UpdateEntityCollectionException(Of T)(String.Format("L'élément à traiter ({0}) n'est pas dans la liste.", action))
            ElseIf action = ActionRealiseSurObjet.Suppression Then
                RemoveAt(i)
            Else
                Me(i) = item
            End If
        End Sub

    End Class


End Namespace
