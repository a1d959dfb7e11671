Namespace My

    ' The program's start: the main window, with the service provider built once.
    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = New MainWindow(MainWindow.BuildServices())
        End Sub

    End Class

End Namespace
