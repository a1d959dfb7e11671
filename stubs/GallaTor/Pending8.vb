' TEMPORARY (issue 8 writes the entity bases): GallaTor.Objets.Core entity base, until it lands.
Namespace GallaTor.Objets.Core

    Public Enum DataState
        Unchanged
        [New]
        Modified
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

    Public Class UpdateEntityCollectionException(Of T)
        Inherits Exception
        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
    End Class

    Public MustInherit Class UpdatableDataEntity
        Inherits SelectableObject

        Private _DataState As DataState = DataState.New
        Private _LockKey As Guid

        Public Event DataStateChanged As EventHandler(Of DataStateChangedEventArgs)

        Public Property ObjectId As Guid = Guid.NewGuid
        Public Property RaisePropertyChangeEvents As Boolean = True

        Public Property DataState As DataState
            Get
                Return _DataState
            End Get
            Protected Set(value As DataState)
                If value = _DataState OrElse _LockKey <> Guid.Empty Then Return
                Dim old As DataState = _DataState
                _DataState = value
                RaiseEvent DataStateChanged(Me, New DataStateChangedEventArgs(old, value))
            End Set
        End Property

        Public ReadOnly Property IsDirty As Boolean
            Get
                Return _DataState <> DataState.Unchanged
            End Get
        End Property

        Public Function LockDataStateValue() As Guid
            _LockKey = Guid.NewGuid
            Return _LockKey
        End Function

        ''' <summary>LockDataStateValue under the name some callers give it.</summary>
        Public ReadOnly Property LockDateStateValue As Guid
            Get
                Return LockDataStateValue()
            End Get
        End Property

        Public Sub UnlockDataStateValue(key As Guid)
            If key = _LockKey Then _LockKey = Guid.Empty
        End Sub

        ''' <summary>Takes the data state of <paramref name="other"/>, of which this is a copy.</summary>
        Protected Sub CopyDataState(other As UpdatableDataEntity)
            _DataState = other._DataState
        End Sub

        Protected Sub MarkLoaded()
            Dim key As Guid = _LockKey
            _LockKey = Guid.Empty
            DataState = DataState.Unchanged
            _LockKey = key
        End Sub

        Protected Sub MarkModified(name As String)
            If _DataState = DataState.Unchanged Then DataState = DataState.Modified
            If RaisePropertyChangeEvents Then OnPropertyChanged(name)
        End Sub

        Public Sub Delete()
            DataState = DataState.Deleted
        End Sub

        Public Function SaveToDatabase() As Boolean
            Select Case _DataState
                Case DataState.New : Insert()
                Case DataState.Modified : Update()
                Case DataState.Deleted : DeleteFromDatabase()
                Case Else : Return True
            End Select
            MarkLoaded()
            Return True
        End Function

        Protected MustOverride Sub Insert()
        Protected MustOverride Sub Update()
        Protected MustOverride Sub DeleteFromDatabase()
    End Class

End Namespace
