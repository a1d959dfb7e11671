Imports GallaTor.Winforms.KryptonToolkit.Controls

Namespace Winforms.KryptonToolkit.Controls

    ''' <summary>The program's icons for grid columns of yes/no values: a green tick for yes, nothing for no.</summary>
    Public Class LordarenDatagridViewIconSet
        Inherits DataGridViewIconSet

        Private Shared ReadOnly _Oui As Image = DessinerCoche()

        Public Overrides Function GetIcon(value As Object) As Image
            Return If(TypeOf value Is Boolean AndAlso CBool(value), _Oui, Nothing)
        End Function

        Private Shared Function DessinerCoche() As Image
            Dim b As New Bitmap(16, 16)
            Using g As Graphics = Graphics.FromImage(b), p As New Pen(Color.Green, 2)
                g.DrawLines(p, {New Point(3, 8), New Point(7, 12), New Point(13, 3)})
            End Using
            Return b
        End Function

    End Class

End Namespace
