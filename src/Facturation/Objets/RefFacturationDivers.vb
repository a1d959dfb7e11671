Imports GallaTor.UI.Specialized
Imports Lordaren.Core.Data
Imports Microsoft.Data.SqlClient

Namespace Facturation.Objets

    ''' <summary>A billing reference value: a code (ValRef) and its label (LibRef) in a list of references (TypeRef).</summary>
    Public Class RefFacturationDivers
        Implements IReferenceDivers

        ''' <summary>
        ''' All three values are set only here and are read-only after that.
        ''' </summary>
        Public Sub New(typeRef As String, valRef As String, libRef As String)
            Me.TypeRef = typeRef
            Me.ValRef = valRef
            Me.LibRef = libRef
        End Sub

        Public ReadOnly Property TypeRef As String
        Public ReadOnly Property ValRef As String Implements IReferenceDivers.ValRef
        Public ReadOnly Property LibRef As String Implements IReferenceDivers.LibRef

        ''' <summary>
        ''' Returns the label, so a list control bound to these objects shows the label and not the
        ''' code.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return LibRef
        End Function

    End Class

    Public Class RefFacturationDiversCollection
        Inherits List(Of RefFacturationDivers)

        Public Shared Function NewInstance() As RefFacturationDiversCollection
            Return New RefFacturationDiversCollection
        End Function

        ''' <summary>
        ''' AddRange keeps the order of refs and throws when refs is Nothing.
        ''' </summary>
        Public Shared Function NewInstance(refs As IEnumerable(Of RefFacturationDivers)) As RefFacturationDiversCollection
            Dim c As New RefFacturationDiversCollection
            c.AddRange(refs)
            Return c
        End Function

        ''' <summary>The references <paramref name="valeurs"/> of the list <paramref name="typeRef"/>, in their order.</summary>
        Public Shared Function Load(typeRef As String, valeurs As String()) As RefFacturationDiversCollection
            Dim c As New RefFacturationDiversCollection
            Using worker As NewLordarenDataWorker = NewLordarenDataWorker.NewInstance
                ' Reads the whole list and filters it in memory. The result follows Ordre and then
                ' ValRef, not the order of valeurs. Values that are not in the table are dropped,
                ' a value repeated in valeurs gives one entry only, and the match is
                ' case-sensitive.
                For Each r As DataRow In worker.GetDataTable(Nothing, CommandType.Text,
                        "SELECT ValRef, LibRef FROM RefFacturationDivers WHERE TypeRef = @TypeRef ORDER BY Ordre, ValRef", New SqlParameter("@TypeRef", typeRef)).Rows
                    If valeurs.Contains(CStr(r("ValRef"))) Then c.Add(New RefFacturationDivers(typeRef, CStr(r("ValRef")), CStr(r("LibRef"))))
                Next
            End Using
            Return c
        End Function

    End Class

    ''' <summary>The references of one list (table RefFacturationDivers), by code, in their order.</summary>
    Public MustInherit Class RefFacturationDiversDictionary
        Inherits Dictionary(Of String, RefFacturationDivers)

        ''' <summary>
        ''' Each subclass passes its own list code, and the query runs when the object is built.
        ''' </summary>
        Protected Sub New(typeRef As String)
            Using worker As NewLordarenDataWorker = NewLordarenDataWorker.NewInstance
                For Each r As DataRow In worker.GetDataTable(Nothing, CommandType.Text,
                        "SELECT ValRef, LibRef FROM RefFacturationDivers WHERE TypeRef = @TypeRef ORDER BY Ordre, ValRef",
                        New SqlParameter("@TypeRef", typeRef)).Rows
                    ' Dictionary.Add throws when a code appears twice in the list; codes that
                    ' differ only in case are both kept.
                    Add(CStr(r("ValRef")), New RefFacturationDivers(typeRef, CStr(r("ValRef")), CStr(r("LibRef"))))
                Next
            End Using
        End Sub

    End Class

End Namespace
