' Stand-in for the GallaTor framework's combo items (GallaTor.UI.Core and GallaTor.UI.Specialized,
' the vendor's, not served by any registry): an item has an id, a description shown in the list and a
' model object; LabeledComboBox shows a collection of them.
Namespace GallaTor.UI.Core

    ''' <summary>What LabeledComboBox reads of an item.</summary>
    Public Interface IComboItem
        ReadOnly Property IdValue As Object
        ReadOnly Property Text As String
        ReadOnly Property Model As Object
    End Interface

    Public Class ComboItem(Of TValue, TText)
        Implements IComboItem

        Public Sub New(id As TValue, description As TText, model As Object)
            Me.Id = id
            Me.Description = description
            Me.Model = model
        End Sub

        ''' <summary>An item whose model is its id.</summary>
        Public Sub New(id As TValue, description As TText)
            Me.New(id, description, id)
        End Sub

        Public ReadOnly Property Id As TValue
        Public ReadOnly Property Description As TText
        Public ReadOnly Property Model As Object Implements IComboItem.Model

        Private ReadOnly Property IdValue As Object Implements IComboItem.IdValue
            Get
                Return Id
            End Get
        End Property

        Private ReadOnly Property Text As String Implements IComboItem.Text
            Get
                Return If(CObj(Description), String.Empty).ToString()
            End Get
        End Property

        Public Overrides Function ToString() As String
            Return If(CObj(Description), String.Empty).ToString()
        End Function
    End Class

    ''' <summary>Items of a combo, kept sorted by description when asked to.</summary>
    Public Class ComboItemCollection(Of TValue, TText, TItem As ComboItem(Of TValue, TText))
        Inherits List(Of TItem)

        Private ReadOnly _Sorted As Boolean

        Public Sub New(sorted As Boolean)
            _Sorted = sorted
        End Sub

        Public Overloads Sub Add(item As TItem)
            MyBase.Add(item)
            If _Sorted Then Sort(Function(a, b) String.Compare(a.ToString(), b.ToString(), StringComparison.CurrentCulture))
        End Sub
    End Class

End Namespace

Namespace GallaTor.UI.Specialized

    Public Class StringComboItem
        Inherits GallaTor.UI.Core.ComboItem(Of String, String)

        ''' <summary>An item whose model is its id.</summary>
        Public Sub New(id As String, description As String)
            MyBase.New(id, description, id)
        End Sub

        ''' <summary>An item of model <paramref name="model"/>; an item given Nothing has no model.</summary>
        Public Sub New(id As String, description As String, model As Object)
            MyBase.New(id, description, model)
        End Sub
    End Class

    Public Class StringComboItemCollection
        Inherits GallaTor.UI.Core.ComboItemCollection(Of String, String, StringComboItem)

        Public Sub New()
            MyBase.New(False)
        End Sub

        Public Overloads Sub Add(id As String, description As String)
            Add(New StringComboItem(id, description))
        End Sub

        Public Overloads Sub Add(id As String, description As String, model As Object)
            Add(New StringComboItem(id, description, model))
        End Sub
    End Class

    Public Class IntegerComboItem
        Inherits GallaTor.UI.Core.ComboItem(Of Integer, String)

        Public Sub New(id As Integer, description As String, Optional model As Object = Nothing)
            MyBase.New(id, description, If(model, id))
        End Sub
    End Class

    Public Class IntegerComboItemCollection
        Inherits GallaTor.UI.Core.ComboItemCollection(Of Integer, String, IntegerComboItem)

        Public Sub New()
            MyBase.New(False)
        End Sub

        Public Overloads Sub Add(id As Integer, description As String, Optional model As Object = Nothing)
            Add(New IntegerComboItem(id, description, model))
        End Sub
    End Class

    ''' <summary>A reference value (a code and its label) that a combo item can show.</summary>
    Public Interface IReferenceDivers
        ReadOnly Property ValRef As String
        ReadOnly Property LibRef As String
    End Interface

    ''' <summary>An item showing a reference value: its code is the id, its label the description.</summary>
    Public Class RefDiversComboItem
        Inherits StringComboItem

        Public Sub New(ref As IReferenceDivers)
            MyBase.New(ref.ValRef, ref.LibRef, ref)
        End Sub
    End Class

    Public Class RefDiversComboItemCollection
        Inherits GallaTor.UI.Core.ComboItemCollection(Of String, String, RefDiversComboItem)

        Public Sub New()
            MyBase.New(False)
        End Sub

        Public Overloads Sub Add(ref As IReferenceDivers)
            Add(New RefDiversComboItem(ref))
        End Sub
    End Class

    ''' <summary>An item of a yes / no / either choice; its model is its value.</summary>
    Public Class TriStateComboItem
        Inherits GallaTor.UI.Core.ComboItem(Of GallaTor.Objets.Core.TriState, String)

        Public Sub New(id As GallaTor.Objets.Core.TriState, description As String)
            MyBase.New(id, description, id)
        End Sub
    End Class

    Public Class TriStateComboItemCollection
        Inherits GallaTor.UI.Core.ComboItemCollection(Of GallaTor.Objets.Core.TriState, String, TriStateComboItem)

        Public Sub New()
            MyBase.New(False)
        End Sub

        ''' <summary>Fills the three choices, in the order given.</summary>
        Public Sub Fill(valeur1 As GallaTor.Objets.Core.TriState, texte1 As String, valeur2 As GallaTor.Objets.Core.TriState, texte2 As String,
                        valeur3 As GallaTor.Objets.Core.TriState, texte3 As String)
            Clear()
            Add(New TriStateComboItem(valeur1, texte1))
            Add(New TriStateComboItem(valeur2, texte2))
            Add(New TriStateComboItem(valeur3, texte3))
        End Sub
    End Class

End Namespace
