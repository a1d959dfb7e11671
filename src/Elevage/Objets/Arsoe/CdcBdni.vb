Namespace Elevage.Objets.Arsoe

    ''' <summary>
    ''' The layout of the lines of a VSE file (the BDNI's specification, cahier des charges): a line is
    ''' its header zones E1 to E13, then the body zones C1 to Cn of its message, each zone at a fixed
    ''' width, one after the other with no separator.
    ''' </summary>
    Public NotInheritable Class CdcBdni

        ''' <summary>The layout in force.</summary>
        Public Shared ReadOnly Property Souche As New CdcBdni()

        ' Header: E1 message, E2 action, E3 sender, E4 recipient of the file, E5 to E7 not filled by the
        ' program, E8 operator, E9 line number, E10 recipient of the line, E11 not filled, E12 version,
        ' E13 flag.
        Private ReadOnly _EnTete As Integer() = {4, 3, 12, 6, 8, 6, 6, 12, 6, 6, 6, 2, 1}

        ' Bodies. FICH INF: C1 file name, C3 count of movements, C8 flag. ENTR CRE and SORT CRE: C1 and C2
        ' the animal's country and national number, C3 its species, C4 date, C5 kind, C6 and C7 the
        ' assembly centre, C8 and C9 the client, C10 the client's name, C12 flag.
        Private ReadOnly _Corps As New Dictionary(Of String, Integer()) From {
            {"FICH INF", {20, 8, 6, 8, 8, 8, 8, 1}},
            {"ENTR CRE", {2, 12, 2, 8, 1, 2, 12, 2, 12, 30, 8, 1}},
            {"SORT CRE", {2, 12, 2, 8, 1, 2, 12, 2, 12, 30, 8, 1}}}

        Private Sub New()
        End Sub

        ''' <summary>The zones of a line of message <paramref name="typeMessage"/> and <paramref name="action"/>, in order, with their widths.</summary>
        Friend Function Zones(typeMessage As String, action As String) As List(Of KeyValuePair(Of String, Integer))
            Dim corps As Integer() = Nothing
            If Not _Corps.TryGetValue(typeMessage & " " & action, corps) Then
                Throw New ArgumentException(String.Format("Le message VSE '{0} {1}' n'est pas décrit.", typeMessage, action))
            End If
            Return _EnTete.Select(Function(l, i) New KeyValuePair(Of String, Integer)("E" & (i + 1), l)).
                Concat(corps.Select(Function(l, i) New KeyValuePair(Of String, Integer)("C" & (i + 1), l))).ToList()
        End Function

    End Class

End Namespace
