Imports System.Globalization
Imports GallaTor.Objets.Core

Namespace Elevage.Objets.OpCom

    ''' <summary>
    ''' A movement of a trader (opérateur commercial): an animal entering or leaving one of its assembly
    ''' centres, read from one line of the trader's CSV file.
    ''' </summary>
    ''' <remarks>
    ''' A file holds a header line, then one line per movement, its fields separated by ';':
    ''' OPERATEUR;PAYS_BOVIN;NUMERO_BOVIN;DATE_MVT;PAYS_CENTRE;NUMERO_CENTRE;PAYS_CLIENT;NUMERO_CLIENT;NOM_CLIENT
    ''' with the date written dd/MM/yyyy. Whether the movement is an entry or an exit comes from the file.
    ''' </remarks>
    Public Class MvtOpCom
        Inherits SelectableObject

#Region " Propriétés "

        Public Property TypeMouvement As TypeMouvementOpCom
        Public Property OpCom As TiersOpCom
        Public Property Bovin As BovinOpCom
        Public Property DateMouvement As Date
        Public Property CentreRassemblement As TiersOpCom
        Public Property Client As TiersOpCom
        Public Property DenominationClient As String

        Public ReadOnly Property OpComFormatted As String
            Get
                Return OpCom.ToString()
            End Get
        End Property

        Public ReadOnly Property CentreRassemblementFormatted As String
            Get
                Return CentreRassemblement.ToString()
            End Get
        End Property

        Public ReadOnly Property ClientFormatted As String
            Get
                Return Client.ToString()
            End Get
        End Property

        Public ReadOnly Property LibelleTypeMouvement As String
            Get
                Return If(TypeMouvement = TypeMouvementOpCom.Entree, "Entrée", "Sortie")
            End Get
        End Property

#End Region

        ''' <summary>The movement of one CSV line, or Nothing when the line has not its 9 fields or no valid date.</summary>
        Friend Shared Function FromCsv(ligne As String, typeMouvement As TypeMouvementOpCom) As MvtOpCom
            Dim champs As String() = ligne.Split(";"c).Select(Function(c) c.Trim()).ToArray()
            Dim dateMvt As Date
            If champs.Length <> 9 OrElse Not Date.TryParseExact(champs(3), "dd/MM/yyyy", CultureInfo.InvariantCulture, DateTimeStyles.None, dateMvt) Then
                Return Nothing
            End If
            Return New MvtOpCom With {
                .TypeMouvement = typeMouvement,
                .OpCom = New TiersOpCom(String.Empty, champs(0)),
                .Bovin = New BovinOpCom(champs(1), champs(2)),
                .DateMouvement = dateMvt,
                .CentreRassemblement = New TiersOpCom(champs(4), champs(5)),
                .Client = New TiersOpCom(champs(6), champs(7)),
                .DenominationClient = champs(8)}
        End Function

    End Class

    ''' <summary>A party of a movement (trader, assembly centre, client): a country code and a number.</summary>
    Public Class TiersOpCom

        Public Sub New(codePays As String, numero As String)
            Me.CodePays = codePays
            Me.Numero = numero
        End Sub

        Public ReadOnly Property CodePays As String
        Public ReadOnly Property Numero As String

        Public Overrides Function ToString() As String
            Return (CodePays & " " & Numero).Trim()
        End Function
    End Class

    ''' <summary>An animal: a country code and its national number.</summary>
    Public Class BovinOpCom

        Public Sub New(codePays As String, numeroNational As String)
            Me.CodePays = codePays
            Me.NumeroNational = numeroNational
        End Sub

        Public ReadOnly Property CodePays As String
        Public ReadOnly Property NumeroNational As String

        Public Overrides Function ToString() As String
            Return CodePays & NumeroNational
        End Function
    End Class

End Namespace
