Imports System.Configuration
Imports GallaTor.UI.Core
Imports MySqlConnector

''' <summary>Test helpers: screens opened from the main window's menu, and rows put in the database.</summary>
Public Module Ecran

    ''' <summary>Opens the main window, clicks the menu entry <paramref name="entree"/> and gives the screen it shows.</summary>
    Public Function Ouvrir(Of T As Form)(entree As String) As T
        Dim main As New MainWindow(MainWindow.BuildServices())
        main.Show()
        MenuItem(main.MainMenuStrip.Items, entree).PerformClick()
        Application.DoEvents()
        Return main.OwnedForms.OfType(Of T)().Single()
    End Function

    Private Function MenuItem(items As ToolStripItemCollection, name As String) As ToolStripMenuItem
        For Each item As ToolStripMenuItem In items
            If item.Name = name Then Return item
            Dim found = MenuItem(item.DropDownItems, name)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    ''' <summary>The control named <paramref name="name"/> on <paramref name="form"/>.</summary>
    Public Function Ctl(Of T As Control)(form As Form, name As String) As T
        Return DirectCast(form.Controls.Find(name, True).Single(), T)
    End Function

    ''' <summary>Records the messages shown from now on, instead of showing them.</summary>
    Public Function Messages() As List(Of String)
        Dim l As New List(Of String)
        UserMessage.Enregistrement = l
        Return l
    End Function

    ''' <summary>Runs <paramref name="action"/> on the next <typeparamref name="T"/> dialog once it is shown (a modal dialog blocks its caller).</summary>
    Public Sub QuandOuvert(Of T As Form)(action As Action(Of T))
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   Dim f As T = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(x) x.Visible)
                                   If f Is Nothing Then Return
                                   timer.Dispose()
                                   action(f)
                               End Sub
        timer.Start()
    End Sub

    ''' <summary>Gives the first value of the first row that <paramref name="text"/> selects (Nothing when none).</summary>
    Public Function Valeur(base As String, text As String) As Object
        Using cn As New MySqlConnection(ConfigurationManager.ConnectionStrings(base).ConnectionString)
            cn.Open()
            Using cmd As New MySqlCommand(text, cn)
                Dim v As Object = cmd.ExecuteScalar()
                Return If(IsDBNull(v), Nothing, v)
            End Using
        End Using
    End Function

    ''' <summary>Answers the next file dialog: types <paramref name="chemin"/> as the file name and confirms.</summary>
    Public Sub RepondreFichier(chemin As String)
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                Dim f = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) x.Modal AndAlso x.Visible AndAlso x.GetType().FullName.EndsWith("CommonDialog+DialogForm"))
                If f Is Nothing Then Return
                timer.Dispose()
                f.Controls.OfType(Of ComboBox)().First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = chemin
                f.Controls.OfType(Of Button)().First(Function(b) b.Text = "Save" OrElse b.Text = "Open").PerformClick()
            End Sub
        timer.Start()
    End Sub

    ''' <summary>Runs SQL on the database named by the connection string <paramref name="base"/>.</summary>
    Public Sub Sql(base As String, text As String)
        Using cn As New MySqlConnection(ConfigurationManager.ConnectionStrings(base).ConnectionString)
            cn.Open()
            Using cmd As New MySqlCommand(text, cn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

End Module
