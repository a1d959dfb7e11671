Imports GallaTor.Objets.References
Imports GallaTor.UI.Specialized
Imports GallaTor.Winforms.KryptonToolkit.Controls
Imports Lordaren.Core.Data

Namespace Winforms.KryptonToolkit.Controls

    ''' <summary>A list of departments to choose from: "(aucun)" and a zone's, or all those of the database.</summary>
    Public Class DepartementSelector
        Inherits LabeledComboBox

        ''' <summary>
        ''' Raised on each change of the base combo's value, whether the user or the code made it.
        ''' </summary>
        Public Event DepartementChanged As EventHandler

        Public Sub New()
            ' Relays the base ValueChanged with the same event arguments.
            AddHandler ValueChanged, Sub(s, e) RaiseEvent DepartementChanged(Me, e)
        End Sub

        ''' <summary>
        ''' Lists the departments of <paramref name="zone"/>'s zone, <paramref name="zone"/> chosen: for
        ''' AllFrance, "Toute la France" then every department of the table Departement.
        ''' </summary>
        Public Sub InitializeFromZone(zone As Departement)
            Dim items As New IntegerComboItemCollection
            ' For AllFrance the first item stands for the whole country and is chosen at first;
            ' the others are read from the database in number order.
            If zone = Departement.AllFrance Then
                items.Add(zone, "Toute la France", zone)
                Using worker As NewLordarenDataWorker = NewLordarenDataWorker.NewInstance
                    For Each r As DataRow In worker.GetDataTable(Nothing, CommandType.Text, "SELECT Numero, Libelle FROM Departement ORDER BY Numero").Rows
                        ' The number is the key and the model; the text pads it to two digits, so
                        ' a row with number 7 and name "Ardèche" shows "07 - Ardèche".
                        items.Add(CInt(r("Numero")), CInt(r("Numero")).ToString("00") & " - " & CStr(r("Libelle")), CType(r("Numero"), Departement))
                    Next
                End Using
            Else
                ' Any other zone gives two items only, none and the zone itself named by Libelle,
                ' and the zone is chosen.
                items.Add(Departement.None, "(aucun)", Departement.None)
                items.Add(zone, Libelle(zone), zone)
            End If
            Initialize(items, zone)
        End Sub

        ''' <summary>Lists "(aucun)" then the departments that <paramref name="organisme"/> covers (table OrganismeDepartement).</summary>
        Public Sub InitializeFromOrganisme(organisme As Lordaren.InterServices.Objets.Organisme)
            ' With no organisme only "(aucun)" is listed.
            Dim items As New IntegerComboItemCollection From {{Departement.None, "(aucun)", Departement.None}}
            If organisme IsNot Nothing Then
                Using worker As NewLordarenDataWorker = NewLordarenDataWorker.NewInstance
                    ' The organisme's id goes in as a parameter, and the join keeps only the
                    ' departments it is linked to.
                    For Each r As DataRow In worker.GetDataTable(Nothing, CommandType.Text, "SELECT d.Numero, d.Libelle FROM OrganismeDepartement od JOIN Departement d ON d.Numero = od.Numero WHERE od.IdOrganisme = @Id ORDER BY d.Numero",
                                                                 New Microsoft.Data.SqlClient.SqlParameter("@Id", organisme.IdOrganisme)).Rows
                        items.Add(CInt(r("Numero")), CInt(r("Numero")).ToString("00") & " - " & CStr(r("Libelle")), CType(r("Numero"), Departement))
                    Next
                End Using
            End If
            ' Here nothing is chosen at first, whatever the list holds.
            Initialize(items, Departement.None)
        End Sub

        Public ReadOnly Property Departement As Departement
            Get
                ' With no item chosen this gives None rather than failing on the cast.
                Return If(SelectedModel Is Nothing, GallaTor.Objets.References.Departement.None, CType(SelectedModel, GallaTor.Objets.References.Departement))
            End Get
        End Property

        Public ReadOnly Property LibelleDepartement As String
            Get
                Return Libelle(Departement)
            End Get
        End Property

        ''' <summary>The department's name ("Ardèche"), or its number when it has none here.</summary>
        Public Shared Function Libelle(departement As Departement) As String
            ' None has no name, so it gives an empty string and not "00".
            If departement = GallaTor.Objets.References.Departement.None Then Return String.Empty
            ' A value with no named member in the enum turns into its digits, and no field is
            ' found for it.
            Dim champ = GetType(Departement).GetField(departement.ToString())
            Dim description = If(champ Is Nothing, Nothing, CType(Attribute.GetCustomAttribute(champ, GetType(DescriptionAttribute)), DescriptionAttribute))
            ' Without a field or a description the number is padded: an unnamed 5 gives "05", and
            ' 68 without a description gives "68".
            Return If(description?.Description, CInt(departement).ToString("00"))
        End Function

    End Class

End Namespace
