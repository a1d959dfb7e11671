''' <summary>The main window and the screens its menu opens.</summary>
Public Class MainWindowTests

    <Fact>
    Public Sub EveryScreenOfTheMenu_OpensWholeOnTheScreen()
        Messages()
        ' ExtractCotisation can't open on a type without its departments, as other tests leave.
        Sql("Lordaren", "UPDATE TypeCotisation SET CodeDepartementSelection = '67' WHERE CodeDepartementSelection IS NULL")
        Dim ecran As Drawing.Rectangle = Screen.PrimaryScreen.Bounds
        Dim main As New MainWindow(MainWindow.BuildServices())
        main.Show()
        Dim entrees = main.MainMenuStrip.Items.Cast(Of ToolStripMenuItem).SelectMany(Function(g) g.DropDownItems.Cast(Of ToolStripMenuItem)).
            SelectMany(Function(g) g.DropDownItems.Cast(Of ToolStripMenuItem)).ToList()
        Dim coupes As New List(Of String)
        For Each entree In entrees
            entree.PerformClick()
            Application.DoEvents()
            For Each f In main.OwnedForms
                If Not ecran.Contains(f.Bounds) Then coupes.Add(f.Name & " " & f.Bounds.ToString())
                f.Dispose()
            Next
        Next
        main.Dispose()
        Assert.Empty(coupes)
    End Sub

End Class
