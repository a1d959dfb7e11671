Imports System.Globalization

Namespace Elevage.Objets.Arsoe

    ''' <summary>One line of a VSE file: its zones are written one by one, then the line is read by ToString.</summary>
    Public Class Vse

        Private ReadOnly _Zones As List(Of KeyValuePair(Of String, Integer))
        Private ReadOnly _Valeurs As New Dictionary(Of String, String)

        ''' <summary>A line of message <paramref name="typeMessage"/> and <paramref name="action"/>, laid out as <paramref name="cdc"/> says.</summary>
        Public Sub New(typeMessage As String, action As String, cdc As CdcBdni)
            _Zones = cdc.Zones(typeMessage, action)
            WriteZone("E1", typeMessage)
            WriteZone("E2", action)
        End Sub

        ''' <summary>
        ''' Writes <paramref name="valeur"/> in <paramref name="zone"/>: a date as yyyyMMdd, a whole number
        ''' with leading zeros, anything else as text on the left, cut to the zone's width. A zone that
        ''' the message doesn't have, or a number longer than its zone, is refused.
        ''' </summary>
        Public Sub WriteZone(zone As String, valeur As Object)
            Dim largeur As Integer = _Zones.FirstOrDefault(Function(z) z.Key = zone).Value
            If largeur = 0 Then Throw New ArgumentException(String.Format("La zone '{0}' n'existe pas dans ce message VSE.", zone), NameOf(zone))
            Dim texte As String
            If TypeOf valeur Is Date Then
                texte = CDate(valeur).ToString("yyyyMMdd", CultureInfo.InvariantCulture)
            ElseIf TypeOf valeur Is Integer OrElse TypeOf valeur Is Long Then
                texte = CLng(valeur).ToString(New String("0"c, largeur), CultureInfo.InvariantCulture)
                If texte.Length > largeur Then Throw New ArgumentOutOfRangeException(NameOf(valeur), valeur, String.Format("Le nombre ne tient pas dans la zone '{0}'.", zone))
            Else
                texte = If(valeur, String.Empty).ToString()
            End If
            _Valeurs(zone) = texte.PadRight(largeur).Substring(0, largeur)
        End Sub

        Public Overrides Function ToString() As String
            Return String.Concat(_Zones.Select(Function(z) If(_Valeurs.ContainsKey(z.Key), _Valeurs(z.Key), New String(" "c, z.Value))))
        End Function

    End Class

End Namespace
