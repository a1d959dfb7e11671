' Stand-in for the GallaTor framework's updatable entity (GallaTor.Objets.Core, the vendor's, not
' served by any registry): an entity whose data state a form locks while it binds the entity, and the
' error a list gives when asked to update an element it does not hold.
Namespace GallaTor.Objets.Core

    ''' <summary>An entity whose data state can be locked: changes made while locked leave it as it was.</summary>
    Public MustInherit Class UpdatableDataEntity
        Inherits Entity

        Private _LockKey As Guid
        Private _EtatVerrouille As DataState

        ''' <summary>Locks the data state; gives the key that unlocks it.</summary>
        Public Function LockDataStateValue() As Guid
            _LockKey = Guid.NewGuid
            _EtatVerrouille = DataState
            Return _LockKey
        End Function

        ''' <summary>LockDataStateValue under the name some callers give it.</summary>
        Public ReadOnly Property LockDateStateValue As Guid
            Get
                Return LockDataStateValue()
            End Get
        End Property

        ''' <summary>Unlocks the data state with the key of the lock: what was read stays read.</summary>
        Public Sub UnlockDataStateValue(key As Guid)
            If key = Guid.Empty OrElse key <> _LockKey Then Return
            _LockKey = Guid.Empty
            If _EtatVerrouille = DataState.Read AndAlso DataState = DataState.Modified Then AcceptChanges()
        End Sub

    End Class

    ''' <summary>A list was asked to update an element of <typeparamref name="T"/> it does not hold.</summary>
    Public Class UpdateEntityCollectionException(Of T)
        Inherits Exception

        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
    End Class

End Namespace
