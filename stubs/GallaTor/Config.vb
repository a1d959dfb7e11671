' Stand-in for the GallaTor framework's user settings (GallaTor.Config, the vendor's, not served by any
' registry): settings kept per user in an INI file of the user's application data folder.
Imports System.IO

Namespace GallaTor.Config

    ''' <summary>
    ''' Base of a settings class: its properties read and write <see cref="Ini"/>, the file
    ''' <c>&lt;application data&gt;/&lt;program&gt;/&lt;name&gt;.ini</c>.
    ''' </summary>
    Public MustInherit Class BaseUserSettings

        Protected Sub New(nomFichier As String)
            Dim programme As String = If(Reflection.Assembly.GetEntryAssembly()?.GetName().Name, "GallaTor")
            Dim dossier As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), programme)
            Ini = New IniFile(Path.Combine(dossier, Path.ChangeExtension(nomFichier, ".ini")))
        End Sub

        Protected ReadOnly Property Ini As IniFile

    End Class

    ''' <summary>An INI file: "[section]" lines, then "key=value" lines. Each change is written at once.</summary>
    Public Class IniFile

        Private ReadOnly _Chemin As String

        Public Sub New(chemin As String)
            _Chemin = chemin
        End Sub

        Public Function GetString(section As String, cle As String, defaut As String) As String
            Dim cles As Dictionary(Of String, String) = Nothing
            Dim valeur As String = Nothing
            If Lire().TryGetValue(section, cles) AndAlso cles.TryGetValue(cle, valeur) Then Return valeur
            Return defaut
        End Function

        Public Sub SetString(section As String, cle As String, valeur As String)
            Dim sections = Lire()
            If Not sections.ContainsKey(section) Then sections.Add(section, New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase))
            sections(section)(cle) = If(valeur, String.Empty)
            Directory.CreateDirectory(Path.GetDirectoryName(_Chemin))
            Dim lignes As New List(Of String)
            For Each s In sections
                lignes.Add("[" & s.Key & "]")
                lignes.AddRange(s.Value.Select(Function(kv) kv.Key & "=" & kv.Value))
            Next
            File.WriteAllLines(_Chemin, lignes)
        End Sub

        Public Function GetInteger(section As String, cle As String, defaut As Integer) As Integer
            Dim valeur As Integer
            Return If(Integer.TryParse(GetString(section, cle, Nothing), valeur), valeur, defaut)
        End Function

        Public Sub SetInteger(section As String, cle As String, valeur As Integer)
            SetString(section, cle, valeur.ToString(Globalization.CultureInfo.InvariantCulture))
        End Sub

        Private Function Lire() As Dictionary(Of String, Dictionary(Of String, String))
            Dim sections As New Dictionary(Of String, Dictionary(Of String, String))(StringComparer.OrdinalIgnoreCase)
            If Not File.Exists(_Chemin) Then Return sections
            Dim courante As Dictionary(Of String, String) = Nothing
            For Each ligne As String In File.ReadAllLines(_Chemin).Select(Function(l) l.Trim())
                If ligne.StartsWith("[") AndAlso ligne.EndsWith("]") Then
                    Dim nom As String = ligne.Substring(1, ligne.Length - 2)
                    If Not sections.TryGetValue(nom, courante) Then
                        courante = New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                        sections.Add(nom, courante)
                    End If
                ElseIf courante IsNot Nothing AndAlso ligne.Contains("=") Then
                    courante(ligne.Substring(0, ligne.IndexOf("="c)).Trim()) = ligne.Substring(ligne.IndexOf("="c) + 1)
                End If
            Next
            Return sections
        End Function

    End Class

End Namespace
