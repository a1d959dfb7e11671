Imports Lordaren.Core.Data
Imports Microsoft.Data.SqlClient

Namespace Authentication.Entities

    ''' <summary>A user of the program, known by the login the session runs under.</summary>
    Public Class User

        Public Sub New(login As String)
            Me.Login = login
            Nom = login
        End Sub

        Public ReadOnly Property Login As String

        ''' <summary>The user's name (the login when the Utilisateur table doesn't hold the user).</summary>
        Public Property Nom As String

        ''' <summary>True for the users who work on the modules still in test (they get no test warning).</summary>
        Public Property IsVelbeTro As Boolean

        ''' <summary>True for the users who may switch a fee to the special mode (a passing holder).</summary>
        Public Property IsGallebexCalnovel As Boolean

        ''' <summary>The user of <paramref name="login"/> as the Utilisateur table holds it; one with no rights when absent.</summary>
        Public Shared Function Load(login As String) As User
            Dim user As New User(login)
            Using wd As NewLordarenDataWorker = NewLordarenDataWorker.NewInstance
                Dim dt As DataTable = wd.GetDataTable(Nothing, CommandType.Text,
                                                      "SELECT IsVelbeTro, Nom, IsGallebexCalnovel FROM Utilisateur WHERE Login = @Login",
                                                      New SqlParameter("Login", login))
                If dt.Rows.Count > 0 Then
                    user.IsVelbeTro = CBool(dt.Rows(0)("IsVelbeTro"))
                    user.Nom = CStr(dt.Rows(0)("Nom"))
                    user.IsGallebexCalnovel = CBool(dt.Rows(0)("IsGallebexCalnovel"))
                End If
            End Using
            Return user
        End Function

    End Class

End Namespace
